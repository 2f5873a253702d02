' Handles the form's coordinate work: it keeps two guide-mode checkboxes exclusive, computes local
' sidereal time, finds the side of pier, and converts between RA/Dec and Alt/Az. The values pass
' through shared LX200-style strings (LX200_ra, LX200_dec, LX200_lat, LX200_lon, LX200_alt,
' LX200_az) and numeric fields such as ST and SiteLongitude. GetSiderealTime must run first,
' because GetSideOfPier and both Alt/Az calculations read ST, and TransRADECfromALTAZ reads
' SiteLongitude. Each result is written back to its LX200 string and logged as a label/value pair
' in the two list boxes. Parse failures are caught and their message is shown in the status label.
Option Strict Off
Option Explicit On

Imports ASCOM.Utilities

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Guide Mode Select"

    ''' <summary>
    ''' Checking this box clears the ML box and its label, so at most one of the two guide modes is
    ''' checked.
    ''' </summary>
    Private Sub CheckBoxAGF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAGF.Click
        If CheckBoxAGF.Checked = True Then
            LabelAGF.Visible = True
            If CheckBoxML.Checked = True Then
                CheckBoxML.Checked = False
                LabelML.Visible = False
            End If
        Else
            LabelAGF.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the AGF handler: checking ML clears AGF.
    ''' </summary>
    Private Sub CheckBoxML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxML.Click
        If CheckBoxML.Checked = True Then
            LabelML.Visible = True
            If CheckBoxAGF.Checked = True Then
                CheckBoxAGF.Checked = False
                LabelAGF.Visible = False
            End If
        Else
            LabelML.Visible = False
        End If
    End Sub

    Private Sub CheckBoxAP_Long_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAP_Long.Click
        AP_Long = CheckBoxAP_Long.Checked
    End Sub

#End Region

#Region "Get Sidereal Time and Side of Pier"

    Public Sub GetSiderealTime()
        Dim Julian As Double
        Dim SiderealTimeDouble As Double
        SiderealTimeDouble = 0.0
        SiteLongitude = utl.DMSToDegrees(LX200_lon)
        ' With the West checkbox set, the sign is flipped, so west longitudes are negative and
        ' east longitudes positive.
        If FormShow.CheckBoxLonW.Checked = True Then SiteLongitude *= -1.0

        Using m_NOVAS As ASCOM.Astrometry.NOVAS.NOVAS31 = New ASCOM.Astrometry.NOVAS.NOVAS31
            Julian = utl.DateUTCToJulian(Date.UtcNow)
            ' Gets Greenwich mean sidereal time in hours. The whole Julian date goes in as the
            ' high part with 0 as the low part, and delta T is evaluated for the same date.
            m_NOVAS.SiderealTime(Julian, 0, m_NOVAS.DeltaT(Julian), ASCOM.Astrometry.GstType.GreenwichMeanSiderealTime, ASCOM.Astrometry.Method.EquinoxBased, ASCOM.Astrometry.Accuracy.Reduced, SiderealTimeDouble)
        End Using

        ' Dividing by 360 and multiplying by 24 turns degrees into hours. Example: GMST 3.0 with
        ' longitude -75 gives 3.0 - 5.0 = -2.0.
        SiderealTimeDouble += SiteLongitude / 360 * 24.0
        ' VB's Mod keeps the dividend's sign, so -2.0 stays -2.0 here and the next line lifts it
        ' to 22.0.
        SiderealTimeDouble = SiderealTimeDouble Mod 24
        If SiderealTimeDouble < 0.0 Then SiderealTimeDouble += 24.0
        ST = SiderealTimeDouble
        ' DegreesToDMS is given hours, which yields "HH:MM:SS.s" with one decimal on the seconds.
        SiderealTime = utl.DegreesToDMS(SiderealTimeDouble, ":", ":", "", 1)
        TextBoxFSD.Text = SiderealTime
    End Sub

    Private Sub GetSideOfPier()
        Try
            Dim HA As Double
            Dim HA_DEG As Double
            Dim RAH As Integer
            Dim RAM As Integer
            Dim RAS As Integer
            Dim RASS As Integer

            ' Reads fixed character positions of "HH:MM:SS". Text that is not numeric throws, and
            ' the catch shows the message.
            RAH = CInt(Mid$(LX200_ra, 1, 2))
            RAM = CInt(Mid$(LX200_ra, 4, 2))
            RAS = CInt(Mid$(LX200_ra, 7, 2))
            ' "HH:MM:SS#" holds no tenths digit, and Val of the empty text is 0.
            RASS = Val(Mid$(LX200_ra, 10, 1))

            ' Example: "05:30:15.4#" gives 5 + 0.5 + 15/3600 + 4/36000 ≈ 5.504278.
            RA = RAH + (RAM / 60) + (RAS / 3600) + (RASS / 36000)

            ' The hour angle uses RA without the tenths digit.
            Dim RA_Hours As Double = RAH + (RAM / 60) + (RAS / 3600)
            HA = HAScale(ST - RA_Hours)
            HA_DEG = HA * 15.0

            ' A negative hour angle reports West; zero or positive reports East.
            If (HA_DEG < 0) Then
                AP_SOP = "West"
            Else
                AP_SOP = "East"
            End If
        Catch ex As Exception
            StatusLabel.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Wraps any hour angle into [-12, 12). Example: 30 becomes 6, -13 becomes 11, and exactly 12
    ''' becomes -12.
    ''' </summary>
    Public Function HAScale(ByVal HA As Double) As Double
        While HA < (-12.0)
            HA += 24
        End While

        While HA >= 12
            HA -= 24
        End While

        HAScale = HA
    End Function

    Private Sub ButtonSTnow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSTnow.Click
        GetSiderealTime()
        ListBoxInput.Items.Add("Site Longitude")
        ' Drops the final character of LX200_lon and appends the signed decimal longitude set by
        ' GetSiderealTime.
        ListBoxOutput.Items.Add(Mid$(LX200_lon, 1, LX200_lon.Length - 1) & "  (" & Format(SiteLongitude, "00.0000") & ")")
        ListBoxInput.Items.Add("Now Sidereal Time")
        ListBoxOutput.Items.Add(SiderealTime & "   (" & Format(ST, "00.0000") & ")")
        ' The argument matches the two rows just added to each list.
        ScrollListBox(2)
    End Sub


#End Region

#Region "Calculate and Update Sky Charts"

    Private Sub UpdateAltAz()
        ' Alt/Az is recomputed only while the auto checkbox is set.
        If CheckBoxAutoAlAz.Checked = True Then
            CalcALTfromRADEC()
            CalcAZfromRADEC()
        End If
    End Sub

    Private Sub UpdateRaDec()
        If CheckBoxAutoAlAz.Checked = True Then
            TransRADECfromALTAZ()
        End If
    End Sub

#End Region

#Region "RA/DEC to ALT/AZ"

    Private Sub CalcALTfromRADEC()
        Dim AccuracyRA As Integer = 3
        Dim RAvalue, LSTvalue As Double
        Dim X, Y, Z, X1, Y1, Z1, Hp As Double
        Try
            ' A string shorter than 10 characters has no tenths digit, so only two seconds
            ' characters are read.
            If LX200_ra.Length < 10 Then AccuracyRA = 2
            RA = CDbl(Mid$(LX200_ra, 1, 2)) + _
                 CDbl(Mid$(LX200_ra, 4, 2)) / 60 + _
                 CDbl(Mid$(LX200_ra, 7, AccuracyRA)) / 3600
            ' Expects "sDD*MM:SS#": the sign is at position 1, then degrees, minutes and seconds
            ' at fixed offsets.
            DEC = CDbl(Mid$(LX200_dec, 2, 2)) + _
                  CDbl(Mid$(LX200_dec, 5, 2)) / 60 + _
                  CDbl(Mid$(LX200_dec, 8, 2)) / 3600
            ' The sign is applied after summing the magnitude, so "-00*30:00#" correctly gives
            ' -0.5.
            If Mid$(LX200_dec, 1, 1) = "-" Then DEC *= -1

            LAT = CDbl(Mid$(LX200_lat, 2, 2)) + _
                  CDbl(Mid$(LX200_lat, 5, 2)) / 60 + _
                  CDbl(Mid$(LX200_lat, 8, 2)) / 3600
            If Mid$(LX200_lat, 1, 1) = "-" Then LAT *= -1
            LST = ST

            RAvalue = RA * 15
            LSTvalue = LST * 15
            ' Hour angle in degrees. A single +360 is enough because LST and RA both lie in 0–24
            ' hours.
            Hp = LSTvalue - RAvalue
            If Hp < 0 Then Hp += 360

            ' Builds a unit vector from hour angle and declination, then rotates it by the
            ' colatitude (90 - LAT) into the horizon frame.
            X = Math.Cos(Hp * (Math.PI / 180)) * Math.Cos(DEC * (Math.PI / 180))
            Y = Math.Sin(Hp * (Math.PI / 180)) * Math.Cos(DEC * (Math.PI / 180))
            Z = Math.Sin(DEC * (Math.PI / 180))
            X1 = X * Math.Cos((90 - LAT) * (Math.PI / 180)) - _
                 Z * Math.Sin((90 - LAT) * (Math.PI / 180))
            Y1 = Y
            Z1 = X * Math.Sin((90 - LAT) * (Math.PI / 180)) + _
                 Z * Math.Cos((90 - LAT) * (Math.PI / 180))
            ' Atan2 returns -180..180 and the +180 shifts it to 0..360. Example: an object on the
            ' meridian south of the zenith gives Atan2(0, positive) = 0, so Az = 180.
            Az = Math.Atan2(Y1, X1) * (180 / Math.PI) + 180
            Alt = Math.Asin(Z1) * (180 / Math.PI)

            Dim AltDMS As Object
            DegToDMS(Alt)
            ' For D ≤ -1, DegSign is empty because Format already prints the minus sign of Deg.
            AltDMS = DegSign & _
                     Format(Deg, "00") & "*" & _
                     Format(M, "00") & ":" & _
                     Format(S, "00") & "#"
            ListBoxInput.Items.Add("Calc Alt")
            ListBoxOutput.Items.Add(AltDMS)
            LX200_alt = AltDMS
            ScrollListBox(1)
        Catch ex As Exception
            StatusLabel.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the full transform from CalcALTfromRADEC. Only the output differs: azimuth,
    ''' formatted with three degree digits.
    ''' </summary>
    Private Sub CalcAZfromRADEC()
        Dim AccuracyRA As Integer = 3
        Dim RAvalue, LSTvalue As Double
        Dim X, Y, Z, X1, Y1, Z1, Hp As Double
        Try
            If LX200_ra.Length < 10 Then AccuracyRA = 2
            RA = CDbl(Mid$(LX200_ra, 1, 2)) + _
                 CDbl(Mid$(LX200_ra, 4, 2)) / 60 + _
                 CDbl(Mid$(LX200_ra, 7, AccuracyRA)) / 3600
            DEC = CDbl(Mid$(LX200_dec, 2, 2)) + _
                  CDbl(Mid$(LX200_dec, 5, 2)) / 60 + _
                  CDbl(Mid$(LX200_dec, 8, 2)) / 3600
            If Mid$(LX200_dec, 1, 1) = "-" Then DEC *= -1

            LAT = CDbl(Mid$(LX200_lat, 2, 2)) + _
                  CDbl(Mid$(LX200_lat, 5, 2)) / 60 + _
                  CDbl(Mid$(LX200_lat, 8, 2)) / 3600
            If Mid$(LX200_lat, 1, 1) = "-" Then LAT *= -1

            LST = ST

            RAvalue = RA * 15
            LSTvalue = LST * 15
            Hp = LSTvalue - RAvalue
            If Hp < 0 Then Hp += 360

            X = Math.Cos(Hp * (Math.PI / 180)) * Math.Cos(DEC * (Math.PI / 180))
            Y = Math.Sin(Hp * (Math.PI / 180)) * Math.Cos(DEC * (Math.PI / 180))
            Z = Math.Sin(DEC * (Math.PI / 180))
            X1 = X * Math.Cos((90 - LAT) * (Math.PI / 180)) - _
                 Z * Math.Sin((90 - LAT) * (Math.PI / 180))
            Y1 = Y
            Z1 = X * Math.Sin((90 - LAT) * (Math.PI / 180)) + _
                 Z * Math.Cos((90 - LAT) * (Math.PI / 180))
            Az = Math.Atan2(Y1, X1) * (180 / Math.PI) + 180
            Alt = Math.Asin(Z1) * (180 / Math.PI)

            Dim AzDMS As Object
            DegToDMS(Az)
            AzDMS = DegSign & _
                    Format(Deg, "000") & "*" & _
                    Format(M, "00") & ":" & _
                    Format(S, "00") & "#"
            ListBoxInput.Items.Add("Calc Az")
            ListBoxOutput.Items.Add(AzDMS)
            LX200_az = AzDMS
            ScrollListBox(1)
        Catch ex As Exception
            StatusLabel.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Fills the shared fields Deg, DegSign, M, S and SS. Example: 12.3456 gives Deg 12, M 20 and S
    ''' 44.16.
    ''' </summary>
    Private Sub DegToDMS(ByVal D As Double)
        Deg = System.Math.Truncate(D)
        If D >= 0 Then DegSign = "+"
        ' Between -1 and 0, Deg truncates to 0 and would print without a sign, so "-" is supplied
        ' here. Example: -0.5 gives "-", 00, 30, 00.
        If D < 0 And D > -1 Then DegSign = "-"
        If D <= -1 Then DegSign = ""
        M = (D - Deg) * 60
        M = System.Math.Truncate(M)
        S = (D - Deg) * 3600 - (M * 60)
        M = System.Math.Abs(M)
        S = System.Math.Abs(S)
        SS = S - System.Math.Truncate(S)
        SS *= 10
        ' Clamping to 59 stops Format(S, "00") from rounding a value such as 59.6 up to "60".
        If S > 59 Then S = 59
    End Sub

#End Region

#Region "ALT/AZ to RA/DEC"

    ''' <summary>
    ''' Uses the ASCOM Transform with elevation 0, the latitude from LX200_lat, the longitude from
    ''' the last GetSiderealTime call, and the current UTC time.
    ''' </summary>
    Private Sub TransRADECfromALTAZ()
        Dim DecTopo As Double
        Dim UTCDate As Date
        Dim RaTopo As Double
        Dim Trans As New ASCOM.Astrometry.Transform.Transform
        Try
            UTCDate = Date.UtcNow

            LAT = CDbl(Mid$(LX200_lat, 2, 2)) + _
                  CDbl(Mid$(LX200_lat, 5, 2)) / 60 + _
                  CDbl(Mid$(LX200_lat, 8, 2)) / 3600
            If Mid$(LX200_lat, 1, 1) = "-" Then LAT *= -1

            ' "sDDD*MM:SS#" is 11 characters, so shorter strings are read with two degree digits
            ' and longer ones with three, which shifts the minute and second offsets.
            If LX200_az.Length < 11 Then
                Az = CDbl(Mid$(LX200_az, 2, 2)) + _
                     CDbl(Mid$(LX200_az, 5, 2)) / 60 + _
                     CDbl(Mid$(LX200_az, 8, 2)) / 3600
            Else
                Az = CDbl(Mid$(LX200_az, 2, 3)) + _
                     CDbl(Mid$(LX200_az, 6, 2)) / 60 + _
                     CDbl(Mid$(LX200_az, 9, 2)) / 3600
            End If
            If Mid$(LX200_az, 1, 1) = "-" Then Az = Az * -1

            Alt = CDbl(Mid$(LX200_alt, 2, 2)) + _
                  CDbl(Mid$(LX200_alt, 5, 2)) / 60 + _
                  CDbl(Mid$(LX200_alt, 8, 2)) / 3600
            If Mid$(LX200_alt, 1, 1) = "-" Then Alt = Alt * -1

            Trans.SiteElevation = 0.0
            Trans.SiteLatitude = LAT
            Trans.SiteLongitude = SiteLongitude
            Trans.JulianDateUTC = utl.DateUTCToJulian(UTCDate)

            ' Topocentric RA and Dec are read only after the azimuth and elevation are set.
            Trans.SetAzimuthElevation(Az, Alt)
            RaTopo = Trans.RATopocentric
            DecTopo = Trans.DECTopocentric

            Dim ResultDec As Object
            Dim ResultDecSign As String
            ' RA, in hours, keeps one decimal on the seconds. Dec uses "*" after the degrees and
            ' whole seconds.
            Dim ResultRa As Object = utl.DegreesToDMS(RaTopo, ":", ":", "", 1)
            ResultDec = utl.DegreesToDMS(DecTopo, "*", ":", "", 0)
            ResultDecSign = "+"
            ' A negative Dec already carries "-" from DegreesToDMS, so only positive values get
            ' the "+" prefix.
            If DecTopo < 0 Then ResultDecSign = ""
            LX200_ra = ResultRa & "#"
            LX200_dec = ResultDecSign & ResultDec & "#"
            ListBoxInput.Items.Add("Calc RA")
            ListBoxOutput.Items.Add(LX200_ra)
            ListBoxInput.Items.Add("Calc DEC")
            ListBoxOutput.Items.Add(LX200_dec)
            ScrollListBox(2)
        Catch ex As Exception
            StatusLabel.Text = ex.Message
        End Try
    End Sub

#End Region

#Region "Universal Firmware Version Select"

    ''' <summary>
    ''' Clicking either label writes a fixed firmware code into the firmware text box.
    ''' </summary>
    Private Sub LabelCP3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelCP3.Click
        TextBoxGTOCPfirmware.Text = "V2"
    End Sub

    Private Sub LabelCP4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelCP4.Click
        TextBoxGTOCPfirmware.Text = "VCP4"
    End Sub

#End Region

End Class
