' Stands in for Rhino 4 and its Rhino_DotNET SDK: only the members the plug-in uses. Runs no RhinoScript.
Namespace RMA.Rhino
    Public Interface IRhinoCommandContext
    End Interface

    Public Interface IRhinoCommand
        Enum result
            success
        End Enum
    End Interface

    Public MustInherit Class MRhinoCommand
        Public MustOverride Function CommandUUID() As Guid
        Public MustOverride Function EnglishCommandName() As String
        Public MustOverride Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
    End Class

    Public MustInherit Class MRhinoScriptCommand
        Inherits MRhinoCommand
    End Class

    Public MustInherit Class MRhinoTestCommand
        Inherits MRhinoCommand
    End Class

    Public MustInherit Class MRhinoUtilityPlugIn
        Public MustOverride Function PlugInID() As Guid
        Public MustOverride Function PlugInName() As String
        Public MustOverride Function PlugInVersion() As String
    End Class

    Public Class RhUtil
        Private Shared ReadOnly App As New MRhinoApp()

        Public Shared Function RhinoApp() As MRhinoApp
            Return App
        End Function
    End Class

    Public Class MRhinoApp
        Private Class CommandContext
            Implements IRhinoCommandContext
        End Class

        ' The plug-in's commands by English name; Rhino matches typed names case-insensitively.
        Friend ReadOnly Commands As New Dictionary(Of String, MRhinoCommand)(StringComparer.OrdinalIgnoreCase)

        ' Takes the script as typed at the command prompt and runs its first command. Rhino's own
        ' commands are not here: they run nothing and report True.
        Public Function RunScript(ByVal script As String, ByVal echo As Integer) As Boolean
            Dim name As String = script.TrimStart("!"c, " "c).Split(" "c, vbCr, vbLf)(0).TrimStart("-"c, "_"c)
            Console.WriteLine("Command: " & name)
            If Not Commands.ContainsKey(name) Then Return True
            Return Commands(name).RunCommand(New CommandContext()) = IRhinoCommand.result.success
        End Function
    End Class

    Public Module Host
        ' Loads the plug-in at args(0), registers its commands, then runs each command named after it.
        Public Sub Main(ByVal args() As String)
            Dim types() As Type = System.Reflection.Assembly.LoadFrom(args(0)).GetTypes()
            Dim plugIn As MRhinoUtilityPlugIn = Activator.CreateInstance(types.Single(Function(t) t.IsSubclassOf(GetType(MRhinoUtilityPlugIn))))
            Console.WriteLine(plugIn.PlugInName() & " " & plugIn.PlugInVersion() & " loaded")
            For Each t As Type In types.Where(Function(c) c.IsSubclassOf(GetType(MRhinoCommand)) AndAlso Not c.IsAbstract)
                Dim command As MRhinoCommand = Activator.CreateInstance(t)
                RhUtil.RhinoApp().Commands(command.EnglishCommandName()) = command
            Next
            For Each name As String In args.Skip(1)
                RhUtil.RhinoApp().RunScript(name, 0)
            Next
        End Sub
    End Module
End Namespace
