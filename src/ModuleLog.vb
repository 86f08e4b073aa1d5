''' <summary>
''' Passes starter log lines on to any handler of Log.
''' </summary>
Public Module ModuleLog

    Public Event Log(line As String)

    Public Sub WriteStarterLog(logline As String)
        RaiseEvent Log(logline)
    End Sub

End Module
