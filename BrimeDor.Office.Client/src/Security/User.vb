' Builds a user identity from a login name and password, splitting or taking a domain and packing
' the parts into a NetworkCredential. That credential is visible only inside the assembly. The
' name, domain and credential are set once by a constructor through private setters.
' IsAuthenticated starts False and can be changed only by code in the same assembly.
#Region " Imports "

Imports System.ServiceModel

#End Region

Namespace Security
    ''' <summary>
    ''' Currently used object which authenticates by password, but could be extended with finger prints, ...
    ''' </summary>
    ''' <remarks></remarks>
    Public Class User

#Region " Properties "

        Public Property UserName() As String
            Get
                Return Me._userName
            End Get
            Private Set(ByVal value As String)
                Me._userName = value
            End Set
        End Property
        Private _userName As String

        ''' <summary>
        ''' Kept private, so the password leaves the object only inside Credential.
        ''' </summary>
        Private Property Password() As String
            Get
                Return Me._password
            End Get
            Set(ByVal value As String)
                Me._password = value
            End Set
        End Property
        Private _password As String

        Public Property DomainName() As String
            Get
                Return Me._domainName
            End Get
            Private Set(ByVal value As String)
                Me._domainName = value
            End Set
        End Property
        Private _domainName As String

        Friend Property Credential() As System.Net.NetworkCredential
            Get
                Return Me._credential
            End Get
            Private Set(ByVal value As System.Net.NetworkCredential)
                Me._credential = value
            End Set
        End Property
        Private _credential As System.Net.NetworkCredential

        Public Property IsAuthenticated() As Boolean
            Get
                Return Me._isAuthenticated
            End Get
            Friend Set(ByVal value As Boolean)
                Me._isAuthenticated = value
            End Set
        End Property
        Private _isAuthenticated As Boolean

#End Region

#Region " Constructors "

        ''' <summary>
        ''' This constructor always throws, so a User can only be made with a name and password.
        ''' </summary>
        Public Sub New()
            Throw New Exception("Must provide username and password")
        End Sub

        Public Sub New(ByVal username As String, ByVal password As String)
            ' The split uses the last backslash, so "a\b\c" gives domain "a\b" and user "c". A
            ' backslash at index 0 is not counted, so "\c" stays whole as the user name. Without a
            ' split, DomainName stays Nothing. A Nothing username throws here.
            If username.LastIndexOf("\") > 0 Then
                Me.DomainName = username.Substring(0, username.LastIndexOf("\"))
                Me.UserName = username.Substring(username.LastIndexOf("\") + 1, username.Length - username.LastIndexOf("\") - 1)
            Else
                Me.UserName = username
            End If

            Me.Password = password
            ' Built after the split, so the credential gets the bare user name and the domain
            ' separately.
            Me.Credential = New System.Net.NetworkCredential(Me.UserName, Me.Password, Me.DomainName)

        End Sub

        ''' <summary>
        ''' The username is taken as is, with no backslash split, so any domain prefix in it stays
        ''' in UserName.
        ''' </summary>
        Public Sub New(ByVal username As String, ByVal password As String, ByVal domainname As String)
            Me.UserName = username
            Me.Password = password
            Me.DomainName = domainname
            Me.Credential = New System.Net.NetworkCredential(Me.UserName, Me.Password, Me.DomainName)

        End Sub

#End Region

    End Class
End Namespace
