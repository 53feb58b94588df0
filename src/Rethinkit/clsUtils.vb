Imports Microsoft.Win32

Namespace Global.Rethinkit
    Public Class clsUtils
        ''' <summary>Outlook's path as App Paths gives it; "" when Outlook has none.</summary>
        Public Shared Function GetOutlookExePath() As String
            Using rk As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\OUTLOOK.EXE")
                If rk Is Nothing Then Return ""
                Return CStr(rk.GetValue("", ""))
            End Using
        End Function

        ''' <summary>
        ''' The running processes of that name. Mono names a process that this one started by its
        ''' full path, so the name is compared without its folder.
        ''' </summary>
        Private Shared Function ProcessesNamed(ByVal strName As String) As Process()
            Dim lstNamed As New List(Of Process)
            For Each prc As Process In Process.GetProcesses()
                Try
                    If String.Compare(IO.Path.GetFileName(prc.ProcessName), strName, True) = 0 Then lstNamed.Add(prc)
                Catch ex As InvalidOperationException
                    ' The process has ended meanwhile.
                End Try
            Next
            Return lstNamed.ToArray()
        End Function

        Public Shared Function ProcessIsRunning(ByVal strName As String) As Boolean
            Return ProcessesNamed(strName).Length > 0
        End Function

        ''' <summary>Brings a running process of that name forward, or starts strExePath.</summary>
        Public Shared Sub ProcessActivate(ByVal strName As String, ByVal strExePath As String)
            Dim prcRunning() As Process = ProcessesNamed(strName)
            If prcRunning.Length > 0 Then
                AppActivate(prcRunning(0).Id)
            Else
                StartProcess(strExePath, "", ProcessWindowStyle.Normal)
            End If
        End Sub

        Public Shared Sub Explore(ByVal strFolder As String)
            Process.Start("explorer.exe", """" & strFolder & """")
        End Sub

        Public Shared Sub ExploreAndSelect(ByVal strFile As String)
            Process.Start("explorer.exe", "/select,""" & strFile & """")
        End Sub

        Public Shared Function AskYesNo(ByVal strText As String, ByVal strTitle As String) As Boolean
            Return MessageBox.Show(strText, strTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
        End Function

        ''' <summary>Opens a program, document or address through the shell.</summary>
        Public Shared Sub StartProcess(ByVal strFile As String, ByVal strArgs As String, ByVal pws As ProcessWindowStyle)
            Dim psi As New ProcessStartInfo(strFile, strArgs)
            psi.UseShellExecute = True
            psi.WindowStyle = pws
            Try
                Process.Start(psi)
            Catch ex As System.ComponentModel.Win32Exception When Environment.OSVersion.Platform = PlatformID.Unix
                ' Mono's shell execute opens no document or address, so the desktop's xdg-open does.
                Process.Start("xdg-open", """" & strFile & """")
            End Try
        End Sub

        Public Shared Sub OpenDocOrApp(ByVal strFile As String, ByVal strArgs As String)
            StartProcess(strFile, strArgs, ProcessWindowStyle.Normal)
        End Sub
    End Class
End Namespace
