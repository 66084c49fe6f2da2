''' <summary>
''' ErrorProvider whose icon never blinks, used to mark required fields instead of errors.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class MandatoryProvider
    Inherits System.Windows.Forms.ErrorProvider

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        BlinkStyle = ErrorBlinkStyle.NeverBlink
        Icon = My.Resources.ResourceShare.Mandatory
        RightToLeft = True
    End Sub

    Public Sub New(useAlternateIcon As Boolean)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        BlinkStyle = ErrorBlinkStyle.NeverBlink
        If useAlternateIcon Then
            Icon = My.Resources.ResourceShare.Mandatory
        Else
            Icon = My.Resources.ResourceShare.Mandatory
        End If

        RightToLeft = True
    End Sub

    Public Sub SetMandatory(control As Control, Optional ByVal labelCaption As String = "")
        ' SetError is called only when the caption changes, so repeated checks leave the icon
        ' untouched. An empty caption removes the icon.
        If GetError(control) <> labelCaption Then
            SetError(control, labelCaption)
        End If
    End Sub

End Class
