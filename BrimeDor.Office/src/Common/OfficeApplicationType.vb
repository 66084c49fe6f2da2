' Office application kinds, numbered 0 to 5; Word is zero.
Namespace Common
    Public Enum OfficeApplicationType
        Word
        Excel
        PowerPoint
        OutlookMail
        OutlookAppointment
        OutlookMeeting
    End Enum
End Namespace
