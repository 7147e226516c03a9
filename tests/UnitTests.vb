''' <summary>
''' Units of the label: points, inches and centimetres through RulerConverter.
''' </summary>
Public Class UnitTests
    <Theory>
    <InlineData(72.0F, supportedUnits.inch, 1.0F)>
    <InlineData(72.0F, supportedUnits.cm, 2.54F)>
    Public Sub PointsConvertToUnitsAndBack(ByVal points As Single, ByVal units As supportedUnits, ByVal expected As Single)
        Assert.Equal(expected, RulerConverter.PointsToUnits(points, units), 3)
        Assert.Equal(points, RulerConverter.UnitsToPoints(expected, units), 3)
    End Sub
End Class
