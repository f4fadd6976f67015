' Converts between geographic degrees and spherical Mercator metres on a 6371000 m sphere, and
' scales Mercator lengths and areas back to ground values. Forward conversions round to whole
' metres, and MercatorFactor feeds the distance and area helpers at a given or mean Y.
Imports BralaRo
Imports VB = Microsoft.VisualBasic

Namespace Global.QUARELIO
Friend Module CoordUtilities

    ' Funzioni unità di lunghezza individuali
    Public Function MercX_2_GeoLon(ByVal X As Double) As Double
        Dim MyPI As Double = 180 / Math.PI
        Dim MyPI4 As Double = Math.PI / 4
        Dim MyERADIUS As Double = 6371000 'Metri
        Return X * MyPI / MyERADIUS
    End Function
    Public Function MercY_2_GeoLat(ByVal Y As Double) As Double
        Dim MyPI As Double = 180 / Math.PI
        Dim MyPI4 As Double = Math.PI / 4
        Dim MyERADIUS As Double = 6371000 'Metri
        Return 2 * MyPI * (Math.Atan2(Math.Exp(Y / MyERADIUS), 1) - MyPI4)
    End Function
    Public Function GeoLon_2_MercX(ByVal Longitude As Double) As Double
        Dim MyPI As Double = 180 / Math.PI
        Dim MyPI4 As Double = Math.PI / 4
        Dim MyERADIUS As Double = 6371000 'Metri
        ' Int(x + 0.5) rounds halves upward to whole metres: one degree gives 6371000·π/180 ≈
        ' 111194.93, plus 0.5, so 111195.
        Return VB.Int(Longitude / MyPI * MyERADIUS + 0.5)
    End Function
    Public Function GeoLat_2_MercY(ByVal Latitude As Double) As Double
        Dim MyPI As Double = 180 / Math.PI
        Dim MyPI4 As Double = Math.PI / 4
        Dim MyERADIUS As Double = 6371000 'Metri
        Dim square As Double
        ' square is half the latitude in radians plus π/4; at latitude 0 the tangent is 1 and the
        ' log gives Y = 0.
        square = (Latitude / (2 * MyPI) + MyPI4)
        Return VB.Int(MyERADIUS * Math.Log(Math.Tan(square)) + 0.5)
    End Function

    Public Function MercatorFactor(ByVal MercatorY As Double) As Double
        Dim MyPI As Double = 180 / Math.PI
        Dim MyPI4 As Double = Math.PI / 4
        Dim MyERADIUS As Double = 6371000 'Metri
        ' Rispetto all'equatore, il fattore di scala cresce secondo la latitudine geodetica
        MercatorFactor = Math.Cos(MercY_2_GeoLat(MercatorY))
        ' This second assignment is the value returned: cosine of the latitude in radians, so Y =
        ' 0 gives factor 1.
        MercatorFactor = Math.Cos(2 * (Math.Atan(Math.Exp(MercatorY / MyERADIUS)) - MyPI4))
    End Function

    Public Function RealDistance_FromMercator(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Double
        Dim Distance As Double = Math.Sqrt((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2)
        ' The straight Mercator length is scaled at the mean of the two Y values.
        Return Distance * MercatorFactor((Y1 + Y2) / 2)
    End Function

    Public Function RealDistance_FromMercator(ByVal Distance As Double, ByVal MercatorY As Double) As Double
        Return Distance * MercatorFactor(MercatorY)
    End Function

    Public Function RealArea_FromMercator(ByVal Area As Double, ByVal MercatorY As Double) As Double
        ' Area takes the factor squared because both axes stretch alike.
        Return Area * MercatorFactor(MercatorY) * MercatorFactor(MercatorY)
    End Function
End Module
End Namespace
