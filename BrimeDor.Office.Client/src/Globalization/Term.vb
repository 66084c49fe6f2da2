' Keeps caption text together with a numeric caption id: Term is one mutable caption/id pair, and
' TermCollection is a serializable dictionary from ids to caption strings.
Namespace Globalization

    <Serializable()> _
    Public Class Term

        Private _caption As String
        Private _captionId As Integer

        ''' <summary>
        ''' Both values are stored as given, so a Nothing caption is accepted here.
        ''' </summary>
        Public Sub New(ByVal caption As String, ByVal captionId As Integer)
            _caption = caption
            _captionId = captionId
        End Sub

        Public Property Caption() As String
            Get
                Return _caption
            End Get
            Set(ByVal value As String)
                _caption = value
            End Set
        End Property

        Public Property CaptionId() As Integer
            Get
                Return _captionId
            End Get
            Set(ByVal value As Integer)
                _captionId = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Keys are caption ids and values are caption texts, and since it inherits Dictionary, calling
    ''' Add with an id already present throws.
    ''' </summary>
    <Serializable()> _
    Friend Class TermCollection
        Inherits Dictionary(Of Integer, String)

        '/// <summary>
        '/// Empty constructor. 
        '/// </summary>
        Public Sub New()
        End Sub

    End Class

End Namespace
