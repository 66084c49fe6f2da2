Namespace Personalization
    ''' <summary>
    ''' Implicit values run 0 to 6 in declaration order; reordering changes them.
    ''' </summary>
    Public Enum QuickSaveDefaultType
        AgendaAppointmentIn
        AgendaAppointmentOut
        EmailIn
        EmailOut
        MSWord
        MSExcel
        MSPowerPoint
    End Enum
End Namespace
