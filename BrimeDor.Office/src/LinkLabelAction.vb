Imports BrimeDor.Office.Controls.Free

''' <summary>
''' Represents a LinkLabel with additional action support.
''' </summary>
Public Class LinkLabelAction
    Inherits LinkLabel

    ''' <summary>
    ''' Creates an instance of LinkLabelAction with the specified data.
    ''' </summary>
    ''' <param name="text">The text of the link.</param>
    ''' <param name="image">The image of the link.</param>
    ''' <param name="linkLabelName">Represents the link's name.</param>
    ''' <param name="navigateTo">Represents the page to navigate.</param>
    ''' <param name="navigateToParamList">Represents the params to be sent for the new screen.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal text As String, ByVal image As Image, ByVal linkLabelName As String, _
                    ByVal navigateTo As String, ByVal navigateToParamList As ArrayList, ByVal navigateToParams As String)
        ' All navigation data is fixed here. The fields are ReadOnly and have no setters.
        MyBase.New()
        Me.Text = text
        Me.Image = image
        Me.Name = linkLabelName

        _NavigateTo = navigateTo
        ' The list is kept by reference, not copied, so changes the caller makes to it show
        ' through NavigateToParamList.
        _NavigateToParamList = navigateToParamList
        ' The param string is kept beside the list. Either one may be Nothing.
        _NavigateToParams = navigateToParams
    End Sub

    ''' <summary>
    ''' The "" initializer is always replaced by the constructor, so NavigateTo holds the value
    ''' passed in, possibly Nothing.
    ''' </summary>
    Private ReadOnly _NavigateTo As String = ""
    Private ReadOnly _NavigateToParamList As ArrayList
    Private ReadOnly _NavigateToParams As String

    ''' <summary>
    ''' Gets a value indicating navigate to page.
    ''' </summary>
    ''' <value></value>
    ''' <returns>The page to navigate.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property NavigateTo() As String
        Get
            Return _NavigateTo
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicating the params to be sent for the new screen.
    ''' </summary>
    ''' <value></value>
    ''' <returns>The params to be sent for the new screen.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property NavigateToParamList() As ArrayList
        Get
            Return _NavigateToParamList
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicating the params to be sent for the new screen.
    ''' </summary>
    ''' <value></value>
    ''' <returns>The params to be sent for the new screen.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property NavigateToParams() As String
        Get
            Return _NavigateToParams
        End Get
    End Property

End Class
