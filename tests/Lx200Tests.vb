''' <summary>
''' xUnit builds a fresh instance for each test, so each one starts after Restart and Connect. The
''' tests send LX200 strings on port 1 and check the replies for formats, setters, slews, moves,
''' sidereal time, side of pier and the download handshake.
''' </summary>
Public Class Lx200Tests
    Public Sub New()
        Restart()
        Connect()
    End Sub

    ''' <summary>
    ''' Drops the "#" and parses the rest as a time span, so "14:07:53.0#" gives 14.1314 hours.
    ''' </summary>
    Private Shared Function Hours(ByVal Text As String) As Double
        Return TimeSpan.Parse(Text.TrimEnd("#"c), Globalization.CultureInfo.InvariantCulture).TotalHours
    End Function

    <Fact>
    Public Sub QueriesAnswerTheStoredValuesInLongAndShortFormat()
        Assert.Equal({"+62*38:47#", "+181*07:59#", "+11*00:00#", "+38*20:55#", "+76*55:33#", "+04#", "90*#", "Emulator site 2", "4.1b#", "14:07:53.0#", "14:06:11.0#"},
                     Replies(":GA#", ":GZ#", ":GD#", ":Gt#", ":Gg#", ":GG#", ":Go#", ":GN#", ":GVN#", ":GS#", ":GR#"))
        ' In short format the longitude drops its leading zero; long mode gives three digits.
        Perform(Sub(W) Click(W.CheckBoxAP_Long))
        Assert.Equal("+076*55:33#", Ask(1, ":Gg#"))
    End Sub

    <Fact>
    Public Sub ASettingIsAcknowledgedAndReadBack()
        ' ":U#" adds no reply, so "1" is the setter's ack. The value read back gains a tenth
        ' digit.
        Assert.Equal("1", Ask(1, ":U#:Sr12:34:56#"))
        Assert.Equal("12:34:56.0#", Ask(1, ":GR#"))
    End Sub

    <Fact>
    Public Sub SizeLimitDateAndTimeAreReadBackAsSet()
        Assert.Equal("1", Ask(1, ":Ss300#"))
        Assert.Equal("300'#", Ask(1, ":Gl#"))
        Ask(1, ":SC12/24/26#")
        Assert.Equal("12/24/26#", Ask(1, ":GC#"))
        Assert.Equal("1", Ask(1, ":U#:SL21:05:09#"))
        ' Local time carries a running tenth of a second, so only that digit is left open.
        Assert.Matches("^21:05:09\.[0-9]#$", Ask(1, ":GL#"))
        Assert.Equal("21:05:09#", Ask(1, ":Ga#"))
        Assert.Equal({"1", "01:02:03.0#"}, Replies(":SS01:02:03#", ":GS#"))
        ' The next start reads the saved sidereal time by the fixed positions of HH:MM:SS.T.
        Restart(Keep:=True)
        Connect()
        Assert.Equal("01:02:03.0#", Ask(1, ":GS#"))
    End Sub

    <Fact>
    Public Sub SlewRecomputesAltAzFromRaDecAndRaDecFromAltAz()
        ' Six hours west of the fixed sidereal time 14:07:53, on the equator: the west horizon.
        Assert.Equal("110", Ask(1, ":Sr08:07:53.0#:Sd+00*00:00#:MS#"))
        ' "110" is an ack for each setter and "0" for the slew. The altitude may land a few
        ' seconds either side of zero.
        Assert.Matches("^[+-]00\*00:0[0-9]#$", Ask(1, ":GA#"))
        Assert.Matches("^\+(269\*59:5[0-9]|270\*00:0[0-9])#$", Ask(1, ":GZ#"))
        ' On the meridian at latitude 40*10: 90 - 40*10 + 10 degrees high.
        Assert.Equal("1110", Ask(1, ":St+40*10#:Sr14:07:53.0#:Sd+10*00:00#:MS#"))
        ' 90 - 40*10 + 10 gives +59*50:00, allowed one second low for rounding.
        Assert.Matches("^\+59\*(49:59|50:00)#$", Ask(1, ":GA#"))
        Perform(Sub(W) Click(W.CheckBoxFSD))
        Assert.Equal("110", Ask(1, ":Sz090*00:00#:Sa+00*00#:MS#"))
        Dim Now = Hours(Ask(1, ":GS#"))
        Dim Slewed = Replies(":Gr#", ":Gd#")
        ' The east horizon on the equator has an hour angle of -6 h, so RA = sidereal time + 6.
        ' Adding 24 before Mod keeps the gap positive, e.g. (2 - 20 + 24) Mod 24 = 6.
        Assert.InRange(((Hours(Slewed(0)) - Now + 24) Mod 24) - 6, -0.01, 0.01)
        Assert.Matches("^[+-]00\*00:0[0-9]#$", Slewed(1))
        Assert.Equal({"Coordinates     matched.        #", "Coordinates     matched.        #"}, Replies(":CM#", ":CMR#"))
    End Sub

    <Fact>
    Public Sub MovesCarryAndChangeSignAtZero()
        ' Moves step five arcseconds, so +00*00:03 moved south crosses zero to -00*00:02.
        Assert.Equal({"1+45*31:03#", "1-09*59:57#", "1-00*00:02#", "+00*00:03#"},
                     Replies(":Sd+45*30:58#:Mn#:GD#", ":Sd-10*00:02#:Mn#:GD#", ":Sd+00*00:03#:Ms#:GD#", ":Mn#:GD#"))
        Assert.Equal({"100:00:03.0#", "23:59:58.0#"}, Replies(":Sr23:59:58#:Me#:GR#", ":Mw#:GR#"))
    End Sub

    <Fact>
    Public Sub SiderealTimeIsFixedOrComputedFromTheClockAndTheWestBox()
        Assert.Equal("14:07:53.0#", Ask(1, ":GS#"))
        Perform(Sub(W) Click(W.CheckBoxFSD))
        Dim West = Hours(Ask(1, ":GS#"))
        Perform(Sub(W) Position.CheckBoxLonW.Checked = False)
        Dim East = Hours(Ask(1, ":GS#"))
        ' Switching from west to east shifts sidereal time by 2 x 76.9258 / 15 = 10.2568 hours.
        Assert.InRange((East - West + 24) Mod 24, 10.2568 - 0.002, 10.2568 + 0.002)
    End Sub

    <Fact>
    Public Sub NowLogsTheLongitudeAndTheSiderealTime()
        Dim Logged = OnUi(Function(W)
                              W.ButtonSTnow.PerformClick()
                              Dim Count = W.ListBoxInput.Items.Count
                              ' Output is read at the input count, so both lists must hold the
                              ' same number of items.
                              Return {W.ListBoxInput.Items(Count - 2), W.ListBoxOutput.Items(Count - 2), W.ListBoxInput.Items(Count - 1), W.ListBoxOutput.Items(Count - 1), W.TextBoxFSD.Text}
                          End Function)
        Assert.Equal({"Site Longitude", "+076*55:33  (-76.9258)", "Now Sidereal Time"}, Logged.Take(3))
        Assert.StartsWith(Logged(4) & "   (", Logged(3))
    End Sub

    <Fact>
    Public Sub AutoSideOfPierFollowsTheHourAngle()
        ' Against the fixed 14:07:53, RA 12:00 lies 2.13 hours earlier and gets East; 16:00 lies
        ' 1.87 hours later and gets West.
        Assert.Equal({"1East#", "1West#"}, Replies(":Sr12:00:00#:pS#", ":Sr16:00:00.0#:pS#"))
        Perform(Sub(W)
                    W.Button1.PerformClick()
                    Position.RadioButtonEast.Checked = True
                End Sub)
        Assert.Equal("East#", Ask(1, ":pS#"))
        ' Auto, once set, stays chosen when the window is shown again.
        Perform(Sub(W)
                    Position.RadioButtonAuto.Checked = True
                    Position.ButtonSet.PerformClick()
                    W.Button1.PerformClick()
                End Sub)
        ' Back on Auto, the RA of 16:00 set earlier again gives West.
        Assert.Equal("West#", Ask(1, ":pS#"))
    End Sub

    <Fact>
    Public Sub ADownloadIsAcknowledgedPieceByPieceAndThenCommandsAreAnswered()
        For Each Piece In {ChrW(4) & "#", "E#", "E#", "W#", "W#", "R#", "R#", "I#"}
            Assert.Equal("Y", Ask(1, Piece))
        Next
        Assert.Equal("LX2001#", Ask(1, ":GVP#"))
        Dim Logged = OnUi(Function(W) W.ListBoxInput.Items.Cast(Of String).Where(Function(Item) Item.StartsWith(" <")).ToArray())
        ' Only the last four logged entries are compared.
        Assert.Equal({" <Erase>", " <Write>", " <Read>", " <Initialize>"}, Logged.Skip(Logged.Length - 4))
        Assert.Equal("Y", Ask(1, ChrW(4) & "#"))
        Assert.Equal("Download aborted", OnUi(Function(W)
                                                  ' Stopping while a download is open shows "Download
                                                  ' aborted".
                                                  W.ButtonConnect.PerformClick()
                                                  Return W.StatusLabel.Text
                                              End Function))
    End Sub
End Class
