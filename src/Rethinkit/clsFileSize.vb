Namespace Global.Rethinkit
    Public Class clsFileSize
        ''' <summary>A short size for people: "512 bytes", "1.5 KB", "2.3 MB", "1.1 GB".</summary>
        Public Shared Function FormatBytes(ByVal lngBytes As Long) As String
            If lngBytes < 1024 Then Return lngBytes & " bytes"
            Dim dblSize As Double = lngBytes
            Dim intUnit As Integer = -1
            Dim strUnits() As String = {"KB", "MB", "GB", "TB"}
            Do
                dblSize /= 1024
                intUnit += 1
            Loop While dblSize >= 1024 And intUnit < strUnits.Length - 1
            Return dblSize.ToString("0.#") & " " & strUnits(intUnit)
        End Function
    End Class
End Namespace
