' Holds one named profile setting as a name, a setting type from the profile data layer and an
' untyped value. The properties read and write their backing fields directly, with no checking or
' conversion.
Namespace OfficeModel
Public Class ProfileSetting

#Region " Members "
    Private _name As String
    Private _type As DocumentModel.ProfileDataLayer.SettingTypeEnum
    ''' <summary>
    ''' Stored as Object and never compared with _type, so callers must keep the value consistent
    ''' with the declared type.
    ''' </summary>
    Private _value As Object
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Fields keep their defaults: Name and Value are Nothing and Type is the enum's zero value.
    ''' </summary>
    Public Sub New()
    End Sub
#End Region

#Region " Properties "
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property
    Public Property Type() As DocumentModel.ProfileDataLayer.SettingTypeEnum
        Get
            Return _type
        End Get
        Set(ByVal Value As DocumentModel.ProfileDataLayer.SettingTypeEnum)
            _type = Value
        End Set
    End Property
    Public Property Value() As Object
        Get
            Return _value
        End Get
        Set(ByVal Value As Object)
            _value = Value
        End Set
    End Property
#End Region
End Class
End Namespace
