Public Class frmOptions
    ' The settings that an automatic start (STARTUP) reads.
    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chkAutoclose.Checked = My.Settings.bAutoclose
        nudAutocloseSecs.Value = My.Settings.intAutocloseSecs
        chkOutlookStart.Checked = My.Settings.bOutlookStart
        chkMinimized.Checked = My.Settings.bMinimized
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        My.Settings.bAutoclose = chkAutoclose.Checked
        My.Settings.intAutocloseSecs = nudAutocloseSecs.Value
        My.Settings.bOutlookStart = chkOutlookStart.Checked
        My.Settings.bMinimized = chkMinimized.Checked
        My.Settings.Save()
    End Sub

    Private Sub btnUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdates.Click
        frmUpdate.ShowDialog()
        ' Update Now ends the program with Application.Exit, which under Mono ends only frmUpdate's
        ' own message loop: the loops of this dialog and of the main window would wait for good,
        ' their windows closed. So the program ends here, saving its settings as on a normal close.
        If IsDisposed Then
            My.Settings.Save()
            End
        End If
    End Sub
End Class
