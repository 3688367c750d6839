Imports L1011FlightTablet_v1_1

''' <summary>The rules the jobs rest on: coordinates, distances, the navigation data readers and the names.</summary>
Public Class RuleTests

    <Fact>
    Public Sub Coordinates_HemisphereGivesTheSignAndEitherDegreeMarkIsRead()
        Using t As New Tablet()
            ' With show:=False the form is only created, so these tests call its methods directly
            ' rather than going through a load.
            Dim f As Form1 = t.Start(show:=False)
            ' 59° + 48/60 + 1.08/3600 gives 59 + 0.8 + 0.0003 = 59.8003, compared to four
            ' decimals.
            Assert.Equal(59.8003, f.град_мин_сек_в_дес_дробь("N59° 48' 1.08"""), 4)
            ' The asterisk is taken as a degree mark like °, and E keeps the value positive: 30 +
            ' 0.25 + 0.0125 = 30.2625.
            Assert.Equal(30.2625, f.град_мин_сек_в_дес_дробь("E30* 15' 45.00"""), 4)
            ' S makes the result negative.
            Assert.Equal(-33.5, f.град_мин_сек_в_дес_дробь("S33° 30' 0.00"""), 4)
            ' W makes it negative even with zero degrees: 15 minutes becomes -0.25.
            Assert.Equal(-0.25, f.град_мин_сек_в_дес_дробь("W0* 15' 0.00"""), 4)
        End Using
    End Sub

    <Fact>
    Public Sub Coordinates_AreReadAlikeUnderACultureWithADecimalPoint()
        Using t As New Tablet()
            Dim f As Form1 = t.Start(show:=False)
            ' The thread culture is saved here and restored in Finally, so tests that run after
            ' this one on the same thread are not left under en-US.
            Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
            Try
                Assert.Equal(59.8003, f.град_мин_сек_в_дес_дробь("N59° 48' 1.08"""), 4)
                Dim nav As String = t.Root & "/ARPT_RWY.dat"
                ' The runway line writes its coordinates with decimal points, so under en-US the
                ' longitude 30.25 must still come back as 30.25.
                File.WriteAllLines(nav, {"AP;BBBB;ARRIVAL FIELD;2;2;0", "RW;18;59.5;30.25;0;11030;180;0;9843"})
                t.Field("файл_NAV_DATA") = nav
                Tablet.SetGlobal("DepartureID", "AAAA")
                Tablet.SetGlobal("DestinationID", "BBBB")
                ' The runway count starts at 1, and the first runway read is stored at index 1.
                Tablet.SetGlobal("количество_полос", 1)
                f.Читаем_ARPT_RWY()
                Assert.Equal(30.25, CType(Tablet.GetGlobal("Долгота_торца_полосы"), Double())(1), 3)
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Coordinates_CivaFormatHasHemisphereDegreesAndTenthsOfMinutes()
        Using t As New Tablet()
            Dim f As Form1 = t.Start(show:=False)
            ' 0.8003 × 60 = 48.018 minutes, which shows as "48,0" with a comma and two-digit
            ' degrees.
            Assert.Equal("N 59*48,0", f.Дес_дробь_широта_в_i21(59.8003))
            Assert.Equal("S 33*30,0", f.Дес_дробь_широта_в_i21(-33.5))
            ' A hair over 60° gives 0.00006 minutes, which shows as "00,0" and does not spill over
            ' into the degrees.
            Assert.Equal("N 60*00,0", f.Дес_дробь_широта_в_i21(60.000001))
            ' Longitude degrees take three digits, and 0.2625 × 60 = 15.75 minutes rounds to
            ' "15,8".
            Assert.Equal("E 030*15,8", f.Дес_дробь_долгота_в_i21(30.2625))
            Assert.Equal("W 000*30,0", f.Дес_дробь_долгота_в_i21(-0.5))
        End Using
    End Sub

    <Fact>
    Public Sub Route_DistanceAndCourseBetweenTwoAirports()
        Using t As New Tablet()
            Dim f As Form1 = t.Start(show:=False)
            ' Each constant splits into ident, latitude and longitude at indexes 0, 1 and 2.
            Dim uuee() As String = Tablet.UUEE.Split("|"c), ulli() As String = Tablet.ULLI.Split("|"c)
            ' The two fields are about 5.39° of arc apart, and 5.39 × 111.2 gives 599 when counted
            ' in kilometres.
            Assert.Equal(599, f.Дистанция(uuee(1), uuee(2), ulli(1), ulli(2)))
            ' Latitude rises 3.83° while longitude falls 7.15°, which is about 3.80° at cos 58°,
            ' so the course lies near 45° west of north.
            Assert.Equal(315, f.Курс_на_точку(uuee(1), uuee(2), ulli(1), ulli(2)))
            ' These are the same two airports in decimal degrees, so both distance methods must
            ' agree.
            Assert.Equal(599, f.Дистанция2(55.9726, 37.4146, 59.8003, 30.2625))
            ' Due north the bearings at both ends are 0 and 360.
            Assert.Equal(0, f.Курс_на_точку("N55° 0' 0.00""", "E37° 0' 0.00""", "N60° 0' 0.00""", "E37° 0' 0.00"""))
        End Using
    End Sub

    <Fact>
    Public Sub NavData_OnlyRunwaysRightAfterTheDestinationAreRead()
        Using t As New Tablet()
            t.Start(show:=False)
            Dim nav As String = t.Root & "/ARPT_RWY.dat"
            ' Three airports are written so the test can check that the destination's block stops
            ' at the next AP line and that CCCC's runway is left out.
            File.WriteAllLines(nav, {"AP;AAAA;DEPARTURE FIELD;1;1;0", "RW;09;1.0;1.0;0;0;90;0;9843",
                                     "AP;BBBB;ARRIVAL FIELD;2;2;0", "RW;18;59.5;30.25;0;11030;180;0;9843", "RW;36;59.4;30.25;0;0;360;0;9843",
                                     "AP;CCCC;NEXT FIELD;3;3;0", "RW;01;3.0;3.0;0;0;10;0;9843"})
            t.Field("файл_NAV_DATA") = nav
            Tablet.SetGlobal("DepartureID", "AAAA")
            Tablet.SetGlobal("DestinationID", "BBBB")
            Tablet.SetGlobal("количество_полос", 1)
            t.Form.Читаем_ARPT_RWY()
            ' The departure name is read even though its runway is not.
            Assert.Equal("DEPARTURE FIELD", Tablet.GetGlobal("DepartureAP"))
            Assert.Equal("ARRIVAL FIELD", Tablet.GetGlobal("DestinationAP"))
            ' Starting from 1, two runways bring the count to 3, one past the last filled index.
            Assert.Equal(3, Tablet.GetGlobal("количество_полос"))
            ' Index 0 is unused, and the runways sit at 1 and 2 in file order.
            Assert.Equal({"18", "36"}, CType(Tablet.GetGlobal("номер_полосы"), String()).Skip(1).Take(2))
            ' The runway's frequency field 11030 is stored as 110.3.
            Assert.Equal(110.3, CType(Tablet.GetGlobal("частота_ИЛС_полосы"), Double())(1), 3)
            Assert.Equal(59.5, CType(Tablet.GetGlobal("Широта_торца_полосы"), Double())(1), 3)
            ' The length 9843 comes back as 3000, as 9843 × 0.3048 rounds to 3000.
            Assert.Equal(3000, CType(Tablet.GetGlobal("длина_полосы"), Integer())(1))
            ' The departure's record right after the destination's runways ends their block too.
            File.WriteAllLines(nav, {"AP;BBBB;ARRIVAL FIELD;2;2;0", "RW;18;59.5;30.25;0;11030;180;0;9843",
                                     "AP;AAAA;DEPARTURE FIELD;1;1;0", "RW;09;1.0;1.0;0;0;90;0;9843"})
            ' The count is reset because the previous read left it at 3.
            Tablet.SetGlobal("количество_полос", 1)
            t.Form.Читаем_ARPT_RWY()
            Assert.Equal(2, Tablet.GetGlobal("количество_полос"))
            Assert.Equal("18", CType(Tablet.GetGlobal("номер_полосы"), String())(1))
        End Using
    End Sub

    <Fact>
    Public Sub NavData_BeaconFieldsAreCutByTheirWidthsForTheDestinationOnly()
        Using t As New Tablet()
            t.Start(show:=False)
            ' Start only sets the Appfolder global, so the folder the beacon file is read from
            ' must be created here.
            Directory.CreateDirectory(t.App)
            File.WriteAllLines(t.App & "/PTT_NDB.dat", {
                "LON=[37.3000] LAT=[55.9000] NDB_IDN=[NE] NAME=[OTHER] TYPE=[NDB] APT_ID=[UUEE] FREQ=[500000]",
                "LON=[30.1700] LAT=[59.8130] NDB_IDN=[LI] NAME=[OUTER] TYPE=[NDB] APT_ID=[ULLI] FREQ=[340000]"})
            ' Only DestinationID is set, and that alone selects the ULLI record, leaving out the
            ' UUEE one.
            Tablet.SetGlobal("DestinationID", "ULLI")
            t.Form.Читаем_PPT_NDB()
            Assert.Equal(1, t.Field("Количество_NDB"))
            Dim ndb(,) As String = CType(t.Field("NDB"), String(,))
            ' The latitude comes first with a comma and four decimals, and the frequency 340000 is
            ' kept as "340".
            Assert.Equal({"59,8130", "30,1700", "LI", "OUTER", "340"}, {ndb(0, 0), ndb(0, 1), ndb(0, 2), ndb(0, 3), ndb(0, 4)})
        End Using
    End Sub

    <Fact>
    Public Sub Names_CapitalsAfterSlashSpaceAndDash()
        Using t As New Tablet()
            Dim f As Form1 = t.Start(show:=False)
            ' Each letter after a slash or space stays capital, and the rest are lowered.
            Assert.Equal("St Petersburg/Pulkovo", f.Избавляемся_от_регистра("ST PETERSBURG/PULKOVO"))
            Assert.Equal("New York-Kennedy", f.Избавляемся_от_регистра("NEW YORK-KENNEDY"))
        End Using
    End Sub
End Class
