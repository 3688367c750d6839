' Builds an approach path for one runway from the last route waypoints to the threshold, then
' appends it to an HTML check page and, unless the caller passes 20, writes it to a per-runway
' approach file. Построение_подхода places a point 30 out on the reciprocal runway course, up to
' two more pattern points beside it chosen by the angle between the runway course and the final
' route leg, a first turn point 67 back from waypoint wp-1, and a TOD point found by subtracting
' the pattern legs from a descent distance derived from CruisingAlt. It shares state with the rest
' of Form1 through per-runway coordinate arrays indexed by порядковый_номер_полосы, waypoint
' arrays indexed from wp, and the flags Третий_нужен, Второй_нужен and Расстояние_больше, which it
' only sets True and then clears before returning. Избавляемся_от_регистра is a separate string
' helper that lowercases a name, keeps its first character and capitalizes the letter after a
' slash, space or hyphen.
Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Needs wp &gt;= 3 when TOD falls past wp-2, and wp &gt;= 2 otherwise. The three flags must be
    ''' False on entry, because this method only ever sets them True; the reset at the end ensures
    ''' that for the next call.
    ''' </summary>
    Public Sub Построение_подхода(ByVal порядковый_ном_полосы As Integer, ByVal номер_подхода_извне As Integer)

        порядковый_номер_полосы = порядковый_ном_полосы

        ' Threshold angle in whole degrees, rounded on assignment to Integer. It bounds the bands
        ' of Угол1 that decide whether the 3rd and 2nd turn points are added.
        Dim Угол0 As Integer = радианы_в_градусы(Math.Acos(0.44776119402985076))

        ' Descent distance in the same units as the legs below: CruisingAlt / 197 plus 2, rounded
        ' to Integer. For example, 35000 / 197 ≈ 177.66, plus 2 gives 179.66, which rounds to 180.
        ' The same factor 197 turns distances back into levels in the table rows.
        Dim спуск_к_вжл_начальный As Integer = (CruisingAlt / 197) + 2

        ' Stays 0 unless TOD has to move past wp-2, in which case it holds the distance beyond
        ' wp-2 and sets the level shown for wp-2.
        Dim спуск_к_вжл_финальный As Integer = 0
        'широта4, долгота4
        Dim Курс As Integer

        Курс = Курс_полосы(порядковый_номер_полосы) - 180

        ' Normalizes the reciprocal course into 0..359. For example, a runway course of 70 gives
        ' -110, which becomes 250, so the 4th point lies 30 out behind the threshold.
        If Курс < 0 Then
            Курс = Курс + 360
        End If

        широта_4th(порядковый_номер_полосы) = широта_по_курсу(Широта_торца_полосы(порядковый_номер_полосы), Курс, 30)
        долгота_4th(порядковый_номер_полосы) = долгота_по_курсу(Долгота_торца_полосы(порядковый_номер_полосы), Широта_торца_полосы(порядковый_номер_полосы), широта_4th(порядковый_номер_полосы), Курс, 30)

        ' Angle from the bearing of the last route leg (wp-2 to wp-1) to the runway course,
        ' brought into 0..360 when negative. Its value picks the pattern shape.
        Dim Угол1 As Integer = Курс_полосы(порядковый_номер_полосы) - Курс_на_точку(Waypoint_широта(wp - 2), Waypoint_долгота(wp - 2), Waypoint_широта(wp - 1), Waypoint_долгота(wp - 1))

        If Угол1 < 0 Then
            Угол1 = Угол1 + 360
        End If


        'широта3, долгота3

        If Угол1 > Угол0 And Угол1 <= 180 Then
            Третий_нужен = True

            Курс = Курс_полосы(порядковый_номер_полосы) + 90
            ' Course +90 is never negative, so this check never changes it. For Угол1 in (Угол0,
            ' 180], the 3rd point is offset 30 to the right of the 4th.
            If Курс < 0 Then
                Курс = Курс + 360
            End If

            широта_3th(порядковый_номер_полосы) = широта_по_курсу(широта_4th(порядковый_номер_полосы), Курс, 30)
            долгота_3th(порядковый_номер_полосы) = долгота_по_курсу(долгота_4th(порядковый_номер_полосы), широта_4th(порядковый_номер_полосы), широта_3th(порядковый_номер_полосы), Курс, 30)


        ElseIf Угол1 > 180 And Угол1 <= 360 - Угол0 Then
            Третий_нужен = True

            Курс = Курс_полосы(порядковый_номер_полосы) - 90
            ' For Угол1 in (180, 360-Угол0], the 3rd point goes 30 to the left of the 4th instead.
            ' For example, a runway course of 40 gives -50, which becomes 310.
            If Курс < 0 Then
                Курс = Курс + 360
            End If

            широта_3th(порядковый_номер_полосы) = широта_по_курсу(широта_4th(порядковый_номер_полосы), Курс, 30)
            долгота_3th(порядковый_номер_полосы) = долгота_по_курсу(долгота_4th(порядковый_номер_полосы), широта_4th(порядковый_номер_полосы), широта_3th(порядковый_номер_полосы), Курс, 30)
        End If

        ' This band lies inside the union of the two bands above, because acos gives Угол0 between
        ' 0 and 180. So whenever the 2nd point is needed the 3rd is already set. The 2nd point is
        ' 62 along the runway course from the 3rd.
        If Угол1 > Угол0 + 90 And Угол1 <= 270 - Угол0 Then
            Второй_нужен = True
            'широта2, долгота2
            Курс = Курс_полосы(порядковый_номер_полосы)

            широта_2th(порядковый_номер_полосы) = широта_по_курсу(широта_3th(порядковый_номер_полосы), Курс, 62)
            долгота_2th(порядковый_номер_полосы) = долгота_по_курсу(долгота_3th(порядковый_номер_полосы), широта_3th(порядковый_номер_полосы), широта_2th(порядковый_номер_полосы), Курс, 62)
        End If



        'широта1, долгота1

        Курс = Курс_на_точку(Waypoint_широта(wp - 1), Waypoint_долгота(wp - 1), Waypoint_широта(wp - 2), Waypoint_долгота(wp - 2))

        широта_1th(порядковый_номер_полосы) = широта_по_курсу(град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 1)), Курс, 67)
        долгота_1th(порядковый_номер_полосы) = долгота_по_курсу(град_мин_сек_в_дес_дробь(Waypoint_долгота(wp - 1)), град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 1)), широта_1th(порядковый_номер_полосы), Курс, 67)


        ' Distance left for the TOD leg: the descent distance minus every pattern leg actually
        ' flown and the gap from the last pattern point to the 1st turn. For example, with 180,
        ' both extra points, and 40 from point 2 to point 1: 180-30-30-62-40 = 18.
        Dim Расстояние_до_широта1 As Integer = 0

        ' Because the 2nd point implies the 3rd, these three Ifs cover every combination of flags
        ' that can occur.
        If Второй_нужен = True And Третий_нужен = True Then
            Расстояние_до_широта1 = спуск_к_вжл_начальный - 30 - 30 - 62 - Дистанция2(широта_2th(порядковый_номер_полосы), долгота_2th(порядковый_номер_полосы), широта_1th(порядковый_номер_полосы), долгота_1th(порядковый_номер_полосы))
        End If

        If Второй_нужен = False And Третий_нужен = True Then
            Расстояние_до_широта1 = спуск_к_вжл_начальный - 30 - 30 - Дистанция2(широта_3th(порядковый_номер_полосы), долгота_3th(порядковый_номер_полосы), широта_1th(порядковый_номер_полосы), долгота_1th(порядковый_номер_полосы))
        End If

        If Второй_нужен = False And Третий_нужен = False Then
            Расстояние_до_широта1 = спуск_к_вжл_начальный - 30 - Дистанция2(широта_4th(порядковый_номер_полосы), долгота_4th(порядковый_номер_полосы), широта_1th(порядковый_номер_полосы), долгота_1th(порядковый_номер_полосы))
        End If

        ' Length available on the leg from wp-2 to the 1st turn point. It is compared with the
        ' needed TOD distance to decide where TOD lies.
        Dim Расстояние_до_широта2 As Integer

        Расстояние_до_широта2 = Дистанция2(град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 2)), град_мин_сек_в_дес_дробь(Waypoint_долгота(wp - 2)), широта_1th(порядковый_номер_полосы), долгота_1th(порядковый_номер_полосы))

        ' If the leg from wp-2 to the 1st turn is long enough, TOD lies on it, back from the 1st
        ' turn along Курс. Курс still holds the course set for the 1st turn. Otherwise TOD moves
        ' past wp-2 toward wp-3 by the shortfall, so at least three waypoints are needed on that
        ' path.
        If Расстояние_до_широта2 > Расстояние_до_широта1 Then
            'долгота_TOD, широта_TOD
            широта_TOD(порядковый_номер_полосы) = широта_по_курсу(широта_1th(порядковый_номер_полосы), Курс, Расстояние_до_широта1)
            долгота_TOD(порядковый_номер_полосы) = долгота_по_курсу(долгота_1th(порядковый_номер_полосы), широта_1th(порядковый_номер_полосы), широта_TOD(порядковый_номер_полосы), Курс, Расстояние_до_широта1)
        Else
            'долгота_TOD, широта_TOD
            Расстояние_больше = True
            Курс = Курс_на_точку(Waypoint_широта(wp - 2), Waypoint_долгота(wp - 2), Waypoint_широта(wp - 3), Waypoint_долгота(wp - 3))
            спуск_к_вжл_финальный = (Расстояние_до_широта1 - Расстояние_до_широта2)
            широта_TOD(порядковый_номер_полосы) = широта_по_курсу(град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 2)), Курс, спуск_к_вжл_финальный)
            долгота_TOD(порядковый_номер_полосы) = долгота_по_курсу(град_мин_сек_в_дес_дробь(Waypoint_долгота(wp - 2)), град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 2)), широта_TOD(порядковый_номер_полосы), Курс, спуск_к_вжл_финальный)
        End If


        создание_карты_схемы_подхода(порядковый_номер_полосы)


        ' Курс was reused for the turn points, so the reciprocal runway course is worked out again
        ' before the markers are placed 4 and 1 units out from the threshold.
        Курс = Курс_полосы(порядковый_номер_полосы) - 180

        If Курс < 0 Then
            Курс = Курс + 360
        End If

        широта_ДПРМ(порядковый_номер_полосы) = широта_по_курсу(Широта_торца_полосы(порядковый_номер_полосы), Курс, 4)
        долгота_ДПРМ(порядковый_номер_полосы) = долгота_по_курсу(Долгота_торца_полосы(порядковый_номер_полосы), Широта_торца_полосы(порядковый_номер_полосы), широта_ДПРМ(порядковый_номер_полосы), Курс, 4)

        широта_БПРМ(порядковый_номер_полосы) = широта_по_курсу(Широта_торца_полосы(порядковый_номер_полосы), Курс, 1)
        долгота_БПРМ(порядковый_номер_полосы) = долгота_по_курсу(Долгота_торца_полосы(порядковый_номер_полосы), Широта_торца_полосы(порядковый_номер_полосы), широта_БПРМ(порядковый_номер_полосы), Курс, 1)


        ' Both output files use the Windows-1251 Cyrillic code page.
        Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(1251)

        ' Opened in append mode, so each runway processed adds its own section to the same check
        ' page.
        Dim HtmlWriter As New IO.StreamWriter(AircraftPath & "\l1011_check.htm", True, encoding)

        ' Opened with append False, so this runway's approach file is emptied even when no
        ' waypoint lines are written to it (number 20).
        Dim RwyWriter As New IO.StreamWriter(simroot & "Civa\ADEU\APPROACH_" & номер_полосы(порядковый_номер_полосы) & ".AWC", False, encoding)


        Dim check1 As String

        ' The section heading carries an anchor id built from the runway number, with the ILS
        ' frequency when one is set and an "ILS not equipped" note otherwise.
        If частота_ИЛС_полосы(порядковый_номер_полосы) = Nothing Then

            HtmlWriter.WriteLine("<br><br><a ID=" & Chr(34) & "link" & номер_полосы(порядковый_номер_полосы) & Chr(34) & "></a>" & "<b>Approach to the runway " & номер_полосы(порядковый_номер_полосы) & "</b> (course: " & Курс_полосы(порядковый_номер_полосы) & ", ILS not equipped)")

        Else

            HtmlWriter.WriteLine("<br><br><a ID=" & Chr(34) & "link" & номер_полосы(порядковый_номер_полосы) & Chr(34) & "></a>" & "<b>Approach to the runway " & номер_полосы(порядковый_номер_полосы) & "</b> (course: " & Курс_полосы(порядковый_номер_полосы) & ", ILS frequency: " & частота_ИЛС_полосы(порядковый_номер_полосы) & " MHz)")

        End If


        ' ADF1 lists the beacons within 1.2 of the point 4 from the threshold; ADF2 below does the
        ' same for the point 1 from the threshold.
        HtmlWriter.WriteLine("<br><span style=" & Chr(34) & "font-size:10px;" & Chr(34) & ">" & "Frequency ADF1: ")
        check1 = ""

        Dim D, Q As Integer

        ' NDB rows hold coordinates in columns 0 and 1, a name shown in bold in column 2, and a
        ' frequency in column 4. Количество_NDB gives the number of rows filled.
        For D = 0 To Количество_NDB - 1

            If Дистанция2(широта_ДПРМ(порядковый_номер_полосы), долгота_ДПРМ(порядковый_номер_полосы), NDB(D, 0), NDB(D, 1)) <= 1.2 Then

                ' check1 collects each written frequency followed by a space, so a beacon whose
                ' frequency is already listed is skipped and each frequency appears once.
                If InStr(check1, NDB(D, 4) & " ") <> 0 Then
                    GoTo SKIP1
                End If


                HtmlWriter.WriteLine("(" & "<b>" & NDB(D, 2) & "</b>" & ")" & " " & NDB(D, 4) & " " & "kHz. " & "   ")
                check1 = check1 & NDB(D, 4) & " "

SKIP1:

            End If
        Next

        ' Written only when no beacon passed the distance test.
        If check1 = "" Then HtmlWriter.WriteLine("No data.")

        ' Same scan and duplicate check as ADF1, restarted with a fresh check1 and centred on the
        ' inner point.
        HtmlWriter.WriteLine("<br>Frequency ADF2: ")
        check1 = ""

        For Q = 0 To Количество_NDB - 1

            If Дистанция2(широта_БПРМ(порядковый_номер_полосы), долгота_БПРМ(порядковый_номер_полосы), NDB(Q, 0), NDB(Q, 1)) <= 1.2 Then

                If InStr(check1, NDB(Q, 4) & " ") <> 0 Then
                    GoTo SKIP2
                End If

                HtmlWriter.WriteLine("(" & "<b>" & NDB(Q, 2) & "</b>" & ")" & " " & NDB(Q, 4) & " " & "kHz. " & "   ")
                check1 = check1 & NDB(Q, 4) & " "
SKIP2:

            End If
        Next

        If check1 = "" Then HtmlWriter.WriteLine("No data.")

        HtmlWriter.WriteLine("</span>")

        ' Image path is Appfolder plus the runway's index, not its runway number.
        HtmlWriter.WriteLine("<br><br> <img src=" & Chr(34) & Appfolder & "\" & порядковый_номер_полосы & ".png" & Chr(34) & "> <br>")
        ' The waypoint table rows follow flight order: TOD, wp-2 (only if TOD moved past it), 1st
        ' turn, 2nd and 3rd turns if needed, 4th turn, then wp-1 at level 0.
        HtmlWriter.WriteLine("<table border=" & Chr(34) & "1" & Chr(34) & " cellpadding=" & Chr(34) & "3" & Chr(34) & " cellspacing=" & Chr(34) & "0" & Chr(34) & " width=" & Chr(34) & "100%" & Chr(34) & " >")
        HtmlWriter.WriteLine("<tr style=" & Chr(34) & "background-color:#fdfecd;" & Chr(34) & ">")
        HtmlWriter.WriteLine("<td>" & "<strong>WP</strong>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<strong>Name</strong>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<strong>Latitude</strong>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<strong>Longitude</strong>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<strong>Level on WP, ft</strong>" & "</td>")
        HtmlWriter.WriteLine("</tr>")




        Стартовый_Порядковый_номер_ППМ = Порядковый_номер_ППМ - 1
        ' Numbering starts one earlier when the extra wp-2 row is inserted, so the final wp-1 row
        ' keeps the same sequence number in both cases.
        If Расстояние_больше = True Then Стартовый_Порядковый_номер_ППМ = Порядковый_номер_ППМ - 2

        ' In this branch, TOD and wp-2 numbers are shown in red.
        If Расстояние_больше = True Then

            HtmlWriter.WriteLine("<tr>")
            HtmlWriter.WriteLine("<td>" & "<b>" & "<font color=" & "red" & ">" & Стартовый_Порядковый_номер_ППМ & "</font></b>" & "</td>")
            HtmlWriter.WriteLine("<td>" & "TOD" & "</td>")
            HtmlWriter.WriteLine("<td>" & Дес_дробь_широта_в_i21(широта_TOD(порядковый_номер_полосы)) & "</td>")
            HtmlWriter.WriteLine("<td>" & Дес_дробь_долгота_в_i21(долгота_TOD(порядковый_номер_полосы)) & "</td>")
            HtmlWriter.WriteLine("<td>" & CruisingAlt & "</td>")
            HtmlWriter.WriteLine("</tr>")


            ' Each file line is "number latitude longitude", in the same format as the table
            ' cells. When номер_подхода_извне is 20, only the HTML page is written.
            If номер_подхода_извне <> 20 Then RwyWriter.WriteLine(Стартовый_Порядковый_номер_ППМ & " " & Дес_дробь_широта_в_i21(широта_TOD(порядковый_номер_полосы)) & " " & Дес_дробь_долгота_в_i21(долгота_TOD(порядковый_номер_полосы)))
            Стартовый_Порядковый_номер_ППМ += 1
            ' Sequence numbers run 1..9 and wrap. For example, starting at 8, the rows get 8, 9,
            ' 1, 2.
            If Стартовый_Порядковый_номер_ППМ = 10 Then Стартовый_Порядковый_номер_ППМ = 1


            HtmlWriter.WriteLine("<tr>")
            HtmlWriter.WriteLine("<td>" & "<b>" & "<font color=" & "red" & ">" & Стартовый_Порядковый_номер_ППМ & "</font></b>" & "</td>")
            HtmlWriter.WriteLine("<td>" & Waypoint(wp - 2) & "</td>")
            HtmlWriter.WriteLine("<td>" & Дес_дробь_широта_в_i21(град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 2))) & "</td>")
            HtmlWriter.WriteLine("<td>" & Дес_дробь_долгота_в_i21(град_мин_сек_в_дес_дробь(Waypoint_долгота(wp - 2))) & "</td>")
            ' Level at wp-2 is the cruising level lowered by 197 per unit already descended past
            ' TOD. For example, 35000 - 3*197 = 34409.
            HtmlWriter.WriteLine("<td>" & CruisingAlt - (спуск_к_вжл_финальный * 197) & "</td>")
            HtmlWriter.WriteLine("</tr>")


            If номер_подхода_извне <> 20 Then RwyWriter.WriteLine(Стартовый_Порядковый_номер_ППМ & " " & Дес_дробь_широта_в_i21(град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 2))) & " " & Дес_дробь_долгота_в_i21(град_мин_сек_в_дес_дробь(Waypoint_долгота(wp - 2))))
            Стартовый_Порядковый_номер_ППМ += 1
            If Стартовый_Порядковый_номер_ППМ = 10 Then Стартовый_Порядковый_номер_ППМ = 1


        Else

            HtmlWriter.WriteLine("<tr>")
            HtmlWriter.WriteLine("<td>" & "<b>" & Стартовый_Порядковый_номер_ППМ & "</b>" & "</td>")
            HtmlWriter.WriteLine("<td>" & "TOD" & "</td>")
            HtmlWriter.WriteLine("<td>" & Дес_дробь_широта_в_i21(широта_TOD(порядковый_номер_полосы)) & "</td>")
            HtmlWriter.WriteLine("<td>" & Дес_дробь_долгота_в_i21(долгота_TOD(порядковый_номер_полосы)) & "</td>")
            HtmlWriter.WriteLine("<td>" & CruisingAlt & "</td>")
            HtmlWriter.WriteLine("</tr>")


            If номер_подхода_извне <> 20 Then RwyWriter.WriteLine(Стартовый_Порядковый_номер_ППМ & " " & Дес_дробь_широта_в_i21(широта_TOD(порядковый_номер_полосы)) & " " & Дес_дробь_долгота_в_i21(долгота_TOD(порядковый_номер_полосы)))
            Стартовый_Порядковый_номер_ППМ += 1
            If Стартовый_Порядковый_номер_ППМ = 10 Then Стартовый_Порядковый_номер_ППМ = 1

        End If


        HtmlWriter.WriteLine("<tr>")
        HtmlWriter.WriteLine("<td>" & "<b>" & Стартовый_Порядковый_номер_ППМ & "</b>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "1th turn" & "</td>")
        HtmlWriter.WriteLine("<td>" & Дес_дробь_широта_в_i21(широта_1th(порядковый_номер_полосы)) & "</td>")
        HtmlWriter.WriteLine("<td>" & Дес_дробь_долгота_в_i21(долгота_1th(порядковый_номер_полосы)) & "</td>")
        ' Level at the 1st turn subtracts 197 per unit of the TOD-to-1st-turn distance. It is
        ' consistent with how спуск_к_вжл_начальный was derived from CruisingAlt.
        HtmlWriter.WriteLine("<td>" & CruisingAlt - (Расстояние_до_широта1 * 197) & "</td>")
        HtmlWriter.WriteLine("</tr>")


        If номер_подхода_извне <> 20 Then RwyWriter.WriteLine(Стартовый_Порядковый_номер_ППМ & " " & Дес_дробь_широта_в_i21(широта_1th(порядковый_номер_полосы)) & " " & Дес_дробь_долгота_в_i21(долгота_1th(порядковый_номер_полосы)))
        Стартовый_Порядковый_номер_ППМ += 1
        If Стартовый_Порядковый_номер_ППМ = 10 Then Стартовый_Порядковый_номер_ППМ = 1


        ' Rows for the 2nd and 3rd turns appear only when their flags were set above. Their
        ' levels, like that of the 4th turn, are fixed numbers, not computed.
        If Второй_нужен = True Then

            HtmlWriter.WriteLine("<tr>")
            HtmlWriter.WriteLine("<td>" & "<b>" & Стартовый_Порядковый_номер_ППМ & "</b>" & "</td>")
            HtmlWriter.WriteLine("<td>" & "2th turn" & "</td>")
            HtmlWriter.WriteLine("<td>" & Дес_дробь_широта_в_i21(широта_2th(порядковый_номер_полосы)) & "</td>")
            HtmlWriter.WriteLine("<td>" & Дес_дробь_долгота_в_i21(долгота_2th(порядковый_номер_полосы)) & "</td>")
            HtmlWriter.WriteLine("<td>" & "24034" & "</td>")
            HtmlWriter.WriteLine("</tr>")

            If номер_подхода_извне <> 20 Then RwyWriter.WriteLine(Стартовый_Порядковый_номер_ППМ & " " & Дес_дробь_широта_в_i21(широта_2th(порядковый_номер_полосы)) & " " & Дес_дробь_долгота_в_i21(долгота_2th(порядковый_номер_полосы)))
            Стартовый_Порядковый_номер_ППМ += 1
            If Стартовый_Порядковый_номер_ППМ = 10 Then Стартовый_Порядковый_номер_ППМ = 1

        End If

        If Третий_нужен = True Then

            HtmlWriter.WriteLine("<tr>")
            HtmlWriter.WriteLine("<td>" & "<b>" & Стартовый_Порядковый_номер_ППМ & "</b>" & "</td>")
            HtmlWriter.WriteLine("<td>" & "3th turn" & "</td>")
            HtmlWriter.WriteLine("<td>" & Дес_дробь_широта_в_i21(широта_3th(порядковый_номер_полосы)) & "</td>")
            HtmlWriter.WriteLine("<td>" & Дес_дробь_долгота_в_i21(долгота_3th(порядковый_номер_полосы)) & "</td>")
            HtmlWriter.WriteLine("<td>" & "11820" & "</td>")
            HtmlWriter.WriteLine("</tr>")

            If номер_подхода_извне <> 20 Then RwyWriter.WriteLine(Стартовый_Порядковый_номер_ППМ & " " & Дес_дробь_широта_в_i21(широта_3th(порядковый_номер_полосы)) & " " & Дес_дробь_долгота_в_i21(долгота_3th(порядковый_номер_полосы)))
            Стартовый_Порядковый_номер_ППМ += 1
            If Стартовый_Порядковый_номер_ППМ = 10 Then Стартовый_Порядковый_номер_ППМ = 1

        End If

        ' The 4th turn point is always written, since it is computed for every runway.
        HtmlWriter.WriteLine("<tr>")
        HtmlWriter.WriteLine("<td>" & "<b>" & Стартовый_Порядковый_номер_ППМ & "</b>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "4th turn" & "</td>")
        HtmlWriter.WriteLine("<td>" & Дес_дробь_широта_в_i21(широта_4th(порядковый_номер_полосы)) & "</td>")
        HtmlWriter.WriteLine("<td>" & Дес_дробь_долгота_в_i21(долгота_4th(порядковый_номер_полосы)) & "</td>")
        HtmlWriter.WriteLine("<td>" & "5910" & "</td>")
        HtmlWriter.WriteLine("</tr>")

        If номер_подхода_извне <> 20 Then RwyWriter.WriteLine(Стартовый_Порядковый_номер_ППМ & " " & Дес_дробь_широта_в_i21(широта_4th(порядковый_номер_полосы)) & " " & Дес_дробь_долгота_в_i21(долгота_4th(порядковый_номер_полосы)))
        Стартовый_Порядковый_номер_ППМ += 1
        If Стартовый_Порядковый_номер_ППМ = 10 Then Стартовый_Порядковый_номер_ППМ = 1


        ' The last row is waypoint wp-1 at level 0. It is written without advancing the counter,
        ' because nothing follows it.
        HtmlWriter.WriteLine("<tr>")
        HtmlWriter.WriteLine("<td>" & "<b>" & Стартовый_Порядковый_номер_ППМ & "</b>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<b>" & Waypoint(wp - 1) & "</b>" & "</td>")
        HtmlWriter.WriteLine("<td>" & Дес_дробь_широта_в_i21(град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 1))) & "</td>")
        HtmlWriter.WriteLine("<td>" & Дес_дробь_долгота_в_i21(град_мин_сек_в_дес_дробь(Waypoint_долгота(wp - 1))) & "</td>")
        HtmlWriter.WriteLine("<td>" & "0" & "</td>")
        HtmlWriter.WriteLine("</tr>")

        If номер_подхода_извне <> 20 Then RwyWriter.WriteLine(Стартовый_Порядковый_номер_ППМ & " " & Дес_дробь_широта_в_i21(град_мин_сек_в_дес_дробь(Waypoint_широта(wp - 1))) & " " & Дес_дробь_долгота_в_i21(град_мин_сек_в_дес_дробь(Waypoint_долгота(wp - 1))))

        HtmlWriter.WriteLine("</table>")

        ' A fixed table, identical for every runway, that does not depend on any value computed
        ' above.
        HtmlWriter.WriteLine("<br><b>Descent Profile</b>")
        HtmlWriter.WriteLine("<table border=" & Chr(34) & "1" & Chr(34) & " cellpadding=" & Chr(34) & "1" & Chr(34) & " cellspacing=" & Chr(34) & "0" & Chr(34) & " width=" & Chr(34) & "100%" & Chr(34) & " >")
        HtmlWriter.WriteLine("<tr style=" & Chr(34) & "background-color:#fdfecd;" & Chr(34) & ">")
        HtmlWriter.WriteLine("<td>" & "<strong>GS</strong>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<strong>Svert</strong>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<strong>GS</strong>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<strong>Svert</strong>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<strong>GS</strong>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<strong>Svert</strong>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<strong>GS</strong>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<strong>Svert</strong>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<strong>GS</strong>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<strong>Svert</strong>" & "</td>")
        HtmlWriter.WriteLine("</tr>")
        HtmlWriter.WriteLine("<tr>")
        HtmlWriter.WriteLine("<td>" & "540" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<b>" & "3" & "</b>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "450" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<b>" & "2.5" & "</b>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "350" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<b>" & "2" & "</b>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "250" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<b>" & "1.3" & "</b>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "165" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<b>" & "0.1" & "</b>" & "</td>")
        HtmlWriter.WriteLine("</tr>")
        HtmlWriter.WriteLine("<tr>")
        HtmlWriter.WriteLine("<td>" & "500" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<b>" & "2.7" & "</b>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "400" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<b>" & "2.3" & "</b>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "300" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<b>" & "1.7" & "</b>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "215" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<b>" & "1" & "</b>" & "</td>")
        HtmlWriter.WriteLine("<td>" & "125" & "</td>")
        HtmlWriter.WriteLine("<td>" & "<b>" & "0.1" & "</b>" & "</td>")
        HtmlWriter.WriteLine("</tr>")
        HtmlWriter.WriteLine("</table>")


        ' Both writers are closed before the flags are cleared, so the next call starts with the
        ' pattern flags and Расстояние_больше False.
        RwyWriter.Close()
        HtmlWriter.Close()

        Третий_нужен = False
        Второй_нужен = False
        Расстояние_больше = False

    End Sub

    ''' <summary>
    ''' Keeps the first character of строка as given and lowercases the rest. It then capitalizes
    ''' the letter after the first slash, space and hyphen. For example, "NEW YORK-KENNEDY" becomes
    ''' "new york-kennedy", then "new York-kennedy", then "new York-Kennedy", and finally, with the
    ''' first "N" restored, "New York-Kennedy".
    ''' </summary>
    Function Избавляемся_от_регистра(ByVal строка As String) As String
        'Возвращает первую букву стоки как есть,независимо от регистра, остальные буквы делает в строчные


        Dim результат_промежуточный As String = LCase(строка)
        ' Read from the original string before lowercasing, so the first character's case is
        ' preserved. GetChar throws when строка has no characters.
        Dim первая_буква As String = GetChar(строка, 1)

        ' Positions come from the original string, but the character is read from the lowercased
        ' copy. Their lengths match, so the index points to the same place.
        If InStr(строка, "/") <> 0 Then
            Dim наклонная_черта As String = GetChar(результат_промежуточный, InStr(строка, "/") + 1)
            результат_промежуточный = результат_промежуточный.Replace("/" & наклонная_черта, "/" & UCase(наклонная_черта))
        End If

        ' Requiring the space not to be last keeps the GetChar index within the string.
        If InStr(строка, " ") <> 0 And InStr(строка, " ") < Len(строка) Then
            Dim пробел As String = GetChar(результат_промежуточный, InStr(строка, " ") + 1)
            результат_промежуточный = результат_промежуточный.Replace(" " & пробел, " " & UCase(пробел))
        End If

        If InStr(строка, "-") <> 0 Then
            ' Replace changes every hyphen followed by that same letter, not only the first one,
            ' and the same holds for the slash and space cases.
            Dim тире As String = GetChar(результат_промежуточный, InStr(строка, "-") + 1)
            результат_промежуточный = результат_промежуточный.Replace("-" & тире, "-" & UCase(тире))
        End If

        результат_промежуточный = результат_промежуточный.Remove(0, 1)
        результат_промежуточный = первая_буква & результат_промежуточный


        ' The first character is removed and the saved original prepended. This restores its case
        ' even when one of the Replace calls above changed it.
        Return результат_промежуточный

    End Function


End Class
