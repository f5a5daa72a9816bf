' Types commands at the stand-in Rhino command line, through its Sub Main, with the built plug-in.
Public Class CommandLineTests
    ''' <summary>
    ''' Console.SetOut redirects the host's output, so the returned lines are what the command
    ''' prompt printed, with empty lines dropped.
    ''' </summary>
    Private Shared Function Run(ByVal command As String) As String()
        Dim output As New IO.StringWriter()
        Console.SetOut(output)
        RMA.Rhino.Host.Main({GetType(MathSurfacePlugIn).Assembly.Location, command})
        Return output.ToString().Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub MathSurfaceLoadsTheLibraryThenRunsItsScript()
        ' This expects the library command Math_3DE and its RunScript to be printed before
        ' MathSurface's own RunScript line.
        Assert.Equal({"MathSurface 1.0.0.0 loaded", "Command: MathSurface", "Command: Math_3DE", "Command: RunScript", "Command: RunScript"}, Run("MathSurface"))
    End Sub

    <Fact>
    Public Sub Math_3DERunsTheLibraryScript()
        ' RunScript is not a registered command, so the host only prints its name and runs nothing
        ' further.
        Assert.Equal({"MathSurface 1.0.0.0 loaded", "Command: Math_3DE", "Command: RunScript"}, Run("Math_3DE"))
    End Sub
End Class
