Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts on a fresh profile store (the two sample profiles, no archives), no saved
''' lists and default settings, with Outlook installed by its stand-in and not running. Its files
''' live in Work; the stand-ins' scripts write what they were asked to open into StubsLog.
''' </summary>
Public MustInherit Class UiTest
    Implements IDisposable

    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."))
    Public Shared ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "SmartPST.Tests")
    Public Shared ReadOnly StubsLog As String = Path.Combine(Work, "stubs.log")
    Public Shared ReadOnly Store As String = Path.Combine(Work, "config/ProfMan/profiles.xml")
    Private Shared bInstalled As Boolean

    Protected Sub New()
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
        Directory.CreateDirectory(Path.GetDirectoryName(Store))
        File.Copy(Path.Combine(Root, "stubs/ProfMan/profiles.sample.xml"), Store)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Work, "config"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Work, "data"))
        Environment.SetEnvironmentVariable("STUBS_LOG", StubsLog)
        If Not bInstalled Then Process.Start(Path.Combine(Root, "stubs/Outlook/OUTLOOK.EXE"), "/install").WaitForExit()
        bInstalled = True
        SmartPST.My.Settings.Reset()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            frm.Close()
        Next
        WaitFor(Function()
                    For Each prc As Process In Process.GetProcesses()
                        Try
                            If Path.GetFileName(prc.ProcessName) = "Outlook" Then prc.Kill()
                        Catch ex As InvalidOperationException
                        End Try
                    Next
                    Return Not Rethinkit.clsUtils.ProcessIsRunning("Outlook")
                End Function)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Starts the program as its users do, in a process of its own, with these settings saved
    ''' where Mono keeps them for it (setting name and value, in pairs).
    ''' </summary>
    Protected Shared Function StartProgram(ByVal strArgs As String, ParamArray strSettings() As String) As Process
        Dim strExe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory.Replace("/tests/bin/", "/src/bin/"), "SmartPST.exe")
        Dim strHash As String = String.Concat(Security.Cryptography.SHA1.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(New Uri(strExe).AbsoluteUri)).Select(Function(b) b.ToString("x2")))
        Dim strConfig As String = Path.Combine(Work, "data/SmartPST/SmartPST.exe_Url_" & strHash & "/user.config")
        Directory.CreateDirectory(Path.GetDirectoryName(strConfig))
        Dim strValues As String = ""
        For i As Integer = 0 To strSettings.Length - 1 Step 2
            strValues &= "<setting name=""" & strSettings(i) & """ serializeAs=""String""><value>" & strSettings(i + 1) & "</value></setting>"
        Next
        File.WriteAllText(strConfig, "<configuration><configSections><sectionGroup name=""userSettings"" type=""System.Configuration.UserSettingsGroup, System""><section name=""SmartPST.My.MySettings"" type=""System.Configuration.ClientSettingsSection, System"" /></sectionGroup></configSections><userSettings><SmartPST.My.MySettings>" & strValues & "</SmartPST.My.MySettings></userSettings></configuration>")
        Return Process.Start(New ProcessStartInfo("mono", """" & strExe & """ " & strArgs) With {.UseShellExecute = False})
    End Function

    ''' <summary>A PST file: the signature, then the display name it holds.</summary>
    Protected Shared Function Pst(ByVal strName As String, Optional ByVal strDisplayName As String = "") As String
        Dim strPath As String = Path.Combine(Work, strName & ".pst")
        File.WriteAllText(strPath, "!BDN" & strDisplayName)
        Return strPath
    End Function

    ''' <summary>The main window as the program opens it: My.Forms' frmMain, shown.</summary>
    Protected Shared Function OpenMain() As frmMain
        Dim frm As frmMain = SmartPST.My.MyProject.Forms.frmMain
        frm.Show()
        Return frm
    End Function

    ''' <summary>Calls a private member, such as an event handler.</summary>
    Protected Shared Function Run(ByVal obj As Object, ByVal strMember As String, ParamArray args() As Object) As Object
        Return obj.GetType().GetMethod(strMember, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(obj, args)
    End Function

    ''' <summary>Drops the files on the grid, as the file manager does.</summary>
    Protected Shared Sub Drop(ByVal frm As frmMain, ParamArray strPaths() As String)
        Run(frm, "dgvPSTFiles_DragDrop", frm.dgvPSTFiles, New DragEventArgs(New DataObject(DataFormats.FileDrop, strPaths), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    Protected Shared Function Names(ByVal frm As frmMain) As String()
        Return frm.dgvPSTFiles.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray()
    End Function

    Protected Shared Sub SelectRows(ByVal frm As frmMain, ParamArray strPaths() As String)
        For Each r As DataGridViewRow In frm.dgvPSTFiles.Rows
            r.Selected = strPaths.Contains(CStr(r.Cells(3).Value))
        Next
    End Sub

    ''' <summary>
    ''' Answers the next dialog that shows a button strButton: runs actFill on the dialog, when
    ''' given, then clicks the button. The list returned gets the dialog's title and message.
    ''' </summary>
    Protected Shared Function Answer(ByVal strButton As String, Optional ByVal actFill As Action(Of Form) = Nothing) As List(Of String)
        Dim lstSeen As New List(Of String)
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     Dim btn As Button = AllControls(frm).OfType(Of Button).FirstOrDefault(Function(b) b.Text = strButton AndAlso b.Visible)
                                     If btn Is Nothing Then Continue For
                                     tmr.Stop()
                                     lstSeen.Add(frm.Text & ": " & CStr(frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(frm)))
                                     actFill?.Invoke(frm)
                                     btn.PerformClick()
                                     Exit For
                                 Next
                             End Sub
        tmr.Start()
        Return lstSeen
    End Function

    Protected Shared Iterator Function AllControls(ByVal ctl As Control) As IEnumerable(Of Control)
        For Each ctlChild As Control In ctl.Controls
            Yield ctlChild
            For Each ctlDeeper As Control In AllControls(ctlChild)
                Yield ctlDeeper
            Next
        Next
    End Function

    ''' <summary>Pumps the UI until bDone holds, for at most intSeconds.</summary>
    Protected Shared Function WaitFor(ByVal bDone As Func(Of Boolean), Optional ByVal intSeconds As Integer = 20) As Boolean
        Dim dtEnd As Date = Now.AddSeconds(intSeconds)
        Do Until bDone() OrElse Now > dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return bDone()
    End Function

    Protected Shared Function LogHas(ByVal strLine As String) As Boolean
        Return WaitFor(Function() File.Exists(StubsLog) AndAlso File.ReadAllLines(StubsLog).Contains(strLine), 10)
    End Function
End Class
