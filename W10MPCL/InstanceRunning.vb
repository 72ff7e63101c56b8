Public Module InstanceRunning

    ''' <summary>
    ''' True when another process of this same program is running.
    ''' </summary>
    Public Function InstanceRunning() As Boolean
        Return Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1
    End Function

End Module
