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
        frm.btnAdd.PerformClick()
        Assert.Equal({"Alpha", "Beta"}, Names(frm).OrderBy(Function(s) s))
        Assert.Contains("Err '" & strText & "'", Assert.Single(lstErrors))
    End Sub

    <Fact>
    Public Sub DroppedFilesAreAttached()
        Dim strA As String = Pst("a", "Alpha")
        Dim frm As frmMain = OpenMain()
        Run(frm, "dgvPSTFiles_DragDrop", frm.dgvPSTFiles, New DragEventArgs(New DataObject(DataFormats.FileDrop, {strA}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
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
End Class
