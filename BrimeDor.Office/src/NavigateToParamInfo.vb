' Holds one name and value pair for a navigate-to action, written to XML as the attributes name
' and paramvalue. The Serializable mark also lets it be copied by binary formatting along with
' objects that contain it.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.Serialization.Formatters.Binary
Imports BrimeDor.Office.Client.Collections
Imports BrimeDor.Office.Client.Services.MetadataService
Imports BrimeDor.Office.Client.Utils
''' <summary>
''' Represents an information of Navigate to action.
''' </summary>
<Serializable()> _
Public Class NavigateToParamInfo

#Region " Constructors "

    ''' <summary>
    ''' XmlSerializer needs this public parameterless constructor to rebuild instances when reading
    ''' XML.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' VB names are case-insensitive, so _name here is the same field as _Name.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal paramValue As String)
        _name = name
        _paramValue = paramValue
    End Sub

#End Region

#Region " Public Properties "

    Private _Name As String
    <System.Xml.Serialization.XmlAttribute(AttributeName:="name"), System.ComponentModel.DefaultValue("")> _
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    Private _paramValue As String
    ''' <summary>
    ''' XmlSerializer skips writing this attribute when the value equals the declared default.
    ''' </summary>
    <System.Xml.Serialization.XmlAttribute(AttributeName:="paramvalue"), System.ComponentModel.DefaultValue("")> _
    Public Property paramValue() As String
        Get
            Return _paramValue
        End Get
        Set(ByVal Value As String)
            _paramValue = Value
        End Set
    End Property

#End Region

End Class
