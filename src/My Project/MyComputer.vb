Namespace My
    ' Mono's Network.DownloadFile fails when asked for its progress window (it never builds the
    ' window), so My.Computer.Network stands in for that one member and shows a window of its own.
    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property Network As New MyNetwork
    End Class

    Friend Class MyNetwork
        Inherits Global.Microsoft.VisualBasic.Devices.Network

        Public Overloads Sub DownloadFile(ByVal address As String, ByVal destinationFileName As String, ByVal userName As String, ByVal password As String, ByVal showUI As Boolean, ByVal connectionTimeout As Integer, ByVal overwrite As Boolean)
            If Not showUI Then
                MyBase.DownloadFile(address, destinationFileName, userName, password, False, connectionTimeout, overwrite)
                Return
            End If
            If overwrite Then IO.File.Delete(destinationFileName)
            Dim wc As New Global.System.Net.WebClient
            Dim frmProgress As New Form With {.Text = "Downloading '" & address & "'...", .ClientSize = New Size(400, 30), .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterScreen}
            Dim pbDownload As New ProgressBar With {.Dock = DockStyle.Fill}
            Dim exDownload As Exception = Nothing
            frmProgress.Controls.Add(pbDownload)
            AddHandler wc.DownloadProgressChanged, Sub(sender, e) pbDownload.Value = e.ProgressPercentage
            AddHandler wc.DownloadFileCompleted, Sub(sender, e)
                                                     exDownload = e.Error
                                                     frmProgress.Close()
                                                 End Sub
            AddHandler frmProgress.Shown, Sub(sender, e) wc.DownloadFileAsync(New Uri(address), destinationFileName)
            frmProgress.ShowDialog()
            If exDownload IsNot Nothing Then Throw exDownload
        End Sub
    End Class
End Namespace
