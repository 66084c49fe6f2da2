' Public entry point for custom values on a Word document, Outlook mail, Excel workbook or
' PowerPoint presentation. The constructor picks the matching OfficeCustomPropertiesBase subclass,
' and the indexers, Save, Reset and Delete forward to it.
Imports BrimeDor.Office.Exceptions
Imports Microsoft.Office.Interop
Public NotInheritable Class ItemCustomProperties
  Private _item As OfficeCustomPropertiesBase

  Public Sub New(ByVal Item As Object)
    ' Nothing is rejected up front; any other unsupported object ends in ApplicationException
    ' below.
    If Item Is Nothing Then
      Throw New System.ArgumentNullException("activeItem")
    End If
    Select Case True
      Case TypeOf Item Is Microsoft.Office.Interop.Word.Document
        _item = New WordCustomProperties(CType(Item, Microsoft.Office.Interop.Word.Document))

      Case TypeOf Item Is Microsoft.Office.Interop.Outlook.MailItem
        _item = New EmailCustomProperties(CType(Item, Microsoft.Office.Interop.Outlook.MailItem))

      Case TypeOf Item Is Microsoft.Office.Interop.Excel.Workbook
        _item = New ExcelCustomProperties(CType(Item, Microsoft.Office.Interop.Excel.Workbook))

      Case TypeOf Item Is Microsoft.Office.Interop.PowerPoint.Presentation
        _item = New PowerpointCustomProperties(CType(Item, Microsoft.Office.Interop.PowerPoint.Presentation))

      Case Else
        Throw New System.ApplicationException("Invalid object type")
    End Select
  End Sub

  ''' <summary>
  ''' Returns the per-application handler chosen by the constructor, typed as Object.
  ''' </summary>
  Public Function GetItemType() As Object
    Return _item
  End Function
  ''' <summary>
  ''' The string goes through VB's numeric conversion to the enum, so it must hold the member's
  ''' number, such as "2"; a member name raises InvalidCastException. The setter skips a null or
  ''' empty name, while the getter does not check it.
  ''' </summary>
  Public Default Property Item(ByVal Name As String) As Object
    Get
      Return _item.Prop(CType(Name, DocumentCustomProperties))
    End Get
    Set(ByVal value As Object)
      If Not String.IsNullOrEmpty(Name) Then
        _item.Prop(CType(Name, DocumentCustomProperties)) = value
      End If
    End Set
  End Property

  Public Default Property Item(ByVal Name As DocumentCustomProperties) As Object
    Get
      Return _item.Prop(Name)
    End Get
    Set(ByVal value As Object)
      _item.Prop(Name) = value
    End Set
  End Property

  Public Sub Save()
    _item.Save()
  End Sub

  Public Sub Reset()
    _item.Reset()
  End Sub

  Public Sub Delete(ByVal Name As DocumentCustomProperties)
    _item.Delete(Name)
  End Sub
End Class
