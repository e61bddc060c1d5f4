''' <summary>
''' Tests MnInstall and RegistryAccess inside a temporary folder that xUnit's per-test instance
''' creates and Dispose deletes with everything in it. Each run writes Essai.mns, which names the
''' group ESSAI and holds two ***POP sections, along with Essai.mnl. It then lists one version
''' beginning with 17 and sets AppEs through CreateObject with the ProgId that AcadApplication17
''' carries, so the stub takes that version.
''' </summary>
Public Class InstallTests
    Implements IDisposable

    Private ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())

    ' A menu of two pop-ups in a fresh folder, and an AutoCAD made as the program makes it.
    Public Sub New()
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "Essai.mns"), "***MENUGROUP=ESSAI" & vbLf & "***POP1" & vbLf & "[&Un]" & vbLf & "***POP2" & vbLf & "[&Deux]" & vbLf)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "Essai.mnl"), "(princ)")
        Environment.SetEnvironmentVariable("ACAD_VERSIONS", "17.1s (LMS Tech)")
        AppEs = CreateObject("AutoCAD.Application.17")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Public Sub MnInstallCopiesTheVersionedFilesLoadsTheGroupAndPutsItsPopUpsInTheMenuBar()
        ' This is a stale compiled menu under the versioned name, and the asserts below expect
        ' MnInstall to remove it. The 2008 is the year that version 17.1 is named by.
        IO.File.WriteAllText(IO.Path.Combine(Folder, "Essai2008.mnr"), "ancien")
        Assert.True(MnInstall("ESSAI", Folder, "Essai", True))
        Assert.Equal("(princ)", IO.File.ReadAllText(IO.Path.Combine(Folder, "Essai2008.mnl")))
        Assert.True(IO.File.Exists(IO.Path.Combine(Folder, "Essai2008.mns")))
        Assert.False(IO.File.Exists(IO.Path.Combine(Folder, "Essai2008.mnr")))
        ' The folder must come first in the support path, followed by a semicolon, because the
        ' stub's path starts empty.
        Assert.StartsWith(Folder & ";", AppEs.Preferences.Files.SupportPath)
        ' One menu-bar entry is expected for each ***POP section of Essai.mns.
        Assert.Equal(2, AppEs.MenuBar.Count)
    End Sub

    <Fact>
    Public Sub MnInstallWithoutPopUpsLeavesTheMenuBar()
        ' With the last argument False, MnInstall still reports success but inserts no pop-up.
        Assert.True(MnInstall("ESSAI", Folder, "Essai", False))
        Assert.Equal(0, AppEs.MenuBar.Count)
    End Sub

    <Fact>
    Public Sub MnInstallFailsWithoutTheMenuFile()
        IO.File.Delete(IO.Path.Combine(Folder, "Essai.mns"))
        ' A missing menu file makes MnInstall return False rather than throw.
        Assert.False(MnInstall("ESSAI", Folder, "Essai", True))
    End Sub

    <Fact>
    Public Sub RegistryAccessSavesTextAndNumbersUnderRegistryDirAndReadsThemBack()
        Dim Registry As New RegistryAccess()
        Environment.SetEnvironmentVariable("REGISTRY_DIR", Folder)
        Registry.kSaveString(RegistryAccess.hKeyVal.HKEY_LOCAL_MACHINE, "SOFTWARE\EvvoNex\Essai\Menu", "Path", "/opt/menus")
        ' Backslashes in the key become folders under the hive's name. The value file holds 1, a
        ' line feed, the text and a trailing NUL.
        Assert.Equal("1" & vbLf & "/opt/menus" & Chr(0), IO.File.ReadAllText(IO.Path.Combine(Folder, "HKEY_LOCAL_MACHINE/SOFTWARE/EvvoNex/Essai/Menu/Path")))
        Assert.Equal("/opt/menus", Registry.kGetString(RegistryAccess.hKeyVal.HKEY_LOCAL_MACHINE, "SOFTWARE\EvvoNex\Essai\Menu", "Path"))

        Registry.kSaveStringLong(RegistryAccess.hKeyVal.HKEY_LOCAL_MACHINE, "SOFTWARE\EvvoNex\Essai\Menu", "Count", "300")
        Assert.Equal("300", Registry.kGetString(RegistryAccess.hKeyVal.HKEY_LOCAL_MACHINE, "SOFTWARE\EvvoNex\Essai\Menu", "Count"))
    End Sub

End Class
