''' <summary>
''' Represents a list of objects.
''' </summary>
Public Class ExListBox
    Inherits ListBox

#Region " Constructors "

    ''' <summary>
    ''' Constructor without parameters.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region " Private Variables "

    ''' <summary>
    ''' _Keys and _Values are parallel lists: a key's value sits at the same index. Every add
    ''' and remove changes both lists so the indices stay aligned.
    ''' </summary>
    Private _Keys As New ArrayList
    Private _Values As New ArrayList

#End Region

#Region " New Methods "

    ''' <summary>
    ''' Adds a new object based on the display and value parameters to this collection.
    ''' </summary>
    ''' <param name="displayText">Represents text to display.</param>
    ''' <param name="value">Represents value for the key.</param>
    ''' <remarks></remarks>
    Public Sub AddItem(ByVal displayText As Object, ByVal value As Object)

        ' Duplicate display texts are accepted. Lookups and removals then find only the first
        ' match.
        Me._Keys.Add(displayText)
        Me._Values.Add(value)

        Me.Items.Add(displayText)

    End Sub

    ''' <summary>
    ''' Removes the object based on the display and value parameters to this collection.
    ''' </summary>
    ''' <param name="displayText">Represents text to display.</param>
    ''' <remarks></remarks>
    Public Sub RemoveItem(ByVal displayText As Object)

        If Me._Keys.Contains(displayText) Then

            ' IndexOf and Items.Remove both act on the first equal entry, so with duplicates
            ' the earliest pair goes.
            Dim intIndex As Integer = Me._Keys.IndexOf(displayText)
            Me._Keys.RemoveAt(intIndex)
            Me._Values.RemoveAt(intIndex)

            Me.Items.Remove(displayText)

        End If

    End Sub

    ''' <summary>
    ''' Gets the value based on the specified key.
    ''' </summary>
    ''' <param name="s">Represents the item key</param>
    ''' <remarks>
    ''' Usage: myListBox("keyName")
    ''' </remarks>
    Default Public ReadOnly Property Item(ByVal s As String) As Object
        Get
            ' An unknown key returns Nothing, so the result cannot tell a missing key from a
            ' stored Nothing value.
            Try
                If Me._Keys.Contains(s) Then
                    Return Me._Values.Item(Me._Keys.IndexOf(s))
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Return Nothing

            End Try

        End Get
    End Property

#End Region

End Class
