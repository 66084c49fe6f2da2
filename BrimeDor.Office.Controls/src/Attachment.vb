''' <summary>
''' Holds one attachment as an ID, a byte array exposed through b, a name, an extension and a size,
''' each kept in its own field with plain get and set access. Size is stored on its own and is not
''' computed from the byte array. The two-argument constructor fills only the ID and the bytes.
''' </summary>
Public Class Attachment
    Private _id As Guid
    Private _attachment As Byte()
    Private _name As String
    Private _extension As String
    Private _size As Long

    Public Sub New()

    End Sub

    Public Sub New(ByVal id As Guid, ByVal attachment As Byte())
        Me._id = id
        Me._attachment = attachment
    End Sub

    Public Property ID() As Guid
        Get
            Return Me._id
        End Get
        Set(ByVal value As Guid)
            Me._id = value
        End Set
    End Property

    Public Property b() As Byte()
        Get
            Return Me._attachment
        End Get
        Set(ByVal value As Byte())
            Me._attachment = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return Me._name
        End Get
        Set(ByVal value As String)
            Me._name = value
        End Set
    End Property

    Public Property Extension() As String
        Get
            Return Me._extension
        End Get
        Friend Set(ByVal value As String)
            Me._extension = value
        End Set
    End Property

    Public Property Size() As Long
        Get
            Return Me._size
        End Get
        Set(ByVal value As Long)
            Me._size = value
        End Set
    End Property
End Class
