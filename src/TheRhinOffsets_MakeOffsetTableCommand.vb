' Defines a Rhino command that loads libraries, turns ScriptBlock into script text through
' MonkeyDecryption and runs that text with Rhino's -_RunScript command.
Partial Public Class TheRhinOffsets_MakeOffsetTableCommand
    Inherits RMA.Rhino.MRhinoScriptCommand


    Public Overrides Function CommandUUID() As System.Guid
        Return New Guid("{d6303696-808d-46fb-817b-d02ea72a05ce}")
    End Function

    Public Overrides Function EnglishCommandName() as String
       return "RhinOffsets_MakeOffsetTable"
    End Function

    ' The encrypted script is not part of these sources.
    Private ReadOnly ScriptBlock() As Integer = {}

    Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
        LoadLibraries()
        RMA.Rhino.RhUtil.RhinoApp.RunScript("-_RunScript (" & MonkeyDecryption(ScriptBlock) & ")")
        ' Success is returned whatever the script did, because RunScript's result is never
        ' examined.
        Return RMA.Rhino.IRhinoCommand.result.success
    End Function
End Class
