' Binds the agenda property logic to an Outlook meeting item: the base class works on its
' PropertyAccessor, and Save saves the meeting.
Imports Microsoft.Office.Interop

Friend Class MeetingCustomProperties
    Inherits AgendaCustomPropertiesBase

    Private _meetingItem As Outlook.MeetingItem

    Public Overrides Sub Save()

        _meetingItem.Save()


    End Sub
    Public Sub New(ByVal Item As Outlook.MeetingItem)
        MyBase.New(Item.PropertyAccessor)
        _meetingItem = Item
    End Sub

End Class
