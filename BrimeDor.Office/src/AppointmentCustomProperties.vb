' Binds the agenda property logic to an Outlook appointment: the base class works on the
' appointment's PropertyAccessor, and Save saves the appointment.
Imports Microsoft.Office.Interop

Friend Class AppointmentCustomProperties
    Inherits AgendaCustomPropertiesBase

    Private _appointmentItem As Outlook.AppointmentItem

    Public Overrides Sub Save()
        _appointmentItem.Save()
    End Sub

    Public Sub New(ByVal Item As Outlook.AppointmentItem)
        MyBase.New(Item.PropertyAccessor)
        _appointmentItem = Item

    End Sub

End Class
