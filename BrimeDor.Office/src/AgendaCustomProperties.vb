' Wraps an Outlook appointment or meeting so its custom values can be read, written, cleared and
' saved through one indexer keyed by RequestCustomProperties. The constructor picks the matching
' AgendaCustomPropertiesBase subclass, and every member then forwards to it.
Imports Microsoft.Office.Interop

Public NotInheritable Class AgendaCustomProperties

    Private _item As AgendaCustomPropertiesBase

    ''' <summary>
    ''' Any other object, Nothing included, falls to Case Else and ends in ApplicationException.
    ''' </summary>
    Public Sub New(ByVal Item As Object)
        Select Case True

            Case TypeOf Item Is Outlook.AppointmentItem
                _item = New AppointmentCustomProperties(CType(Item, Outlook.AppointmentItem))

            Case TypeOf Item Is Outlook.MeetingItem
                _item = New MeetingCustomProperties(CType(Item, Outlook.MeetingItem))

            Case Else
                Throw New System.ApplicationException("Invalid object type")
        End Select
    End Sub
    Public Default Property Prop(ByVal Name As RequestCustomProperties) As Object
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

End Class
