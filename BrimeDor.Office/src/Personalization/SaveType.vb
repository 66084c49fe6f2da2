Namespace Personalization
    ''' <summary>
    ''' Manual is 0, the default. Values run 0 to 3 in declaration order.
    ''' </summary>
    Public Enum SaveType
        Manual
        Automatic
        Force
        Scheduled
    End Enum
End Namespace
