' Services the host offers plug-ins: settings stored per plug-in key, chart and overlay images
' passed as raw bytes, and queries about the chart and licensing.
Imports System.Drawing

Public Interface IPlugInHost

    Sub SetPlugInSettings(ByVal PlugInKey As String, ByVal Settings As Collections.Specialized.StringDictionary)
    Function GetPlugInSettings(ByVal PlugInKey As String) As Collections.Specialized.StringDictionary

    ''' <summary>
    ''' Optional parameters default to prompting before an existing chart is replaced.
    ''' </summary>
    Sub SetChart(ByVal ChartImageData() As Byte, Optional ByVal PromptBeforeReplacingExisting As Boolean = True)
    Sub ApplyOverlay(ByVal OverlayImageData() As Byte, ByVal Location As PointF, Optional ByVal SuppressOverlayCropDialog As Boolean = False, Optional ByVal ResizeScale As OverlayScale = OverlayScale.Percent50, Optional ByVal Locked As Boolean = False)

    Function HasChart() As Boolean
    Function GetChartCanvasSize() As Size
    Function IsLicensed() As Boolean

    ''' <summary>
    ''' Each value equals the percentage it names, so Percent150 is 150.
    ''' </summary>
    Enum OverlayScale
        Percent25 = 25
        Percent50 = 50
        Percent75 = 75
        Percent100 = 100
        Percent125 = 125
        Percent150 = 150
        Percent200 = 200
    End Enum

End Interface
