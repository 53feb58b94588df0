' Lists the PST files recorded for the current Outlook profile in a grid bound to
' dsApp1.dtPSTFiles, and attaches, detaches, renames or removes them through clsMain. The list is
' kept in one XML file per profile, read when the form loads or the profile changes and written on
' close or before a profile switch. Load checks that Outlook is installed and that its bitness
' matches this process, loads profiles and the XML list, then attaches files passed on the command
' line or as deployment activation data. Shown then runs RefreshGrid with auto-attach and may
' start the auto-close countdown. RefreshGrid rebuilds attached state from clsMain.PSTListing and
' checks each file's existence and lock; handlers reach table rows through DataBoundItem.Row.
Imports Rethinkit

Public Class frmMain
    Private icnThis As Icon = Nothing
    ''' <summary>
    ''' Every early exit clears gApp.bSaveXML so that FormClosing does not overwrite the saved list.
    ''' Profiles are loaded before LoadPSTXML because XMLFilename builds its name from the default
    ''' profile.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strErr As String = ""
        If clsRegistry.IsAppInstalled("Outlook") = False Then
            strErr = "Outlook is not installed. (HKEY_CLASSES_ROOT\Outlook.Application)"
            MessageBox.Show(strErr & Environment.NewLine & "SmartPST will exit now.", "SmartPST Error")
            gApp.bSaveXML = False
            Application.Exit()
            Exit Sub
        End If

        Dim bProceedWithOpening As Boolean = True
        gApp.bOS64 = clsWow.Is64BitOperatingSystem
        gApp.bApp64 = clsWow.Is64BitProcess
        gApp.bOutlook64 = clsRegistry.OutlookIs64Bit
        ' A mismatch in either direction stops the program. When the two flags agree, opening
        ' continues.
        If gApp.bOutlook64 And gApp.bApp64 = False Then
            bProceedWithOpening = False
            strErr = "Your are using 'Outlook 64bit' but this is 'SmartPST32bit'."
        End If
        If gApp.bOutlook64 = False And gApp.bApp64 Then
            bProceedWithOpening = False
            strErr = "Your are using 'Outlook 32bit' but this is 'SmartPST64bit'."
        End If
        If bProceedWithOpening = False Then
            MessageBox.Show(strErr & Environment.NewLine & Environment.NewLine & "Uninstall this version of SmartPST and get the correct version for your version of Outlook.", "Wrong version of SmartPST for this Outlook")
            gApp.bSaveXML = False
            Application.Exit()
            Exit Sub
        End If
        Me.Text = Application.ProductName & " v" & Application.ProductVersion.Split(".")(0) & "." & Application.ProductVersion.Split(".")(1)
        gApp.strOutlookExePath = clsUtils.GetOutlookExePath
        ProfilesLoad()
        ProfilesChanged()
        LoadPSTXML()

        Dim Cmds() As String = Environment.GetCommandLineArgs()
        Dim intLoops As Int32 = 0
        gApp.bOpenedFromStartup = False
        If gApp.bOpenedFromStartup = False Then
            ' GetCommandLineArgs puts the executable at index 0, so an upper bound above 0 means
            ' at least one real argument. A first argument of exactly STARTUP marks a startup
            ' launch, and no files are attached from that command line.
            If Cmds.GetUpperBound(0) > 0 Then
                If Cmds(1) = "STARTUP" Then
                    gApp.bOpenedFromStartup = True
                Else
                    'Given files to load on the command line.
                    intLoops = 0
                    ' intLoops starts counting at 1, so the first pass is skipped. Results from
                    ' PSTAttach are not checked here, so a failing file is not reported until
                    ' RefreshGrid shows its status.
                    For Each s As String In Cmds
                        intLoops = intLoops + 1
                        ' The first argument is the program itself
                        If intLoops > 1 Then clsMain.PSTAttach(s, "")
                    Next


                End If
            End If
        End If

        ' The saved position is restored before minimising, so the restored window comes back at
        ' its saved place. Minimising happens only for a startup launch with the bMinimized
        ' setting on.
        FormPositionLoad(Me, Application.ProductName)
        If gApp.bOpenedFromStartup Then
            If My.Settings.bMinimized Then
                Me.WindowState = FormWindowState.Minimized
            End If
        End If

        ' A network-deployed copy receives its files as activation data rather than as
        ' command-line arguments, and each is attached the same way.
        If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed Then
            If AppDomain.CurrentDomain.SetupInformation.ActivationArguments.ActivationData IsNot Nothing Then
                For Each s As String In AppDomain.CurrentDomain.SetupInformation.ActivationArguments.ActivationData
                    clsMain.PSTAttach(s, "")
                Next
            End If

        End If

        ' MoreFlip switches to whatever state btnMore.Tag names and saves that choice, so one call
        ' here brings back the extra columns when the last saved state had them shown.
        If My.Settings.bShowMore Then
            MoreFlip()
        End If

    End Sub
    ''' <summary>
    ''' Tries to open the file for reading with FileShare.None, which fails if any other handle is
    ''' open. Every exception, including a missing file or denied access, leaves bLocked True, so a
    ''' caller must check existence first, as RefreshGrid does.
    ''' </summary>
    Private Function FileIsLocked(ByVal strFilepath As String) As Boolean
        ' Returns TRUE if this file is locked (by anyone)
        Dim bLocked As Boolean = True
        Try
            Dim fs As IO.FileStream = IO.File.Open(strFilepath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
            fs.Close()
            fs.Dispose()
            bLocked = False
        Catch ioEx As IO.IOException
        Catch ex As Exception
        End Try
        Return bLocked
    End Function
    ''' <summary>
    ''' Failures are gathered into one message with a line per file, and "Already in profile" counts
    ''' as success. RefreshGrid runs before the message is shown, so the grid is already current
    ''' behind it.
    ''' </summary>
    Private Sub AttachFiles()
        Dim strStartFolder As String = ""
        If dgvPSTFiles.SelectedRows.Count > 0 Then
            strStartFolder = CType(dgvPSTFiles.SelectedRows(0).DataBoundItem.Row, dsApp.dtPSTFilesRow).PSTPath
            If strStartFolder Is Nothing Then strStartFolder = ""
        End If
        Dim ofl As New OpenFileDialog()
        ofl.Filter = "PST files (*.pst)|*.pst|All files (*.*)|*.*"
        ofl.FilterIndex = 1
        ofl.Title = "Select PST files (Use Ctrl or Shift to select multiple)"
        ofl.Multiselect = True
        ofl.InitialDirectory = strStartFolder
        Dim strReturn As String = ""
        Dim strErr As String = ""
        If ofl.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' strStartFolder is reused as the loop variable and holds each chosen file path in
            ' turn.
            For Each strStartFolder In ofl.FileNames
                strReturn = clsMain.PSTAttach(strStartFolder, "")
                If strReturn <> "" And strReturn <> "Already in profile" Then
                    strErr = strErr & Environment.NewLine & "Err '" & strStartFolder & "' " & strReturn
                End If
            Next
        End If
        ofl.Dispose()
        ofl = Nothing
        RefreshGrid()
        If strErr <> "" Then
            MessageBox.Show(strErr)
        End If
    End Sub
    ''' <summary>
    ''' When the PST file still exists, Explorer opens with it selected. Otherwise Explorer opens on
    ''' the folder that clsFileUtils.GetDeepestExistingFolder returns for the path. Nothing happens
    ''' for an empty path or an empty selection.
    ''' </summary>
    Private Sub OpenContaining()
        Dim strStartFolder As String = ""
        If dgvPSTFiles.SelectedRows.Count > 0 Then
            strStartFolder = CType(dgvPSTFiles.SelectedRows(0).DataBoundItem.Row, dsApp.dtPSTFilesRow).PSTPath
            If strStartFolder Is Nothing Then strStartFolder = ""
            If strStartFolder <> "" Then
                If IO.File.Exists(strStartFolder) Then
                    clsUtils.ExploreAndSelect(strStartFolder)
                Else
                    strStartFolder = clsFileUtils.GetDeepestExistingFolder(strStartFolder)
                    clsUtils.Explore(strStartFolder)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves the current cell to column 1 of the first selected row and opens its editor.
    ''' CellBeginEdit then switches to cell selection, and CellEndEdit sends the new name to
    ''' Outlook.
    ''' </summary>
    Private Sub RenamePST()
        If dgvPSTFiles.SelectedRows.Count > 0 Then
            dgvPSTFiles.CurrentCell = dgvPSTFiles.SelectedRows(0).Cells(1)
            dgvPSTFiles.BeginEdit(True)
        End If
    End Sub
    ''' <summary>
    ''' A row whose detach fails stays marked attached and shows the returned message in Status.
    ''' </summary>
    Private Sub DetachSelected()
        '** Ensure selected PST(s) are closed
        Dim dr As dsApp.dtPSTFilesRow
        If dgvPSTFiles.SelectedRows.Count > 0 Then
            Dim strResult As String = ""
            For Each Item As DataGridViewRow In dgvPSTFiles.SelectedRows
                dr = Item.DataBoundItem.Row
                strResult = clsMain.PSTDetach(dr.PSTPath, True, "")
                If strResult = "" Then
                    dr.Attached = False
                Else
                    dr.Status = strResult
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' A row is deleted from the table, and so from the saved XML, only when the detach succeeds or
    ''' reports "PST not found in profile". Any other result keeps the row and shows the message.
    ''' The files themselves are never deleted here.
    ''' </summary>
    Private Sub RemoveSelected()
        Dim strResult As String
        Dim drPST As dsApp.dtPSTFilesRow
        '** Ensure selected PST(s) are closed
        If dgvPSTFiles.SelectedRows.Count > 0 Then
            Dim strMultiple As String = ""
            If dgvPSTFiles.SelectedRows.Count > 1 Then strMultiple = "s"
            If clsUtils.AskYesNo("This will detach and forget about (but not delete) the " & dgvPSTFiles.SelectedRows.Count & " highlighted PST" & strMultiple & "." & Environment.NewLine & "Is that OK?", "Please confirm") Then
                strResult = ""
                For Each dr As DataGridViewRow In dgvPSTFiles.SelectedRows
                    drPST = dr.DataBoundItem.Row
                    ' If() turns a null path into an empty string before it is passed to
                    ' PSTDetach.
                    strResult = clsMain.PSTDetach(If(drPST.PSTPath, ""), True, "")
                    If strResult = "" Or strResult = "PST not found in profile" Then
                        drPST.Delete()
                    Else
                        drPST.Status = strResult
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the icon of the Outlook executable when its path is known and the file exists, and
    ''' otherwise a bundled image. Returns whether an Outlook process is running; RefreshGrid uses
    ''' that to word its lock messages.
    ''' </summary>
    Private Function RefreshOutlookButton(Optional ByVal bForceActiveImage As Boolean = False) As Boolean
        Dim bRunning As Boolean = clsUtils.ProcessIsRunning("Outlook")
        Dim img As Image
        If gApp.strOutlookExePath <> "" Then
            If IO.File.Exists(gApp.strOutlookExePath) Then
                Using icn As Icon = System.Drawing.Icon.ExtractAssociatedIcon(gApp.strOutlookExePath)
                    img = icn.ToBitmap()
                End Using
            Else
                img = My.Resources.OutlookOld
            End If
        Else
            img = My.Resources.OutlookOld
        End If
        ' A greyed icon means Outlook is not running. The Outlook button forces the coloured icon
        ' because the launched process may not be visible yet. The images it replaces are freed.
        Dim imgOld As Image = btnOutlook.Image
        If bRunning Or bForceActiveImage Then
            btnOutlook.Image = img
        Else
            ' BitmapToGray draws on a clone, so the coloured img is no longer needed once the grey
            ' copy is assigned and is disposed here.
            Dim gimg As Image = BitmapToGray(img)
            btnOutlook.Image = gimg
            img.Dispose()
        End If
        If imgOld IsNot Nothing Then imgOld.Dispose()
        ' For example, a 64-bit Outlook that is not running gives "Outlook (64 bit) is not
        ' running. Click to launch."
        Dim strTooltip As String = "Outlook "
        If clsRegistry.OutlookIs64Bit Then
            strTooltip &= "(64 bit) "
        End If
        strTooltip &= "is "
        If bRunning = False Then strTooltip &= "not "
        strTooltip &= "running. Click to "
        If bRunning Then
            strTooltip &= "show."
        Else
            strTooltip &= "launch."
        End If
        tooltipForm.SetToolTip(btnOutlook, strTooltip)
        Return bRunning
    End Function
    ''' <summary>
    ''' Rebuilds every row's Attached, DisplayName, FileExists, Locked, FileSize and Status. With
    ''' bAutoAttach it also attaches usable files, detaches unusable ones and sorts by column 1. The
    ''' selection is restored by row index, not by path.
    ''' </summary>
    Private Sub RefreshGrid(Optional ByVal bAutoAttach As Boolean = False)
        Cursor.Current = Cursors.WaitCursor
        Dim FSaveF As System.Drawing.Color = dgvPSTFiles.DefaultCellStyle.SelectionForeColor
        Dim FSaveB As System.Drawing.Color = dgvPSTFiles.DefaultCellStyle.SelectionBackColor
        ' Softer selection colours are used while GridSelectbyPSTPath highlights each row as it is
        ' scanned. The original colours are put back after the scan.
        dgvPSTFiles.DefaultCellStyle.SelectionForeColor = Color.Black
        dgvPSTFiles.DefaultCellStyle.SelectionBackColor = Color.LightYellow
        Dim intSelectedRowIndex As Integer = 0
        If dgvPSTFiles.SelectedRows.Count > 0 Then intSelectedRowIndex = dgvPSTFiles.SelectedRows(0).Index

        Dim bOutlookRunning As Boolean = RefreshOutlookButton()
        Dim dr As dsApp.dtPSTFilesRow
        ' Every row is first reset to detached with an empty status. Only rows that PSTListing
        ' reports get Attached back, so a row that is in the table but not in the profile ends up
        ' detached.
        For Each dr In dsApp1.dtPSTFiles.Rows
            dr.Attached = False
            dr.Status = ""
        Next

        Dim strPSTList() As String = clsMain.PSTListing("")
        Dim strPST() As String
        Dim strLine As String
        Dim strDisplayName As String
        Dim strPSTPath As String
        Dim intLoops As Int32
        ' Element 0 holds the count, and each following element is "display name|path". For
        ' example, {"2", "Archive|D:\x.pst", "Mail|D:\y.pst"} updates two rows. A path not yet in
        ' the table, looked up with FindByPSTPath, becomes a new row.
        For intLoops = 1 To CInt(strPSTList(0))
            strLine = strPSTList(intLoops)
            strPST = strLine.Split("|")
            strDisplayName = strPST(0)
            strPSTPath = strPST(1)
            dr = dsApp1.dtPSTFiles.FindByPSTPath(strPSTPath)
            If dr Is Nothing Then
                dr = dsApp1.dtPSTFiles.NewdtPSTFilesRow
                dr.PSTPath = strPSTPath
                dsApp1.dtPSTFiles.Rows.Add(dr)
            End If
            dr.DisplayName = strDisplayName
            dr.Attached = True

        Next

        Dim strSize As String = ""
        ' The loop runs over a copy of the rows, as DoEvents below may add, remove or reload rows
        ' (Add, Remove, a change of profile); a row no longer in the table is skipped.
        For Each dr In dsApp1.dtPSTFiles.Select()
            If dr.RowState = DataRowState.Detached Then Continue For
            strPSTPath = dr.PSTPath
            Dim strStatus As String = ""
            lblTimer.Text = "Searching for '" & strPSTPath & "'..."
            GridSelectbyPSTPath(strPSTPath)
            ' DoEvents repaints the label and the highlighted row while each file is checked, and
            ' it is also why the loop runs over a copy of the rows.
            Application.DoEvents()
            If IO.File.Exists(strPSTPath) = False Then
                dr.FileExists = False
                dr.Locked = False
                strStatus = "Err: not found"
                strSize = "(na)"
            Else
                dr.FileExists = True
                ' A lock while Outlook runs is taken to be Outlook's own and counts as OK. The
                ' same lock without Outlook running is reported as an error.
                If FileIsLocked(strPSTPath) Then
                    dr.Locked = True
                    If bOutlookRunning Then
                        strStatus = "OK: Locked by Outlook."
                    Else
                        strStatus = "ERR: Locked by another program or user."
                    End If
                Else
                    dr.Locked = False
                    strStatus = "OK"
                End If
                Dim fi As IO.FileInfo
                fi = New IO.FileInfo(strPSTPath)
                strSize = clsFileSize.FormatBytes(fi.Length)
            End If
            dr.FileSize = strSize
            dr.Status = strStatus
        Next

        lblTimer.Text = ""
        '** Auto attach and sort the grid.
        If bAutoAttach Then
            Dim strResult As String = ""

            For Each dr In dsApp1.dtPSTFiles.Rows()
                If dr.Status.StartsWith("OK") Then
                    If dr.Attached = False Then
                        strResult = clsMain.PSTAttach(dr.PSTPath, "")
                        If strResult = "" Then
                            dr.Attached = True
                            dr.DisplayName = clsMain.PSTGetName(dr.PSTPath, "")
                        Else
                            dr.Status = "ERR: " & strResult
                        End If
                    End If
                Else
                    If dr.Attached Then
                        strResult = clsMain.PSTDetach(dr.PSTPath, True, "")
                        If strResult = "" Then dr.Attached = False
                    End If
                End If
            Next

            dgvPSTFiles.Sort(dgvPSTFiles.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
        End If

        dgvPSTFiles.DefaultCellStyle.SelectionForeColor = FSaveF
        dgvPSTFiles.DefaultCellStyle.SelectionBackColor = FSaveB

        Cursor.Current = Cursors.Default


        ' Reselects the row at the index remembered at the start, which clears the highlight left
        ' by the scan.
        For Each Row As DataGridViewRow In dgvPSTFiles.Rows
            Row.Selected = (Row.Index = intSelectedRowIndex)
        Next

    End Sub
    ''' <summary>
    ''' Selects exactly the rows whose PSTPath equals the argument and deselects all others, so only
    ''' the file being scanned is highlighted.
    ''' </summary>
    Private Sub GridSelectbyPSTPath(ByVal strPSTpath As String)
        Dim drPST As dsApp.dtPSTFilesRow
        For Each dgrItem As DataGridViewRow In dgvPSTFiles.Rows
            drPST = dgrItem.DataBoundItem.row
            dgrItem.Selected = (drPST.PSTPath = strPSTpath)
        Next
    End Sub

    ''' <summary>
    ''' The name column is edited under cell selection. CellEndEdit switches the grid back to
    ''' full-row selection.
    ''' </summary>
    Private Sub dgvPSTFiles_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvPSTFiles.CellBeginEdit
        Dim intCol As Integer = e.ColumnIndex
        If intCol = 1 Then
            dgvPSTFiles.SelectionMode = DataGridViewSelectionMode.CellSelect
        End If
    End Sub

    ''' <summary>
    ''' Only column 1 acts. The new name goes to Outlook only for an attached row; a detached row
    ''' keeps the name in the table and in the saved XML only.
    ''' </summary>
    Private Sub dgvPSTFiles_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPSTFiles.CellEndEdit
        Dim dr As dsApp.dtPSTFilesRow
        Dim intCol As Integer = e.ColumnIndex
        Select Case intCol
            Case 0
            Case 1
                dr = dgvPSTFiles.Rows(e.RowIndex).DataBoundItem.row
                If dr.Attached Then
                    Dim strPSTPath As String = dr.PSTPath
                    If strPSTPath Is Nothing Then strPSTPath = ""
                    clsMain.PSTRename(If(dr.DisplayName, ""), strPSTPath, True, "")
                End If
                dgvPSTFiles.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End Select
    End Sub

    ''' <summary>
    ''' Column 0 works as an attach toggle, and rows whose file was not found are ignored. Status
    ''' takes the returned text, so a success clears it.
    ''' </summary>
    Private Sub dgvPSTFiles_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPSTFiles.CellContentClick
        Dim intCol As Integer = e.ColumnIndex
        If intCol = 0 Then
            Dim dr As dsApp.dtPSTFilesRow
            dr = dgvPSTFiles.Rows(e.RowIndex).DataBoundItem.row
            If dr.FileExists Then
                Dim strPSTPath As String = dr.PSTPath
                Dim strResult As String = ""
                If dr.Attached Then
                    strResult = clsMain.PSTDetach(strPSTPath, True, "")
                    If strResult = "" Then dr.Attached = False
                    dr.Status = strResult

                Else
                    strResult = clsMain.PSTAttach(strPSTPath, "")
                    If strResult = "" Then dr.Attached = True
                    dr.Status = strResult
                End If

            End If
        End If
    End Sub

    Private Sub dgvPSTFiles_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgvPSTFiles.DragEnter
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Works like AttachFiles: each dropped file is attached, failures other than "Already in
    ''' profile" are gathered, and the grid is refreshed before the combined message is shown.
    ''' </summary>
    Private Sub dgvPSTFiles_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgvPSTFiles.DragDrop
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            Dim MyFiles() As String
            Dim strResult As String = ""
            Dim strErr As String = ""
            ' Assign the files to an array.
            MyFiles = e.Data.GetData(DataFormats.FileDrop)
            ' Loop through the array and attach the files.
            For Each strFile As String In MyFiles
                strResult = clsMain.PSTAttach(strFile, "")
                If strResult <> "" Then
                    If strResult <> "Already in profile" Then
                        strErr = strErr & Environment.NewLine & "Err '" & strFile & "' " & strResult
                    End If
                End If
            Next
            RefreshGrid()
            If strErr <> "" Then MessageBox.Show(strErr)
        End If
    End Sub

    ''' <summary>
    ''' A right click on an unselected cell selects its row before the context menu opens. Without
    ''' Shift or Ctrl the earlier selection is cleared first; with either key the row is added to
    ''' it.
    ''' </summary>
    Private Sub dgvPSTFiles_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvPSTFiles.MouseDown
        With dgvPSTFiles
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim hti As DataGridView.HitTestInfo = sender.HitTest(e.X, e.Y)
                If hti.Type = DataGridViewHitTestType.Cell Then
                    If Not .Rows(hti.RowIndex).Selected Then
                        If (Control.ModifierKeys And Keys.Shift) = Keys.None AndAlso (Control.ModifierKeys And Keys.Control) = Keys.None Then
                            .ClearSelection()
                        End If
                        .Rows(hti.RowIndex).Selected = True
                    End If
                End If
            End If
        End With
    End Sub
    Private Sub OpenContainingFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenContainingFolderToolStripMenuItem.Click
        OpenContaining()
    End Sub
    Private Sub RemoveSelectedPSTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveSelectedPSTToolStripMenuItem.Click
        RemoveSelected()
    End Sub
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        RefreshGrid()
    End Sub
    ''' <summary>
    ''' The file name is built from the default profile at close time, so the list is saved under
    ''' whichever profile is current then.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If gApp.bSaveXML Then
            dsApp1.dtPSTFiles.WriteXml(XMLFilename(False))
        End If
        FormPositionSave(Me, Application.ProductName)
    End Sub
    ''' <summary>
    ''' Builds &lt;ApplicationData&gt;\&lt;ProductName&gt;\&lt;ProductName&gt;.&lt;profile&gt;.xml,
    ''' creating the folder if needed. The profile name is taken from strProfile after
    ''' clsMain.ProfileList, so a profile "Work" gives ProductName.Work.xml. When reading and that
    ''' file is missing, an existing &lt;ProductName&gt;.xml is first copied to the per-profile
    ''' name, so its list carries over.
    ''' </summary>
    Private Function XMLFilename(Optional ByVal bRead As Boolean = False) As String
        Dim strReturn As String = ""
        Dim strXMLFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & Application.ProductName
        If IO.Directory.Exists(strXMLFolder) = False Then
            IO.Directory.CreateDirectory(strXMLFolder)
        End If
        Dim strProfile As String = Nothing
        Call clsMain.ProfileList(strProfile)
        strReturn = strXMLFolder & "\" & Application.ProductName & "." & strProfile & ".xml"
        If bRead Then
            If IO.File.Exists(strReturn) = False Then
                Dim strReturnOLD As String = strXMLFolder & "\" & Application.ProductName & ".xml"
                If IO.File.Exists(strReturnOLD) Then
                    IO.File.Copy(strReturnOLD, strReturn)
                End If
            End If
        End If
        Return strReturn
    End Function
    ''' <summary>
    ''' Sets the top-left 3x3 entries of the colour matrix to one third. Each output R, G and B then
    ''' becomes the mean of the input three; for example, (90, 30, 0) becomes (40, 40, 40). The
    ''' default matrix leaves alpha unchanged, so transparency is kept. The clone is drawn onto
    ''' itself, and BitmapIn is left untouched.
    ''' </summary>
    Private Function BitmapToGray(ByVal BitmapIn As Bitmap) As Bitmap
        Dim BitmapTemp As Bitmap = BitmapIn.Clone
        Dim rectImages As New Rectangle(0, 0, BitmapTemp.Width, BitmapTemp.Height)
        Dim MatrixGray As New System.Drawing.Imaging.ColorMatrix()
        Dim x As Integer, y As Integer
        For x = 0 To 2
            For y = 0 To 2
                MatrixGray(x, y) = 0.333333
            Next
        Next
        Dim AttGray As New System.Drawing.Imaging.ImageAttributes()
        AttGray.SetColorMatrix(MatrixGray)
        Dim G As Graphics = Graphics.FromImage(BitmapTemp)
        G.DrawImage(BitmapTemp, rectImages, 0, 0, BitmapTemp.Width, BitmapTemp.Height, GraphicsUnit.Pixel, AttGray)
        G.Dispose()
        Return BitmapTemp
    End Function
    Private Sub RenamePSTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenamePSTToolStripMenuItem.Click
        RenamePST()
    End Sub
    ''' <summary>
    ''' The remaining count is kept in tmrCloseSecs.Tag. A value of "1" drops the plural, giving "in
    ''' 1 second".
    ''' </summary>
    Private Sub TimerRefresh()
        Dim strS As String = "s"
        If tmrCloseSecs.Tag = "1" Then strS = ""
        lblTimer.Text = "Closing " & If(My.Settings.bOutlookStart, "and starting Outlook ", "") & "in " & tmrCloseSecs.Tag & " second" & strS & ". (click here to stop)"
    End Sub

    Private Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions.Click
        frmOptions.ShowDialog()
    End Sub
    ''' <summary>
    ''' Each tick lowers the count in Tag by one. At zero, Outlook is shown or launched only for a
    ''' startup launch with bOutlookStart on, and then the program exits.
    ''' </summary>
    Private Sub tmrCloseSecs_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCloseSecs.Tick
        tmrCloseSecs.Tag = tmrCloseSecs.Tag - 1
        TimerRefresh()
        If tmrCloseSecs.Tag <= 0 Then
            If gApp.bOpenedFromStartup And My.Settings.bOutlookStart Then
                clsUtils.ProcessActivate("Outlook", gApp.strOutlookExePath)
            End If
            Application.Exit()
        End If
    End Sub
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Under Mono, Application.Exit in Load has already disposed the form when Shown is raised.
        If Me.IsDisposed Then Exit Sub
        ' The first refresh auto-attaches usable files. The countdown starts only for a startup
        ' launch with bAutoclose on, counting from intAutocloseSecs.
        RefreshGrid(True)
        lblTimer.Text = ""
        If gApp.bOpenedFromStartup And My.Settings.bAutoclose Then
            tmrCloseSecs.Tag = My.Settings.intAutocloseSecs
            TimerRefresh()
            tmrCloseSecs.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Clicking the countdown text stops the timer, so the program stays open.
    ''' </summary>
    Private Sub lblTimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTimer.Click
        tmrCloseSecs.Enabled = False
        lblTimer.Text = ""
    End Sub
    ''' <summary>
    ''' All four items are re-enabled each time the menu opens. With one row selected, item 1 is
    ''' enabled only for an attached row. With several rows selected, items 0 and 1 are disabled,
    ''' and with none selected everything stays enabled.
    ''' </summary>
    Private Sub cmnuGrid_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuGrid.Opening
        cmnuGrid.Items(0).Enabled = True
        cmnuGrid.Items(1).Enabled = True
        cmnuGrid.Items(2).Enabled = True
        cmnuGrid.Items(3).Enabled = True
        Dim dr As dsApp.dtPSTFilesRow
        Select Case dgvPSTFiles.SelectedRows.Count
            Case 0
            Case 1
                dr = dgvPSTFiles.SelectedRows(0).DataBoundItem.Row
                cmnuGrid.Items(1).Enabled = dr.Attached
            Case Else
                cmnuGrid.Items(0).Enabled = False
                cmnuGrid.Items(1).Enabled = False
        End Select
    End Sub
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        RemoveSelected()
    End Sub
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        AttachFiles()
    End Sub
    Private Sub btnOutlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutlook.Click
        clsUtils.ProcessActivate("Outlook", gApp.strOutlookExePath)
        RefreshOutlookButton(True)
    End Sub
    ''' <summary>
    ''' The profile combo is reloaded only when the set of Outlook profiles has changed since it was
    ''' last read.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        If ProfilesChanged() Then ProfilesLoad()
        RefreshGrid()
    End Sub
    ''' <summary>
    ''' btnMore.Tag names the state to switch to. Columns 3 to 5 are shown or hidden to match, and
    ''' the choice is saved at once so that Load can restore it.
    ''' </summary>
    Private Sub MoreFlip()
        Dim intColHeight As Int32 = 0
        Dim bMore As Boolean
        If btnMore.Tag = "More" Then
            bMore = True
            btnMore.Tag = "Less"
            btnMore.Image = My.Resources.Size_Horz_Less
            My.Settings.bShowMore = True
        Else
            bMore = False
            btnMore.Tag = "More"
            btnMore.Image = My.Resources.Size_Horz_More
            My.Settings.bShowMore = False
        End If
        For i As Integer = 3 To 5
            dgvPSTFiles.Columns(i).Visible = bMore
        Next
        My.Settings.Save()
    End Sub
    Private Sub btnMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMore.Click
        MoreFlip()
    End Sub
    ''' <summary>
    ''' Each attached row whose display name differs from its file name without extension is renamed
    ''' in the profile; for example, D:\Mail\Archive.pst gets "Archive". Only a successful rename
    ''' updates the row, and a failure shows the returned message instead.
    ''' </summary>
    Private Sub RenameToMatch(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeAllDisplayNamesToMatchPSTNamesToolStripMenuItem.Click
        Dim dr As dsApp.dtPSTFilesRow
        If clsUtils.AskYesNo("This will change the display name of all attached PSTs to match their file names." & Environment.NewLine & "OK?", "Please confirm") Then
            Dim strPSTPath As String = ""
            Dim strName As String = ""
            For Each dgrItem As DataGridViewRow In dgvPSTFiles.Rows
                dr = dgrItem.DataBoundItem.Row
                If dr.Attached Then
                    strPSTPath = dr.PSTPath
                    If strPSTPath Is Nothing Then strPSTPath = ""
                    strName = clsFileUtils.PathPart(strPSTPath, clsFileUtils.PathParts.FilenameNoExtension)
                    If strName Is Nothing Then strName = ""
                    If dr.DisplayName <> strName Then
                        Dim strErr As String = clsMain.PSTRename(strName, strPSTPath, True, "")
                        If strErr = "" Then
                            dr.DisplayName = strName
                            dr.Status = "OK: Display name changed."
                        Else
                            dr.Status = strErr
                        End If
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' The saved size and location are used only when width and height are between 11 and 9999 and
    ''' the top-left corner lies inside the primary screen's working area. For example, a location
    ''' of (-5, 100) is rejected, and the form keeps its default placement.
    ''' </summary>
    Private Sub FormPositionLoad(ByVal frm As Form, ByVal app_name As String)
        If My.Settings.FormSize.Height > 0 And _
            My.Settings.FormSize.Width > 10 And My.Settings.FormSize.Width < 10000 And _
            My.Settings.FormSize.Height > 10 And My.Settings.FormSize.Height < 10000 And _
            My.Settings.FormLocation.X >= 0 And My.Settings.FormLocation.X < Screen.PrimaryScreen.WorkingArea.Width And _
            My.Settings.FormLocation.Y >= 0 And My.Settings.FormLocation.Y < Screen.PrimaryScreen.WorkingArea.Height Then
            Me.Size = My.Settings.FormSize
            Me.Location = My.Settings.FormLocation
        End If

    End Sub
    Private Sub FormPositionSave(ByVal frm As Form, ByVal app_name As String)
        My.Settings.FormLocation = Me.Location
        My.Settings.FormSize = Me.Size
    End Sub
    ''' <summary>
    ''' A non-empty Tag means ProfilesLoad is filling the combo, so those events are ignored. The
    ''' list is saved under the old default profile before the default changes, because XMLFilename
    ''' derives the file name from the default profile; the new profile's list is then loaded.
    ''' </summary>
    Private Sub cboProfiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProfiles.SelectedIndexChanged
        If cboProfiles.Tag = "" Then
            If ProfilesChanged() Then
                MsgBox("Profiles have changed. Press refresh or re-load program")
                ' Setting gApp.strProfiles to the time of day makes the next ProfilesChanged call
                ' report a change, so pressing Refresh reloads the combo.
                gApp.strProfiles = TimeOfDay
            Else
                SavePSTXML()
                clsMain.ProfileSetDefault(cboProfiles.Text)
                LoadPSTXML()
                RefreshGrid()
            End If
        End If


    End Sub

    Private Sub SavePSTXML()
        dsApp1.dtPSTFiles.WriteXml(XMLFilename(False))
    End Sub
    ''' <summary>
    ''' The table is cleared first, so a missing file leaves it empty. A read error is swallowed and
    ''' keeps whatever rows were read before it.
    ''' </summary>
    Private Sub LoadPSTXML()
        dsApp1.dtPSTFiles.Clear()
        Dim strXMLPath As String = XMLFilename(True)
        If IO.File.Exists(strXMLPath) Then
            Try
                dsApp1.dtPSTFiles.ReadXml(strXMLPath)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub lnklblProfiles_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblProfiles.LinkClicked
        ' Opens mlcfg32.cpl from the folder of the Outlook executable through the shell.
        System.Diagnostics.Process.Start(clsFileUtils.PathPart(gApp.strOutlookExePath, clsFileUtils.PathParts.Folder) & "\mlcfg32.cpl")
    End Sub
    ''' <summary>
    ''' Skips element 0 of the ProfileList result and joins the remaining names with commas; for
    ''' example, {x, "Work", "Home"} gives "Work,Home". The new string replaces gApp.strProfiles, so
    ''' a second call with no change in between returns False.
    ''' </summary>
    Private Function ProfilesChanged() As Boolean
        Dim strWas As String = gApp.strProfiles
        gApp.strProfiles = ""
        Dim strDefaultProfile As String = Nothing
        Dim strProfilesList() As String
        Dim i As Integer = 1
        Dim strProfileName As String = ""
        strProfilesList = clsMain.ProfileList(strDefaultProfile)
        For i = 1 To strProfilesList.Length - 1
            strProfileName = strProfilesList(i)
            gApp.strProfiles = gApp.strProfiles & "," & strProfileName
        Next
        If gApp.strProfiles.Length > 0 Then gApp.strProfiles = gApp.strProfiles.Substring(1)
        Return (strWas <> gApp.strProfiles)
    End Function

    ''' <summary>
    ''' While the combo is filled, its Tag is non-empty so that SelectedIndexChanged does nothing. A
    ''' result of length 1 has no profile names after element 0, and Add and Remove are then
    ''' disabled.
    ''' </summary>
    Private Sub ProfilesLoad()
        Dim strDefaultProfile As String = Nothing
        Dim strProfilesList() As String
        Dim i As Integer = 1
        Dim strProfileName As String = ""
        strProfilesList = clsMain.ProfileList(strDefaultProfile)
        cboProfiles.Tag = "Program is setting values - do not respond to control"
        cboProfiles.Items.Clear()
        For i = 1 To strProfilesList.Length - 1
            strProfileName = strProfilesList(i)
            cboProfiles.Items.Add(strProfileName)
        Next
        cboProfiles.SelectedItem = strDefaultProfile
        If strProfilesList.Length = 1 Then
            btnAdd.Enabled = False
            btnRemove.Enabled = False
        Else
            btnAdd.Enabled = True
            btnRemove.Enabled = True
        End If
        cboProfiles.Tag = ""
    End Sub

End Class
