' Stand-in for the handheld's SetSystemPowerState (coredll.dll).
' A reset request (flags And &H800000, POWER_STATE_RESET) is only recorded: one line with the
' date/time appended to windows\reset.log under the current directory (the handheld's root),
' then the program is ended as a restart would end it. This machine is never restarted.
Imports System.IO

Namespace Handheld
    Public Class Device
        Public Shared Function SetSystemPowerState(ByVal state As String, ByVal flags As Integer, ByVal options As Integer) As Integer
            If (flags And &H800000) <> 0 Then
                Dim folder As String = Path.Combine(Environment.CurrentDirectory, "windows")
                Directory.CreateDirectory(folder)
                File.AppendAllText(Path.Combine(folder, "reset.log"),
                                   "reset requested " & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & Environment.NewLine)
                System.Windows.Forms.Application.Exit()
            End If
            Return 0
        End Function
    End Class
End Namespace
