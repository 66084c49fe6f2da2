Namespace Personalization
    ''' <summary>
    ''' Implicit values run 0 to 4 in declaration order; reordering changes them.
    ''' </summary>
    Public Enum MostRecentUsedDefaultType
        Email
        Agenda
        MSWord
        MSExcel
        MSPowerPoint
    End Enum
End Namespace
