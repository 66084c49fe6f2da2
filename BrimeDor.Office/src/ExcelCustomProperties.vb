' Stores custom values as custom document properties of an Excel workbook. The accessor name
' passed by the base class is ignored, so reads and writes always go to CustomDocumentProperties
' by plain name. A write deletes and re-adds the property. Delete removes one attributed member,
' and Reset removes every property whose name starts with eSyn.
Imports Microsoft.Office.Core

Friend Class ExcelCustomProperties
  Inherits OfficeCustomPropertiesBase

  Private _excelWorkbook As Microsoft.Office.Interop.Excel.Workbook

  Public Sub New(ByVal Item As Microsoft.Office.Interop.Excel.Workbook)
    _excelWorkbook = Item
  End Sub

  Protected Overrides Function GetValue(ByVal PropertyName As String, ByVal PropAccessorName As String) As Object
    Return GetValue(PropertyName)
  End Function

  Protected Overrides Function GetValue(ByVal PropertyName As String) As Object
    ' Values come back as strings from ReadDocumentProperty; for example, a stored Integer 5 is
    ' read as "5".
    Return ReadDocumentProperty(CType(_excelWorkbook.CustomDocumentProperties, DocumentProperties), PropertyName)
  End Function

  Public Overrides Sub Delete(ByVal Name As DocumentCustomProperties)
    Dim propAttr As Object() = CustomPropertiesHelper.ReadCustomPropertyAttributes(Name)
    If (propAttr IsNot Nothing) AndAlso (propAttr.Count > 0) AndAlso (TypeOf (propAttr(0)) Is CustomPropertyAttribute) Then
      Dim propName As String = CType(propAttr(0), CustomPropertyAttribute).CustomPropertyName

      Dim properties As DocumentProperties

      properties = CType(_excelWorkbook.CustomDocumentProperties, DocumentProperties)
      ' ReadDocumentProperty doubles as the existence test, so deleting an absent name does
      ' nothing instead of failing in the indexer.
      If ReadDocumentProperty(properties, propName) IsNot Nothing Then
        properties(propName).Delete()
      End If

    End If
  End Sub

  Public Overrides Sub Save()
    _excelWorkbook.Save()
  End Sub

  Protected Overrides Sub SetValue(ByVal PropertyName As String, ByVal PropertyType As CustomPropertyType, _
                                   ByVal ShowColumnInExplorer As Boolean, ByVal Value As Object, ByVal PropAccessorName As String)
    Me.SetValue(PropertyName, PropertyType, ShowColumnInExplorer, Value)

  End Sub

  Protected Overrides Sub SetValue(ByVal PropertyName As String, ByVal PropertyType As CustomPropertyType, _
                                   ByVal ShowColumnInExplorer As Boolean, ByVal Value As Object)
    Dim props As DocumentProperties
      props = CType(_excelWorkbook.CustomDocumentProperties, DocumentProperties)
      ' Delete then Add replaces both the old value and the old type. Add receives the
      ' CustomPropertyType as is, with no link to content and no link source.
      If ReadDocumentProperty(props, PropertyName) IsNot Nothing Then
        props(PropertyName).Delete()
      End If
      props.Add(PropertyName, False, PropertyType, Value, Reflection.Missing.Value)
  End Sub

  Protected Overrides Sub RemoveAllProperties()
    Dim properties As DocumentProperties

    properties = CType(_excelWorkbook.CustomDocumentProperties, DocumentProperties)
    ' Walks backwards by index, so a deletion leaves the properties still to be visited in place.
    For i As Integer = properties.Count To 1 Step -1
      Dim prop As DocumentProperty = properties(i)
      ' StartsWith is case-sensitive here, so a name beginning with "ESYN" is kept.
      If prop.Name.StartsWith("eSyn") Then
        prop.Delete()
      End If
    Next
  End Sub

End Class
