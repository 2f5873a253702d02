Partial Public Class FormMain
    Inherits Form

    ''' <summary>
    ''' Processes everything currently in Indata in one call. It reads from and writes back to the
    ''' shared Indata field, so a command split across two receptions is completed on a later call
    ''' once the rest has been added. Replies never return from here directly: each handler puts
    ''' text in Outdata, sometimes rewrites LX200_command, and then calls LX200_Send. Every reply
    ''' path therefore depends on those two fields being set just before that call.
    ''' </summary>
    Private Sub CheckBuffer()
        Dim Leftover As String
        Dim LastPiece As Integer
        Dim PieceIndex As Integer
        Dim Pieces() As String
        Dim hrs As Integer
        Dim mins As Integer
        Dim secs As Integer
        Dim secstr As String
        ' totsecs holds a declination as a count of arcseconds, so a guide move can add or take 5
        ' and then split the total back into degrees, minutes and seconds.
        Dim totsecs As Long
        Dim guidems As Integer
        Dim rotatedeg As Integer
        Dim degs As Integer
        ' decsign keeps the sign of the declination apart from the digits, because the arithmetic
        ' below works on the unsigned size and the sign can flip when a move crosses zero.
        Dim decsign As String
        Dim sitelen As Integer
        Dim datenow As Date
        Dim timenow As Date

        ' Leftover starts empty, so when the buffer ends in '#' nothing is carried over and Indata
        ' is empty after the loop.
        Leftover = ""
        ' An empty buffer returns at once and leaves Indata, InBufLen and both list boxes
        ' untouched.
        If Indata.Length = 0 Then Exit Sub


        ' Only a buffer that is exactly the single ACK character (ASCII 6) takes this path; an ACK
        ' followed by other characters falls through to the split below. Clearing Indata
        ' afterwards leaves the piece loop nothing to dispatch.
        If Indata = Chr(6) Then
            ' LX200_mode is indexed from 1, so the combo box's zero-based SelectedIndex is shifted
            ' by one; selection 0 reads element 1.
            Outdata = LX200_mode(ComboBoxLX200mode.SelectedIndex + 1)
            ' LX200_command gets a printable label in place of the raw byte before LX200_Send is
            ' called. The download and guide handlers below follow the same pattern.
            LX200_command = "<ACK>"
            LX200_Send()
            Indata = ""
        End If

        If Mid(Indata, 1, 3) = "$$$" Then
            LX200_command = "$$$ SkySafari"
            Outdata = "<none>"
            LX200_Send()
            Indata = Mid(Indata, 4, Indata.Length - 3)
        End If

        ' Split drops the '#' terminators. For example, ":GR#:GD#:G" gives {":GR", ":GD", ":G"},
        ' so ":G" is kept as Leftover and LastPiece becomes 1. When Indata ends in '#', the last
        ' element is an empty string and stays in range. That empty command matches nothing, and
        ' the length test before the input log keeps it out of the list.
        Pieces = Split(Indata, "#")
        LastPiece = UBound(Pieces)
        ' If the buffer does not end in '#', its last piece is unfinished. When there is no '#' at
        ' all, for example ":G", that single piece becomes Leftover and LastPiece drops to -1. The
        ' loop is then skipped, and Indata keeps its text for the next call.
        If Right(Indata, 1) <> "#" Then
            Leftover = Pieces(LastPiece)
            LastPiece = LastPiece - 1
        End If
        If LastPiece >= 0 Then
            For PieceIndex = 0 To LastPiece
                LX200_command = Pieces(PieceIndex)
                ' Only pieces that start with a colon get their '#' back. Control characters and
                ' download bytes stay bare, so they cannot pass any of the trailing-'#' tests
                ' below.
                If Left(LX200_command, 1) = ":" Then LX200_command = LX200_command & "#"
                ' Beg is the 1-based start of the command inside LX200_command and is always 1
                ' here; the set handlers cut their values from Beg + I. RespSent is cleared for
                ' every piece and decides whether the logging block at the end of the loop records
                ' the piece as unanswered.
                Beg = 1
                RespSent = False

                ' While Download is True, every piece is treated as a download step rather than a
                ' command. An ACK ("D") and the first erase, write and read of a session go
                ' through LX200_Send. Repeats write Outdata ("Y") straight to SerialPort1 and blank
                ' LX200_command.
                If Download = True Then
                    ' In download mode an ACK piece is answered "D" and renamed " <ACK>". The
                    ' leading space keeps the renamed text from matching "I", "E", "W" or "R"
                    ' below. Outdata is then reset to "Y" for every other step.
                    If Left(LX200_command, 1) = Chr(6) Then Outdata = "D" : LX200_command = " <ACK>" : LX200_Send()
                    Outdata = "Y"
                    ' "I" ends the download. After its "Y" reply, Download is cleared and the
                    ' status label emptied, so the next piece goes through normal command
                    ' handling.
                    If Left(LX200_command, 1) = "I" Then LX200_command = " <Initialize>" : LX200_Send() : Download = False : StatusLabel.Text = ""
                    ' Erase, write and read each go through LX200_Send only on their first
                    ' occurrence in a session, as marked by the Download_1st flags. Later
                    ' occurrences write "Y" straight to SerialPort1 and blank LX200_command. Each
                    ' flag is cleared after first use and set again only when a new download
                    ' starts.
                    If Left(LX200_command, 1) = "E" Then
                        If Download_1st_erase Then
                            LX200_command = " <Erase>"
                            LX200_Send()
                        Else
                            SerialPort1.Write(Outdata)
                            LX200_command = ""
                        End If
                        Download_1st_erase = False
                    End If
                    If Left(LX200_command, 1) = "W" Then
                        If Download_1st_write = True Then
                            LX200_command = " <Write>"
                            LX200_Send()
                            StatusLabel.Text = "Downloading"
                        Else
                            SerialPort1.Write(Outdata)
                            ' Download_count drives a progress indicator for repeat writes. At 100
                            ' writes one dot shows, at 200 two, and at 300 three; the counter then
                            ' restarts at 0, so the dots cycle every 300 writes.
                            Download_count = Download_count + 1
                            If Download_count = 100 Then StatusLabel.Text = "Downloading ."
                            If Download_count = 200 Then StatusLabel.Text = "Downloading .."
                            If Download_count = 300 Then StatusLabel.Text = "Downloading ..." : Download_count = 0
                            LX200_command = ""
                        End If
                        Download_1st_write = False
                    End If
                    If Left(LX200_command, 1) = "R" Then
                        If Download_1st_read Then
                            LX200_command = " <Read>"
                            LX200_Send()
                        Else
                            SerialPort1.Write(Outdata)
                            LX200_command = ""
                        End If
                        Download_1st_read = False
                    End If
                    ' Continue For skips every command table and the logging block, so download
                    ' pieces are never logged as unanswered.
                    Continue For
                End If

                ' A piece ending in EOT (ASCII 4) starts a download whatever the checkbox
                ' settings, and is answered "Y". All three first-step flags and the counter are
                ' reset, so the next erase, write and read are each reported once through
                ' LX200_Send.
                If Right(LX200_command, 1) = Chr(4) Then
                    Outdata = "Y"
                    LX200_command = "<Download>"
                    LX200_Send()
                    Download = True
                    Download_1st_write = True
                    Download_1st_read = True
                    Download_1st_erase = True
                    Download_count = 0
                    StatusLabel.Text = "Download"
                    Continue For
                End If

                'Check for version
                If Right(LX200_command, 5) = ":GVF#" Then Outdata = "Version 4.2g#" : LX200_Send()

                'ML command processing
                If CheckBoxML.Checked = True Then
                    'ML gets version
                    If Right(LX200_command, 4) = ":GV#" Then Outdata = "01#" : LX200_Send()
                    'ML gets model
                    If Right(LX200_command, 4) = ":GB#" Then Outdata = "A0#" : LX200_Send()
                    'ML sets speed / gets speed / sets step / gets step
                    If Left(LX200_command, 3) = ":SD" And Right(LX200_command, 1) = "#" Then ML1speed = Mid(LX200_command, 4, 2)
                    ' With ML checked the whole LX200 table is skipped, so ':GD#' returns the
                    ' speed stored by ':SD' rather than a declination. ':SDnn#' keeps the two
                    ' characters after the code, so ':SD05#' stores "05".
                    If Right(LX200_command, 4) = ":GD#" Then Outdata = ML1speed & "#" : LX200_Send()
                    ' ':SH#' and ':SF#' only store a fixed step text, "FF" or "00", which ':GH#'
                    ' later returns.
                    If Right(LX200_command, 4) = ":SH#" Then ML1step = "FF"
                    If Right(LX200_command, 4) = ":SF#" Then ML1step = "00"
                    If Right(LX200_command, 4) = ":GH#" Then Outdata = ML1step & "#" : LX200_Send()
                    'ML reports not moving
                    If Right(LX200_command, 4) = ":GI#" Then Outdata = "00#" : LX200_Send()
                    'ML set position / gets position / sets new position / gets new position / finish slew
                    If Left(LX200_command, 3) = ":SP" And Right(LX200_command, 1) = "#" Then ML1pos = Mid(LX200_command, 4, 4)
                    ' ':SPxxxx#' keeps four characters after the code, so ':SP1A2B#' stores
                    ' "1A2B". ':SN' fills the target position, and ':FG#' copies the target into
                    ' the current position at once, so a following ':GP#' already reports the
                    ' target. ':GI#' answers "00" whatever the positions hold.
                    If Right(LX200_command, 4) = ":GP#" Then Outdata = ML1pos & "#" : LX200_Send()
                    If Left(LX200_command, 3) = ":SN" And Right(LX200_command, 1) = "#" Then ML1npos = Mid(LX200_command, 4, 4)
                    If Right(LX200_command, 4) = ":GN#" Then Outdata = ML1npos & "#" : LX200_Send()
                    ' ML1temp is never assigned in CheckBuffer; ':GT#' returns whatever value it
                    ' currently holds.
                    If Right(LX200_command, 4) = ":GT#" Then Outdata = ML1temp & "#" : LX200_Send()
                    If Right(LX200_command, 4) = ":FG#" Then ML1pos = ML1npos
                    'ML Gets version
                    If Right(LX200_command, 5) = ":2GV#" Then Outdata = "01#" : LX200_Send()
                    'ML Gets model
                    If Right(LX200_command, 5) = ":2GB#" Then Outdata = "A0#" : LX200_Send()
                    'ML sets speed / gets speed / sets step / gets step
                    If Left(LX200_command, 4) = ":2SD" And Right(LX200_command, 1) = "#" Then ML2speed = Mid(LX200_command, 5, 2)
                    ' The second unit repeats the same table with a '2' after the colon, so every
                    ' value is cut one character later. ':2SD05#' gives "05" from position 5.
                    If Right(LX200_command, 5) = ":2GD#" Then Outdata = ML2speed & "#" : LX200_Send()
                    If Right(LX200_command, 5) = ":2SH#" Then ML2step = "FF"
                    If Right(LX200_command, 5) = ":2SF#" Then ML2step = "00"
                    If Right(LX200_command, 5) = ":2GH#" Then Outdata = ML2step & "#" : LX200_Send()
                    'ML reports not moving
                    If Right(LX200_command, 5) = ":2GI#" Then Outdata = "00#" : LX200_Send()
                    'ML set position / gets position / sets new position / gets new position / finish slew
                    If Left(LX200_command, 4) = ":2SP" And Right(LX200_command, 1) = "#" Then ML2pos = Mid(LX200_command, 5, 4)
                    If Right(LX200_command, 5) = ":2GP#" Then Outdata = ML2pos & "#" : LX200_Send()
                    If Left(LX200_command, 4) = ":2SN" And Right(LX200_command, 1) = "#" Then ML2npos = Mid(LX200_command, 5, 4)
                    If Right(LX200_command, 5) = ":2GN#" Then Outdata = ML2npos & "#" : LX200_Send()
                    If Right(LX200_command, 5) = ":2GT#" Then Outdata = ML2temp & "#" : LX200_Send()
                    If Right(LX200_command, 5) = ":2FG#" Then ML2pos = ML2npos
                End If

                'AGF control
                If CheckBoxAGF.Checked = True Or (LastComPortRcv = 2 And CheckBoxComPort2AGF.Checked = True) Then
                    ' The identity, debug, emulator, stop and guide commands answer with fixed
                    ' text only; none of them changes any stored state here.
                    If Right(LX200_command, 3) = ":I#" Then Outdata = "AGF Dome Control v2.0  3-DEC-2019" & vbCr : LX200_Send()
                    If Right(LX200_command, 3) = ":V#" Then Outdata = "AGF Dome Control v2.0  3-DEC-2019 Using Emulator Interface" & vbCr : LX200_Send()
                    If Right(LX200_command, 4) = ":D0#" Then Outdata = "Debug Off" & vbCr : LX200_Send()
                    If Right(LX200_command, 4) = ":D1#" Then Outdata = "Debug On" & vbCr : LX200_Send()
                    If Right(LX200_command, 4) = ":E1#" Then Outdata = "Emulator mode On" & vbCr : LX200_Send()
                    If Right(LX200_command, 4) = ":E0#" Then Outdata = "Emulator mode Off" & vbCr : LX200_Send()
                    If Right(LX200_command, 4) = ":Qe#" Then Outdata = "Stop east" & vbCr : LX200_Send()
                    If Right(LX200_command, 4) = ":Qw#" Then Outdata = "Stop west" & vbCr : LX200_Send()
                    If Right(LX200_command, 3) = ":Q#" Then Outdata = "Stop all" & vbCr : LX200_Send()
                    If Right(LX200_command, 4) = ":Me#" Then Outdata = "Guide east" & vbCr : LX200_Send()
                    If Right(LX200_command, 4) = ":Mw#" Then Outdata = "Guide west" & vbCr : LX200_Send()
                    ' Val takes the number in up to five characters after the code and stops at
                    ' the '#' of a shorter one. For example, ":Te250#" replies "Guide east 250 ms".
                    If Left(LX200_command, 3) = ":Te" And Right(LX200_command, 1) = "#" Then guidems = Val(Mid(LX200_command, 4, 5)) : Outdata = "Guide east " & Format(guidems, "0 ms") & vbCr : LX200_Send()
                    If Left(LX200_command, 3) = ":Tw" And Right(LX200_command, 1) = "#" Then guidems = Val(Mid(LX200_command, 4, 5)) : Outdata = "Guide west " & Format(guidems, "0 ms") & vbCr : LX200_Send()
                    ' Rotation reads at most three characters, so ':Re090#' replies "Rotate east
                    ' 90 deg". A longer number is cut, so ':Re1234#' reads 123.
                    If Left(LX200_command, 3) = ":Re" And Right(LX200_command, 1) = "#" Then rotatedeg = Val(Mid(LX200_command, 4, 3)) : Outdata = "Rotate east " & Format(rotatedeg, "0 deg") & vbCr : LX200_Send()
                    If Left(LX200_command, 3) = ":Rw" And Right(LX200_command, 1) = "#" Then rotatedeg = Val(Mid(LX200_command, 4, 3)) : Outdata = "Rotate west " & Format(rotatedeg, "0 deg") & vbCr : LX200_Send()
                End If

                'LX200 commands processing
                If CheckBoxML.Checked = False Then
                    'LX200 get altitude
                    If Right(LX200_command, 4) = ":GA#" Then Outdata = LX200_alt : LX200_Send()
                    'LX200 get local time
                    If Right(LX200_command, 4) = ":Ga#" Then Outdata = LX200_localtime & "#" : LX200_Send()
                    'LX200 get brighter limit
                    If Right(LX200_command, 4) = ":Gb#" Then Outdata = LX200_brighter_limit : LX200_Send()
                    'LX200 get calendar date
                    If Right(LX200_command, 4) = ":GC#" Then
                        ' Until ':SC' has set a date, each ':GC#' rebuilds the date from the
                        ' clock. Month and day are not zero-padded and the year keeps its last two
                        ' digits, so the M/D/YY reply varies in length. Once DateSet is True, the
                        ' stored text is returned unchanged.
                        If DateSet = False Then
                            datenow = Now
                            LX200_currentdate = datenow.Month & "/" & datenow.Day & "/" & Mid(datenow.Year, 3, 2)
                        End If
                        Outdata = LX200_currentdate & "#"
                        LX200_Send()
                    End If
                    'LX200 get calendar format, not supported by all LX200
                    If Right(LX200_command, 4) = ":Gc#" Then Outdata = LX200_calendar_format : LX200_Send()
                    'LX200 get declination
                    If Right(LX200_command, 4) = ":Gd#" Then Outdata = LX200_dec : LX200_Send()
                    'LX200 get declination and RA (Orion Atlas Pro)
                    If Right(LX200_command, 8) = ":GR#:GD#" Then
                        ' In long format a short RA such as "12:34:56#" (9 characters) gets a
                        ' tenths field: the '#' is dropped and ".0#" added, giving "12:34:56.0#".
                        ' A stored value of 10 or more characters is sent unchanged.
                        If AP_Long = True Then
                            If Len(LX200_ra) < 10 Then
                                Outdata = Mid(LX200_ra, 1, Len(LX200_ra) - 1) & ".0#"
                            Else
                                Outdata = LX200_ra
                            End If
                        Else
                            Outdata = LX200_ra
                        End If
                        LX200_Send()
                        Outdata = LX200_dec
                        LX200_Send()
                        ' When auto Alt/Az is checked, UpdateAltAz is called after the reply has
                        ' gone out, so the position it works from is the one just reported.
                        If CheckBoxAutoAlAz.Checked = True Then UpdateAltAz()
                    End If
                    If Right(LX200_command, 4) = ":GD#" Then Outdata = LX200_dec : LX200_Send() : If CheckBoxAutoAlAz.Checked = True Then UpdateAltAz()
                    'LX200 get field of view
                    If Right(LX200_command, 4) = ":GF#" Then Outdata = LX200_field_dia : LX200_Send()
                    'LX200 get fainter limit
                    If Right(LX200_command, 4) = ":Gf#" Then Outdata = LX200_fainter_limit : LX200_Send()
                    'LX200 get number of hours to add to local time to get UTC (negative betwen 0 and 20)
                    If Right(LX200_command, 4) = ":GG#" Then Outdata = LX200_UTCoffset : LX200_Send()
                    'LX200 get meridian
                    If Right(LX200_command, 4) = ":GM#" Then Outdata = LX200_meridian_offset : LX200_Send()
                    'LX200 get longitude
                    If Right(LX200_command, 4) = ":Gg#" Then
                        ' In long format a longitude whose second character is '0' loses that
                        ' character, so "+072*30#" becomes "+72*30#". Mid with a length past the
                        ' end simply returns the rest of the string.
                        If AP_Long = True Then
                            If Mid(LX200_lon, 2, 1) = "0" Then
                                Outdata = Mid(LX200_lon, 1, 1) & Mid(LX200_lon, 3, LX200_lon.Length - 1)
                            Else
                                Outdata = LX200_lon
                            End If
                        Else
                            Outdata = LX200_lon
                        End If
                        LX200_Send()
                    End If
                    'LX200 get daylight savings
                    If Right(LX200_command, 4) = ":Gh#" Then Outdata = "+00#" : LX200_Send()
                    'LX200 get alternate local time
                    If Right(LX200_command, 4) = ":GL#" Then
                        timenow = Now
                        ' Until ':SL' sets TimeSet, each ':GL#' overwrites the stored local time
                        ' from the clock, with two digits per field. ':Ga#' above only returns the
                        ' stored text and never reads the clock.
                        If TimeSet = False Then LX200_localtime = Format(timenow.Hour, "00") & ":" & Format(timenow.Minute, "00") & ":" & Format(timenow.Second, "00")
                        If AP_Long = True Then
                            ' The tenths of the second become the fraction. For example, 21:05:09
                            ' with 457 ms gives "21:05:09.4#", and with 57 ms "21:05:09.0#".
                            Outdata = LX200_localtime & "." & (timenow.Millisecond \ 100) & "#"
                        Else
                            Outdata = LX200_localtime & "#"
                        End If
                        LX200_Send()
                    End If
                    'LX200 get larger size limit
                    If Right(LX200_command, 4) = ":Gl#" Then Outdata = LX200_larger_size_limit : LX200_Send()
                    'LX200 get sitze 1st sitename
                    If Right(LX200_command, 4) = ":GM#" Then Outdata = LX200_site1 : LX200_Send()
                    'LX200 get size 2nd sitename
                    If Right(LX200_command, 4) = ":GN#" Then Outdata = LX200_site2 : LX200_Send()
                    'LX200 get site 3rd sitename
                    If Right(LX200_command, 4) = ":GO#" Then Outdata = LX200_site3 : LX200_Send()
                    'LX200 get site 4th sitename
                    If Right(LX200_command, 4) = ":GP#" Then Outdata = LX200_site4 : LX200_Send()
                    'LX200 get next higher limit
                    If Right(LX200_command, 4) = ":Go#" Then Outdata = LX200_high_limit : LX200_Send()
                    'LX200 goto/CP4/align error
                    If Right(LX200_command, 4) = ":Gq#" Then Outdata = "GD#" : LX200_Send()
                    'LX200 get right ascension
                    If Right(LX200_command, 4) = ":GR#" Then
                        If AP_Long = True Then
                            If Len(LX200_ra) < 10 Then
                                Outdata = Mid(LX200_ra, 1, Len(LX200_ra) - 1) & ".0#"
                            Else
                                Outdata = LX200_ra
                            End If
                        Else
                            Outdata = LX200_ra
                        End If
                        LX200_Send()
                        If CheckBoxAutoAlAz.Checked = True Then UpdateAltAz()
                    End If
                    'LX200 get right ascension without update
                    If Right(LX200_command, 4) = ":Gr#" Then Outdata = LX200_ra : LX200_Send()
                    'LX200 get sidereal time
                    If Right(LX200_command, 4) = ":GS#" Then
                        ' With FSD checked, the sidereal time is whatever text sits in TextBoxFSD,
                        ' which ':SS' also writes. Otherwise GetSiderealTime fills SiderealTime;
                        ' long format sends all of it and short format keeps its first eight
                        ' characters.
                        If CheckBoxFSD.Checked = True Then
                            Outdata = TextBoxFSD.Text & "#"
                        Else
                            GetSiderealTime()
                            If AP_Long = True Then
                                Outdata = SiderealTime & "#"
                            Else
                                Outdata = Mid(SiderealTime, 1, 8) & "#"
                            End If
                        End If
                        LX200_Send()
                    End If
                    'LX200 get smaller limit
                    If Right(LX200_command, 4) = ":Gs#" Then Outdata = LX200_smaller_size_limit : LX200_Send()
                    'LX200 get tracking rate
                    If Right(LX200_command, 4) = ":GT#" Then Outdata = LX200_tracking_rate : LX200_Send()
                    'LX200 get lattitude
                    If Right(LX200_command, 4) = ":Gt#" Then Outdata = LX200_lat : LX200_Send()
                    'LX200 get version date
                    If Right(LX200_command, 5) = ":GVD#" Then Outdata = "May 17 2006#" : LX200_Send()
                    'LX200 get version number
                    If Right(LX200_command, 5) = ":GVN#" Then Outdata = TextBoxLX200firmware.Text & "#" : LX200_Send()
                    'LX200 get product name (LX200 classis)
                    If Right(LX200_command, 5) = ":GVP#" Then Outdata = "LX2001#" : LX200_Send()
                    'LX200 get version time
                    If Right(LX200_command, 5) = ":GVT#" Then Outdata = "10:25:38#" : LX200_Send()
                    'LX200 get site number
                    If Right(LX200_command, 4) = ":GW#" Then
                        Dim rply As String
                        ' The reply is "PT2" or "AT2" with no '#'. It is "P" only when the
                        ' selected LX200_mode entry is "P", and "A" for any other entry.
                        If LX200_mode(ComboBoxLX200mode.SelectedIndex + 1) = "P" Then rply = "P" Else rply = "A"
                        Outdata = rply & "T2"
                        LX200_Send()
                    End If
                    'LX200 get telescope ringinfo
                    If Right(LX200_command, 4) = ":Gy#" Then Outdata = "GPDCO#" : LX200_Send()
                    'LX200 get finder scope focal length
                    If Right(LX200_command, 5) = ":GOS#" Then
                        ' The reply depends only on whether the GTO firmware text starts with
                        ' "VCP4"; both possible replies are fixed strings.
                        If Mid(TextBoxGTOCPfirmware.Text, 1, 4) = "VCP4" Then
                            Outdata = "099000261O000039#"
                        Else
                            Outdata = "029000220O000#"
                        End If
                        LX200_Send()
                    End If
                    'LX200 get azimuth
                    If Right(LX200_command, 4) = ":GZ#" Then Outdata = LX200_az : LX200_Send()
                    'LX200 get keypad
                    If Right(LX200_command, 4) = ":h?#" Then Outdata = "1" : LX200_Send()
                    'LX200 get slew indicator / goto target
                    If Right(LX200_command, 4) = ":MS#" Then
                        ' The slew query always answers "0". If auto Alt/Az is on, it then
                        ' converts the last target the other way: after ':Sr' or ':Sd' (SlewRD) it
                        ' calls UpdateAltAz, and after ':Sz' or ':Sa' (SlewAA) it calls
                        ' UpdateRaDec. Each of those set handlers leaves exactly one of the two
                        ' flags True.
                        Outdata = "0"
                        LX200_Send()
                        If SlewRD = True And CheckBoxAutoAlAz.Checked = True Then UpdateAltAz()
                        If SlewAA = True And CheckBoxAutoAlAz.Checked = True Then UpdateRaDec()
                    End If
                    'LX200 north movement
                    If Right(LX200_command, 4) = ":Mn#" Then
                        ' Declination is read by position from "sDD*MM:SS#": sign at 1, degrees at
                        ' 2-3, minutes at 5-6 and seconds at 8-9. The digit slices convert
                        ' implicitly to Integer, so LX200_dec must hold digits at those places.
                        ' Each call moves 5 arcseconds.
                        decsign = Mid(LX200_dec, 1, 1)
                        degs = Mid(LX200_dec, 2, 2)
                        mins = Mid(LX200_dec, 5, 2)
                        secs = Mid(LX200_dec, 8, 2)
                        totsecs = (degs * 3600) + (mins * 60) + secs
                        ' Moving north adds 5 arcseconds to a positive declination. For
                        ' "+10*20:58#", totsecs = 36000 + 1200 + 58 = 37258, plus 5 gives 37263.
                        ' Seconds come out as 63, wrap to 3 and carry minutes to 21, and the
                        ' recomputed minutes and degrees are 21 and 10, giving "+10*21:03#".
                        ' Degrees are capped at 89.
                        If Mid(LX200_dec, 1, 1) = "+" Then
                            totsecs = totsecs + 5
                            secs = totsecs - (degs * 3600) - (mins * 60)
                            If secs > 59 Then secs = secs - 60 : mins = mins + 1
                            mins = (totsecs - (degs * 3600) - secs) / 60
                            If mins > 59 Then mins = mins - 60 : degs = degs + 1
                            degs = (totsecs - (mins * 60) - secs) / 3600
                            If degs > 89 Then degs = 89
                        Else
                            ' On the negative side, moving north shrinks the size. If it passes
                            ' zero, the value is mirrored and the sign flips: for "-00*00:03#", 3
                            ' - 5 = -2 becomes 2 with sign '+', and the result is "+00*00:02#".
                            ' Degrees are floored at 0.
                            totsecs = totsecs - 5
                            If totsecs < 0 Then totsecs = totsecs * -1 : decsign = "+"
                            secs = totsecs - (degs * 3600) - (mins * 60)
                            If secs < 0 Then secs = secs + 60 : mins = mins - 1
                            mins = (totsecs - (degs * 3600) - secs) / 60
                            If mins < 0 Then mins = mins + 60 : degs = degs - 1
                            degs = (totsecs - (mins * 60) - secs) / 3600
                            If degs < 0 Then degs = 0
                        End If
                        ' Rebuilt in the same layout it was read from, two digits per field with
                        ' '*' and ':' separators, so the next move can parse it again.
                        LX200_dec = decsign & Format(degs, "00") & "*" & Format(mins, "00") & ":" & Format(secs, "00") & "#"
                    End If
                    'LX200 south movement
                    If Right(LX200_command, 4) = ":Ms#" Then
                        decsign = Mid(LX200_dec, 1, 1)
                        degs = Mid(LX200_dec, 2, 2)
                        mins = Mid(LX200_dec, 5, 2)
                        secs = Mid(LX200_dec, 8, 2)
                        totsecs = (degs * 3600) + (mins * 60) + secs
                        If Mid(LX200_dec, 1, 1) = "+" Then
                            ' South mirrors north. A positive value shrinks and flips to '-' when
                            ' it passes zero, so "+00*00:02#" becomes "-00*00:03#". A negative
                            ' value grows away from zero, with degrees capped at 89.
                            totsecs = totsecs - 5
                            If totsecs < 0 Then totsecs = totsecs * -1 : decsign = "-"
                            secs = totsecs - (degs * 3600) - (mins * 60)
                            If secs < 0 Then secs = secs + 60 : mins = mins - 1
                            mins = (totsecs - (degs * 3600) - secs) / 60
                            If mins < 0 Then mins = mins + 60 : degs = degs - 1
                            degs = (totsecs - (mins * 60) - secs) / 3600
                            If degs < 0 Then degs = 0
                        Else
                            totsecs = totsecs + 5
                            secs = totsecs - (degs * 3600) - (mins * 60)
                            If secs > 59 Then secs = secs - 60 : mins = mins + 1
                            mins = (totsecs - (degs * 3600) - secs) / 60
                            If mins > 59 Then mins = mins - 60 : degs = degs + 1
                            degs = (totsecs - (mins * 60) - secs) / 3600
                            If degs > 89 Then degs = 89
                        End If
                        LX200_dec = decsign & Format(degs, "00") & "*" & Format(mins, "00") & ":" & Format(secs, "00") & "#"
                    End If
                    'LX200 east movement
                    If Right(LX200_command, 4) = ":Me#" Then
                        ' RA is read by position from "HH:MM:SS". Any characters at 9-10, such as
                        ' ".7" in "12:34:56.7#", are kept in secstr and put back unchanged. East
                        ' adds 5 seconds and carries through minutes and hours, wrapping at 24, so
                        ' "23:59:58#" becomes "00:00:03#".
                        hrs = Mid(LX200_ra, 1, 2)
                        mins = Mid(LX200_ra, 4, 2)
                        secs = Mid(LX200_ra, 7, 2)
                        If Len(LX200_ra) > 9 Then secstr = Mid(LX200_ra, 9, 2) Else secstr = ""
                        secs = secs + 5
                        If secs > 59 Then
                            secs = secs - 60
                            mins = mins + 1
                            If mins > 59 Then
                                mins = mins - 60
                                hrs = hrs + 1
                                If hrs > 23 Then hrs = hrs - 24
                            End If
                        End If
                        LX200_ra = Format(hrs, "00") & ":" & Format(mins, "00") & ":" & Format(secs, "00") & secstr & "#"
                    End If
                    'LX200 west movement
                    If Right(LX200_command, 4) = ":Mw#" Then
                        ' West takes 5 seconds away and borrows through minutes and hours,
                        ' wrapping below 0, so "00:00:02#" becomes "23:59:57#".
                        hrs = Mid(LX200_ra, 1, 2)
                        mins = Mid(LX200_ra, 4, 2)
                        secs = Mid(LX200_ra, 7, 2)
                        If Len(LX200_ra) > 9 Then secstr = Mid(LX200_ra, 9, 2) Else secstr = ""
                        secs = secs - 5
                        If secs < 0 Then
                            secs = secs + 60
                            mins = mins - 1
                            If mins < 0 Then
                                mins = mins + 60
                                hrs = hrs - 1
                                If hrs < 0 Then hrs = hrs + 24
                            End If
                        End If
                        LX200_ra = Format(hrs, "00") & ":" & Format(mins, "00") & ":" & Format(secs, "00") & secstr & "#"
                    End If

                    'LX200 set meridian
                    I = 3
                    If Mid(LX200_command, Beg, 3) = ":SM" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            ' A meridian offset that starts with '-' is taken one character
                            ' longer, 12 instead of 11, so the sign does not shorten the field.
                            If Mid(LX200_command, Beg + I, 1) = "-" Then
                                LX200_meridian_offset = Mid(LX200_command, Beg + I, 12)
                            Else
                                LX200_meridian_offset = Mid(LX200_command, Beg + I, 11)
                            End If
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set right ascension
                    If Mid(LX200_command, Beg, 3) = ":Sr" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            ' Everything after the code is taken, then the last character is
                            ' replaced by '#', so ':Sr12:34:56#' stores "12:34:56#". Setting
                            ' either RA or declination marks the target as RA/Dec for the next
                            ' ':MS#'.
                            LX200_ra = Mid(LX200_command, Beg + I)
                            LX200_ra = Mid(LX200_ra, 1, Len(LX200_ra) - 1) & "#"
                            Outdata = "1"
                            LX200_Send()
                            SlewRD = True
                            SlewAA = False
                        End If
                    End If
                    'LX200 set declination
                    If Mid(LX200_command, Beg, 3) = ":Sd" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            ' Nine characters after the code plus '#', so ':Sd+10*20:30#' stores
                            ' "+10*20:30#", the layout the north and south moves parse.
                            LX200_dec = Mid(LX200_command, Beg + I, 9) & "#"
                            Outdata = "1"
                            LX200_Send()
                            SlewRD = True
                            SlewAA = False
                        End If
                    End If
                    'LX200 set azimuth
                    If Mid(LX200_command, Beg, 3) = ":Sz" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            ' A leading '0' in the azimuth is dropped and '+' is always prefixed;
                            ' both branches keep the rest through the '#'. ':Sz045*30#' takes 6
                            ' characters from position 5 and stores "+45*30#", while ':Sz123*30#'
                            ' takes 7 from position 4 and stores "+123*30#".
                            If Mid(LX200_command, Beg + I, 1) = "0" Then
                                LX200_az = "+" & Mid(LX200_command, Beg + I + 1, LX200_command.Length - Beg - I)
                            Else
                                LX200_az = "+" & Mid(LX200_command, Beg + I, LX200_command.Length - Beg - I + 1)
                            End If
                            Outdata = "1"
                            LX200_Send()
                            SlewRD = False
                            SlewAA = True
                        End If
                    End If
                    'LX200 set altitude
                    If Mid(LX200_command, Beg, 3) = ":Sa" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            ' Six characters plus a fixed "'00#" seconds field, so ':Sa+45*30#'
                            ' stores "+45*30'00#", which ':GA#' returns as is.
                            LX200_alt = Mid(LX200_command, Beg + I, 6) & "'00#"
                            Outdata = "1"
                            LX200_Send()
                            SlewRD = False
                            SlewAA = True
                        End If
                    End If
                    'LX200 set brighter limit
                    If Mid(LX200_command, Beg, 3) = ":Sb" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            LX200_brighter_limit = Mid(LX200_command, Beg + I, 6)
                            ' Unlike the other setters, the brighter-limit setter replies "0".
                            Outdata = "0"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set baudrate
                    If Mid(LX200_command, Beg, 3) = ":SB" Then
                        If Mid(LX200_command, Beg + 4, 1) = "#" Then
                            I = Mid(LX200_command, Beg + 3, 1)
                            If I < 10 Then
                                ComboBoxLX200baud.SelectedIndex = I
                                Outdata = "1"
                                LX200_Send()
                                ButtonConnect.PerformClick()
                                ButtonConnect.PerformClick()
                            End If
                        End If
                    End If
                    'LX200 set calendar date / time
                    If Mid(LX200_command, Beg, 3) = ":SC" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            ' Eight characters, the MM/DD/YY form without its '#'. Setting DateSet
                            ' stops ":GC#" from reading the system clock.
                            LX200_currentdate = Mid(LX200_command, Beg + I, 8)
                            ' In long format the reply is a fixed padded text; otherwise it is
                            ' "1#".
                            If AP_Long = True Then
                                Outdata = "                                #                                #"
                            Else
                                Outdata = "1#"
                            End If
                            LX200_Send()
                            DateSet = True
                        End If
                    End If
                    'LX200 set local time format 24 hours
                    If Mid(LX200_command, Beg, 3) = ":SE" Then
                        If Right(LX200_command, 1) = "#" Then
                            ' The time-format, daylight, clock-frequency and precision commands
                            ' below only acknowledge with "1". Nothing is stored, so the matching
                            ' get commands keep returning their earlier values.
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set local time format 12 hours
                    If Mid(LX200_command, Beg, 3) = ":Se" Then
                        If Right(LX200_command, 1) = "#" Then
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set fainter limit
                    If Mid(LX200_command, Beg, 3) = ":Sf" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            ' Six characters are kept, and ':Gf#' returns them as stored, so the
                            ' sender's '#' is kept only if it falls within those six.
                            LX200_fainter_limit = Mid(LX200_command, Beg + I, 6)
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set field of view diameter
                    If Mid(LX200_command, Beg, 3) = ":SF" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            ' Four characters are kept. Mid stops at the end of the string, so a
                            ' shorter value simply yields fewer characters.
                            LX200_field_dia = Mid(LX200_command, Beg + I, 4)
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set longitude
                    If Mid(LX200_command, Beg, 3) = ":Sg" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            ' Eight characters are kept. ':Sg072*30#' has only seven after the
                            ' code, so the stored text is "072*30#" with its '#'; ':Gg#' returns
                            ' it unchanged, or shortened in long format.
                            LX200_lon = Mid(LX200_command, Beg + I, 8)
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set UTC offset
                    If Mid(LX200_command, Beg, 3) = ":SG" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            ' Three characters plus '#', so ':SG-05#' stores "-05#" for ':GG#'.
                            LX200_UTCoffset = Mid(LX200_command, Beg + I, 3) & "#"
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set daylight savings
                    If Mid(LX200_command, Beg, 3) = ":Sh" Then
                        If Right(LX200_command, 1) = "#" Then
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set smaller limit
                    If Mid(LX200_command, Beg, 3) = ":SI" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            ' Three characters plus "'#", so ':SI050#' stores "050'#". ':Ss' below
                            ' does the same for the larger limit.
                            LX200_smaller_size_limit = Mid(LX200_command, Beg + I, 3) & "'#"
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set local time
                    If Mid(LX200_command, Beg, 3) = ":SL" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            ' Eight characters, without '#'; ':Ga#' and ':GL#' add it on reply.
                            ' Setting TimeSet stops ':GL#' from replacing the stored time with the
                            ' clock.
                            LX200_localtime = Mid(LX200_command, Beg + I, 8)
                            Outdata = "1"
                            LX200_Send()
                            TimeSet = True
                        End If
                    End If
                    'LX200 set 1st site name
                    If Mid(LX200_command, Beg, 3) = ":SM" Then
                        If Right(LX200_command, 1) = "#" Then
                            ' Site names keep everything after the code, '#' included, and skip
                            ' Remove_Space, so spaces survive. sitelen is the command length minus
                            ' the three code characters, so ':SNHome#' (8 characters) gives 5 and
                            ' stores "Home#".
                            sitelen = Len(LX200_command) - Beg - 2
                            LX200_site1 = Mid(LX200_command, Beg + I, sitelen)
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set 2nd site name
                    If Mid(LX200_command, Beg, 3) = ":SN" Then
                        If Right(LX200_command, 1) = "#" Then
                            sitelen = Len(LX200_command) - Beg - 2
                            LX200_site2 = Mid(LX200_command, Beg + I, sitelen)
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set 3rd site name
                    If Mid(LX200_command, Beg, 3) = ":SO" Then
                        If Right(LX200_command, 1) = "#" Then
                            sitelen = Len(LX200_command) - Beg - 2
                            LX200_site3 = Mid(LX200_command, Beg + I, sitelen)
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set 4th site name
                    If Mid(LX200_command, Beg, 3) = ":SP" Then
                        If Right(LX200_command, 1) = "#" Then
                            sitelen = Len(LX200_command) - Beg - 2
                            LX200_site4 = Mid(LX200_command, Beg + I, sitelen)
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set next higher limit
                    If Mid(LX200_command, Beg, 3) = ":So" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            ' Four characters are kept for the high limit; ':Go#' returns them as
                            ' stored.
                            LX200_high_limit = Mid(LX200_command, Beg + I, 4)
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set larger limit
                    If Mid(LX200_command, Beg, 3) = ":Ss" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            LX200_larger_size_limit = Mid(LX200_command, Beg + I, 3) & "'#"
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set sidereal time
                    If Mid(LX200_command, Beg, 3) = ":SS" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            ' The eight characters are stored with ".0" appended and copied into
                            ' TextBoxFSD, which ':GS#' reads back when FSD is checked. The FSD
                            ' checkbox itself is not changed.
                            LX200_sideraltime = Mid(LX200_command, Beg + I, 8) & ".0"
                            TextBoxFSD.Text = LX200_sideraltime
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set lattitude
                    If Mid(LX200_command, Beg, 3) = ":St" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            ' Six characters plus ":00#", so ':St+45*30#' stores "+45*30:00#".
                            LX200_lat = Mid(LX200_command, Beg + I, 6) & ":00#"
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set center clock frequency
                    If Mid(LX200_command, Beg, 3) = ":ST" Then
                        If Right(LX200_command, 1) = "#" Then
                            Remove_Space()
                            ' Five characters are kept, and ':GT#' returns them as stored.
                            LX200_tracking_rate = Mid(LX200_command, Beg + I, 5)
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 sets west clock frequency
                    If Mid(LX200_command, Beg, 3) = ":Sw" Then
                        If Right(LX200_command, 1) = "#" Then
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set east clock frequency
                    If Mid(LX200_command, Beg, 3) = ":Sy" Then
                        If Right(LX200_command, 1) = "#" Then
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set high precision
                    If Mid(LX200_command, Beg, 3) = ":RR" Then
                        If Right(LX200_command, 1) = "#" Then
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set low precision
                    If Mid(LX200_command, Beg, 3) = ":RD" Then
                        If Right(LX200_command, 1) = "#" Then
                            Outdata = "1"
                            LX200_Send()
                        End If
                    End If
                    'LX200 set hr2hms
                    If Mid(LX200_command, Beg, 4) = ":gT#" Then
                        Outdata = "1"
                        ' Sleeps five seconds on the calling thread before answering "1". Nothing
                        ' else in this method, including later pieces of the same buffer, runs
                        ' during that time. ':Aa#' below does the same.
                        System.Threading.Thread.Sleep(5000)
                        LX200_Send()
                    End If
                    'LX200 synchronize no passback
                    If Right(LX200_command, 4) = ":CM#" Then
                        ' The no-passback sync reply depends on AP_Long, while the passback form
                        ' ':CMR#' always gets the long-format text.
                        If AP_Long = True Then
                            Outdata = "Coordinates     matched.        #"
                        Else
                            Outdata = "M31 EX GAL MAG 3.5 SZ178.0'#"
                        End If
                        LX200_Send()
                    End If
                    'LX200 synchronize passback
                    If Right(LX200_command, 5) = ":CMR#" Then
                        Outdata = "Coordinates     matched.        #"
                        LX200_Send()
                    End If
                    'LX200 set pulse rate adjust
                    If Mid(LX200_command, Beg, 3) = ":Lo" Then
                        If Right(LX200_command, 1) = "#" Then
                            Dim digit As String
                            digit = Mid(LX200_command, Beg + 3, 1)
                            On Error Resume Next
                            I = -1
                            I = digit
                            On Error GoTo 0
                            If I > 0 And I < 5 Then
                                Outdata = "1"
                            Else
                                Outdata = "0"
                            End If
                            LX200_Send()
                        End If
                    End If
                    'LX200 set guiding speed
                    If Mid(LX200_command, Beg, 3) = ":Ls" Then
                        If Right(LX200_command, 1) = "#" Then
                            Dim digit As String
                            digit = Mid(LX200_command, Beg + 3, 1)
                            On Error Resume Next
                            I = -1
                            I = digit
                            On Error GoTo 0
                            ' Same check as ':Lo', but the guiding-speed command rejects with "2"
                            ' instead of "0".
                            If I > 0 And I < 5 Then
                                Outdata = "1"
                            Else
                                Outdata = "2"
                            End If
                            LX200_Send()
                        End If
                    End If
                    'LX200 set hr2hms
                    If Mid(LX200_command, Beg, 4) = ":Aa#" Then
                        Outdata = "1"
                        System.Threading.Thread.Sleep(5000)
                        LX200_Send()
                    End If
                    'LX200 set number of longitude stations
                    If Mid(LX200_command, Beg, 3) = ":uC" Then
                        If Right(LX200_command, 1) = "#" Then
                            ' The ':u' commands answer fixed strings and store nothing.
                            Outdata = "0#"
                            LX200_Send()
                        End If
                    End If
                    'LX200 denature GPS, not use with newer units
                    If Mid(LX200_command, Beg, 3) = ":uA" Then
                        If Right(LX200_command, 1) = "#" Then
                            Outdata = "00001#"
                            LX200_Send()
                        End If
                    End If
                    'LX200 LCD off, no longer used
                    If Mid(LX200_command, Beg, 4) = ":uR0" Then
                        If Right(LX200_command, 1) = "#" Then
                            Outdata = "00020007D6080200#"
                            LX200_Send()
                        End If
                    End If
                    'LX200 LCD on, no longer used
                    If Mid(LX200_command, Beg, 3) = ":uW" Then
                        If Right(LX200_command, 1) = "#" Then
                            Outdata = "1#"
                            LX200_Send()
                        End If
                    End If
                    'LX200 force autostar to erase mode, no longer used
                    If Mid(LX200_command, Beg, 3) = ":un" Then
                        If Right(LX200_command, 1) = "#" Then
                            Outdata = "1#"
                            LX200_Send()
                        End If
                    End If
                    'LX200 turn on date set, no longer used
                    If Mid(LX200_command, Beg, 3) = ":uD" Then
                        If Right(LX200_command, 1) = "#" Then
                            Outdata = "1#"
                            LX200_Send()
                        End If
                    End If
                    'LX200 turn off date set, no longer used
                    If Mid(LX200_command, Beg, 3) = ":uE" Then
                        If Right(LX200_command, 1) = "#" Then
                            Outdata = "1#"
                            LX200_Send()
                        End If
                    End If
                    'Returns flash memory write locations, no longer used
                    If Mid(LX200_command, Beg, 3) = ":uF" Then
                        If Right(LX200_command, 1) = "#" Then
                            Outdata = "319161#"
                            LX200_Send()
                        End If
                    End If
                    'LX200 command emulation
                    If Mid(LX200_command, Beg, 4) = ":EQ " Then
                        If Right(LX200_command, 1) = "#" Then
                            ' Outdata is emptied first, so an ':EQ' number missing from the table
                            ' still reaches LX200_Send, with empty text. Each case matches the
                            ' whole command exactly, space and '#' included. The replies are
                            ' fixed, and only ':EQ 3870#' changes state, resetting Autostar_Object
                            ' to Autostar_Object_Top.
                            Outdata = ""
                            Select Case LX200_command
                                Case ":EQ 0#" : Outdata = "3886 3918 Object#"
                                Case ":EQ 3918#" : Outdata = "3934 3966 Solar System#"
                                Case ":EQ 3966#" : Outdata = "3982 0 Mercury#"
                                Case ":EQ 3982#" : Outdata = "4014 0 Venus#"
                                Case ":EQ 4014#" : Outdata = "4030 0 Mars#"
                                Case ":EQ 4030#" : Outdata = "4046 0 Jupiter#"
                                Case ":EQ 4046#" : Outdata = "4062 0 Saturn#"
                                Case ":EQ 4062#" : Outdata = "4078 0 Uranus#"
                                Case ":EQ 4078#" : Outdata = "4094 0 Neptune#"
                                Case ":EQ 4094#" : Outdata = "4110 0 Pluto#"
                                Case ":EQ 4110#" : Outdata = "4126 4142 Moon#"
                                Case ":EQ 4142#" : Outdata = "4158 0 Overview#"
                                Case ":EQ 4158#" : Outdata = "4190 0 Landing Sites#"
                                Case ":EQ 4190#" : Outdata = "4206 0 Craters#"
                                Case ":EQ 4206#" : Outdata = "4222 0 Mountains#"
                                Case ":EQ 4222#" : Outdata = "4174 0 Mare,Lakes...#"
                                Case ":EQ 4174#" : Outdata = "4142 0 Valleys,Rillis..#"
                                Case ":EQ 4142#" : Outdata = "4158 0 Overview#"
                                Case ":EQ 4126#" : Outdata = "3998 4238 Asteroids#"
                                Case ":EQ 4238#" : Outdata = "4254 0 Select#"
                                Case ":EQ 4254#" : Outdata = "4286 0 Add#"
                                Case ":EQ 4286#" : Outdata = "4270 0 Delete#"
                                Case ":EQ 4270#" : Outdata = "4238 0 Edit#"
                                Case ":EQ 4238#" : Outdata = "4254 0 Select#"
                                Case ":EQ 3998#" : Outdata = "3966 4302 Comets#"
                                Case ":EQ 4302#" : Outdata = "4318 0 Select#"
                                Case ":EQ 4318#" : Outdata = "4350 0 Add#"
                                Case ":EQ 4350#" : Outdata = "4334 0 Delete#"
                                Case ":EQ 4334#" : Outdata = "4302 0 Edit#"
                                Case ":EQ 4302#" : Outdata = "4318 0 Select#"
                                Case ":EQ 3966#" : Outdata = "3982 0 Mercury#"
                                Case ":EQ 3934#" : Outdata = "4366 0 Constellations#"
                                Case ":EQ 4366#" : Outdata = "4382 4398 Deep Sky#"
                                Case ":EQ 4398#" : Outdata = "4414 0 Named Objects#"
                                Case ":EQ 4414#" : Outdata = "4446 0 Galaxies#"
                                Case ":EQ 4446#" : Outdata = "4462 0 Nebulas#"
                                Case ":EQ 4462#" : Outdata = "4478 0 Planetary Neb.#"
                                Case ":EQ 4478#" : Outdata = "4494 0 Star Clusters#"
                                Case ":EQ 4494#" : Outdata = "4510 0 Quasars#"
                                Case ":EQ 4510#" : Outdata = "4526 0 Black Holes#"
                                Case ":EQ 4526#" : Outdata = "4542 0 Abell Cluters#"
                                Case ":EQ 4542#" : Outdata = "4558 0 Arp Galaxies#"
                                Case ":EQ 4558#" : Outdata = "4574 0 MCG#"
                                Case ":EQ 4574#" : Outdata = "4590 0 UGC#"
                                Case ":EQ 4590#" : Outdata = "4606 0 Herschel#"
                                Case ":EQ 4606#" : Outdata = "4622 0 IC Objects#"
                                Case ":EQ 4622#" : Outdata = "4638 0 NGC Objects#"
                                Case ":EQ 4638#" : Outdata = "4654 0 Caldwell Objects#"
                                Case ":EQ 4654#" : Outdata = "4430 0 Messier Objects#"
                                Case ":EQ 4430#" : Outdata = "4398 0 Custom Catalogs#"
                                Case ":EQ 4398#" : Outdata = "4414 0 Named Objects#"
                                Case ":EQ 4382#" : Outdata = "4670 4686 Star#"
                                Case ":EQ 4686#" : Outdata = "4702 0 Named#"
                                Case ":EQ 4702#" : Outdata = "4734 0 Hipparcos Cat.#"
                                Case ":EQ 4734#" : Outdata = "4750 0 SAO Catalog#"
                                Case ":EQ 4750#" : Outdata = "4766 0 HD Catalog#"
                                Case ":EQ 4766#" : Outdata = "4782 0 HR Catalog#"
                                Case ":EQ 4782#" : Outdata = "4798 0 Multiple#"
                                Case ":EQ 4798#" : Outdata = "4814 0 GCVS(variables)#"
                                Case ":EQ 4814#" : Outdata = "4718 0 Nearby#"
                                Case ":EQ 4718#" : Outdata = "4686 0 With Planets#"
                                Case ":EQ 4686#" : Outdata = "4702 0 Named#"
                                Case ":EQ 4670#" : Outdata = "4830 4846 Satellites#"
                                Case ":EQ 4846#" : Outdata = "4862 0 Select#"
                                Case ":EQ 4862#" : Outdata = "4894 0 Add#"
                                Case ":EQ 4894#" : Outdata = "4878 0 Delete#"
                                Case ":EQ 4878#" : Outdata = "4846 0 Edit#"
                                Case ":EQ 4846#" : Outdata = "4862 0 Select#"
                                Case ":EQ 4830#" : Outdata = "4910 4926 User Object#"
                                Case ":EQ 4926#" : Outdata = "4942 0 Select#"
                                Case ":EQ 4942#" : Outdata = "4974 0 Add#"
                                Case ":EQ 4974#" : Outdata = "4958 0 Delete#"
                                Case ":EQ 4958#" : Outdata = "4926 0 Edit#"
                                Case ":EQ 4926#" : Outdata = "4942 0 Select#"
                                Case ":EQ 4910#" : Outdata = "4990 5006 Landmarks#"
                                Case ":EQ 5006#" : Outdata = "5022 0 Select#"
                                Case ":EQ 5022#" : Outdata = "5038 0 Add#"
                                Case ":EQ 5038#" : Outdata = "5006 0 Delete#"
                                Case ":EQ 5006#" : Outdata = "5022 0 Select#"
                                Case ":EQ 4990#" : Outdata = "3950 0 Identify#"
                                Case ":EQ 3950#" : Outdata = "3918 5054 Browse#"
                                Case ":EQ 5054#" : Outdata = "5070 0 Start Search#"
                                Case ":EQ 5070#" : Outdata = "5054 0 Edit Parameters#"
                                Case ":EQ 5054#" : Outdata = "5070 0 Start Search#"
                                Case ":EQ 3918#" : Outdata = "3934 3966 Solar System#"
                                Case ":EQ 3886#" : Outdata = "5086 5102 Event#"
                                Case ":EQ 5102#" : Outdata = "5118 0 Sunrise#"
                                Case ":EQ 5118#" : Outdata = "5150 0 Sun's Transit#"
                                Case ":EQ 5150#" : Outdata = "5166 0 Sunset#"
                                Case ":EQ 5166#" : Outdata = "5182 0 Moonrise#"
                                Case ":EQ 5182#" : Outdata = "5198 0 Moon's Transit#"
                                Case ":EQ 5198#" : Outdata = "5214 0 Moonset#"
                                Case ":EQ 5214#" : Outdata = "5230 5246 Moon Phases#"
                                Case ":EQ 5246#" : Outdata = "5262 0 Next Full Moon#"
                                Case ":EQ 5262#" : Outdata = "5294 0 Next New Moon#"
                                Case ":EQ 5294#" : Outdata = "5278 0 Next 1st Qtr #"
                                Case ":EQ 5278#" : Outdata = "5246 0 Next 3rd Qtr #"
                                Case ":EQ 5246#" : Outdata = "5262 0 Next Full Moon#"
                                Case ":EQ 5230#" : Outdata = "5310 0 Meteor Showers#"
                                Case ":EQ 5310#" : Outdata = "5326 0 Solar Eclipses#"
                                Case ":EQ 5326#" : Outdata = "5342 0 Lunar Eclipses#"
                                Case ":EQ 5342#" : Outdata = "5358 0 Min. of Algol#"
                                Case ":EQ 5358#" : Outdata = "5374 0 Autumn Equinox#"
                                Case ":EQ 5374#" : Outdata = "5390 0 Vernal Equinox#"
                                Case ":EQ 5390#" : Outdata = "5134 0 Winter Solstice#"
                                Case ":EQ 5134#" : Outdata = "5102 0 Summer Solstice#"
                                Case ":EQ 5102#" : Outdata = "5118 0 Sunrise#"
                                Case ":EQ 5086#" : Outdata = "5406 0 Guided Tour#"
                                Case ":EQ 5406#" : Outdata = "5422 0 Glossary#"
                                Case ":EQ 5422#" : Outdata = "3902 5438 Utilities#"
                                Case ":EQ 5438#" : Outdata = "5454 0 Ambient Temp.#"
                                Case ":EQ 5454#" : Outdata = "5486 5502 Timer#"
                                Case ":EQ 5502#" : Outdata = "5518 0 Set#"
                                Case ":EQ 5518#" : Outdata = "5502 0 Start/Stop#"
                                Case ":EQ 5502#" : Outdata = "5518 0 Set#"
                                Case ":EQ 5486#" : Outdata = "5534 5550 Alarm#"
                                Case ":EQ 5550#" : Outdata = "5566 0 Set#"
                                Case ":EQ 5566#" : Outdata = "5550 0 On/Off#"
                                Case ":EQ 5550#" : Outdata = "5566 0 Set#"
                                Case ":EQ 5534#" : Outdata = "5582 5598 Eyepiece Calc.#"
                                Case ":EQ 5598#" : Outdata = "5614 0 Field of View#"
                                Case ":EQ 5614#" : Outdata = "5630 0 Magnification#"
                                Case ":EQ 5630#" : Outdata = "5598 0 Suggest#"
                                Case ":EQ 5598#" : Outdata = "5614 0 Field of View#"
                                Case ":EQ 5582#" : Outdata = "5646 0 Brightest Star#"
                                Case ":EQ 5646#" : Outdata = "5662 0 Brightnes Adj.#"
                                Case ":EQ 5662#" : Outdata = "5678 0 Contrast Adj.#"
                                Case ":EQ 5678#" : Outdata = "5694 0 Panel Light#"
                                Case ":EQ 5694#" : Outdata = "5710 0 Aux Port Power#"
                                Case ":EQ 5710#" : Outdata = "5726 0 Beep#"
                                Case ":EQ 5726#" : Outdata = "5742 0 Battery Alarm#"
                                Case ":EQ 5742#" : Outdata = "5758 0 Landmark Survey#"
                                Case ":EQ 5758#" : Outdata = "5470 0 Sleep Scope#"
                                Case ":EQ 5470#" : Outdata = "5438 0 Park Scope#"
                                Case ":EQ 5438#" : Outdata = "5454 0 Ambient Temp.#"
                                Case ":EQ 3902#" : Outdata = "3870 5774 Setup#"
                                Case ":EQ 5774#" : Outdata = "5790 5822 Align#"
                                Case ":EQ 5822#" : Outdata = "5870 0 Easy#"
                                Case ":EQ 5870#" : Outdata = "5886 0 One Star#"
                                Case ":EQ 5886#" : Outdata = "5854 0 Two Star#"
                                Case ":EQ 5854#" : Outdata = "5838 0 Align on Home#"
                                Case ":EQ 5838#" : Outdata = "5822 0 Automatic#"
                                Case ":EQ 5822#" : Outdata = "5870 0 Easy#"
                                Case ":EQ 5790#" : Outdata = "5902 0 Date#"
                                Case ":EQ 5902#" : Outdata = "5918 0 Time#"
                                Case ":EQ 5918#" : Outdata = "5934 0 Daylight Savomgs#"
                                Case ":EQ 5934#" : Outdata = "5950 0 GPS-UTC Offset#"
                                Case ":EQ 5950#" : Outdata = "5966 5982 Telescope#"
                                Case ":EQ 5982#" : Outdata = "5998 0 Mount#"
                                Case ":EQ 5998#" : Outdata = "6030 0 Telescope Model#"
                                Case ":EQ 6030#" : Outdata = "6046 0 Focal Lenght#"
                                Case ":EQ 6046#" : Outdata = "6062 0 Max Slew Rate#"
                                Case ":EQ 6062#" : Outdata = "6078 0 Mnt.Upper Limit#"
                                Case ":EQ 6078#" : Outdata = "6094 0 Mnt.Lower Limit#"
                                Case ":EQ 6094#" : Outdata = "6110 6126 Park Postition#"
                                Case ":EQ 6126#" : Outdata = "6142 0 Use Current#"
                                Case ":EQ 6142#" : Outdata = "6126 0 Use Default#"
                                Case ":EQ 6126#" : Outdata = "6142 0 Use Current#"
                                Case ":EQ 6110#" : Outdata = "6158 0 Calibrate Home#"
                                Case ":EQ 6158#" : Outdata = "6174 6190 Anti-Backlash#"
                                Case ":EQ 6190#" : Outdata = "6206 0 RA/Az. Percent#"
                                Case ":EQ 6206#" : Outdata = "6190 0 Dec/El. Percent#"
                                Case ":EQ 6190#" : Outdata = "6206 0 RA/Az. Pecent#"
                                Case ":EQ 6174#" : Outdata = "6222 6238 Train Drive#"
                                Case ":EQ 6238#" : Outdata = "6254 0 RA Train#"
                                Case ":EQ 6254#" : Outdata = "6238 0 Dec. Train#"
                                Case ":EQ 6238#" : Outdata = "6254 0 RA Train#"
                                Case ":EQ 6222#" : Outdata = "6270 0 Cal. Sensors#"
                                Case ":EQ 6270#" : Outdata = "6286 0 Tracking Rate#"
                                Case ":EQ 6286#" : Outdata = "6302 0 Guiding Rate#"
                                Case ":EQ 6302#" : Outdata = "6318 0 Dec. Guiding#"
                                Case ":EQ 6318#" : Outdata = "6334 0 Reverse L/R#"
                                Case ":EQ 6334#" : Outdata = "6350 0 Reverse UP/DOWN#"
                                Case ":EQ 6350#" : Outdata = "6366 0 Home Sensors#"
                                Case ":EQ 6366#" : Outdata = "6382 0 GPS Alignment#"
                                Case ":EQ 6382#" : Outdata = "6398 6414 RA PEC#"
                                Case ":EQ 6414#" : Outdata = "6430 0 On/Off#"
                                Case ":EQ 6430#" : Outdata = "6462 0 Restore Factory#"
                                Case ":EQ 6462#" : Outdata = "6446 0 Train#"
                                Case ":EQ 6446#" : Outdata = "6414 0 Update#"
                                Case ":EQ 6414#" : Outdata = "6430 0 On/Off#"
                                Case ":EQ 6398#" : Outdata = "6478 6494 Dec PEC#"
                                Case ":EQ 6494#" : Outdata = "6510 0 On/Off#"
                                Case ":EQ 6510#" : Outdata = "6542 0 Restore Factory#"
                                Case ":EQ 6542#" : Outdata = "6526 0 Train#"
                                Case ":EQ 6526#" : Outdata = "6494 0 Update#"
                                Case ":EQ 6494#" : Outdata = "6510 0 On/Off#"
                                Case ":EQ 6478#" : Outdata = "6014 0 Field Derotator#"
                                Case ":EQ 6014#" : Outdata = "5982 0 High Precision#"
                                Case ":EQ 5982#" : Outdata = "5998 0 Mount#"
                                Case ":EQ 5966#" : Outdata = "6558 0 Targets#"
                                Case ":EQ 6558#" : Outdata = "6574 6590 Site#"
                                Case ":EQ 6590#" : Outdata = "6606 0 Select#"
                                Case ":EQ 6606#" : Outdata = "6638 0 Add#"
                                Case ":EQ 6638#" : Outdata = "6622 0 Delete#"
                                Case ":EQ 6622#" : Outdata = "6590 6654 Edit#"
                                Case ":EQ 6654#" : Outdata = "6670 0 Name#"
                                Case ":EQ 6670#" : Outdata = "6702 0 Latitude#"
                                Case ":EQ 6702#" : Outdata = "6686 0 Longitude#"
                                Case ":EQ 6686#" : Outdata = "6654 0 Time Zone#"
                                Case ":EQ 6654#" : Outdata = "6670 0 Name#"
                                Case ":EQ 6590#" : Outdata = "6606 0 Select#"
                                Case ":EQ 6574#" : Outdata = "6718 6734 Smart Mount#"
                                Case ":EQ 6734#" : Outdata = "6750 0 Configuration#"
                                Case ":EQ 6750#" : Outdata = "6782 0 Load#"
                                Case ":EQ 6782#" : Outdata = "6798 0 Save As#"
                                Case ":EQ 6798#" : Outdata = "6766 0 Delete#"
                                Case ":EQ 6766#" : Outdata = "6734 0 Restore Factory#"
                                Case ":EQ 6734#" : Outdata = "6750 0 Configuration#"
                                Case ":EQ 6718#" : Outdata = "6814 6830 Owner Info.#"
                                Case ":EQ 6830#" : Outdata = "6846 0 Name#"
                                Case ":EQ 6846#" : Outdata = "6830 6862 Address#"
                                Case ":EQ 6862#" : Outdata = "6878 0 Street#"
                                Case ":EQ 6878#" : Outdata = "6910 0 City#"
                                Case ":EQ 6910#" : Outdata = "6894 0 State#"
                                Case ":EQ 6894#" : Outdata = "6862 0 Zip Code#"
                                Case ":EQ 6862#" : Outdata = "6878 0 Street#"
                                Case ":EQ 6830#" : Outdata = "6846 0 Name#"
                                Case ":EQ 6814#" : Outdata = "6926 6942 Clone#"
                                Case ":EQ 6942#" : Outdata = "6958 0 Catalogs#"
                                Case ":EQ 6958#" : Outdata = "6974 0 Software#"
                                Case ":EQ 6974#" : Outdata = "6942 0 All#"
                                Case ":EQ 6942#" : Outdata = "6958 0 Catalogs#"
                                Case ":EQ 6926#" : Outdata = "6990 0 Download#"
                                Case ":EQ 6990#" : Outdata = "5806 0 Statistics#"
                                Case ":EQ 5806#" : Outdata = "5774 0 Reset#"
                                Case ":EQ 5774#" : Outdata = "5790 5822 Align#"
                                Case ":EQ 3870#" : Outdata = "3886 3918 Object#" : Autostar_Object = Autostar_Object_Top
                            End Select
                            LX200_Send()
                        End If
                    End If
                    'LX200 get object type (NGC,IC ...)
                    If Right(LX200_command, 4) = ":ED#" Then
                        ' ':ED#' returns Autostar_Object. When that text holds "Taking" at
                        ' positions 2-7, as the ':EK 71#' text does, it is switched to
                        ' Autostar_Sim after this reply. The fix message is therefore returned
                        ' once, and the next ':ED#' gets the simulated object.
                        Outdata = Autostar_Object
                        If Mid(Autostar_Object, 2, 6) = "Taking" Then Autostar_Object = Autostar_Sim
                        LX200_Send()
                    End If
                    ' Any ':ES...#' command sets the object text back to Autostar_Sim, without a
                    ' reply.
                    If Mid(LX200_command, Beg, 3) = ":ES" Then If Right(LX200_command, 1) = "#" Then Autostar_Object = Autostar_Sim
                    'LX200 object type selected
                    If Mid(LX200_command, Beg, 3) = ":EK" Then
                        If Right(LX200_command, 1) = "#" Then
                            ' Only these exact commands change Autostar_Object; other ':EK' codes
                            ' leave it as it was and get no reply.
                            Select Case LX200_command
                                Case ":EK9#" : Autostar_Object = Autostar_Object_Top
                                Case ":EK13#" : Autostar_Object = Autostar_Sim
                                Case ":EK 71#" : Autostar_Object = " Taking GPS Fix  Slewing...      #"
                            End Select
                        End If
                    End If
                    'LX200 use long format display
                    If Right(LX200_command, 3) = ":U#" Then AP_Long = True : CheckBoxAP_Long.Checked = AP_Long : LabelGARVITOR.Text = AP_GTO_Text
                    'LX200 return firmware date
                    If Right(LX200_command, 3) = ":V#" Then Outdata = UCase(TextBoxGTOCPfirmware.Text) & "#" : LX200_Send()
                    'Get side of pier
                    If Right(LX200_command, 4) = ":pS#" Then
                        ' A side-of-pier query turns long format on. In Auto mode the side comes
                        ' from GetSideOfPier. Otherwise the checked radio button sets AP_SOP, and
                        ' with neither checked the previous value is sent.
                        AP_Long = True
                        If FormShow.RadioButtonAuto.Checked = True Then
                            GetSideOfPier()
                        Else
                            If FormShow.RadioButtonEast.Checked = True Then AP_SOP = "East"
                            If FormShow.RadioButtonWest.Checked = True Then AP_SOP = "West"
                        End If
                        LabelGARVITOR.Text = AP_GTO_Text
                        Outdata = AP_SOP & "#"
                        LX200_Send()
                    End If
                    'Orion Atlas Pro add alert
                    If Mid(LX200_command, Beg, 3) = ":Bd" Then If Right(LX200_command, 1) = "#" Then Outdata = "1" : LX200_Send()
                    'Orion Atlas Pro remove alert
                    If Mid(LX200_command, Beg, 3) = ":Br" Then If Right(LX200_command, 1) = "#" Then Outdata = "1" : LX200_Send()
                    'Orion Atlas Pro park scope
                    If Mid(LX200_command, Beg, 2) = ":G" Then
                        ' The character after ':G' is a control code, and each listed code returns
                        ' its own PulseGuide value. LX200_command is replaced by a printable label
                        ' such as ":G(16)#" before LX200_Send, so later uses of it, including the
                        ' input-log block below, see readable text.
                        If Mid(LX200_command, Beg + 2, 1) = Chr(16) Then Outdata = PulseGuide1 : LX200_command = ":G(16)#" : LX200_Send()
                        If Mid(LX200_command, Beg + 2, 1) = Chr(4) Then Outdata = PulseGuide2 : LX200_command = ":G(4)#" : LX200_Send()
                        If Mid(LX200_command, Beg + 2, 1) = Chr(23) Then Outdata = PulseGuide3 : LX200_command = ":G(23)#" : LX200_Send()
                        If Mid(LX200_command, Beg + 2, 1) = Chr(18) Then Outdata = PulseGuide4 : LX200_command = ":G(18)#" : LX200_Send()
                        If Mid(LX200_command, Beg + 2, 1) = Chr(5) Then Outdata = PulseGuide5 : LX200_command = ":G(5)#" : LX200_Send()
                        If Mid(LX200_command, Beg + 2, 1) = Chr(21) Then Outdata = PulseGuide6 : LX200_command = ":G(21)#" : LX200_Send()
                    End If
                End If

                'Control Point 4 command processing
                If Right(LX200_command, 5) = ":ICp#" Then Outdata = CP4ip : LX200_Send()

                'Write to Input listbox if necessary
                If RespSent = False And LX200_command.Length > 0 Then
                    ListBoxInput.Items.Add(LX200_command)
                    ListBoxInput.SelectedIndex = InCount
                    InCount = InCount + 1
                    GroupBoxInput.Text = InputBoxText & InCount
                    ListBoxOutput.Items.Add("<none>")
                    ListBoxOutput.SelectedIndex = RespCount
                    RespCount = RespCount + 1
                    GroupBoxOutput.Text = OutputBoxText & RespCount
                End If
            Next PieceIndex
            ' The unfinished tail replaces Indata so the next call starts with it; it is empty
            ' when the buffer ended in '#'. InBufLen is set to match. When no piece was complete,
            ' this step is skipped and Indata keeps its whole text.
            Indata = Leftover
            InBufLen = Leftover.Length
        End If
    End Sub
End Class
