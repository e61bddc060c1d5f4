''' <summary>
''' Detects installed AutoCAD versions through COM, lists them on the shared Dialog1f form, and
''' installs custom menu groups into one chosen instance. GetAcApp and GetAcAppByPath each add an
''' instance to iAppEs and a checked list entry together, so array slot and list position line up.
''' Main1 takes a slot index, stores that instance in AppEs and reads MenuSetup.ams record by
''' record, calling MnInstall for each record the user confirms. MnInstall and AppYear work on
''' AppEs, so Main1 must set it first. EndApp quits every collected instance and ends the process.
''' </summary>
Module Module1

    Public Const AppMarkerId As Integer = 1254862
    Public AppEs As Autodesk.AutoCAD.Interop.AcadApplication
    ''' <summary>
    ''' Instances collected by the detection routines, in the same order as their entries in
    ''' Dialog1f.CheckedListBox1; Main1 and EndApp index into it by that position.
    ''' </summary>
    Public iAppEs() As Autodesk.AutoCAD.Interop.AcadApplication
    Public AcadVersion As String
    ''' <summary>
    ''' Next free slot for GetAcAppByPath, kept at module level so repeated calls append instead of
    ''' overwriting.
    ''' </summary>
    Public nApp As Int16
    Public Declare Ansi Function InitCommonControls Lib "Comctl32.dll" () As Integer
    Public Dialog1f As Dialog1 = New Dialog1()
    'Fonction General de Lancement du Programme :
    Public Sub Main1(ByVal Ind As Long)
        Dim Filter1 As String
        Dim FileNo As Short
        Dim App As String
        Dim AppPath As RegistryAccess = New RegistryAccess
        Dim AppDir As String
        Dim MnName As String
        Dim sInst As Boolean
        Dim InstOK As Boolean
        Dim nInst As Int16
        Dim NbInst As Int16
        Dim MsgMess As String
        Dim Rep As Long
        Dim PopMn As Boolean
        Dim MnFile As String
        Dim AcVer As String

        'Initialisation Comctl32.dll
        InitCommonControls()

        'Selection du menu (AppDir) :
        Filter1 = Replace(Command(), Chr(34), "")

        ' An empty slot stops the whole process with End after the warning.
        AppEs = iAppEs(Ind)
        If AppEs Is Nothing Then
            MsgMess = LoadResourceString(200) & vbCrLf & LoadResourceString(201) & vbCrLf & LoadResourceString(202)
            MsgBox(MsgMess, vbExclamation, LoadResourceString(203) & App & " " & AppDir)
            End
        End If
        'Sauvegarde de la version d'AutoCAD :
        AcVer = AppYear(AppEs)

        ' Each record holds six fields read in order: application, sub-folder, menu group name,
        ' menu file base name, registry flag and popup flag.
        FileNo = FreeFile()
        FileOpen(FileNo, My.Application.Info.DirectoryPath & "\" & "MenuSetup.ams", OpenMode.Input)
        Do Until EOF(FileNo)
            Input(FileNo, App)
            Input(FileNo, AppDir)
            Input(FileNo, MnName)
            Input(FileNo, MnFile)
            Input(FileNo, sInst)
            Input(FileNo, PopMn)
            MsgMess = LoadResourceString(204) & AcVer & LoadResourceString(205) & vbCrLf & LoadResourceString(217) & App & " " & AppDir & LoadResourceString(206) & vbCrLf & LoadResourceString(207) & "EvvoNex MenuSetup" & Chr(169) & " R" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & LoadResourceString(208)
            ' Answering No jumps to ENDapp, which quits this AutoCAD and drops the remaining
            ' records.
            Rep = MsgBox(MsgMess, vbYesNo + vbInformation, LoadResourceString(203) & App & " " & AppDir)
            If Rep = vbNo Then GoTo ENDapp
            ' Records the install folder under HKLM\SOFTWARE\EvvoNex\<App>\<AppDir> as "Path",
            ' only for records whose flag is set.
            If sInst Then AppPath.kSaveString(RegistryAccess.hKeyVal.HKEY_LOCAL_MACHINE, "SOFTWARE\EvvoNex\" & App & "\" & AppDir, "Path", My.Application.Info.DirectoryPath)
            InstOK = MnInstall(MnName, My.Application.Info.DirectoryPath, MnFile, PopMn)
            If InstOK Then
                MsgBox(LoadResourceString(209) & vbCrLf & LoadResourceString(210) & App & " " & AppDir & ".", vbInformation, LoadResourceString(203) & App & " " & AppDir)
            Else
                MsgBox(LoadResourceString(211) & App & " " & AppDir & vbCrLf & LoadResourceString(212) & " " & LoadResourceString(216), vbExclamation, LoadResourceString(203) & App & " " & AppDir)
            End If
            ' nInst counts processed records and NbInst the successful ones; they feed the summary
            ' below.
            nInst = nInst + 1
            If InstOK Then NbInst = NbInst + 1
        Loop
        FileClose(FileNo)

        ' The summary appears only for more than one record; with 3 records and 2 successes the
        ' second branch reports 2 out of 3.
        If NbInst = nInst And nInst > 1 Then
            MsgBox(LoadResourceString(213) & vbCrLf & LoadResourceString(216) & App & " " & AppDir & ".", vbInformation, LoadResourceString(203) & App & " " & AppDir)
        ElseIf nInst > 1 Then
            MsgBox(NbInst & LoadResourceString(211) & nInst & vbCrLf & LoadResourceString(215) & LoadResourceString(216), vbExclamation, LoadResourceString(203) & App & " " & AppDir)
        End If
        Exit Sub

        'Fin pour cette version d'AutoCAD :
ENDapp:
        AppEs.Quit()
        ' Closing here is needed because the jump to ENDapp skips the FileClose after the loop.
        FileClose(FileNo)
    End Sub

    'Lire une ressource string :
    Public Function LoadResourceString(ByRef IdResStr As Integer) As String
        ' The id becomes the resource key, so 203 reads "str203".
        LoadResourceString = My.Resources.ResourceManager.GetString("str" & IdResStr)
    End Function

    'Initialisation des applications AutoCAD :
    Public Sub GetAcApp()

        Dim Apps As Object
        Dim ST As String
        Dim i As Integer
        Dim vX As Short
        On Error Resume Next

        ' Tries the version-numbered ProgIDs AutoCAD.Application.15 through .25, keeping every one
        ' that can be created.
        For vX = 15 To 25
            Apps = CreateObject("AutoCAD.Application." & vX)
            Err.Clear()
            If Not (Apps Is Nothing) Then
                ReDim Preserve iAppEs(i)
                iAppEs(i) = Apps
                ST = "AutoCAD " & AppYear(Apps)
                Dialog1f.CheckedListBox1.Items.Add(ST, True)
                i = i + 1
                ' Resetting Apps makes a failed CreateObject on the next version leave it Nothing,
                ' so the previous instance is not added twice.
                Apps = Nothing
            End If
            ' Maps the loop to percent: vX 15 gives 9.09, stored as 9, and vX 25 gives 100.
            Dialog1f.ProgressBar1.Value = (vX - 14) / (25 - 14) * 100
            Dialog1f.Refresh()
        Next
        Dialog1f.Label1.Text = i & " " & Dialog1f.Label1.Text
        ' Switches the French label to singular when zero or one instance is found.
        If i <= 1 Then Dialog1f.Label1.Text = Replace(Dialog1f.Label1.Text, "ions trouvées", "ion trouvée")
    End Sub
    'Initialisation des applications AutoCAD en VIS IA :
    Public Sub GetAcAppByPath(ByVal MyPath As String)
        Dim Apps As Object
        Dim ST As String
        On Error Resume Next

        Apps = CreateObject(MyPath)
        Err.Clear()
        If Not (Apps Is Nothing) Then
            ReDim Preserve iAppEs(nApp)
            iAppEs(nApp) = Apps
            ST = "AutoCAD " & AppYear(Apps)
            Dialog1f.CheckedListBox1.Items.Add(ST, True)
            Dialog1f.Refresh()
            nApp = nApp + 1
            Apps = Nothing
        End If
    End Sub
    'Definition en chaine de caracteres de l'année de la version d'AutoCAD :
    Public Function AppYear(ByRef myApp As Object) As String
        Dim vX As String
        ' Only the first five characters of Version are compared; "16.2s" maps to 2006, while an
        ' unlisted "18.1s" falls through and becomes "18-1s", which MnInstall then uses as a
        ' file-name suffix.
        vX = Left(myApp.Version, 5)
        Select Case vX
            Case "15.0"
                AppYear = "2000"
            Case "15.06"
                AppYear = "2002"
            Case "16.0s"
                AppYear = "2004"
            Case "16.1s"
                AppYear = "2005"
            Case "16.2s"
                AppYear = "2006"
            Case "17.0s"
                AppYear = "2007"
            Case "17.1s"
                AppYear = "2008"
            Case Else
                AppYear = Replace(vX, ".", "-")
        End Select
    End Function

    'Procedure d'installation du menu AutoCAD :
    Public Function MnInstall(ByRef MnName As String, ByRef sPath As String, ByRef sFileBase As String, ByRef withMenuItem As Boolean) As Boolean

        Dim i As Long
        Dim fichier1 As String
        Dim fichier2 As String
        Dim sFileSystem As Object
        Dim sAcadVersion As String
        Dim sBarSearch As String
        Dim PopMn As Autodesk.AutoCAD.Interop.AcadPopupMenus
        ' Errors are ignored, so a missing file or absent menu group does not stop the steps;
        ' success is judged only from Err.Number after loading.
        On Error Resume Next

        Err.Clear()
        'Refaire apparaitre AutoCAD :
        AppEs.Visible = True
        'Modification du chemin de suport d'AutoCAD :
        AppEs.Preferences.Files.SupportPath = sPath & ";" & AppEs.Preferences.Files.SupportPath
        'Dechargement du groupe de menu precedent :
        AppEs.MenuGroups.Item(MnName).Unload()
        'Affichage 100% du fichier AutoCAD ouvert :
        AppEs.ZoomAll()
        'Initialisation du detecteur d'erreur :
        Err.Clear()
        'Creation de l'objet "Systeme de fichier" :
        sFileSystem = CreateObject("Scripting.FileSystemObject")
        'Recuperation de la version d'AutoCAD :
        sAcadVersion = AppYear(AppEs)
        'Affectation de la recherche de la chaine
        sBarSearch = sPath & "\" & sFileBase
        ' Removes any version-suffixed .mnr, .mnc and .cui left from an earlier run, e.g. sPath
        ' C:\X, base Menu and year 2006 give C:\X\Menu2006.mnr.
        sFileSystem.deletefile(sBarSearch & sAcadVersion & ".mnr", True)
        sFileSystem.deletefile(sBarSearch & sAcadVersion & ".mnc", True)
        sFileSystem.deletefile(sBarSearch & sAcadVersion & ".cui", True)
        ' The unsuffixed .mnl and .mns are copied to version-suffixed names, such as Menu.mns to
        ' Menu2006.mns.
        fichier1 = sBarSearch & ".mnl"
        fichier2 = sBarSearch & sAcadVersion & ".mnl"
        sFileSystem.CopyFile(fichier1, fichier2)
        fichier1 = sBarSearch & ".mns"
        fichier2 = sBarSearch & sAcadVersion & ".mns"
        sFileSystem.CopyFile(fichier1, fichier2)
        Err.Clear()
        ' fichier2 now holds the suffixed .mns copy, and that is what gets loaded.
        AppEs.MenuGroups.Load(fichier2)
        'after that check err.number and assign variable
        If Err.Number = 0 And Not withMenuItem Then
            MnInstall = True
        End If
        If withMenuItem Then
            PopMn = AppEs.MenuGroups.Item(MnName).Menus
            For i = 0 To PopMn.Count - 1
                ' Each popup is appended at position MenuBar.Count, the end of the bar; Err is not
                ' cleared after the load, so the check below fails if the load or any insertion
                ' raised an error.
                PopMn.Item(i).InsertInMenuBar(AppEs.MenuBar.Count)
            Next
            If Err.Number = 0 Then MnInstall = True
        End If
        'Initialisation du detecteur d'erreur :
        Err.Clear()
    End Function
    'Fonction de sortie du programme :
    Public Sub EndApp()
        ' Walks the list entries, relying on their count matching the slots in iAppEs.
        For i As Int16 = 0 To Dialog1f.CheckedListBox1.Items.Count - 1
            If Not IsNothing(iAppEs(i)) Then iAppEs(i).Quit()
        Next
        End
    End Sub
End Module
