Namespace Global.Rethinkit
    Public Class clsWow
        Public Shared Function Is64BitOperatingSystem() As Boolean
            Return Environment.Is64BitOperatingSystem
        End Function

        Public Shared Function Is64BitProcess() As Boolean
            Return Environment.Is64BitProcess
        End Function
    End Class
End Namespace
