' The library's example: a plug-in, and a plain stand-in for the host program that loads it
' (Main does the host's part). The stand-in reports what it gets; it is no licence check.

Module Program

    ''' <summary>
    ''' Main stores the settings the plug-in reads back: the first argument becomes the chart file
    ''' and the second the overlay file. With no arguments the dictionary stays empty, so Launch
    ''' returns early, HasChart prints False and the canvas size prints as empty.
    ''' </summary>
    Sub Main(ByVal Args() As String)
        Dim Host As New StandInHost()
        Dim Settings As New Collections.Specialized.StringDictionary()
        If Args.Length > 0 Then Settings("ChartFile") = Args(0)
        If Args.Length > 1 Then Settings("OverlayFile") = Args(1)
        ' The settings must be stored under ExamplePlugIn.Key before Launch runs, because
        ' GetPlugInSettings indexes a Dictionary and throws KeyNotFoundException for a key that
        ' was never set.
        Host.SetPlugInSettings(ExamplePlugIn.Key, Settings)

        Dim PlugIn As IPlugIn = New ExamplePlugIn()
        ' Initialize must come before Launch, since Launch reads Host, which only Initialize
        ' assigns.
        PlugIn.Initialize(Host)
        PlugIn.Launch()

        Console.WriteLine("Title: {0}", PlugIn.Title)
        Console.WriteLine("HasChart: {0}", Host.HasChart())
        ' The size comes from decoding the stored bytes, so a chart file that is not a readable
        ' image makes this line throw.
        Console.WriteLine("Canvas size: {0}", Host.GetChartCanvasSize())
        Console.WriteLine("IsLicensed: {0}", Host.IsLicensed())
    End Sub

End Module

Public Class ExamplePlugIn
    Implements IPlugIn

    Public Const Key As String = "ExamplePlugIn"
    Private Host As IPlugInHost

    Public ReadOnly Property Title() As String Implements IPlugIn.Title
        Get
            Return "Example chart importer"
        End Get
    End Property

    Public Sub Initialize(ByVal Host As IPlugInHost) Implements IPlugIn.Initialize
        Me.Host = Host
    End Sub

    Public Sub Launch() Implements IPlugIn.Launch
        Dim Settings = Host.GetPlugInSettings(Key)
        ' A StringDictionary returns Nothing for a missing key, and IsNullOrEmpty treats that like
        ' an empty string, so an absent entry and "" both stop here.
        If String.IsNullOrEmpty(Settings("ChartFile")) Then
            Console.WriteLine("No chart file is set.")
            Return
        End If
        ' SetChart uses its default prompt flag of True. The overlay is placed at (10, 10) with
        ' the defaults: crop dialog shown, scale Percent50, not locked.
        Host.SetChart(IO.File.ReadAllBytes(Settings("ChartFile")))
        If Not String.IsNullOrEmpty(Settings("OverlayFile")) Then
            Host.ApplyOverlay(IO.File.ReadAllBytes(Settings("OverlayFile")), New PointF(10, 10))
        End If
    End Sub

End Class

Public Class StandInHost
    Implements IPlugInHost

    ''' <summary>
    ''' Holds one settings dictionary per plug-in key; setting a key again replaces its dictionary.
    ''' </summary>
    Private ReadOnly SettingsByKey As New Dictionary(Of String, Collections.Specialized.StringDictionary)
    ''' <summary>
    ''' Stays Nothing until SetChart runs; HasChart and GetChartCanvasSize both test for that.
    ''' </summary>
    Private Chart() As Byte

    Public Sub SetPlugInSettings(ByVal PlugInKey As String, ByVal Settings As Collections.Specialized.StringDictionary) Implements IPlugInHost.SetPlugInSettings
        SettingsByKey(PlugInKey) = Settings
    End Sub

    Public Function GetPlugInSettings(ByVal PlugInKey As String) As Collections.Specialized.StringDictionary Implements IPlugInHost.GetPlugInSettings
        Return SettingsByKey(PlugInKey)
    End Function

    Public Sub SetChart(ByVal ChartImageData() As Byte, Optional ByVal PromptBeforeReplacingExisting As Boolean = True) Implements IPlugInHost.SetChart
        Chart = ChartImageData
        Console.WriteLine("SetChart: {0} bytes, prompt before replacing: {1}", ChartImageData.Length, PromptBeforeReplacingExisting)
    End Sub

    Public Sub ApplyOverlay(ByVal OverlayImageData() As Byte, ByVal Location As PointF, Optional ByVal SuppressOverlayCropDialog As Boolean = False, Optional ByVal ResizeScale As IPlugInHost.OverlayScale = IPlugInHost.OverlayScale.Percent50, Optional ByVal Locked As Boolean = False) Implements IPlugInHost.ApplyOverlay
        ' CInt prints the scale's numeric value, 50 for the default Percent50.
        Console.WriteLine("ApplyOverlay: {0} bytes at {1}, scale {2}, crop dialog suppressed: {3}, locked: {4}",
                          OverlayImageData.Length, Location, CInt(ResizeScale), SuppressOverlayCropDialog, Locked)
    End Sub

    Public Function HasChart() As Boolean Implements IPlugInHost.HasChart
        Return Chart IsNot Nothing
    End Function

    Public Function GetChartCanvasSize() As Size Implements IPlugInHost.GetChartCanvasSize
        If Chart Is Nothing Then Return Size.Empty
        ' Using disposes the decoded image once its Size is read; Size is a structure, so the
        ' returned value stays valid.
        Using ChartImage = Image.FromStream(New IO.MemoryStream(Chart))
            Return ChartImage.Size
        End Using
    End Function

    Public Function IsLicensed() As Boolean Implements IPlugInHost.IsLicensed
        Return False
    End Function

End Class
