' Stand-in for ASCOM.Astrometry.Transform.Transform of the ASCOM platform: azimuth and altitude at
' the site turned into RA and Dec of date, without refraction or precession.
Namespace ASCOM.Astrometry.Transform

    Public Class Transform
        Private Azimuth, Elevation As Double

        Public Property SiteElevation As Double
        Public Property SiteLatitude As Double
        ''' <summary>Degrees, east positive.</summary>
        Public Property SiteLongitude As Double
        Public Property JulianDateUTC As Double

        ''' <summary>Azimuth from north through east, and altitude, both in degrees.</summary>
        Public Sub SetAzimuthElevation(ByVal Azimuth As Double, ByVal Elevation As Double)
            Me.Azimuth = Azimuth
            Me.Elevation = Elevation
        End Sub

        ''' <summary>Local sidereal time less the hour angle, in hours from 0 to 24.</summary>
        Public ReadOnly Property RATopocentric As Double
            Get
                Dim Gst As Double
                Using Novas As New NOVAS.NOVAS31
                    Novas.SiderealTime(JulianDateUTC, 0, 0, GstType.GreenwichMeanSiderealTime, Method.EquinoxBased, Accuracy.Reduced, Gst)
                End Using
                Dim A As Double = Radians(Azimuth), H As Double = Radians(Elevation), L As Double = Radians(SiteLatitude)
                Dim HourAngle As Double = Math.Atan2(-Math.Sin(A) * Math.Cos(H), Math.Sin(H) * Math.Cos(L) - Math.Cos(H) * Math.Sin(L) * Math.Cos(A)) * 12.0 / Math.PI
                Dim RA As Double = (Gst + SiteLongitude / 15.0 - HourAngle) Mod 24.0
                If RA < 0 Then RA += 24.0
                Return RA
            End Get
        End Property

        ''' <summary>Declination in degrees.</summary>
        Public ReadOnly Property DECTopocentric As Double
            Get
                Dim A As Double = Radians(Azimuth), H As Double = Radians(Elevation), L As Double = Radians(SiteLatitude)
                Return Math.Asin(Math.Sin(H) * Math.Sin(L) + Math.Cos(H) * Math.Cos(L) * Math.Cos(A)) * 180.0 / Math.PI
            End Get
        End Property

        Private Shared Function Radians(ByVal Degrees As Double) As Double
            Return Degrees * Math.PI / 180.0
        End Function
    End Class
End Namespace
