' Global state (the dialog, the AutoCAD instances, ACAD_VERSIONS) is shared: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    ''' <summary>
    ''' Each lookup starts from scratch with a new dialog and a cleared iAppEs, so GetAcApp rebuilds
    ''' both from ACAD_VERSIONS alone.
    ''' </summary>
    Private Shared Sub FindVersions(ByVal versions As String)
        Environment.SetEnvironmentVariable("ACAD_VERSIONS", versions)
        Dialog1f = New Dialog1()
        iAppEs = Nothing
        GetAcApp()
    End Sub

    <Fact>
    Public Sub GetAcAppListsEachInstalledVersionTickedInOrder()
        FindVersions("17.1s (LMS Tech);18.0s (LMS Tech)")
        ' 17.1s is named by its year, while 18.0s falls back to its first five characters with the
        ' dot turned into a dash.
        Assert.Equal({"AutoCAD 2008", "AutoCAD 18-0s"}, Dialog1f.CheckedListBox1.CheckedItems.Cast(Of String)())
        Assert.Equal({"17.1s (LMS Tech)", "18.0s (LMS Tech)"}, iAppEs.Select(Function(app) app.Version))
        Assert.Equal("2 Versions trouvées (Cocher et cliquer sur MenuSetup pour installer le menu)", Dialog1f.Label1.Text)

        FindVersions("19.1s (LMS Tech)")
        ' A single version switches the label to the singular wording.
        Assert.Equal("1 Version trouvée (Cocher et cliquer sur MenuSetup pour installer le menu)", Dialog1f.Label1.Text)
    End Sub

    <Fact>
    Public Sub AppYearNamesListedVersionsByYearAndOthersByTheirFirstFiveCharacters()
        Environment.SetEnvironmentVariable("ACAD_VERSIONS", "15.06s (LMS Tech)")
        Assert.Equal("2002", AppYear(CreateObject("AutoCAD.Application.15")))
        Environment.SetEnvironmentVariable("ACAD_VERSIONS", "23.1s (LMS Tech)")
        Assert.Equal("23-1s", AppYear(CreateObject("AutoCAD.Application.23")))
    End Sub

    <Fact>
    Public Sub LoadResourceStringReadsStrIdAndGivesNothingForAnUnknownId()
        Assert.Equal("Voulez-vous installer le menu ", LoadResourceString(217))
        ' 214 has no string, so Nothing comes back rather than an exception.
        Assert.Null(LoadResourceString(214))
    End Sub

End Class
