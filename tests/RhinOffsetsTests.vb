''' <summary>
''' Loads the built plug-in into the Rhino stand-in once, as its start does, and reads what it prints.
''' </summary>
Public Class RhinOffsetsTests
    ''' <summary>
    ''' Shared, so every test reads the same capture of what Console prints.
    ''' </summary>
    Private Shared ReadOnly Output As New IO.StringWriter

    ''' <summary>
    ''' Runs once before the class is first used, so the plug-in is loaded and its menus registered
    ''' a single time; its load report also lands in Output.
    ''' </summary>
    Shared Sub New()
        Console.SetOut(Output)
        LoadPlugIn(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App.dll"))
    End Sub

    Private Shared Function Printed(ByVal action As Action) As String
        ' Clearing first makes the result only what the action printed.
        Output.GetStringBuilder().Clear()
        action()
        Return Output.ToString()
    End Function

    <Fact>
    Public Sub EachMenuItemRunsItsCommand()
        Dim menu As MRhinoPlugInMenu = RhUtil.RhinoApp.Menus.Single(Function(m) m.Title = "RhinOffsets")
        Dim commands() As String = {"CreateStationPoints", "CreateWls", "CreateButts", "CreateEdges", "CreateDiagonals"}
        Assert.Equal(6, menu.Items.Count)
        For i As Integer = 0 To 4
            Dim text As String = menu.Items(i).Text
            Assert.Equal("Unknown command: RhinOffsets_" & commands(i) & vbNewLine, Printed(Sub() Enter(text)))
        Next
        ' EndsWith because the command's own RunScript line is printed before its result.
        Assert.EndsWith("RhinOffsets_MakeOffsetTable: success" & vbNewLine, Printed(Sub() Enter(menu.Items(5).Text)))
    End Sub

    <Fact>
    Public Sub MakeOffsetTableHandsItsScriptToRunScript()
        ' This text matches no menu item, so Enter types it as a command.
        Assert.Equal("RunScript: ()" & vbNewLine & "RhinOffsets_MakeOffsetTable: success" & vbNewLine,
                     Printed(Sub() Enter("RhinOffsets_MakeOffsetTable")))
    End Sub

    <Fact>
    Public Sub MenuHandlerPrintsOnlyForUnmatchedText()
        Dim handler As EventHandler = RhUtil.RhinoApp.Menus(0).Items(0).Handler
        ' Called directly with a made-up sender whose text matches no item.
        Assert.Equal("Unhandled menu item clicked" & vbNewLine, Printed(Sub() handler(New MRhinoMenuItem With {.Text = "Fair Lines"}, EventArgs.Empty)))
        Assert.Equal("", Printed(Sub() handler(New MRhinoMenuItem With {.Text = ""}, EventArgs.Empty)))
        Assert.Equal("", Printed(Sub() handler(Nothing, EventArgs.Empty)))
    End Sub
End Class
