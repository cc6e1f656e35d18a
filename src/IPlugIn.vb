''' <summary>
''' Plug-in contract: a title, a setup call that receives the host, and a launch entry.
''' </summary>
Public Interface IPlugIn

    ReadOnly Property Title() As String

    Sub Initialize(ByVal Host As IPlugInHost)
    Sub Launch()

End Interface
