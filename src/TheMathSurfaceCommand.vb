' Defines a Rhino script command that loads libraries, rebuilds a script text from an integer
' array using a repeating nine-value XOR key, and hands it to Rhino's RunScript. LoadLibraries
' runs first, then MonkeyDecryption supplies the script body.
Imports RMA.Rhino

''' <para>The following command takes its input from Rhino RunScript in encrypted form.</para>
Public Class TheMathSurfaceCommand
    Inherits RMA.Rhino.MRhinoScriptCommand
    ''' <summary>
    ''' Rhino identifies the command by this GUID, so it must stay fixed.
    ''' </summary>
    Public Overrides Function CommandUUID() As Guid
        Return New Guid("{1417a1a2-ff4b-4642-8e05-c953d4c2fdcb}")
    End Function
    Public Overrides Function EnglishCommandName() As String
        Return "MathSurface"
    End Function
    Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result

        ' Runs before the script is built, so anything it loads is present when the script
        ' executes.
        Call LibraryLoader_68b06d14_7895_4097_d719_2674ae2e055a.LoadLibraries()

        Dim RunScriptCommand As String
        ' In a Rhino macro, "!" cancels any active command and "-_" runs the command by its
        ' English name without a dialog. The script body follows on its own line.
        RunScriptCommand = "! -_RunScript (" & vbCrLf
        Dim ObfuscatedString() As Integer = {3659, 4336, 7280, 2355, 4494, 4384, 1243, 1996, 9434, 3589, 4307, 7217, 63162, 4550, 4410, 1234, 1994, 9422, 3660, 4336, 7280, 2338, 4500, 4356, 1219, 2012, 9423, 3593, 4303, 7217, 2423, 4565, 4446, 1158, 1929, 9363, 3678, 4237, 7201, 2416, 4587, 4474, 1210, 1971, 9460, 3594, 4253, 7263, 2344, 4498, 4432, 1253, 2001, 9428, 3586, 4306, 7231, 2318, 4501, 4384, 1221, 2006, 9438, 3593, 4313, 7268, 2357, 4483, 4432, 1183, 1947, 9456, 3597, 4297, 7289, 2328, 4565, 4404, 1266, 1947, 9364, 3660, 4329, 7289, 2338, 4488, 4432, 1210, 1971, 9373, 3660, 4253, 7217, 2325, 4494, 4377, 1241, 2006, 9363, 3631, 4306, 7292, 2346, 4487, 4382, 1235, 1945, 9375, 3617, 4316, 7269, 2351, 4537, 4419, 1267, 2044, 9375, 3648, 4237, 7196, 2381, 4515, 4382, 1235, 1945, 9460, 3594, 4272, 7195, 2378, 4588, 4403, 1238, 2005, 9425, 3660, 4336, 7280, 2355, 4494, 4387, 1218, 1995, 9435, 3597, 4318, 7284, 2328, 4565, 4404, 1266, 1937, 9364, 3681, 4279}
        RunScriptCommand = RunScriptCommand & MonkeyDecryption(ObfuscatedString) & vbCrLf
        RunScriptCommand = RunScriptCommand & ")"

        RhUtil.RhinoApp().RunScript(RunScriptCommand, 0)
        ' Reports success whatever the script did, because RunScript's outcome is not checked.
        Return IRhinoCommand.result.success
    End Function
    Private Function MonkeyDecryption(ByVal Block As Integer()) As String
        Dim z() As Char
        ReDim z(Block.Length - 1)

        Dim k(8) As Integer
        ' The 9 encryption numbers are:
        k(0) = 3692
        k(1) = 4285
        k(2) = 7185
        k(3) = 2375
        k(4) = 4582
        k(5) = 4464
        k(6) = 1207
        k(7) = 1977
        k(8) = 9405

        Dim unnumber As Integer
        For i As Integer = 0 To Block.Length - 1
            ' Each value is XORed with the key entry at its index modulo 9. For example, index 10
            ' uses k(1) and index 18 uses k(0).
            unnumber = Block(i) Xor k(i Mod 9)
            z(i) = CChar(Char.ConvertFromUtf32(unnumber))
        Next i
        Return New String(z)
    End Function
End Class
