Partial Public Class TheRhinOffsets_MakeOffsetTableCommand
    Inherits RMA.Rhino.MRhinoScriptCommand


    Public Overrides Function CommandUUID() As System.Guid
        ' Keep this GUID fixed; Rhino identifies the command by it.
        Return New Guid("{d6303696-808d-46fb-817b-d02ea72a05ce}")
    End Function

    Public Overrides Function EnglishCommandName() as String
       return "RhinOffsets_MakeOffsetTable"
    End Function
End Class
