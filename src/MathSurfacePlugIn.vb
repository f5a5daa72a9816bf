''' <summary>The plug-in that Rhino creates when it loads this assembly.</summary>
Public Class MathSurfacePlugIn
    Inherits RMA.Rhino.MRhinoUtilityPlugIn
    ''' <summary>
    ''' Rhino identifies the plug-in by this GUID, so it must stay fixed.
    ''' </summary>
    Public Overrides Function PlugInID() As Guid
        Return New Guid("{e991324d-0d8d-4dbf-bfb7-0bf8a99fcfbf}")
    End Function
    Public Overrides Function PlugInName() As String
        Return "MathSurface"
    End Function
    Public Overrides Function PlugInVersion() As String
        Return "1.0.0.0"
    End Function
End Class
