Imports System.Net

''' <summary>
''' The update check and Update Now, against a manifest and packages that the test serves on
''' 127.0.0.1: the sample manifest of stubs/update, or a change of it.
''' </summary>
Public Class FrmUpdateTests
    Inherits UiTest

    ''' <summary>
    ''' Read once and never changed; each test serves either this sample or a copy with one value
    ''' replaced.
    ''' </summary>
    Private Shared ReadOnly strSample As String = File.ReadAllText(Path.Combine(Root, "stubs/update/files/SmartPST.html"))
    ''' <summary>
    ''' Holds whatever the server returns for any path ending in ".html". Check and Main set it
    ''' before the form fetches the manifest, so the last assignment is what gets served.
    ''' </summary>
    Private Shared strServed As String
    ''' <summary>
    ''' Shared initializers run in textual order, so the server starts once for the whole class.
    ''' Serve reads strServed only when a request arrives, not at startup.
    ''' </summary>
    Private Shared ReadOnly strServer As String = Serve()

    Private Shared Function Serve() As String
        ' Port 0 makes the system pick a free loopback port. The listener is then stopped so that
        ' HttpListener can take that port.
        Dim tcpFree As New Sockets.TcpListener(IPAddress.Loopback, 0)
        tcpFree.Start()
        Dim strUrl As String = "http://127.0.0.1:" & CType(tcpFree.LocalEndpoint, IPEndPoint).Port & "/"
        tcpFree.Stop()
        Dim lsn As New HttpListener
        lsn.Prefixes.Add(strUrl)
        lsn.Start()
        ' The thread serves requests forever and is a background thread, so it never keeps the
        ' process alive. For example, "/files/SmartPST64.msi" is read from
        ' Root/stubs/update/files/SmartPST64.msi.
        Dim thrServe As New Threading.Thread(Sub()
                                                 Do
                                                     Dim ctx As HttpListenerContext = lsn.GetContext()
                                                     Dim strPath As String = ctx.Request.Url.AbsolutePath
                                                     Dim bytBody() As Byte = If(strPath.EndsWith(".html"), Text.Encoding.UTF8.GetBytes(strServed), File.ReadAllBytes(Path.Combine(Root, "stubs/update" & strPath)))
                                                     ctx.Response.OutputStream.Write(bytBody, 0, bytBody.Length)
                                                     ctx.Response.Close()
                                                 Loop
                                             End Sub) With {.IsBackground = True}
        thrServe.Start()
        Return strUrl
    End Function

    ''' <summary>frmUpdate, shown as Options shows it, having checked strManifest.</summary>
    Private Shared Function Check(ByVal strManifest As String, Optional ByVal strUrl As String = Nothing) As frmUpdate
        strServed = strManifest
        ' When strUrl is given it replaces the served manifest, as in the test that points at port
        ' 1, where nothing answers.
        Dim frm As New frmUpdate With {.strManifestURL = If(strUrl, strServer & "files/SmartPST.html")}
        ' The tests read the form's labels right after Show, so they rely on the check having
        ' finished by then.
        frm.Show()
        Return frm
    End Function

    <Fact>
    Public Sub ANewerVersionIsOfferedWithItsUrgencyLogAndLinks()
        Dim frm As frmUpdate = Check(strSample)
        Assert.Equal({"An update is available", "1.1.0.0", "Recommended"}, {frm.lblInfo.Text, frm.lnklblVersionAvail.Text, frm.lblUrgency.Text})
        Assert.True(frm.btnUpdate.Enabled)
        ' btnMore toggles the log: this first click shows it, and the click further down hides it
        ' again.
        frm.btnMore.PerformClick()
        Assert.True(frm.txtLog.Visible)
        Assert.Contains("Update Download: " & strServer & "files/SmartPST64.msi", frm.txtLog.Text)
        Run(frm, "lnklblVersionAvail_LinkClicked", frm.lnklblVersionAvail, Nothing)
        Assert.True(LogHas("xdg-open " & strServer & "files/SmartPST.html"))
        frm.btnMore.PerformClick()
        Assert.False(frm.txtLog.Visible)
    End Sub

    <Fact>
    Public Sub NoUpdateIsOfferedForTheSameVersionAnotherProductOrNoManifest()
        Dim frm As frmUpdate = Check(strSample.Replace("1.1.0.0", "1.0.0.0"))
        Assert.Equal("No update needed", frm.lblInfo.Text)
        Assert.False(frm.btnUpdate.Enabled)
        ' Only the product name in the manifest changes, which is enough to produce the
        ' name-mismatch error.
        frm = Check(strSample.Replace(">SmartPST<", ">OtherApp<"))
        Assert.Equal("Err: The update app name (OtherApp) doesn't match this app name (SmartPST)", frm.lblInfo.Text)
        Assert.False(frm.btnUpdate.Enabled)
        frm = Check(strSample, "http://127.0.0.1:1/files/SmartPST.html")
        Assert.StartsWith("ERR:", frm.lblInfo.Text)
        Assert.False(frm.btnUpdate.Enabled)
    End Sub

    ''' <summary>
    ''' The program in a process of its own, for the test below: started as the program starts, then
    ''' Options, "Check for updates", "Update Now" and "Yes" clicked, each click dispatched as a user's is.
    ''' </summary>
    Public Shared Sub Main()
        strServed = strSample
        ' These are the My.Forms default instances, the same ones the program itself opens, so the
        ' handlers below reach the real chain of forms.
        Dim frm As frmMain = SmartPST.My.MyProject.Forms.frmMain, frmOpt As frmOptions = SmartPST.My.MyProject.Forms.frmOptions, frmUpd As frmUpdate = SmartPST.My.MyProject.Forms.frmUpdate
        frmUpd.strManifestURL = strServer & "files/SmartPST.html"
        ' BeginInvoke posts each click to run after Shown returns, so each form is fully shown
        ' before the next step.
        AddHandler frm.Shown, Sub() frm.BeginInvoke(New Action(AddressOf frm.btnOptions.PerformClick))
        AddHandler frmOpt.Shown, Sub() frmOpt.BeginInvoke(New Action(AddressOf frmOpt.btnUpdates.PerformClick))
        AddHandler frmUpd.Shown, Sub() frmUpd.BeginInvoke(New Action(AddressOf frmUpd.btnUpdate.PerformClick))
        ' Arms a timer before the message loop starts, so the confirmation dialog is answered
        ' whenever it appears.
        Answer("Yes")
        SmartPST.My.MyProject.Application.Run({})
    End Sub

    <Fact>
    Public Sub UpdateNowFromOptionsDownloadsShowsAndStartsThePackageThenEnds()
        Dim strPackage As String = Path.Combine(Path.GetTempPath(), "SmartPST64.msi")
        File.Delete(strPackage)
        ' Running the test assembly under mono starts Main above in a separate process with its
        ' own message loop.
        Using prc As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SmartPST.Tests.exe") & """") With {.UseShellExecute = False})
            ' The child process is killed after 60 seconds so it cannot outlive a failed run.
            Dim bEnded As Boolean = prc.WaitForExit(60000)
            If Not bEnded Then prc.Kill()
            Assert.True(bEnded)
        End Using
        ' The package written to the temp folder must match the served stub exactly.
        Assert.Equal(File.ReadAllText(Path.Combine(Root, "stubs/update/files/SmartPST64.msi")), File.ReadAllText(strPackage))
        Assert.True(LogHas("explorer.exe /select," & strPackage))
        Assert.True(LogHas("xdg-open " & strPackage))
        ' user.config holding FormSize shows that the program saved its settings as it ended.
        Assert.Contains("FormSize", File.ReadAllText(Directory.GetFiles(Path.Combine(Work, "data"), "user.config", SearchOption.AllDirectories).Single()))
    End Sub
End Class
