Namespace My.Resources

    ''' <summary>
    ''' The images and icon that the controls share, embedded in this assembly from the Resources
    ''' folder (blank placeholders where the art is missing).
    ''' </summary>
    Friend NotInheritable Class ResourceShare

        Private Sub New()
        End Sub

        Private Shared Function Stream(ByVal fileName As String) As IO.Stream
            Return GetType(ResourceShare).Assembly.GetManifestResourceStream("BrimeDor.Office.Controls.Resources." & fileName)
        End Function

        Private Shared Function Image(ByVal name As String) As Bitmap
            Return New Bitmap(Stream(name & ".png"))
        End Function

        ''' <summary>The icon that marks a mandatory field.</summary>
        Friend Shared ReadOnly Property Mandatory As Icon
            Get
                Return New Icon(Stream("Mandatory.ico"))
            End Get
        End Property

        Friend Shared ReadOnly Property BrowserSmall As Bitmap
            Get
                Return Image("BrowserSmall")
            End Get
        End Property

        Friend Shared ReadOnly Property Create As Bitmap
            Get
                Return Image("Create")
            End Get
        End Property

        Friend Shared ReadOnly Property Delete As Bitmap
            Get
                Return Image("Delete")
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSmall As Bitmap
            Get
                Return Image("DeleteSmall")
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSmallHighlight As Bitmap
            Get
                Return Image("DeleteSmallHighlight")
            End Get
        End Property

    End Class

End Namespace
