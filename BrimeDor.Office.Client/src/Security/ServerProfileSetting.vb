' Holds one server profile: the name used as its collection key, the user credentials, and whether
' the profile should be written to disk.
Option Explicit On
Option Strict On

Imports BrimeDor.Office.Client.Collections

Namespace Security

  Public Class ServerProfileSetting
    Implements INamedItem

    Private _name As String
    Private _user As User
    Private _isPersist As Boolean

    Public Property Name As String Implements INamedItem.Name
      Get
        Return _name
      End Get
      Set(ByVal value As String)
        _name = value
      End Set
    End Property

    Public Property User As User
      Get
        Return _user
      End Get
      Set(ByVal value As User)
        _user = value
      End Set
    End Property

    ''' <summary>
    ''' Only profiles with this set are written by ServerProfileCollection.WriteXml; profiles read
    ''' back from the file have it set to True.
    ''' </summary>
    Public Property IsPersist As Boolean
      Get
        Return _isPersist
      End Get
      Set(ByVal value As Boolean)
        _isPersist = value
      End Set
    End Property

  End Class
End Namespace
