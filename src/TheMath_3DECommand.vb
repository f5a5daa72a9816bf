' Defines a Rhino test command that Rhino identifies by a fixed GUID and the English name
' Math_3DE.
Partial Public Class TheMath_3DECommand
  Inherits RMA.Rhino.MRhinoTestCommand
#Region "Public methods"
  Public Sub New()
  End Sub
  Public Overrides Function CommandUUID() As System.Guid
    ' Rhino identifies the command by this GUID, so keep it unchanged.
    Return New Guid("{52dcda20-bb1b-455d-b0ef-872b519c7bbd}")
  End Function
  Public Overrides Function EnglishCommandName() As String
    Return "Math_3DE"
  End Function

#End Region
End Class
