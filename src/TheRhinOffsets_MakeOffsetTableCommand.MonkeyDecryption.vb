Partial Public Class TheRhinOffsets_MakeOffsetTableCommand
  Inherits RMA.Rhino.MRhinoScriptCommand

  Private Function MonkeyDecryption(ByVal Block() As Integer) As String
    Dim ReturnValue(Block.Length - 1) As Char
    Dim Multipliers() As Integer = {0, 0, 0, 0, 0, 0, 0, 0, 0}
    For i As Integer = 0 To Block.Length - 1
      ' The key repeats every nine entries, so entry 9 reuses key entry 0.
      ' ConvertFromUtf32 throws for surrogate or out-of-range code points.
      ReturnValue(i) = CChar(Char.ConvertFromUtf32(Block(i) Xor Multipliers(i Mod Multipliers.Length)))
    Next
    Return New String(ReturnValue)
  End Function
End Class
