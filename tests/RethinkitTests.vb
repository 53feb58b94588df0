Imports Rethinkit

''' <summary>The rules of the Rethinkit utility classes that the jobs rest on.</summary>
Public Class RethinkitTests
    Inherits UiTest

    <Fact>
    Public Sub SizesGoUpInStepsOf1024()
        ' Units step by 1024, with one decimal and a trailing ".0" dropped. For example, 2411725 /
        ' 1048576 ≈ 2.3000 gives "2.3 MB", and 1024 gives "1 KB".
        Assert.Equal({"0 bytes", "1023 bytes", "1 KB", "1.5 KB", "2.3 MB", "1.1 GB"}, {0L, 1023L, 1024L, 1536L, 2411725L, 1181116007L}.Select(Function(l) clsFileSize.FormatBytes(l)))
    End Sub

    <Fact>
    Public Sub PathPartsAndTheDeepestExistingFolder()
        Dim strFile As String = Path.Combine(Work, "archive.2020.pst")
        Assert.Equal(Work, clsFileUtils.PathPart(strFile, clsFileUtils.PathParts.Folder))
        ' Only the last extension is removed, so "archive.2020.pst" keeps ".2020".
        Assert.Equal("archive.2020", clsFileUtils.PathPart(strFile, clsFileUtils.PathParts.FilenameNoExtension))
        ' Missing folders are climbed past until an existing one is found. A relative path with no
        ' existing part gives "".
        Assert.Equal(Work, clsFileUtils.GetDeepestExistingFolder(Path.Combine(Work, "gone/deeper/a.pst")))
        Assert.Equal(Work, clsFileUtils.GetDeepestExistingFolder(Work))
        Assert.Equal("", clsFileUtils.GetDeepestExistingFolder("gone/a.pst"))
    End Sub

    <Fact>
    Public Sub RegistryReads()
        Assert.False(clsRegistry.IsAppInstalled("SmartPSTTest"))
        ' IsAppInstalled looks for a ClassesRoot key named after the app plus ".Application".
        Registry.ClassesRoot.CreateSubKey("SmartPSTTest.Application").Close()
        Assert.True(clsRegistry.IsAppInstalled("SmartPSTTest"))
        Registry.ClassesRoot.DeleteSubKey("SmartPSTTest.Application")
        ' 64-bit is reported before any Bitness is written here. x86 makes it false, and x64 is
        ' written back at the end.
        Using rkOutlook As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Office\16.0\Outlook")
            Assert.True(clsRegistry.OutlookIs64Bit)
            rkOutlook.SetValue("Bitness", "x86")
            Assert.False(clsRegistry.OutlookIs64Bit)
            rkOutlook.SetValue("Bitness", "x64")
        End Using
        Assert.Equal(Path.Combine(Root, "stubs/Outlook/OUTLOOK.EXE"), clsUtils.GetOutlookExePath)
    End Sub
End Class
