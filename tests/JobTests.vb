Imports L1011FlightTablet_v1_1

''' <summary>One test a job of ../shared/JOBS.md that runs without a dialog.</summary>
Public Class JobTests

    <Fact>
    Public Sub Start_FirstStartInstallsThenLaterStartReadsSettings()
        Using t As New Tablet()
            t.Start()
            ' The first Start on a fresh folder must put the navigation data, the settings file
            ' and the help page into the application folder.
            Assert.True(File.Exists(t.App & "/ARPT_RWY.dat"))
            Assert.True(File.Exists(t.App & "/FlightTabletL1011.bin"))
            Assert.True(File.Exists(t.App & "/help.htm"))
            Dim cfg As String = File.ReadAllText(t.Aircraft & "/Aircraft.cfg")
            ' Start also registers the checklist and reference pages in Aircraft.cfg, and both
            ' entries must be present.
            Assert.Contains("kb_checklists=l1011_check", cfg)
            Assert.Contains("kb_reference=l1011_ref", cfg)
            Assert.True(File.Exists(t.Aircraft & "/l1011_ref.htm"))
            ' The checklist page is read as code page 1251; another encoding would garble its text
            ' and the check would fail.
            Assert.Contains("Hello!", File.ReadAllText(t.Aircraft & "/l1011_check.htm", System.Text.Encoding.GetEncoding(1251)))

            ' The load value must survive a config update followed by a second Start, so the
            ' config write and the read on Start must agree on format.
            t.Control("TextBox_Total_load").Text = "12000"
            t.Form.обновление_файла_конфига()
            t.Start()
            Assert.Equal("12000", t.Control("TextBox_Total_load").Text)
            ' Backslashes are replaced so the path compares equal whatever separator the form
            ' uses.
            Assert.Equal(t.Aircraft, t.Control("TextBox_AircraftPath").Text.Replace("\", "/"))
        End Using
    End Sub

    <Fact>
    Public Sub Loading_GrossWeightIsEmptyWeightPlusLoadPlusFuel()
        Using t As New Tablet()
            t.Start()
            t.Control("TextBox_Total_load").Text = "20000"
            t.Control("TextBox_топливо").Text = "30000"
            ' 291720 minus the 20000 load and 30000 fuel leaves 241720 as the empty weight the
            ' form adds.
            Assert.Equal("291720", t.Control("TextBox_взлетный_вес").Text)
            ' A cleared fuel box is saved as 0 when it loses focus.
            t.Control("TextBox_топливо").Text = ""
            ' OnLostFocus is protected, so it is invoked through reflection; setting Text alone
            ' does not raise it without a real focus change.
            GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(t.Control("TextBox_топливо"), {EventArgs.Empty})
            Assert.Equal(0, t.Field("Расч_кол_топлива"))
        End Using
    End Sub

    <Fact>
    Public Sub FlightPlan_QualifyingPlanGetsBriefingCivaFilesAndAnApproachPerRunway()
        Using t As New Tablet()
            t.Start()
            Dim page As String = t.Brief(t.Plan("IFR Sheremetyevo to Pulkovo.PLN", 33000, Tablet.UUEE, Tablet.TEPVI, Tablet.OKLUN, Tablet.ULLI))
            Assert.Contains("<td><b>OKLUN</b></td>", page)
            ' 603 divided by 1.852 km per nautical mile is 325.6, which is shown as 326.
            Assert.Contains("<td><b>603 (326nm)</b></td>", page)
            Assert.Contains("(<b>PL</b>) 335 kHz.", page)
            Assert.DoesNotContain("were not calculated", page)
            ' There is one line per waypoint, numbered from 1, with degrees and decimal minutes
            ' joined by "*" and a comma decimal.
            Assert.Equal({"1 N 55*58,4 E 037*24,9", "2 N 57*12,0 E 034*54,0", "3 N 58*48,0 E 031*42,0", "4 N 59*48,0 E 030*15,8"},
                         File.ReadAllLines(t.Sim & "Civa/ADEU/MAIN_PLAN.AWC"))
            For Each runway As String In {"10L", "28R", "10R", "28L"}
                Assert.Contains("Approach to the runway " & runway, page)
                ' The last line of each approach file is the destination point, the same as the
                ' last line of MAIN_PLAN.AWC.
                Assert.EndsWith(" N 59*48,0 E 030*15,8", File.ReadAllLines(t.Sim & "Civa/ADEU/APPROACH_" & runway & ".AWC").Last())
            Next
        End Using
    End Sub

    <Fact>
    Public Sub FlightPlan_PlanThatDoesNotQualifyGetsTheReasonAndNoApproach()
        Using t As New Tablet()
            t.Start()
            Dim page As String = t.Brief(t.Plan("low.PLN", 25000, Tablet.UUEE, Tablet.TEPVI, Tablet.OKLUN, Tablet.ULLI))
            ' A cruising level of 25000 is below the 30000 limit, so that is the reason reported.
            Assert.Contains("Flight level below 30,000 feet.", page)
            ' Only the failing condition is reported; the waypoint-count message is absent.
            Assert.DoesNotContain("Number of WPs", page)
            ' When a plan does not qualify, only the main plan file is written and no approach
            ' files are created.
            Assert.Equal({"MAIN_PLAN.AWC"}, Directory.GetFiles(t.Sim & "Civa/ADEU").Select(AddressOf Path.GetFileName))

            Dim points As New List(Of String) From {Tablet.UUEE}
            For i As Integer = 1 To 8
                ' For i = 3 this gives P3|N56° 30' 0.00"|E34° 0' 0.00"; 1 + 8 + 1 points make 10,
                ' over the limit of 9.
                points.Add("P" & i & "|N" & (55 + i \ 2) & "° " & (i Mod 2) * 30 & "' 0.00""|E" & (37 - i) & "° 0' 0.00""")
            Next
            points.Add(Tablet.ULLI)
            page = t.Brief(t.Plan("long.PLN", 33000, points.ToArray()))
            Assert.Contains("Number of WPs more than 9.", page)
            Assert.DoesNotContain("Flight level below", page)
            Assert.Equal({"MAIN_PLAN.AWC"}, Directory.GetFiles(t.Sim & "Civa/ADEU").Select(AddressOf Path.GetFileName))

            ' A direct plan of 89 km: the departure itself is named as too close.
            page = t.Brief(t.Plan("short.PLN", 33000, "ULLO|N59° 0' 0.00""|E30° 15' 0.00""", Tablet.ULLI))
            ' The 48' of latitude between ULLO and the destination at 59*48 is 0.8 degree, about
            ' 111.2 km each, which gives the 89 km.
            Assert.Contains("<b>""ULLO""</b></font> is too close", page)
        End Using
    End Sub

    <Fact>
    Public Sub FlightPlan_RouteMapAndApproachChartsKeepEveryPointInsideTheirMargins()
        Using t As New Tablet()
            t.Start()
            ' South of the departure first, then north: the map keeps its top and bottom margins.
            t.Brief(t.Plan("south first.PLN", 33000, Tablet.UUEE, "SOUTH|N55° 30' 0.00""|E37° 0' 0.00""", Tablet.ULLI))
            Dim map As String = t.App & "\0.png"
            ' StartY in the map code places the northernmost point at y = 40, so the strip just
            ' inside the 1 px border should stay blank.
            Assert.False(Tablet.Drawn(map, New Rectangle(1, 1, 510, 14)))
            Assert.False(Tablet.Drawn(map, New Rectangle(1, -31, 510, 30)))
            ' Wider east-west, west of the departure first, then east: the left margin stays.
            t.Brief(t.Plan("west first.PLN", 33000, Tablet.ULLI, "WEST|N59° 54' 0.00""|E29° 0' 0.00""", Tablet.UUEE))
            Assert.False(Tablet.Drawn(map, New Rectangle(1, 1, 9, -2)))

            ' Into Vnukovo from the north-north-east at 38000 ft, the top of descent lies north of every other point.
            t.Brief(t.Plan("to Vnukovo.PLN", 38000, "DEPT|N57° 10' 39.18""|E37° 59' 30.99""", "WPTA|N56° 27' 48.56""|E37° 39' 19.06""", "UUWW|N55° 35' 29.40""|E37° 15' 41.40"""))
            ' Approach charts are saved as 1.png to 4.png, and the top strip of each must stay
            ' empty even with a top of descent far north.
            For runway As Integer = 1 To 4
                Assert.False(Tablet.Drawn(t.App & "\" & runway & ".png", New Rectangle(1, 1, 510, 14)))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ReturnFlight_ReversesThePlanFromGate1AtTheGivenLevel()
        Using t As New Tablet()
            t.Start()
            t.Brief(t.Plan("IFR Sheremetyevo to Pulkovo.PLN", 33000, Tablet.UUEE, Tablet.TEPVI, Tablet.OKLUN, Tablet.ULLI))
            ' Создаем_обратный_план writes the reversed plan and points the PLN field at it, which
            ' the next assertion checks.
            t.Form.Создаем_обратный_план(35000)

            Dim back As String = t.Root & "/plans/IFR Pulkovo to Sheremetyevo.PLN"
            Assert.Equal(back, CStr(t.Field("PLN")).Replace("\", "/"))
            ' Lines are trimmed so indented tags still match exactly.
            Dim lines() As String = File.ReadAllLines(back).Select(Function(l) l.Trim()).ToArray()
            Assert.Contains("<DepartureID>ULLI</DepartureID>", lines)
            Assert.Contains("<DestinationID>UUEE</DestinationID>", lines)
            Assert.Contains("<DeparturePosition>GATE 1</DeparturePosition>", lines)
            Assert.Contains("<CruisingAlt>35000</CruisingAlt>", lines)
            Assert.Equal({"<ICAOIdent>ULLI</ICAOIdent>", "<ICAOIdent>OKLUN</ICAOIdent>", "<ICAOIdent>TEPVI</ICAOIdent>", "<ICAOIdent>UUEE</ICAOIdent>"},
                         lines.Where(Function(l) l.StartsWith("<ICAOIdent>")))

            ' A long route of 52 waypoints is read and reversed whole.
            Dim points As New List(Of String) From {Tablet.UUEE}
            For i As Integer = 1 To 50
                ' Mod binds looser than *, so the minutes come out as i Mod 60, which is i here; i
                ' = 20 gives N57° 20' E35°.
                points.Add("P" & i & "|N" & (56 + i \ 20) & "° " & i Mod 20 * 3 & "' 0.00""|E" & (37 - i \ 8) & "° 0' 0.00""")
            Next
            points.Add(Tablet.ULLI)
            t.Brief(t.Plan("IFR Sheremetyevo to Pulkovo.PLN", 33000, points.ToArray()))
            t.Form.Создаем_обратный_план(35000)
            lines = File.ReadAllLines(back).Select(Function(l) l.Trim()).Where(Function(l) l.StartsWith("<ICAOIdent>")).ToArray()
            ' 52 is UUEE, the 50 generated points and ULLI. Reading them needs the ReDim Preserve
            ' growth in Читаем_план_полета.
            Assert.Equal(52, lines.Length)
            ' The reversed list starts with the old destination, followed by the last generated
            ' point.
            Assert.Equal({"<ICAOIdent>ULLI</ICAOIdent>", "<ICAOIdent>P50</ICAOIdent>"}, lines.Take(2))
        End Using
    End Sub

    <Fact>
    Public Sub Settings_SavedPathsAreLoadedAtTheNextStart()
        Using t As New Tablet()
            t.Start()
            Dim otherAircraft As String = t.Root & "/other/CS_L-1011"
            Directory.CreateDirectory(otherAircraft)
            ' An empty kb_checklists entry must be filled in by the save.
            File.WriteAllText(otherAircraft & "/Aircraft.cfg", "kb_checklists=" & vbCrLf)
            t.Field("LoadManager_path") = t.Root & "/lm/ace_1011.exe"
            t.Field("файл_NAV_DATA") = t.Root & "/nav/ARPT_RWY.dat"
            t.Field("Путь_к_планам") = t.Root & "/plans/"
            t.Field("AircraftPath") = otherAircraft
            CType(t.Control("TabControl1"), TabControl).SelectedIndex = 3
            ' PerformClick raises Click only when the button can be selected, which requires it to
            ' be enabled.
            t.Control("Button_Сохранить").Enabled = True
            CType(t.Control("Button_Сохранить"), Button).PerformClick()
            Assert.Contains("kb_checklists=l1011_check", File.ReadAllText(otherAircraft & "/Aircraft.cfg"))

            t.Start()
            ' After the second Start, each saved path must come back into its text box unchanged.
            Assert.Equal(t.Root & "/lm/ace_1011.exe", t.Control("TextBox_LM").Text)
            Assert.Equal(t.Root & "/nav/ARPT_RWY.dat", t.Control("TextBox_NAV_DATA").Text)
            Assert.Equal(t.Root & "/plans/", t.Control("TextBox_путь_к_планам").Text)
            Assert.Equal(otherAircraft, t.Control("TextBox_AircraftPath").Text)
        End Using
    End Sub
End Class
