Imports System.IO

Namespace Global.Rethinkit
    Public Class clsFileUtils
        Public Enum PathParts
            Folder
            FilenameNoExtension
        End Enum

        Public Shared Function PathPart(ByVal strPath As String, ByVal pp As PathParts) As String
            If pp = PathParts.Folder Then Return Path.GetDirectoryName(strPath)
            Return Path.GetFileNameWithoutExtension(strPath)
        End Function

        ''' <summary>
        ''' The deepest folder of strPath that exists, walking up from the path itself; "" when
        ''' none does.
        ''' </summary>
        Public Shared Function GetDeepestExistingFolder(ByVal strPath As String) As String
            Do Until strPath = "" OrElse Directory.Exists(strPath)
                strPath = If(Path.GetDirectoryName(strPath), "")
            Loop
            Return strPath
        End Function
    End Class
End Namespace
