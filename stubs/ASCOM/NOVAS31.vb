' Stand-in for ASCOM.Astrometry.NOVAS.NOVAS31 and its enums, of the ASCOM platform: Greenwich mean
' sidereal time and delta T from published formulas.
Namespace ASCOM.Astrometry

    Public Enum GstType
        GreenwichMeanSiderealTime = 0
    End Enum

    Public Enum Method
        EquinoxBased = 1
    End Enum

    Public Enum Accuracy
        Reduced = 1
    End Enum

    Namespace NOVAS

        Public Class NOVAS31
            Implements IDisposable

            ''' <summary>
            ''' Greenwich mean sidereal time in hours (0 to 24) for the Julian date
            ''' JdHigh + JdLow (Meeus, Astronomical Algorithms, 12.4). Returns 0 for success.
            ''' </summary>
            Public Function SiderealTime(ByVal JdHigh As Double, ByVal JdLow As Double, ByVal DeltaT As Double, ByVal GstType As GstType, ByVal Method As Method, ByVal Accuracy As Accuracy, ByRef Gst As Double) As Short
                Dim Days As Double = JdHigh + JdLow - 2451545.0
                Dim T As Double = Days / 36525.0
                Dim Degrees As Double = 280.46061837 + 360.98564736629 * Days + 0.000387933 * T * T - T * T * T / 38710000.0
                Degrees = Degrees Mod 360.0
                If Degrees < 0 Then Degrees += 360.0
                Gst = Degrees / 15.0
                Return 0
            End Function

            ''' <summary>
            ''' Delta T in seconds: the Espenak and Meeus polynomial for the years 2005 to 2050.
            ''' </summary>
            Public Function DeltaT(ByVal Tjd As Double) As Double
                Dim Years As Double = (Tjd - 2451545.0) / 365.25
                Return 62.92 + 0.32217 * Years + 0.005589 * Years * Years
            End Function

            Public Sub Dispose() Implements IDisposable.Dispose
            End Sub
        End Class
    End Namespace
End Namespace
