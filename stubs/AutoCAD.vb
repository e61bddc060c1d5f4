' Stand-in for AutoCAD's automation objects (AutoCAD itself is not rebuilt): just the members that
' MenuSetup calls. The installed versions are a setting: ACAD_VERSIONS lists their Version strings,
' separated by ";". Each change is written to standard output, naming the version.

Namespace Autodesk.AutoCAD.Interop

    Public Class AcadApplication
        Public ReadOnly Property Version As String
        ''' <summary>
        ''' Setting Visible only stores the flag here, while on AutoCAD it shows or hides the
        ''' application window.
        ''' </summary>
        Public Property Visible As Boolean
        Public ReadOnly Property Preferences As AcadPreferences
        Public ReadOnly Property MenuGroups As AcadMenuGroups
        Public ReadOnly Property MenuBar As New List(Of AcadPopupMenu)

        ' Takes the first listed version whose number before the dot ends the class's ProgId, as
        ' CreateObject finds the AutoCAD installed under that ProgId, and fails when there is none.
        Protected Sub New()
            Dim progId As String = CType(Attribute.GetCustomAttribute(Me.GetType(), GetType(ProgIdAttribute)), ProgIdAttribute).Value
            For Each listed As String In Split(Environ("ACAD_VERSIONS"), ";")
                If progId.EndsWith("." & listed.Split("."c)(0)) Then
                    Version = listed
                    Preferences = New AcadPreferences(Me)
                    MenuGroups = New AcadMenuGroups(Me)
                    Exit Sub
                End If
            Next
            Throw New COMException(progId & " n'est pas installé")
        End Sub

        Friend Sub Log(ByVal change As String)
            Console.WriteLine("AutoCAD " & Version & ": " & change)
        End Sub

        ''' <summary>
        ''' This is empty here, so nothing changes, whereas AutoCAD's ZoomAll zooms the active
        ''' viewport to show the whole drawing.
        ''' </summary>
        Public Sub ZoomAll()
        End Sub

        ''' <summary>
        ''' This only logs the call, whereas AutoCAD's Quit closes the application.
        ''' </summary>
        Public Sub Quit()
            Log("quit")
        End Sub
    End Class

    <ProgId("AutoCAD.Application.15")> Public Class AcadApplication15 : Inherits AcadApplication : End Class
    <ProgId("AutoCAD.Application.16")> Public Class AcadApplication16 : Inherits AcadApplication : End Class
    <ProgId("AutoCAD.Application.17")> Public Class AcadApplication17 : Inherits AcadApplication : End Class
    <ProgId("AutoCAD.Application.18")> Public Class AcadApplication18 : Inherits AcadApplication : End Class
    <ProgId("AutoCAD.Application.19")> Public Class AcadApplication19 : Inherits AcadApplication : End Class
    <ProgId("AutoCAD.Application.20")> Public Class AcadApplication20 : Inherits AcadApplication : End Class
    <ProgId("AutoCAD.Application.21")> Public Class AcadApplication21 : Inherits AcadApplication : End Class
    <ProgId("AutoCAD.Application.22")> Public Class AcadApplication22 : Inherits AcadApplication : End Class
    <ProgId("AutoCAD.Application.23")> Public Class AcadApplication23 : Inherits AcadApplication : End Class
    <ProgId("AutoCAD.Application.24")> Public Class AcadApplication24 : Inherits AcadApplication : End Class
    <ProgId("AutoCAD.Application.25")> Public Class AcadApplication25 : Inherits AcadApplication : End Class

    Public Class AcadPreferences
        Public ReadOnly Property Files As AcadPreferencesFiles

        Friend Sub New(ByVal app As AcadApplication)
            Files = New AcadPreferencesFiles(app)
        End Sub
    End Class

    Public Class AcadPreferencesFiles
        Private ReadOnly App As AcadApplication
        Private Path As String = ""

        Friend Sub New(ByVal app As AcadApplication)
            Me.App = app
        End Sub

        Public Property SupportPath As String
            Get
                Return Path
            End Get
            Set(ByVal value As String)
                Path = value
                App.Log("support path set to " & value)
            End Set
        End Property
    End Class

    Public Class AcadMenuGroups
        Private ReadOnly App As AcadApplication
        Private ReadOnly Loaded As New List(Of AcadMenuGroup)

        Friend Sub New(ByVal app As AcadApplication)
            Me.App = app
        End Sub

        Public Function Item(ByVal name As String) As AcadMenuGroup
            For Each group As AcadMenuGroup In Loaded
                If String.Equals(group.Name, name, StringComparison.OrdinalIgnoreCase) Then Return group
            Next
            Throw New COMException("Groupe de menus non chargé : " & name)
        End Function

        ' Reads a .mns file: the group's name from its ***MENUGROUP= line, a pop-up per ***POP section.
        Public Function Load(ByVal menuFile As String) As AcadMenuGroup
            Dim group As New AcadMenuGroup(App, Loaded)
            For Each line As String In IO.File.ReadAllLines(menuFile)
                If line.StartsWith("***MENUGROUP=") Then group.Name = line.Substring(13).Trim()
                If line.StartsWith("***POP") Then group.Menus.Add(New AcadPopupMenu(App, line.Substring(3).Trim()))
            Next
            Loaded.Add(group)
            App.Log("menu group " & group.Name & " loaded from " & menuFile)
            Return group
        End Function
    End Class

    Public Class AcadMenuGroup
        Private ReadOnly App As AcadApplication
        Private ReadOnly Loaded As List(Of AcadMenuGroup)
        Public Property Name As String
        Public ReadOnly Property Menus As New AcadPopupMenus

        Friend Sub New(ByVal app As AcadApplication, ByVal loaded As List(Of AcadMenuGroup))
            Me.App = app
            Me.Loaded = loaded
        End Sub

        Public Sub Unload()
            Loaded.Remove(Me)
            App.Log("menu group " & Name & " unloaded")
        End Sub
    End Class

    Public Class AcadPopupMenus
        Inherits List(Of AcadPopupMenu)
    End Class

    Public Class AcadPopupMenu
        Private ReadOnly App As AcadApplication
        Public ReadOnly Property Name As String

        Friend Sub New(ByVal app As AcadApplication, ByVal name As String)
            Me.App = app
            Me.Name = name
        End Sub

        Public Sub InsertInMenuBar(ByVal index As Integer)
            App.MenuBar.Insert(index, Me)
            App.Log("pop-up " & Name & " inserted in the menu bar at " & index)
        End Sub
    End Class

End Namespace
