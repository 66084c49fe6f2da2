Namespace My.Resources

    ''' <summary>
    ''' The images that the task pane and the home page share, embedded from the Images folder
    ''' (blank placeholders where the art is missing). LoadSharedImageResources lists them by name.
    ''' </summary>
    Friend NotInheritable Class SharedImages

        Private Sub New()
        End Sub

        Friend Shared ReadOnly Property Back As Bitmap
            Get
                Return OfficeCore.GetResourceBitmap("Back")
            End Get
        End Property

        Friend Shared ReadOnly Property Forward As Bitmap
            Get
                Return OfficeCore.GetResourceBitmap("Forward")
            End Get
        End Property

        Friend Shared ReadOnly Property Home As Bitmap
            Get
                Return OfficeCore.GetResourceBitmap("Home")
            End Get
        End Property

        Friend Shared ReadOnly Property Maintain As Bitmap
            Get
                Return OfficeCore.GetResourceBitmap("Maintain")
            End Get
        End Property

        Friend Shared ReadOnly Property Customize As Bitmap
            Get
                Return OfficeCore.GetResourceBitmap("Customize")
            End Get
        End Property

        Friend Shared ReadOnly Property Calvetro_Logo As Bitmap
            Get
                Return OfficeCore.GetResourceBitmap("Calvetro_Logo")
            End Get
        End Property

        Friend Shared ReadOnly Property Panorama_Blue As Bitmap
            Get
                Return OfficeCore.GetResourceBitmap("Panorama_Blue")
            End Get
        End Property

    End Class

End Namespace
