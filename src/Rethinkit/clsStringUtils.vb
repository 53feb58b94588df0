Namespace Global.Rethinkit
    Public Class clsStringUtils
        ''' <summary>
        ''' The text before the intNth occurrence of strFind. When there are fewer occurrences,
        ''' the whole text if bWholeIfMissing, else "".
        ''' </summary>
        Public Shared Function StringBefore(ByVal strText As String, ByVal strFind As String, ByVal bWholeIfMissing As Boolean, ByVal intNth As Integer) As String
            Dim intPos As Integer = -1
            For i As Integer = 1 To intNth
                intPos = strText.IndexOf(strFind, intPos + 1)
                If intPos < 0 Then Return If(bWholeIfMissing, strText, "")
            Next
            Return strText.Substring(0, intPos)
        End Function
    End Class
End Namespace
