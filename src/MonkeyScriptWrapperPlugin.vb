' Registers a Rhino utility plug-in that loads when Rhino starts and adds a "RhinOffsets" pop-up
' menu. Six items are added, and all of them share one click handler. The handler tells the items
' apart only by their uppercased label text, and turns each label into a script command run
' through Rhino. An item with an empty label does nothing. Any other unmatched label prints a
' notice to the command line.
Imports System.Guid
Imports System.Windows.Forms

Imports RMA.Rhino
Imports RMA.UI
Imports RMA.OpenNURBS


Public Class MonkeyScriptWrapperPlugin
    Inherits MRhinoUtilityPlugIn


    Overrides Function PlugInID() As Guid

        ' The same fixed GUID is returned on every call, so Rhino can recognise this plug-in
        ' across sessions.
        Return New System.Guid("{5324194a-2748-4a11-60d5-480c1593b741}")
    End Function

    Overrides Function PlugInName() As String

        Return "RhinOffsets"
    End Function

    Overrides Function PlugInVersion() As String

        Return "4.0"
    End Function

    Overrides Function PlugInLoadTime() As IRhinoPlugIn.plugin_load_time

        ' Loading at startup makes the menu appear without the user first running a command.
        Return IRhinoPlugIn.plugin_load_time.load_plugin_at_startup
    End Function

    Overrides Function OnLoadPlugIn() As Integer

        ' Add a pop-up menu
        Dim pMenu As New MRhinoPlugInMenu("RhinOffsets")

        ' append some menu items to the pop-up menu
        pMenu.AppendString("Create Station Points", AddressOf Me.PluginMenuHandler_Click)
        pMenu.AppendString("Create Waterlines", AddressOf Me.PluginMenuHandler_Click)
        pMenu.AppendString("Create Buttocks", AddressOf Me.PluginMenuHandler_Click)
        pMenu.AppendString("Create Edges", AddressOf Me.PluginMenuHandler_Click)
        pMenu.AppendString("Create Diagonals", AddressOf Me.PluginMenuHandler_Click)
        pMenu.AppendString("Make Offset Table", AddressOf Me.PluginMenuHandler_Click)

        ' The menu is inserted only after every item has been appended.
        InsertPlugInMenuToRhinoMenu(pMenu)

        Return MyBase.OnLoadPlugIn()
    End Function

    Private Sub PluginMenuHandler_Click(ByVal sender As Object, ByVal e As EventArgs)

        If sender Is Nothing Then Exit Sub

        ' The assignment assumes the sender is a menu item.
        Dim MenuItem As MRhinoMenuItem = sender

        ' A label such as "Create Waterlines" becomes "CREATE WATERLINES" here. Renaming a label
        ' in OnLoadPlugIn without changing its Case sends its clicks to the Case Else notice.
        Select Case MenuItem.Text.ToUpper

            Case ""
                'Run from others

            Case "CREATE STATION POINTS"
                ' The leading underscore marks the command name as the English form.
                RhUtil.RhinoApp.RunScript("_RhinOffsets_CreateStationPoints")

            Case "CREATE WATERLINES"
                RhUtil.RhinoApp.RunScript("_RhinOffsets_CreateWls")

            Case "CREATE BUTTOCKS"
                RhUtil.RhinoApp.RunScript("_RhinOffsets_CreateButts")

            Case "CREATE EDGES"
                RhUtil.RhinoApp.RunScript("_RhinOffsets_CreateEdges")

            Case "CREATE DIAGONALS"
                RhUtil.RhinoApp.RunScript("_RhinOffsets_CreateDiagonals")

            Case "MAKE OFFSET TABLE"
                RhUtil.RhinoApp.RunScript("_RhinOffsets_MakeOffsetTable")

            Case Else
                RhUtil.RhinoApp.Print("Unhandled menu item clicked" & vbNewLine)

        End Select

    End Sub

End Class
