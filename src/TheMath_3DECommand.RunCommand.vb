Imports RMA.Rhino
Imports System
Imports RMA_Driven_Display
Imports RMA.OpenNURBS
Imports RMA.NUI.Controls

Partial Public Class TheMath_3DECommand
  Inherits RMA.Rhino.MRhinoTestCommand

  Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
    Dim RunScriptCommand As String = "! -_RunScript (" & vbCrLf
    ' The library script is not part of these sources.
    Dim ObfuscatedString() As Integer = {}
    RunScriptCommand = RunScriptCommand & MonkeyDecryption(ObfuscatedString) & vbCrLf & ")"

    RhUtil.RhinoApp().RunScript(RunScriptCommand, 0)
    Return IRhinoCommand.result.success
  End Function

  Private Function MonkeyDecryption(ByVal Block As Integer()) As String
    Dim data(Block.Length - 1) As Char
    Dim Mothership As Integer()

    Mothership = {0, 0, 0, 0, 0, 0, 0, 0, 0}

    For i As Integer = 0 To Block.Length - 1
      ' Key repeats every nine positions: index 10 reuses key entry 1.
      Dim CharacterLocation As Integer = Block(i) Xor Mothership(i Mod 9)
      ' ConvertFromUtf32 throws on surrogate or out-of-range values; above U+FFFF, CChar keeps
      ' only the high surrogate.
      data(i) = CChar(System.Char.ConvertFromUtf32(CharacterLocation))
    Next

    Return New String(data)
  End Function
End Class
