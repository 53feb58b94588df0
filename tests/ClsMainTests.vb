''' <summary>clsMain's profile functions, through the ProfMan stand-in.</summary>
Public Class ClsMainTests
    Inherits UiTest

    <Fact>
    Public Sub ArchivesAreListedAttachedRenamedAndDetached()
        Dim strA As String = Pst("a", "Alpha"), strB As String = Pst("b")
        Assert.Equal("", clsMain.PSTAttach(strA))
        Assert.Equal("", clsMain.PSTAttach(strB, "outlook"))
        Assert.Equal("Already in profile", clsMain.PSTAttach(strA.ToUpper()))
        Assert.Equal({"2", "Alpha|" & strA, "Outlook Data File|" & strB}, clsMain.PSTListing())
        Assert.Equal("Alpha", clsMain.PSTGetName(strA))
        Assert.Equal("", clsMain.PSTGetName(Pst("c")))
        Assert.Equal("", clsMain.PSTRename("Beta", strA, True))
        Assert.Equal("PST not found in profile", clsMain.PSTRename("Gamma", "Alpha"))
        Assert.Equal("", clsMain.PSTDetach("BETA"))
        Assert.Equal("", clsMain.PSTDetach(strB, True))
        Assert.Equal("PST not found in profile", clsMain.PSTDetach(strB, True))
        Assert.Equal({"0"}, clsMain.PSTListing())
    End Sub

    <Fact>
    Public Sub AFailedAttachReturnsTheErrorAndLeavesNoService()
        Dim strText As String = Path.Combine(Work, "notes.pst"), strB As String = Pst("b")
        File.WriteAllText(strText, "plain text")
        clsMain.PSTAttach(strB)
        Dim strErr As String = clsMain.PSTAttach(strText)
        Assert.Contains("'" & strText & "' is not a PST file", strErr)
        Assert.Contains("missing.pst", clsMain.PSTAttach(Path.Combine(Work, "missing.pst")))
        ' The archive that has the new service's default name stays.
        Assert.Equal({"1", "Outlook Data File|" & strB}, clsMain.PSTListing())
    End Sub

    <Fact>
    Public Sub ProfilesAreListedAndTheDefaultChanges()
        Dim strDefault As String = Nothing
        Assert.Equal({Nothing, "Outlook", "Work"}, clsMain.ProfileList(strDefault))
        Assert.Equal("Outlook", strDefault)
        Assert.False(clsMain.ProfileSetDefault("work"))
        Assert.True(clsMain.ProfileSetDefault("Work"))
        clsMain.ProfileList(strDefault)
        Assert.Equal("Work", strDefault)
        Dim strW As String = Pst("w")
        Assert.Equal("", clsMain.PSTAttach(strW))
        Assert.Equal({"0"}, clsMain.PSTListing("Outlook"))
        Assert.Equal("1", clsMain.PSTListing("Work")(0))
        Assert.Equal("Profile not found", clsMain.PSTAttach(strW, "Home"))
        Assert.Equal("Profile not found", clsMain.PSTDetach(strW, True, "Home"))
        Assert.Equal("Profile not found", clsMain.PSTRename("x", strW, True, "Home"))
        Assert.Equal("Profile not found", clsMain.PSTGetName(strW, "Home"))
    End Sub
End Class
