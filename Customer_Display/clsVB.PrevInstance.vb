' Reports whether another process shares this program's process name.
Imports System.Diagnostics

Partial Public Class clsVB

    Public Shared Function PrevInstance() As Boolean
        ' The list includes this process itself.
        If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then
            PrevInstance = True
        Else
            PrevInstance = False
        End If
    End Function


End Class
