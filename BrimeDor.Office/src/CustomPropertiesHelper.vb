' Shared helpers for the custom property classes. One clears the custom values on an active Office
' item by choosing the document or agenda wrapper; the other reads the attributes on an enum
' member, which every wrapper uses to map members to stored names.
Imports System.Reflection
Imports BrimeDor.Office.Exceptions
Public Class CustomPropertiesHelper


  Public Shared Sub ResetCustomerPropertiesInActiveItem(ByRef activeItem As Object)
    Try
      ' Items of other types fall through with no effect; any failure in construction or Reset is
      ' rethrown wrapped in OfficeApplicationException.
      Select Case True
        Case TypeOf activeItem Is Microsoft.Office.Interop.Outlook.MailItem, _
        TypeOf activeItem Is Microsoft.Office.Interop.Excel.Workbook, _
        TypeOf activeItem Is Microsoft.Office.Interop.Word.Document, _
        TypeOf activeItem Is Microsoft.Office.Interop.PowerPoint.Presentation
          Dim itemCustomProperties As ItemCustomProperties = New ItemCustomProperties(activeItem)
          itemCustomProperties.Reset()

        Case TypeOf activeItem Is Microsoft.Office.Interop.Outlook.AppointmentItem, _
          TypeOf activeItem Is Microsoft.Office.Interop.Outlook.MeetingItem
          Dim agendaCustomProperties As AgendaCustomProperties = New AgendaCustomProperties(activeItem)
          agendaCustomProperties.Reset()
      End Select

    Catch ex As Exception
      Throw New OfficeApplicationException("Unable to reset custom properties in active item", ex)
    End Try
  End Sub

  Public Shared Function ReadCustomPropertyAttributes(ByVal Field As Object) As Object()
    ' A boxed enum value gives its enum type and member name, so member X finds field X. A number
    ' with no named member prints as digits, finds no field and returns Nothing.
    Dim fi As FieldInfo = Field.[GetType]().GetField(Field.ToString())

    If fi IsNot Nothing Then
      Return fi.GetCustomAttributes(True)
    End If

    Return Nothing
  End Function


End Class
