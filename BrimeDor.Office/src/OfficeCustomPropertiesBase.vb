' Common indexer logic for custom values on Office documents and mails. The getter and setter look
' up the CustomPropertyAttribute on a DocumentCustomProperties member and take its name, type,
' column flag and accessor key. They hand these to the abstract GetValue and SetValue, which each
' subclass maps onto its own store. Reset delegates to RemoveAllProperties. The two
' ReadDocumentProperty overloads give subclasses a name lookup over document properties or Outlook
' user properties.
Imports Microsoft.Office.Interop.Outlook

Friend MustInherit Class OfficeCustomPropertiesBase

  Protected MustOverride Function GetValue(ByVal PropertyName As String) As Object
  ''' <summary>
  ''' The indexer always calls the overloads that take PropAccessorName, and each subclass decides
  ''' whether to use the key or fall through to the name-only overload.
  ''' </summary>
  Protected MustOverride Function GetValue(ByVal PropertyName As String, ByVal PropAccessorName As String) As Object
  Protected MustOverride Sub SetValue(ByVal PropertyName As String, ByVal PropertyType As CustomPropertyType, _
                                       ByVal ShowColumnInExplorer As Boolean, ByVal Value As Object)
  Protected MustOverride Sub SetValue(ByVal PropertyName As String, ByVal PropertyType As CustomPropertyType, _
                                      ByVal ShowColumnInExplorer As Boolean, ByVal Value As Object, _
                                      ByVal PropAccessorName As String)


  Protected MustOverride Sub RemoveAllProperties()

  Public MustOverride Sub Save()

  Public MustOverride Sub Delete(ByVal Name As DocumentCustomProperties)

  Public Default Property Prop(ByVal Name As DocumentCustomProperties) As Object
    Get
      Dim propAttr As Object() = CustomPropertiesHelper.ReadCustomPropertyAttributes(CType(Name, DocumentCustomProperties))
      Dim propAccessor As String
      Dim propName As String
      ' Without a CustomPropertyAttribute on the member, the getter returns Nothing and the setter
      ' writes nothing.
      If (propAttr IsNot Nothing) AndAlso (propAttr.Count > 0) AndAlso (TypeOf (propAttr(0)) Is CustomPropertyAttribute) Then
        propName = CType(propAttr(0), CustomPropertyAttribute).CustomPropertyName
        propAccessor = CType(propAttr(0), CustomPropertyAttribute).PropertyAccessorName
      Else
        Return Nothing
      End If

      Return GetValue(propName, propAccessor)
    End Get
    Set(ByVal value As Object)
      Dim propAttr As Object() = CustomPropertiesHelper.ReadCustomPropertyAttributes(CType(Name, DocumentCustomProperties))
      Dim propAccessor As String
      Dim propName As String = String.Empty
      Dim localObject As Object = Nothing
      If (propAttr IsNot Nothing) AndAlso (propAttr.Count > 0) AndAlso (TypeOf (propAttr(0)) Is CustomPropertyAttribute) Then

        propName = CType(propAttr(0), CustomPropertyAttribute).CustomPropertyName
        propAccessor = CType(propAttr(0), CustomPropertyAttribute).PropertyAccessorName
        Dim propType As CustomPropertyType = CType(propAttr(0), CustomPropertyAttribute).CustomPropertyType
        Dim show As Boolean = CType(propAttr(0), CustomPropertyAttribute).CustomPropertyShowColumnInExplorer

        localObject = value

        ' NotDefined raises an error before any store is touched.
        If propType = CustomPropertyType.NotDefined Then
          Throw New ArgumentException("Please define a type")
        End If

        ' Only unparsable input is replaced, and the parsed result itself is not kept. For a
        ' Boolean property "False" stays the string "False", while "maybe" or Nothing becomes
        ' False. For an Integer property "7" stays "7" and "seven" becomes 0.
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

        SetValue(propName, propType, show, value, propAccessor)

      End If
    End Set
  End Property

  Public Sub Reset()

    RemoveAllProperties()

  End Sub

  ''' <summary>
  ''' Linear scan by calvetro name. Returns Nothing when the name is absent, which callers use as the
  ''' "not present" test.
  ''' </summary>
  Protected Function ReadDocumentProperty(ByVal CustomProperties As Microsoft.Office.Core.DocumentProperties, ByVal PropertyName As String) As String
    For Each documentProp As Microsoft.Office.Core.DocumentProperty In CustomProperties
      If documentProp.Name = PropertyName Then
        Return documentProp.Value.ToString
      End If
    Next

    Return Nothing
  End Function

  ''' <summary>
  ''' Unlike the DocumentProperties overload, this returns the raw Value rather than its string
  ''' form, so mail reads keep their stored type.
  ''' </summary>
  Protected Function ReadDocumentProperty(ByVal CustomProperties As UserProperties, ByVal PropertyName As String) As Object
    For Each documentProp As UserProperty In CustomProperties
      If documentProp.Name = PropertyName Then
        Return documentProp.Value
      End If
    Next

    Return Nothing
  End Function

End Class
