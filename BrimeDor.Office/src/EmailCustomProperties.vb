' Stores custom values on an Outlook mail in two places: as MAPI named properties through the
' item's PropertyAccessor, keyed by the attribute's PropertyAccessorName, and as entries in the
' item's UserProperties collection. Reads and writes try the accessor first. They fall back to
' user properties when no accessor name is given or the accessor call throws. Reset removes the
' user properties whose names start with eSyn, plus one fixed accessor property.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Outlook

Friend Class EmailCustomProperties
  Inherits OfficeCustomPropertiesBase

  Private _outlookMailItem As MailItem

  Public Sub New(ByVal Item As MailItem)
    _outlookMailItem = Item
  End Sub

  ''' <summary>
  ''' An accessor value wins when GetProperty succeeds; otherwise the user property of the same name
  ''' is returned, or Nothing if there is none.
  ''' </summary>
  Protected Overrides Function GetValue(ByVal PropertyName As String, ByVal PropAccessorName As String) As Object
    If String.IsNullOrEmpty(PropAccessorName) Then
      Return GetValue(PropertyName)
    Else
      Try
        Dim value As Object = _outlookMailItem.PropertyAccessor.GetProperty(PropAccessorName)
        Return value
      Catch ex As System.Exception
        Dim value As Object = GetValue(PropertyName)
        Return value
      End Try
    End If
  End Function

  Protected Overrides Function GetValue(ByVal PropertyName As String) As Object
    Return ReadDocumentProperty(_outlookMailItem.UserProperties, PropertyName)
  End Function

  Public Overrides Sub Delete(ByVal Name As DocumentCustomProperties)
    Dim propAttr As Object() = CustomPropertiesHelper.ReadCustomPropertyAttributes(Name)
    If (propAttr IsNot Nothing) AndAlso (propAttr.Count > 0) AndAlso (TypeOf (propAttr(0)) Is CustomPropertyAttribute) Then
      Dim propName As String = CType(propAttr(0), CustomPropertyAttribute).CustomPropertyName

      ' A mail keeps its values as user properties and through PropertyAccessor, so both go. An
      ' absent accessor value makes DeleteProperty throw, which is ignored.
      Dim userProperty As UserProperty = _outlookMailItem.UserProperties.Find(propName)
      If userProperty IsNot Nothing Then
        userProperty.Delete()
      End If
      Try
        _outlookMailItem.PropertyAccessor.DeleteProperty(CType(propAttr(0), CustomPropertyAttribute).PropertyAccessorName)
      Catch ex As System.Exception
      End Try

    End If
  End Sub

  Public Overrides Sub Save()
    _outlookMailItem.Save()
  End Sub

  Protected Overrides Sub SetValue(ByVal PropertyName As String, ByVal PropertyType As CustomPropertyType, _
                                   ByVal ShowColumnInExplorer As Boolean, ByVal Value As Object, ByVal PropAccessorName As String)
    ' A Nothing value is dropped without writing anything, so it cannot clear a property; Delete
    ' does that.
    If Value Is Nothing Then
      Return
    End If


    If String.IsNullOrEmpty(PropAccessorName) Then
      Me.SetValue(PropertyName, PropertyType, ShowColumnInExplorer, Value)
    Else
      ' After a successful accessor write, only eSynDocSavedToSynergy is also copied into user
      ' properties, and every other name lives in the accessor alone. A failed accessor write
      ' stores the value as a user property instead.
      Try
        _outlookMailItem.PropertyAccessor.SetProperty(PropAccessorName, Value)

        If PropertyName.ToString().Equals("eSynDocSavedToSynergy") Then
          Me.SetValue(PropertyName, PropertyType, ShowColumnInExplorer, Value)
        End If
      Catch ex As System.Exception
        Me.SetValue(PropertyName, PropertyType, ShowColumnInExplorer, Value)
      End Try
    End If

  End Sub

  Protected Overrides Sub SetValue(ByVal PropertyName As String, ByVal PropertyType As CustomPropertyType, _
                                   ByVal ShowColumnInExplorer As Boolean, ByVal Value As Object)
    ' The property is replaced rather than updated: an existing entry of the same name is removed
    ' first, so Add can recreate it with the requested type and column flag.
    Dim item As ItemProperty = CType(_outlookMailItem.UserProperties.Find(PropertyName), ItemProperty)
    If item IsNot Nothing Then
      Dim propCount As Integer = _outlookMailItem.UserProperties.Count

      ' The backwards scan stops at its first hit, so with duplicate names only the
      ' highest-indexed one goes.
      For i As Integer = propCount To 1 Step -1
        If _outlookMailItem.UserProperties.Item(i).Name = PropertyName Then
          _outlookMailItem.UserProperties.Remove(i)
          Exit For
        End If
      Next
    End If

    item = CType(_outlookMailItem.UserProperties.Add(PropertyName, Tools.OutlookCustomPropertyTypeMapping(PropertyType), ShowColumnInExplorer), ItemProperty)
    item.Value = Value

  End Sub

  Protected Overrides Sub RemoveAllProperties()

    ' Counts down because Remove shifts the later indexes; counting up would skip the entry after
    ' each removal.
    For i As Integer = _outlookMailItem.UserProperties.Count To 1 Step -1
      If _outlookMailItem.UserProperties.Item(i).Name.StartsWith("eSyn") Then
        _outlookMailItem.UserProperties.Remove(i)
      End If
    Next

    Try
      _outlookMailItem.PropertyAccessor.DeleteProperty("http://schemas.microsoft.com/mapi/string/{183B99EC-EF7E-46ac-ACA0-28D06BEE1604}/eSynDocSavedToSynergy")
    Catch ex As System.Exception

    End Try


  End Sub

End Class
