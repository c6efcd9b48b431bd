Namespace Logging

    ''' <summary>
    ''' Severity of a log entry, lowest first. A listener writes the entries at or above its level.
    ''' The values run 0 to 4 in this order, because Settings maps its drop-downs to them by index.
    ''' </summary>
    Public Enum LogLevel
        Debug = 0
        Info = 1
        Warning = 2
        [Error] = 3
        Fatal = 4
    End Enum

End Namespace
