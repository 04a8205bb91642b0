''' <summary>
''' The Windows CE notification events that Win32.CeRunAppAtEvent registers a program for, with the
''' numbers Windows CE gives them. None removes every registration of the program.
''' </summary>
Public Enum NotificationEvent
    None = 0
    Wakeup = 11
End Enum
