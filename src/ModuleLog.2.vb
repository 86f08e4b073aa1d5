''' <summary>
''' Passes each starter log line on to any handler of the Log event.
''' </summary>
Public Module ModuleLog
    Public Event Log(line As String)

    Public Sub WriteStarterLog(logline As String)
        RaiseEvent Log(logline)
    End Sub
End Module
