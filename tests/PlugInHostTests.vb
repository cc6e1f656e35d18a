''' <summary>
''' Checks two IPlugInHost contracts by reflection. Each OverlayScale member's name must be
''' "Percent" followed by its integer value, as with Percent50 and 50. The optional parameters of
''' SetChart and ApplyOverlay, looked up by position, must keep their defaults of True, False,
''' Percent50 and False.
''' </summary>
Public Class PlugInHostTests

    <Fact>
    Public Sub OverlayScaleValuesEqualTheirPercentages()
        For Each Scale As IPlugInHost.OverlayScale In [Enum].GetValues(GetType(IPlugInHost.OverlayScale))
            Assert.Equal("Percent" & CInt(Scale), Scale.ToString())
        Next
    End Sub

    <Fact>
    Public Sub OptionalArgumentsKeepTheirDefaults()
        Dim Host = GetType(IPlugInHost)
        Assert.True(CBool(Host.GetMethod("SetChart").GetParameters()(1).DefaultValue))
        Dim Overlay = Host.GetMethod("ApplyOverlay").GetParameters()
        Assert.False(CBool(Overlay(2).DefaultValue))
        Assert.Equal(IPlugInHost.OverlayScale.Percent50, CType(Overlay(3).DefaultValue, IPlugInHost.OverlayScale))
        Assert.False(CBool(Overlay(4).DefaultValue))
    End Sub

End Class
