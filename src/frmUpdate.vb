Imports System.IO
Imports System.Net
Imports Rethinkit.clsUtils
Imports Rethinkit.clsStringUtils
Imports Rethinkit.clsWow


Public Class frmUpdate

    ' You will need to change these in your project (after copying necessary code from this project):
    Public strManifestURL As String = "http://updates.example/files/SmartPST.html"
    Public strAppname As String = "SmartPST"

    Dim strDownloadedPackage As String = ""
    Dim strUpdateProduct As String
    Dim strUpdateDownloadURL32 As String
    Dim strUpdateDownloadURL64 As String
    Dim strUpdateDownloadURL As String
    Dim strUpdateVersion As String
    Dim strUpdateUrgency As String
    Dim strUpdateInfoURL As String

    Private Sub lnkUpdate_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkUpdate.LinkClicked
        StartProcess(lnkUpdate.Text, "", ProcessWindowStyle.Normal)
    End Sub


    ' Extract info from manifest file
    Private Function ManifestInfo(strHTML As String, strID As String, Optional bIsURL As Boolean = False) As String

        Dim strSearch As String = ""
        Dim strAnswer As String = ""

        ' search for the id
        strSearch = "id=" & Chr(34) & strID & Chr(34)
        Dim pLabel = strHTML.IndexOf(strSearch)

        If pLabel > 0 Then
            If bIsURL Then

                ' If URL, rewind to previous href and find end of quoted string
                strSearch = "href=" & Chr(34)
                pLabel = strHTML.LastIndexOf(strSearch, pLabel)
                If pLabel > 0 Then
                    strHTML = strHTML.Substring(pLabel + Len(strSearch))
                    strSearch = Chr(34)
                    pLabel = strHTML.IndexOf(strSearch)
                    If pLabel > 0 Then
                        strAnswer = strHTML.Substring(0, pLabel)
                    End If
                End If

            Else

                ' if data, search for end of element
                strSearch = ">"
                pLabel = strHTML.IndexOf(strSearch, pLabel)
                If pLabel > 0 Then
                    strHTML = strHTML.Substring(pLabel + Len(strSearch))
                    strSearch = "<"
                    pLabel = strHTML.IndexOf(strSearch)
                    If pLabel > 0 Then
                        strAnswer = strHTML.Substring(0, pLabel)
                    End If
                End If

            End If
        End If

        ' Is there anything to return?
        Return strAnswer

    End Function


    ' convert relative URL to absolute URL based on base
    Private Function AbsoluteURL(ByVal strBase As String, strRel As String) As String
        Dim uriBase As New System.Uri(strBase)
        Dim uriRelative As New System.Uri(uriBase, strRel)
        Return uriRelative.AbsoluteUri
    End Function


    ' Read install manifest file from internet
    Private Function ReadManifest(ByVal strURLManifest As String) As String
        Dim strAnswer As String = ""
        Dim webresponse As System.Net.WebResponse
        Dim sr As StreamReader = Nothing

        ' Try to access the URL
        Try : webresponse = WebRequest.Create(strURLManifest).GetResponse
            sr = New StreamReader(webresponse.GetResponseStream)
        Catch ex As Exception
            strAnswer = "ERR:" & ex.ToString
        End Try
        Dim strManifest As String = ""

        ' Read file
        If sr Is Nothing Then
            LogAppend(strAnswer)
            strAnswer = "ERR: Reading manifest from " & strURLManifest
        Else
            Try : strManifest = sr.ReadToEnd
            Catch ex As Exception
                strAnswer = "ERR:" & ex.ToString
            End Try
            sr.Dispose()
        End If

        ' Did we have problems?
        If strAnswer = "" Then

            ' This is success, now we must read the manifest contents
            strUpdateProduct = ManifestInfo(strManifest, "UpdateProduct")
            strUpdateDownloadURL32 = ManifestInfo(strManifest, "UpdateDownloadURL", True)
            strUpdateDownloadURL64 = ManifestInfo(strManifest, "UpdateDownloadURL64", True)
            strUpdateVersion = ManifestInfo(strManifest, "UpdateVersion")
            strUpdateUrgency = ManifestInfo(strManifest, "UpdateUrgency")
            strUpdateInfoURL = ManifestInfo(strManifest, "UpdateInfoURL", True)

            ' make URLs absolute
            strUpdateDownloadURL32 = AbsoluteURL(strURLManifest, strUpdateDownloadURL32)
            strUpdateDownloadURL64 = AbsoluteURL(strURLManifest, strUpdateDownloadURL64)
            strUpdateInfoURL = AbsoluteURL(strURLManifest, strUpdateInfoURL)

            ' Choose which to save
            If (Is64BitProcess) Then
                strUpdateDownloadURL = strUpdateDownloadURL64
            Else
                strUpdateDownloadURL = strUpdateDownloadURL32
            End If
        End If

        ' Done - return any error message
        Return strAnswer

    End Function

    ' Download new version
    Private Function DownloadVersion(strDownloadURL As String) As String

        ' Worker variables
        Dim bDone = True
        Dim strError = ""

        ' CONSTRUCT A DOWNLOAD NAME IN THE TEMP FOLDER
        Dim strNameOnly As String = strDownloadURL.Substring(strDownloadURL.LastIndexOf("/") + 1)
        Dim strTempName = Path.GetTempPath() & strNameOnly

        ' REMEMBER IT (EVEN IF NOT DOWNLOADED YET)
        strDownloadedPackage = strTempName

        ' DELETE OLD DOWNLOAD, IF ANY
        If File.Exists(strTempName) Then File.Delete(strTempName)

        ' PERFORM DOWNLOAD
        Try
            My.Computer.Network.DownloadFile(strDownloadURL, strTempName, Nothing, Nothing, True, 5000, True)
        Catch ex As Exception
            bDone = False
            If ex.Message.Contains("(404)") Then
                strError = "Couldn't find file '" & strDownloadURL & "'"
            Else
                strError = ex.Message
            End If
        End Try

        ' Was there an error?
        If bDone = False Then
            Return "ERR: " & strError
        End If

        ' Done - success
        Return ""

    End Function


    ' Compare version to see if avail is newer
    Private Function AvailIsNewer(strVersionAvail) As Boolean
        Dim i As Integer

        Dim strThis() = Split(Application.ProductVersion.ToString, ".")
        Dim strAvail() = Split(strUpdateVersion, ".")
        Dim pUntil = Math.Min(strThis.Length, strAvail.Length)
        Dim bIsNeweer = False
        For i = 0 To pUntil - 1
            If Val(strThis(i)) < Val(strAvail(i)) Then
                bIsNeweer = True
                Exit For
            ElseIf Val(strThis(i)) > Val(strAvail(i)) Then
                Exit For
            End If
        Next
        Return bIsNeweer

    End Function

    ' Check for update
    Private Sub btnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheck.Click

        ' reset available
        lnklblVersionAvail.Text = "<checking...>"
        Application.DoEvents()
        Dim strMsg As String = ""

        ' READ MANIFEST FILE
        LogAppend("Reading manifest from " & strManifestURL)
        strMsg = ReadManifest(strManifestURL)
        Application.DoEvents()

        ' ALWAYS SHOW WHAT'S POSSIBLE (EVEN IF THERE WAS AN ERROR)
        lnklblVersionAvail.Text = strUpdateVersion
        lnklblVersionAvail.Tag = strUpdateInfoURL

        ' BY DEFAULT WE ENABLE (TURNING IT OFF IF WE'RE UP-TO-DATE)
        Dim pEnableUpdate As Boolean = True

        If strMsg <> "" Then
            pEnableUpdate = False

        Else

            ' COULD READ MANIFEST; DESCRIBE CONTENT
            LogAppend("OK. Manifest read.")
            LogAppend("Update App: " & strUpdateProduct)
            LogAppend("Update Version: " & strUpdateVersion)
            LogAppend("Update Urgency: " & strUpdateUrgency)
            LogAppend("Update Info: " & strUpdateInfoURL)
            LogAppend("Update Download: " & strUpdateDownloadURL)
            LogAppend("Bitness Requested: " & If(Is64BitProcess, "64", "32") & " bit")
            lblUrgency.Text = strUpdateUrgency

            ' IS THIS OUR SOFTWARE?
            If strUpdateProduct <> strAppname Then
                pEnableUpdate = False
                strMsg = "Err: The update app name (" & strUpdateProduct & ") doesn't match this app name (" & strAppname & ")"
            ElseIf strUpdateVersion = "" Then
                ' IS THERE AN UPDATE?
                lblInfo.Text = "No update found"
                pEnableUpdate = False
            Else
                ' COMPARE DETAILS
                If AvailIsNewer(strUpdateVersion) Then
                    lblInfo.Text = "An update is available"
                    pEnableUpdate = True
                    Me.AcceptButton = btnUpdate
                    btnUpdate.Select()
                Else
                    lblInfo.Text = "No update needed"
                    pEnableUpdate = False
                End If
            End If

        End If

        ' show error message, if any
        If strMsg <> "" Then
            LogAppend(strMsg)
            lblInfo.Text = strMsg
        End If

        ' based on worker function, enable or disable update button
        btnUpdate.Enabled = pEnableUpdate

    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        btnUpdate.Enabled = False
        Dim strResult As String

        ' FIRST, DOWNLOAD
        strResult = DownloadVersion(strUpdateDownloadURL)
        If strResult <> "" Then
            txtLog.Text = strResult
            Exit Sub
        End If

        ' GIVE USER A CHANCE TO BAIL OUT
        If AskYesNo("Exit program and upgrade?", "Please confirm") Then

            ' HIGHLIGHT NEW VERSION
            ExploreAndSelect(strDownloadedPackage)

            ' RUN THE APP ... E.G. THE NEW MSI FILE ...
            OpenDocOrApp(strDownloadedPackage, "")

            ' GET OUT OF THE WAY OF THE UPDATE NOW!  (IT CAN'T UPDATE WHILE WE'RE STILL RUNNING!)
            Application.Exit()
        End If

    End Sub

    Private Sub frmUpdate_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Application.DoEvents()
        lblProduct.Text = strAppname
        lblVersionThis.Text = Application.ProductVersion.ToString
        lnklblVersionAvail.Text = "<na>"
        lblInfo.Text = ""
        lnkUpdate.Text = strManifestURL
        btnUpdate.Enabled = False
        btnCheck.Visible = False
        LogInit() ' Clears the log

        Application.DoEvents()
        btnCheck_Click(sender, e)

    End Sub

    ' Initialize log
    Sub LogInit()
        txtLog.Clear()
        Dim strInfo As String = Application.ProductName & " v" & StringBefore(Application.ProductVersion.ToString(), ".", True, 2)
        strInfo += " (Computer=" & Environment.MachineName() & ", User=" & Environment.UserName & ") "
        strInfo += "--------------------------------------------------------------"
        LogAppend(strInfo)

    End Sub

    ' Append a message to the log
    Sub LogAppend(strMsg As String, Optional bNewline As Boolean = True, Optional bStampDate As Boolean = False)
        Dim msg As String = ""

        With txtLog

            ' Compose msg with date and newline if needed and ready to commit
            If bNewline Then
                If .TextLength > 0 Then msg += Environment.NewLine
                If bStampDate Then
                    msg = msg & Now() & " "
                End If
            End If

            ' Now append actual msg
            .AppendText(msg & strMsg)

        End With

        ' Make appended text visible in case auto-scrolling isn't working
        Application.DoEvents()

    End Sub


    Private Sub lnklblVersionAvail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblVersionAvail.LinkClicked
        If lnklblVersionAvail.Tag <> "" Then
            StartProcess(CStr(lnklblVersionAvail.Tag), "", ProcessWindowStyle.Normal)
        End If

    End Sub


    Private Sub btnMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMore.Click
        Dim pMore = (btnMore.Text = "+")
        txtLog.Visible = pMore
        lnkUpdate.Visible = pMore

        ' resize form
        If pMore Then
            btnMore.Text = "-"
            Me.Size = New System.Drawing.Size(Me.Size.Width, 400)
        Else
            btnMore.Text = "+"
            Me.Size = New System.Drawing.Size(Me.Size.Width, 180)
        End If
    End Sub

    Private Sub frmUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' MATCH OTHER MODULES
        Me.Icon = frmMain.Icon
        PictureBox1.Image = frmMain.Icon.ToBitmap

        ' HIDE ADVANCED INFO ... UNLESS PLEASE
        txtLog.Visible = False
        lnkUpdate.Visible = False
        Me.Size = New System.Drawing.Size(Me.Size.Width, 180)

        ' RESET INFO
        lblInfo.Text = ""
        lblUrgency.Text = ""

    End Sub


End Class
