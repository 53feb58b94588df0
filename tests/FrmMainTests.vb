''' <summary>The jobs of the main window, through frmMain as the program opens it.</summary>
Public Class FrmMainTests
    Inherits UiTest

    <Fact>
    Public Sub TheListSavedOnCloseIsLoadedAndAttachedAtTheNextStart()
        Dim strZed As String = Pst("z", "Zed"), strAlpha As String = Pst("a", "Alpha")
        Dim frm As frmMain = OpenMain()
        Assert.Equal({"Outlook", "Work"}, frm.cboProfiles.Items.Cast(Of String))
        Assert.Equal("Outlook", frm.cboProfiles.SelectedItem)
        clsMain.PSTAttach(strZed)
        clsMain.PSTAttach(strAlpha)
        frm.btnRefresh.PerformClick()
        frm.Size = New Size(700, 320)
        frm.Close()
        Assert.Equal(New Size(700, 320), SmartPST.My.Settings.FormSize)
        clsMain.PSTDetach(strZed, True)
        frm = OpenMain()
        Assert.Equal({"Alpha", "Zed"}, Names(frm))
        Assert.Equal("2", clsMain.PSTListing()(0))
        Assert.Equal(New Size(700, 320), frm.Size)
    End Sub

    <Fact>
    Public Sub AddAttachesTheChosenFilesAndListsThoseThatFail()
        Dim strA As String = Pst("a", "Alpha"), strB As String = Pst("b", "Beta")
        Dim strText As String = Path.Combine(Work, "notes.pst")
        File.WriteAllText(strText, "plain text")
        Dim frm As frmMain = OpenMain()
        Answer("Open", Sub(dlg) AllControls(dlg).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = """" & strA & """ """ & strB & """ """ & strText & """")
        Dim lstErrors As List(Of String) = Answer("OK")
        ' Mono's file dialog opens in the folder an earlier run left in the user's home; give it one that exists.
        GetType(Form).Assembly.GetType("System.Windows.Forms.MWFConfig").GetMethod("SetValue").Invoke(Nothing, {"FileDialog", "LastFolder", Work})
        frm.btnAdd.PerformClick()
        Assert.Equal({"Alpha", "Beta"}, Names(frm).OrderBy(Function(s) s))
        Assert.Contains("Err '" & strText & "'", Assert.Single(lstErrors))
    End Sub

    <Fact>
    Public Sub PstPathsOnTheCommandLineAreAttached()
        Dim strA As String = Pst("a", "Alpha"), strB As String = Pst("b", "Beta")
        Using prc As Process = StartProgram("""" & strA & """ """ & strB & """")
            Assert.True(WaitFor(Function() File.ReadAllText(Store).Contains(strB)))
            prc.Kill()
        End Using
        Assert.Equal({"2", "Alpha|" & strA, "Beta|" & strB}, clsMain.PSTListing())
    End Sub

    <Fact>
    Public Sub AStartupStartClosesAfterItsCountdownAndStartsOutlook()
        Using prc As Process = StartProgram("STARTUP", "bAutoclose", "True", "intAutocloseSecs", "1", "bOutlookStart", "True")
            Assert.True(prc.WaitForExit(30000))
        End Using
        Assert.True(WaitFor(Function() Rethinkit.clsUtils.ProcessIsRunning("Outlook")))
    End Sub

    <Fact>
    Public Sub AClickOnTheCountdownStopsIt()
        SmartPST.My.Settings.bAutoclose = True
        SmartPST.My.Settings.intAutocloseSecs = 2
        Dim frm As frmMain = OpenMain()
        gApp.bOpenedFromStartup = True
        Run(frm, "frmMain_Shown", frm, EventArgs.Empty)
        Assert.Equal("Closing in 2 seconds. (click here to stop)", frm.lblTimer.Text)
        Run(frm, "lblTimer_Click", frm.lblTimer, EventArgs.Empty)
        Assert.False(WaitFor(Function() frm.IsDisposed, 4))
        Assert.Equal("", frm.lblTimer.Text)
    End Sub

    <Fact>
    Public Sub DroppedFilesAreAttached()
        Dim strA As String = Pst("a", "Alpha")
        Dim frm As frmMain = OpenMain()
        Drop(frm, strA)
        Assert.Equal({"Alpha"}, Names(frm))
        Assert.Equal("Alpha", clsMain.PSTGetName(strA))
    End Sub

    <Fact>
    Public Sub TheAttachedBoxAttachesAndDetaches()
        Dim strA As String = Pst("a", "Alpha")
        clsMain.PSTAttach(strA)
        Dim frm As frmMain = OpenMain()
        Dim args As New DataGridViewCellEventArgs(0, 0)
        Run(frm, "dgvPSTFiles_CellContentClick", frm.dgvPSTFiles, args)
        Assert.Equal({"0"}, clsMain.PSTListing())
        Assert.False(frm.dgvPSTFiles.Rows(0).Cells(0).Value)
        Run(frm, "dgvPSTFiles_CellContentClick", frm.dgvPSTFiles, args)
        Assert.Equal("Alpha", clsMain.PSTGetName(strA))
        Assert.True(frm.dgvPSTFiles.Rows(0).Cells(0).Value)
    End Sub

    <Fact>
    Public Sub RefreshShowsEachArchivesStateAndAddsThoseAttachedElsewhere()
        Dim strA As String = Pst("a", "Alpha"), strGone As String = Pst("gone", "Gone"), strHeld As String = Pst("held", "Held")
        Dim frm As frmMain = OpenMain()
        For Each strPath As String In {strA, strGone, strHeld}
            clsMain.PSTAttach(strPath)
        Next
        File.Delete(strGone)
        Using fsHeld As New FileStream(strHeld, FileMode.Open, FileAccess.Read, FileShare.None)
            frm.ToolStripMenuItem1.PerformClick()
        End Using
        Dim dt As dsApp.dtPSTFilesDataTable = frm.dsApp1.dtPSTFiles
        Assert.Equal({"Alpha", "Gone", "Held"}, Names(frm).OrderBy(Function(s) s))
        Assert.True(dt.FindByPSTPath(strA).Attached)
        Assert.Equal({"OK", "9 bytes"}, {dt.FindByPSTPath(strA).Status, dt.FindByPSTPath(strA).FileSize})
        Assert.Equal({"Err: not found", "(na)"}, {dt.FindByPSTPath(strGone).Status, dt.FindByPSTPath(strGone).FileSize})
        Assert.Equal("ERR: Locked by another program or user.", dt.FindByPSTPath(strHeld).Status)
        Assert.True(dt.FindByPSTPath(strHeld).Locked)
    End Sub

    <Fact>
    Public Sub RemoveDetachesAndForgetsTheSelectedRows()
        Dim strA As String = Pst("a", "Alpha"), strB As String = Pst("b", "Beta"), strC As String = Pst("c", "Gamma")
        Dim frm As frmMain = OpenMain()
        Drop(frm, strA, strB, strC)
        clsMain.PSTDetach(strB, True)
        SelectRows(frm, strA, strB)
        Dim lstAsked As List(Of String) = Answer("Yes")
        frm.btnRemove.PerformClick()
        Assert.Contains("the 2 highlighted PSTs", Assert.Single(lstAsked))
        Assert.Equal({"Gamma"}, Names(frm))
        Assert.Equal({"1", "Gamma|" & strC}, clsMain.PSTListing())
    End Sub

    <Fact>
    Public Sub ChangeDisplayNameRenamesTheArchive()
        Dim strA As String = Pst("a", "Alpha")
        clsMain.PSTAttach(strA)
        Dim frm As frmMain = OpenMain()
        SelectRows(frm, strA)
        frm.RenamePSTToolStripMenuItem.PerformClick()
        frm.dgvPSTFiles.EditingControl.Text = "Archive 2020"
        frm.dgvPSTFiles.EndEdit()
        Assert.Equal("Archive 2020", clsMain.PSTGetName(strA))
    End Sub

    <Fact>
    Public Sub AllAttachedDisplayNamesChangeToTheirFileNames()
        Dim strA As String = Pst("archive-2020", "Alpha"), strB As String = Pst("b", "Beta")
        clsMain.PSTAttach(strA)
        clsMain.PSTAttach(strB)
        Dim frm As frmMain = OpenMain()
        Run(frm, "dgvPSTFiles_CellContentClick", frm.dgvPSTFiles, New DataGridViewCellEventArgs(0, Array.IndexOf(Names(frm), "Beta")))
        Answer("Yes")
        frm.ChangeAllDisplayNamesToMatchPSTNamesToolStripMenuItem.PerformClick()
        Assert.Equal("archive-2020", clsMain.PSTGetName(strA))
        Assert.Equal("OK: Display name changed.", frm.dsApp1.dtPSTFiles.FindByPSTPath(strA).Status)
        Assert.Equal("Beta", frm.dsApp1.dtPSTFiles.FindByPSTPath(strB).DisplayName)
    End Sub

    <Fact>
    Public Sub OpenContainingFolderSelectsTheFileOrOpensTheDeepestFolderLeft()
        Dim strA As String = Pst("a", "Alpha")
        Dim strGone As String = Path.Combine(Work, "old/gone.pst")
        Directory.CreateDirectory(Path.GetDirectoryName(strGone))
        File.Copy(strA, strGone)
        clsMain.PSTAttach(strA)
        clsMain.PSTAttach(strGone)
        Directory.Delete(Path.GetDirectoryName(strGone), True)
        Dim frm As frmMain = OpenMain()
        SelectRows(frm, strA)
        frm.OpenContainingFolderToolStripMenuItem.PerformClick()
        Assert.True(LogHas("explorer.exe /select," & strA))
        SelectRows(frm, strGone)
        frm.OpenContainingFolderToolStripMenuItem.PerformClick()
        Assert.True(LogHas("explorer.exe " & Work))
    End Sub

    <Fact>
    Public Sub EachProfileKeepsItsOwnList()
        Dim strA As String = Pst("a", "Alpha"), strW As String = Pst("w", "Work mail")
        clsMain.PSTAttach(strA)
        Dim frm As frmMain = OpenMain()
        frm.cboProfiles.SelectedItem = "Work"
        Assert.Empty(Names(frm))
        Drop(frm, strW)
        frm.cboProfiles.SelectedItem = "Outlook"
        Assert.Equal({"Alpha"}, Names(frm))
        Dim strDefault As String = Nothing
        clsMain.ProfileList(strDefault)
        Assert.Equal("Outlook", strDefault)
        Assert.Equal("1", clsMain.PSTListing("Work")(0))
        File.WriteAllText(Store, File.ReadAllText(Store).Replace("</Profiles>", "<Profile Name=""Home"" /></Profiles>"))
        Dim lstSeen As List(Of String) = Answer("OK")
        frm.cboProfiles.SelectedItem = "Work"
        Assert.Contains("Profiles have changed", Assert.Single(lstSeen))
        frm.btnRefresh.PerformClick()
        Assert.Equal({"Outlook", "Work", "Home"}, frm.cboProfiles.Items.Cast(Of String))
        ' A change of profile while a refresh checks the files.
        frm.BeginInvoke(New Action(Sub() frm.cboProfiles.SelectedItem = "Work"))
        frm.btnRefresh.PerformClick()
        Assert.Equal({"Work mail"}, Names(frm))
    End Sub

    <Fact>
    Public Sub TheProfilesLinkOpensTheMailControlPanel()
        Dim frm As frmMain = OpenMain()
        Run(frm, "lnklblProfiles_LinkClicked", frm.lnklblProfiles, Nothing)
        Assert.True(LogHas("Mail control panel: " & Store))
    End Sub

    <Fact>
    Public Sub TheOutlookButtonLaunchesOutlookAndShowsThatItRuns()
        Dim frm As frmMain = OpenMain()
        Assert.Equal("Outlook (64 bit) is not running. Click to launch.", frm.tooltipForm.GetToolTip(frm.btnOutlook))
        frm.btnOutlook.PerformClick()
        Assert.True(WaitFor(Function()
                                frm.btnRefresh.PerformClick()
                                Return frm.tooltipForm.GetToolTip(frm.btnOutlook) = "Outlook (64 bit) is running. Click to show."
                            End Function))
    End Sub

    <Fact>
    Public Sub MoreShowsTheExtraColumnsAndIsRemembered()
        Dim frm As frmMain = OpenMain()
        frm.btnMore.PerformClick()
        Assert.True(frm.PSTPathDataGridViewTextBoxColumn.Visible And frm.FileExists.Visible And frm.LockedDataGridViewCheckBoxColumn.Visible)
        frm.Close()
        SmartPST.My.Settings.Reload()
        frm = OpenMain()
        Assert.True(frm.PSTPathDataGridViewTextBoxColumn.Visible)
        frm.btnMore.PerformClick()
        Assert.False(frm.PSTPathDataGridViewTextBoxColumn.Visible Or frm.FileExists.Visible Or frm.LockedDataGridViewCheckBoxColumn.Visible)
    End Sub

    <Fact>
    Public Sub OptionsSaveTheStartupSettings()
        Dim frm As frmMain = OpenMain()
        Answer("OK", Sub(dlg)
                         Dim frmOpt As frmOptions = dlg
                         frmOpt.chkAutoclose.Checked = True
                         frmOpt.nudAutocloseSecs.Value = 3
                         frmOpt.chkOutlookStart.Checked = True
                         frmOpt.chkMinimized.Checked = True
                     End Sub)
        frm.btnOptions.PerformClick()
        SmartPST.My.Settings.Reload()
        With SmartPST.My.Settings
            Assert.Equal({True, True, True}, {.bAutoclose, .bOutlookStart, .bMinimized})
            Assert.Equal(3, .intAutocloseSecs)
        End With
    End Sub

    <Fact>
    Public Sub WithoutOutlookOrWithTheOtherBitnessOneMessageEndsTheStart()
        Registry.ClassesRoot.DeleteSubKey("Outlook.Application")
        Try
            Dim lstSeen As List(Of String) = Answer("OK")
            Dim frm As frmMain = OpenMain()
            Assert.True(frm.IsDisposed)
            Assert.Empty(frm.cboProfiles.Items)
            Assert.Contains("Outlook is not installed", Assert.Single(lstSeen))
        Finally
            Registry.ClassesRoot.CreateSubKey("Outlook.Application").Close()
        End Try
        ' Drains the quit that Application.Exit posted, as that start of the program has ended.
        Application.DoEvents()
        Dim rkOutlook As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Office\16.0\Outlook")
        rkOutlook.SetValue("Bitness", "x86")
        Try
            Dim lstSeen As List(Of String) = Answer("OK")
            Assert.True(OpenMain().IsDisposed)
            Assert.Contains("Your are using 'Outlook 32bit' but this is 'SmartPST64bit'.", Assert.Single(lstSeen))
        Finally
            rkOutlook.SetValue("Bitness", "x64")
        End Try
    End Sub
End Class
