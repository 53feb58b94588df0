' Stand-in for the installed Outlook program. With /install it writes what an installed Outlook
' leaves in the registry and exits; without arguments it is a plain window titled Outlook, which
' OUTLOOK.EXE runs as a process named Outlook.
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Win32

Module Outlook
    Sub Main(ByVal args() As String)
        If args.Length > 0 AndAlso args(0) = "/install" Then
            Registry.ClassesRoot.CreateSubKey("Outlook.Application").Close()
            ' App Paths names the launcher, which sits one folder above this program.
            Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\OUTLOOK.EXE").SetValue("", Path.Combine(Path.GetDirectoryName(AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)), "OUTLOOK.EXE"))
            Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Office\16.0\Outlook").SetValue("Bitness", If(Environment.Is64BitProcess, "x64", "x86"))
        Else
            Application.Run(New Form With {.Text = "Outlook"})
        End If
    End Sub
End Module
