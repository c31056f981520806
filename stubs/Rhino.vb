' Stand-in for Rhino 4 and its .NET SDK, not Rhino itself: only the members that the plug-in calls.
' Started with a plug-in's dll path, it loads the plug-in as Rhino does and shows its menus, then
' reads standard input: a menu item's text clicks that item, any other line is typed as a command.
Namespace RMA.Rhino

    Public Interface IRhinoPlugIn
        Enum plugin_load_time
            load_plugin_when_needed
            load_plugin_at_startup
        End Enum
    End Interface

    Public Interface IRhinoCommand
        Enum result
            success
        End Enum
    End Interface

    Public Interface IRhinoCommandContext
    End Interface

    Public MustInherit Class MRhinoUtilityPlugIn
        Public MustOverride Function PlugInID() As Guid
        Public MustOverride Function PlugInName() As String
        Public MustOverride Function PlugInVersion() As String

        Public Overridable Function PlugInLoadTime() As IRhinoPlugIn.plugin_load_time
            Return IRhinoPlugIn.plugin_load_time.load_plugin_when_needed
        End Function

        Public Overridable Function OnLoadPlugIn() As Integer
            Return 1
        End Function

        Public Sub InsertPlugInMenuToRhinoMenu(ByVal menu As MRhinoPlugInMenu)
            RhUtil.RhinoApp.Menus.Add(menu)
        End Sub
    End Class

    Public MustInherit Class MRhinoPlugInAttributes
        Public MustOverride Function Address() As String
        Public MustOverride Function Country() As String
        Public MustOverride Function Email() As String
        Public MustOverride Function Fax() As String
        Public MustOverride Function Organization() As String
        Public MustOverride Function Phone() As String
        Public MustOverride Function UpdateURL() As String
        Public MustOverride Function Website() As String
    End Class

    Public MustInherit Class MRhinoScriptCommand
        Public MustOverride Function CommandUUID() As Guid
        Public MustOverride Function EnglishCommandName() As String
        Public MustOverride Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
    End Class

    Public Module RhUtil
        Public ReadOnly RhinoApp As New MRhinoApp
    End Module

    ' Rhino's command line, with the menus and commands that plug-ins gave it.
    Public Class MRhinoApp
        Public ReadOnly Menus As New List(Of MRhinoPlugInMenu)
        Public ReadOnly Commands As New Dictionary(Of String, MRhinoScriptCommand)

        Private Class CommandContext
            Implements IRhinoCommandContext
        End Class

        Public Sub Print(ByVal text As String)
            Console.Write(text)
        End Sub

        ' Runs a macro. Its first word, less leading "_" and "-", names a command.
        Public Function RunScript(ByVal script As String) As Boolean
            Dim words() As String = script.Trim().Split(New Char() {" "c}, 2)
            Dim name As String = words(0).TrimStart("_"c, "-"c)
            If name = "RunScript" Then
                ' RhinoScript is not rebuilt: show the script it was handed.
                Print("RunScript: " & If(words.Length > 1, words(1), "") & vbNewLine)
            ElseIf Commands.ContainsKey(name) Then
                Print(name & ": " & Commands(name).RunCommand(New CommandContext).ToString() & vbNewLine)
            Else
                Print("Unknown command: " & name & vbNewLine)
                Return False
            End If
            Return True
        End Function
    End Class

End Namespace

Namespace RMA.UI

    Public Class MRhinoPlugInMenu
        Public ReadOnly Title As String
        Public ReadOnly Items As New List(Of MRhinoMenuItem)

        Public Sub New(ByVal title As String)
            Me.Title = title
        End Sub

        Public Sub AppendString(ByVal text As String, ByVal handler As EventHandler)
            Items.Add(New MRhinoMenuItem With {.Text = text, .Handler = handler})
        End Sub
    End Class

    Public Class MRhinoMenuItem
        Public Text As String
        Public Handler As EventHandler
    End Class

End Namespace

Public Module Host

    ' Loads a plug-in as Rhino does: reports it and its publisher, registers its commands, and
    ' loads it at once when it asks to be loaded at startup.
    Public Sub LoadPlugIn(ByVal path As String)
        Dim app As MRhinoApp = RhUtil.RhinoApp
        Dim types() As Type = Reflection.Assembly.LoadFrom(path).GetTypes()
        Dim create = Function(base As Type) types.Where(Function(t) base.IsAssignableFrom(t) AndAlso Not t.IsAbstract).Select(Function(t) Activator.CreateInstance(t))

        Dim plugIn As MRhinoUtilityPlugIn = create(GetType(MRhinoUtilityPlugIn)).Single()
        app.Print("Plug-in " & plugIn.PlugInName() & " " & plugIn.PlugInVersion() & " " & plugIn.PlugInID().ToString("B") & vbNewLine)
        For Each attributes As MRhinoPlugInAttributes In create(GetType(MRhinoPlugInAttributes))
            For Each detail As String In {"Organization", "Address", "Country", "Phone", "Fax", "Email", "Website", "UpdateURL"}
                app.Print("  " & detail & ": " & CallByName(attributes, detail, CallType.Method) & vbNewLine)
            Next
        Next
        For Each command As MRhinoScriptCommand In create(GetType(MRhinoScriptCommand))
            app.Commands(command.EnglishCommandName()) = command
            app.Print("Command " & command.EnglishCommandName() & vbNewLine)
        Next
        If plugIn.PlugInLoadTime() = IRhinoPlugIn.plugin_load_time.load_plugin_at_startup Then plugIn.OnLoadPlugIn()
        For Each menu As MRhinoPlugInMenu In app.Menus
            app.Print("Menu " & menu.Title & ": " & String.Join(" | ", menu.Items.Select(Function(item) item.Text)) & vbNewLine)
        Next
    End Sub

    ' Takes one line of input: a menu item's text clicks that item, any other text is typed.
    Public Sub Enter(ByVal line As String)
        For Each item As MRhinoMenuItem In RhUtil.RhinoApp.Menus.SelectMany(Function(menu) menu.Items)
            If item.Text = line Then
                item.Handler.Invoke(item, EventArgs.Empty)
                Exit Sub
            End If
        Next
        If line.Trim() <> "" Then RhUtil.RhinoApp.RunScript(line)
    End Sub

    Sub Main(ByVal args() As String)
        LoadPlugIn(args(0))
        Dim line As String = Console.ReadLine()
        Do Until line Is Nothing
            Enter(line)
            line = Console.ReadLine()
        Loop
    End Sub

End Module
