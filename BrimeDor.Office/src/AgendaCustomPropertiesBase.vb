' Reads, writes and deletes agenda custom values held as named MAPI properties, through the
' Outlook PropertyAccessor given to the constructor. Each RequestCustomProperties member gets its
' storage name from the CustomPropertyAttribute on its enum field, and the key is this class's
' prefix plus that name. The Prop setter normalises Boolean and Integer input before writing.
' Reset walks the whole enum, and subclasses supply Save for the item that owns the accessor.
Imports Microsoft.Office.Interop

Friend MustInherit Class AgendaCustomPropertiesBase


  ''' <summary>
  ''' Key prefix for every agenda value; the attribute's own PropertyAccessorName is not used here,
  ''' so agenda keys are not the ones the attribute builds.
  ''' </summary>
  Private Const PropertyNameSpace As String = "http://schemas.microsoft.com/mapi/string/{29030200-0000-0000-C000-000000000046}/"

  Private _userProperties As Outlook.PropertyAccessor

  Public MustOverride Sub Save()

  Public Default Property Prop(ByVal Name As RequestCustomProperties) As Object
    Get

      ' A member without a CustomPropertyAttribute yields no name, so the getter returns Nothing
      ' for it instead of failing.
      Dim propAttr As Object() = CustomPropertiesHelper.ReadCustomPropertyAttributes(CType(Name, RequestCustomProperties))
      Dim propName As String
      If (propAttr IsNot Nothing) AndAlso (propAttr.Count > 0) AndAlso (TypeOf (propAttr(0)) Is CustomPropertyAttribute) Then
        propName = CType(propAttr(0), CustomPropertyAttribute).CustomPropertyName

      Else
        Return Nothing
      End If

      Return ReadRequestProperty(_userProperties, propName)

    End Get
    Set(ByVal value As Object)

      Dim propAttr As Object() = CustomPropertiesHelper.ReadCustomPropertyAttributes(CType(Name, RequestCustomProperties))
      Dim propName As String = String.Empty
      Dim localObject As Object = Nothing

      ' Without the attribute the setter writes nothing and raises no error.
      If (propAttr IsNot Nothing) AndAlso (propAttr.Count > 0) AndAlso (TypeOf (propAttr(0)) Is CustomPropertyAttribute) Then


        propName = CType(propAttr(0), CustomPropertyAttribute).CustomPropertyName

        Dim propType As CustomPropertyType = CType(propAttr(0), CustomPropertyAttribute).CustomPropertyType
        Dim show As Boolean = CType(propAttr(0), CustomPropertyAttribute).CustomPropertyShowColumnInExplorer

        localObject = value

        If propType = CustomPropertyType.NotDefined Then
          Throw New ArgumentException("Please define a type")
        End If

        ' Only input that does not parse is replaced. For a Boolean property "True" is kept as it
        ' came, while "yes" or Nothing becomes False; for an Integer property "42" is kept and
        ' "abc" becomes 0. Other types pass through untouched.
        Select Case propType

          Case CustomPropertyType.Boolean
            Dim res As Boolean = True
            If Boolean.TryParse(CType(localObject, String), res) = False Then
              localObject = False
            End If

          Case CustomPropertyType.Integer
            Dim res As Integer = 0
            If Integer.TryParse(CType(localObject, String), res) = False Then
              localObject = 0
            End If
        End Select

        value = localObject

        _userProperties.SetProperty(PropertyNameSpace & propName, value)


      End If
    End Set
  End Property

  Public Sub Reset()

    ' Deletes every attributed RequestCustomProperties member in enum order. A property that was
    ' never set cannot be deleted; it is skipped and the loop goes on with the others.
    Try
      For Each na As RequestCustomProperties In [Enum].GetValues(GetType(RequestCustomProperties))

        Dim propAttr As Object() = CustomPropertiesHelper.ReadCustomPropertyAttributes(CType(na, RequestCustomProperties))

        Dim propName As String
        If (propAttr IsNot Nothing) AndAlso (propAttr.Count > 0) AndAlso (TypeOf (propAttr(0)) Is CustomPropertyAttribute) Then
          propName = CType(propAttr(0), CustomPropertyAttribute).CustomPropertyName

          Try
            _userProperties.DeleteProperty(PropertyNameSpace & propName)
          Catch ex As Exception
          End Try

        End If

      Next

    Catch ex As Exception

    End Try

  End Sub

  ''' <summary>
  ''' Any failure of GetProperty, such as a key never written, becomes Nothing, so callers cannot
  ''' tell an absent value from an unreadable one.
  ''' </summary>
  Private Function ReadRequestProperty(ByVal CustomProperties As Outlook.PropertyAccessor, ByVal PropertyName As String) As Object
    Try
      Return CustomProperties.GetProperty(PropertyNameSpace & PropertyName)
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

  Public Sub New(ByVal UserProperties As Outlook.PropertyAccessor)
    _userProperties = UserProperties
  End Sub

End Class
