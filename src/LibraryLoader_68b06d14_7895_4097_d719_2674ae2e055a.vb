''' <summary>Loads the plug-in's script library, the hidden Math_3DE command, before a command's script runs.</summary>
Public Class LibraryLoader_68b06d14_7895_4097_d719_2674ae2e055a
    Public Shared Sub LoadLibraries()
        RMA.Rhino.RhUtil.RhinoApp().RunScript("-_Math_3DE", 0)
    End Sub
End Class
