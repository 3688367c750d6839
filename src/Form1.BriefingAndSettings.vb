' Builds a flight briefing as an HTML page in the aircraft folder from the loaded flight plan, and
' at the same time writes the plan's waypoints to a CIVA waypoint file under the simulator root.
' Создаем_Html resets the shared counters, calls the plan, airport and navaid readers in turn, and
' then writes the waypoint table, the destination runway table and the reasons approaches were
' skipped; approaches are built only after the HTML file is closed. The settings handlers each
' change one path field, show it in its text box and enable the Save button. Save writes every
' setting to a random-access config file at fixed record numbers and then calls
' Интеграция_в_планшет. Logging appends time-stamped lines only while the logging flag is on.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Работа с html"
    Public Sub Создаем_Html()

        ' Reset on every call: the route length is built up with additions in the loop below, so
        ' without this a second call would add to the previous total; a runway count of 1 means
        ' the runway loop below writes no rows unless a reader changes it.
        wp = 0
        количество_полос = 1
        Протяженность_трассы = 0

        ' Нужно для записи на диск в кодировке Windows-1251.
        Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(1251)

        ' If the aircraft folder is missing, nothing is written at all and no error is shown.
        If IO.Directory.Exists(AircraftPath) Then


            ' False overwrites any previous briefing, and the encoding matches the windows-1251
            ' charset declared in the meta tag written next.
            Dim objWriter As New System.IO.StreamWriter(AircraftPath & "\l1011_check.htm", False, encoding)
            objWriter.WriteLine("<meta http-equiv=""Content-Type"" content=""text/html; charset=windows-1251"">" & vbNewLine &
                                "<style type=""text/css"" media=""all"">" & vbNewLine &
                                "body {font: 12px Arial; color: #272723; margin-top:0;}" & vbNewLine &
                                "table, td, tr  {border: 1px solid #a3620b; border-collapse: collapse; font: 11px Arial; color: #272723; text-align:center;}" & vbNewLine &
                                "p  {text-align=justify;}" & vbNewLine &
                                "</style>")

            'Если плана нет
            If Not IO.File.Exists(PLN) Or PLN = "" Then
                objWriter.WriteLine("<p>Hello! This is <b>FlightTablet L-1011</b>.</p>")
                objWriter.WriteLine("<p>Here you can from the normal flight plan created in FSX (P3D) get the navigation tables for use in the course inertial system <b>CIVA</b> and other information needed in the flight. Along with this, you will create a configuration file of the Way points for quick download to <b>CIVA</b>. ")
                objWriter.WriteLine("If the flight plan meets the following requirements: <ul><li>number of WPs (including the airport of departure and airport of destination) less than 9, <li>flight level not less than 30,000 feet, <li>the distance from the last WP to the airport of destination is more than 70 km (36 miles) <li>the distance from the MRP to the penultimate destination airport, more than 180 km, </ul> there will be additionally calculated approaches and point of beginning Descent (TOD) for each Runway of the destination airport.</p>")
                objWriter.WriteLine("Click <b>""the flight Plan""</b> to select the flight plan, created by FSX (P3D)")
                ' The welcome branch closes the writer here; the plan branch closes it only after
                ' the runway section.
                objWriter.Close()
            Else
                Читаем_план_полета()
                Кнопка_стоянка.Enabled = True
                Button1.Enabled = True
                Кнопка_стоянка.Text = Позиция

                Dim Expected_altitude As Integer = 0

                ' Four flight levels have fixed metric values; any other level is scaled by 0.306
                ' and rounded on assignment to the Integer, e.g. 30000 ft gives 9180 m and 37000
                ' ft gives 11322 m.
                Select Case CruisingAlt
                    Case 38000
                        Expected_altitude = 11600
                    Case 36000
                        Expected_altitude = 11100
                    Case 35000
                        Expected_altitude = 10600
                    Case 33000
                        Expected_altitude = 10100
                    Case Else
                        Expected_altitude = CruisingAlt * 0.306
                End Select

                Читаем_ARPT_RWY()
                Создание_картинки_полосы_на_компасе()

                'Теперь поехали писать все в html 
                Порядковый_номер_ППМ = 1

                создание_карты_схемы_плана_полета()


                ' Only the file is tested, but CreateDirectory does nothing when the folder
                ' already exists, so this step just makes sure the folder is there before its
                ' files are deleted.
                If Not IO.File.Exists(simroot & "Civa\ADEU\MAIN_PLAN.AWC") Then
                    IO.Directory.CreateDirectory(simroot & "Civa\ADEU\")
                End If

                удаление_файлов_из_папки(simroot & "Civa\ADEU")
                ' Every file in the folder has just been removed, so MAIN_PLAN.AWC is always
                ' rebuilt from the current plan, in the same Windows-1251 encoding.
                Dim objWriter_awc As New System.IO.StreamWriter(simroot & "Civa\ADEU\MAIN_PLAN.AWC", False, encoding)


                objWriter.WriteLine("<b>Route:&nbsp;&nbsp;</b>" & Избавляемся_от_регистра(DepartureAP) & "(" & DepartureID & ") &nbsp;–&nbsp;&nbsp;" & Избавляемся_от_регистра(DestinationAP) & "(" & DestinationID & ")<br>")
                ' The level is shown in feet together with the metric value chosen above, e.g.
                ' "35000 ft (10600 m)".
                objWriter.WriteLine("<b>Flight: " & CruisingAlt & "</b>&nbsp;ft (" & Expected_altitude & "&nbsp;m)<br><br>")


                ' The TOD distance is derived from the level alone: 35000 × 0.002743 = 96.0 gives
                ' 96 nm, and 10600 / 60 = 176.7 gives 177 km; CInt rounds halves to the even
                ' number.
                objWriter.WriteLine("Distance from TOD to Destination  ......... <b>" & CInt(CruisingAlt * 0.002743) & "&nbsp;nm</b> (" & CInt(Expected_altitude / 60) & " km)<br><br>")
                ' The image is referenced by its full path in Appfolder, so the page shows it only
                ' while that file exists on this machine.
                objWriter.WriteLine("<img src=""" & Appfolder & "\0.png""> " & "<br>")


                ' The table has six columns; the total row at the end spans the first five so the
                ' total sits under the distance column.
                objWriter.WriteLine("<table border=""1"" cellpadding=""5"" cellspacing=""0"" width=""100%"" >")
                objWriter.WriteLine("<tr style=""background-color:#fdfecd;"">")
                objWriter.WriteLine("<td><strong>WP</strong></td>")
                objWriter.WriteLine("<td><strong>Name</strong></td>")
                objWriter.WriteLine("<td><strong>Latitude</strong></td>")
                objWriter.WriteLine("<td><strong>Longitude</strong></td>")
                objWriter.WriteLine("<td><strong>TA</strong></td>")
                objWriter.WriteLine("<td><strong>Distance, km</strong></td>")
                objWriter.WriteLine("</tr>")

                'Номер позиции. смотрим, чтобы выводилось не то, что мы выбираем, а сдвиг на +1 или +4
                '1 -9 = i+1;  без insert
                '10-18 = i+2;  с insert
                '19-27 = i+3;  без insert
                '28-36 = i+4;  с insert

                Dim последний_отрезок, два_последних_отрезка As Integer
                ' i is reused by the runway loop further down.
                Dim i As Integer

                For i = 0 To wp - 1
                    objWriter.WriteLine("<tr>")

                    ' Each band of nine points skips one number: i = 0..8 shows 1..9, i = 9 shows
                    ' 11, i = 18 shows 21, i = 27 shows 31, so 10, 20 and 30 never appear.
                    If i < 9 Then
                        objWriter.WriteLine("<td><b>" & i + 1 & "</b></td>")
                    ElseIf i > 8 And i < 18 Then
                        objWriter.WriteLine("<td><b>" & i + 2 & "</b></td>")
                    ElseIf i > 17 And i < 27 Then
                        objWriter.WriteLine("<td><b>" & i + 3 & "</b></td>")
                    Else
                        objWriter.WriteLine("<td><b>" & i + 4 & "</b></td>")
                    End If

                    ''выводим название точки и координаты
                    objWriter.WriteLine("<td><b>" & Waypoint(i) & "</b></td>")
                    ' Coordinates go from degrees-minutes-seconds to a decimal fraction and then
                    ' to the i21 form; the AWC lines below use the same pair of calls, so the
                    ' table and the file always agree.
                    objWriter.WriteLine("<td>" & Дес_дробь_широта_в_i21(град_мин_сек_в_дес_дробь(Waypoint_широта(i))) & "</td>")
                    objWriter.WriteLine("<td>" & Дес_дробь_долгота_в_i21(град_мин_сек_в_дес_дробь(Waypoint_долгота(i))) & "</td>")


                    ''выводим курс и расстояние
                    If i < 1 Then
                        objWriter.WriteLine("<td>-</td>")   'для первой точки, чтобы не было ошибки, отправляем курс и расстояние = 0
                        objWriter.WriteLine("<td>0</td>")
                    Else
                        ' Course and distance are both measured from the previous point to this
                        ' one.
                        objWriter.WriteLine("<td>" & Курс_на_точку(Waypoint_широта(i - 1), Waypoint_долгота(i - 1), Waypoint_широта(i), Waypoint_долгота(i)) & "</td>")
                        ' The distance is computed twice, once for display and once for the
                        ' running total, which is therefore in the same kilometres as the column.
                        objWriter.WriteLine("<td>" & Дистанция(Waypoint_широта(i - 1), Waypoint_долгота(i - 1), Waypoint_широта(i), Waypoint_долгота(i)) & "</td>")

                        'Суммируем растояние между всеми ППМ, чтобы потом его вывести в качестве значения "Общее расстояние трассы"
                        Протяженность_трассы = Протяженность_трассы + Дистанция(Waypoint_широта(i - 1), Waypoint_долгота(i - 1), Waypoint_широта(i), Waypoint_долгота(i))
                    End If

                    objWriter.WriteLine("</tr>")

                    ''Создаем awc-файл
                    If i < 9 Then
                        ' Порядковый_номер_ППМ starts at 1 and rises once per point, so here it
                        ' equals i + 1; the other bands add the same offsets as the table, keeping
                        ' the file numbers identical to the WP column.
                        objWriter_awc.WriteLine(Порядковый_номер_ППМ & " " & Дес_дробь_широта_в_i21(град_мин_сек_в_дес_дробь(Waypoint_широта(i))) & " " & Дес_дробь_долгота_в_i21(град_мин_сек_в_дес_дробь(Waypoint_долгота(i))))

                    ElseIf i > 8 And i < 18 Then
                        objWriter_awc.WriteLine(i + 2 & " " & Дес_дробь_широта_в_i21(град_мин_сек_в_дес_дробь(Waypoint_широта(i))) & " " & Дес_дробь_долгота_в_i21(град_мин_сек_в_дес_дробь(Waypoint_долгота(i))))
                    ElseIf i > 17 And i < 27 Then
                        objWriter_awc.WriteLine(i + 3 & " " & Дес_дробь_широта_в_i21(град_мин_сек_в_дес_дробь(Waypoint_широта(i))) & " " & Дес_дробь_долгота_в_i21(град_мин_сек_в_дес_дробь(Waypoint_долгота(i))))
                    Else
                        objWriter_awc.WriteLine(i + 4 & " " & Дес_дробь_широта_в_i21(град_мин_сек_в_дес_дробь(Waypoint_широта(i))) & " " & Дес_дробь_долгота_в_i21(град_мин_сек_в_дес_дробь(Waypoint_долгота(i))))
                    End If

                    Порядковый_номер_ППМ += 1

                Next
                ' The waypoint file is complete at this point, while the HTML writer stays open
                ' for the sections that follow.
                objWriter_awc.Close()
                objWriter.WriteLine("<tr>")
                objWriter.WriteLine("<td colspan=5 align=right> Total Distatnce of the route: </td>")
                ' The kilometre total is converted at 0.539957 nm per km, e.g. 1000 km gives 540
                ' nm; Math.Round rounds halves to the even number.
                objWriter.WriteLine("<td><b>" & Протяженность_трассы & " (" & Math.Round(Протяженность_трассы * 0.539957) & "nm)</b></td>")
                objWriter.WriteLine("</tr>")
                objWriter.WriteLine("</table>")

                objWriter.WriteLine("<br><br>")


                ' A borderless outer table puts the runway table in the left cell and the runway
                ' picture in the right one.
                objWriter.WriteLine("<table border=""0"" cellpadding=""0"" cellspacing=""0"" width=""100%""  style=""border-collapse: none; border: 0;"" >")
                objWriter.WriteLine("<tr style=""border-collapse: none; border: 0;"">")

                objWriter.WriteLine("<td style=""border-collapse: none; border: 0; vertical-align:top;"">")
                objWriter.WriteLine("<b>Полосы " & DestinationID & "</b><br><br>")
                objWriter.WriteLine("<table border=""1"" cellpadding=""5"" cellspacing=""0"" width=""100%"" >")
                objWriter.WriteLine("<tr style=""background-color:#fdfecd;"">")
                objWriter.WriteLine("<td><strong>Runway number</strong></td>")
                objWriter.WriteLine("<td><strong>ILS frequency </strong></td>")
                objWriter.WriteLine("<td><strong>Length, m</strong></td>")
                objWriter.WriteLine("</tr>")

                Эшелон_слишком_мал = False

                ' At least two points are needed, because with wp below 2 the index is negative and
                ' this line throws. With exactly two points both distances are the single leg, so it
                ' must also reach 180 km.
                последний_отрезок = Дистанция(Waypoint_широта(wp - 2), Waypoint_долгота(wp - 2), Waypoint_широта(wp - 1), Waypoint_долгота(wp - 1))
                два_последних_отрезка = последний_отрезок
                ' With three or more points, the leg before the last one is added, so
                ' два_последних_отрезка covers the last two legs.
                If wp > 2 Then
                    два_последних_отрезка = последний_отрезок + Дистанция(Waypoint_широта(wp - 3), Waypoint_долгота(wp - 3), Waypoint_широта(wp - 2), Waypoint_долгота(wp - 2))

                End If

                If последний_отрезок < 70 Or два_последних_отрезка < 180 Or wp > 9 Or CruisingAlt < 30000 Then
                End If

                Полос_меньше_трех = True
                ' Runway data is used from index 1, so index 0 of these arrays is never written
                ' out.
                For i = 1 To количество_полос - 1

                    objWriter.WriteLine("<tr>")
                    objWriter.WriteLine("<td> <a href=""#link" & номер_полосы(i) & """>" & номер_полосы(i) & "</td>")

                    ' A frequency of zero is taken to mean the runway has no ILS.
                    If частота_ИЛС_полосы(i) = 0 Then
                        objWriter.WriteLine("<td>not equipped</td>")
                    Else
                        objWriter.WriteLine("<td>" & частота_ИЛС_полосы(i) & "</td>")
                    End If

                    objWriter.WriteLine("<td>" & длина_полосы(i) & "</td>")

                    objWriter.WriteLine("</tr>")

                Next
                objWriter.WriteLine("</table>")
                ' The picture name carries the current Номер, which is increased right after this
                ' section, so each generated briefing refers to the next number.
                objWriter.WriteLine("</td><td style=""border-collapse: none; border: 0;""> <img src=""" & Appfolder & "\Runways" & Номер & ".png""></td>")
                objWriter.WriteLine("</tr>")


                objWriter.WriteLine("</table>")

                Номер += 1
                Читаем_PPT_NDB()
                ' These are the same four tests as the ones above; the heading is written once,
                ' then each failing test adds its own line below.
                If последний_отрезок < 70 Or два_последних_отрезка < 180 Or wp > 9 Or CruisingAlt < 30000 Then
                    objWriter.WriteLine("<br><br><b>The approaches were not calculated for the following reason:</b>")
                End If


                ' Эшелон_слишком_мал is set by any of the four tests, not only this one, and any
                ' of them blocks the approaches.
                If CruisingAlt < 30000 Then
                    Эшелон_слишком_мал = True
                    objWriter.WriteLine("<br>Flight level below 30,000 feet.")
                End If

                ' A plan with more than nine points, departure and destination included, gets no
                ' approaches.
                If wp > 9 Then
                    Эшелон_слишком_мал = True
                    objWriter.WriteLine("<br>Number of WPs more than 9.")
                End If

                ' The last leg is in kilometres from Дистанция, so anything under 70 km fails this
                ' test.
                If последний_отрезок < 70 Then
                    Эшелон_слишком_мал = True
                    ' Waypoint(wp - 2) is the last point before the destination, and последний_отрезок is
                    ' measured from it.
                    objWriter.WriteLine("<br>Way point <font color = red><b>" & """" & Waypoint(wp - 2) & """" & "</b></font> is too close to the destination airport. For approaches to be calculated, this point must be removed.")
                End If

                ' Both this test and the previous one can fire for the same plan, so the page may
                ' name two points.
                If два_последних_отрезка < 180 Then
                    Эшелон_слишком_мал = True
                    ' With only two points there is no wp - 3, and the departure is the point too close.
                    objWriter.WriteLine("<br>Way point <font color = red><b>" & """" & Waypoint(Math.Max(wp - 3, 0)) & """" & "</b></font> is too close to the destination airport. For approaches to be calculated, this point must be removed.")
                End If


                ' The briefing file is closed before the approaches are built, so everything above
                ' is already saved even if building an approach fails.
                objWriter.Close()

                ' The approaches are built only when all four tests pass, once per runway from
                ' index 1, with the runway index passed as both arguments.
                If Эшелон_слишком_мал = False Then
                    'вызов процедуры "Построение подхода" которая основана на полученных из WPT_NDB координатах
                    For Q3 As Integer = 1 To количество_полос - 1
                        Построение_подхода(Q3, Q3)
                    Next
                End If
            End If

        End If


    End Sub

#End Region


    ''' <summary>
    ''' Picks the load manager program; Cancel leaves the stored path unchanged, and any other
    ''' choice stores it and enables Save.
    ''' </summary>
    Private Sub Кнопка_Изменить_LoadManager_path_Click(sender As Object, e As EventArgs) Handles Кнопка_Изменить_LoadManager.Click
        ' Дефолтный путь
        If IO.Directory.Exists(simroot & "Captain_Sim\1011\ace") Then
            IO.Directory.SetCurrentDirectory(simroot & "Captain_Sim\1011\ace")
        End If

        ' Формат отображаемых файлов
        OpenFileDialog1.Filter = "Приложение |*.exe"
        ' Путь по умолчанию
        OpenFileDialog1.InitialDirectory = simroot & "Captain_Sim\1011\ace"
        ' Имя файла по умолчанию
        OpenFileDialog1.FileName = "ace_1011.exe"
        ' The dialog starts in the load manager folder when that folder exists, with ace_1011.exe
        ' offered as the file name.
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        TextBox_LM.Text = OpenFileDialog1.FileName
        LoadManager_path = OpenFileDialog1.FileName
        Button_Сохранить.Enabled = True
    End Sub

    ''' <summary>
    ''' The folder browser opens at the current aircraft folder, or at SimObjects\Airplanes under
    ''' the simulator root when none is set yet.
    ''' </summary>
    Private Sub Кнопка_Изменить_AircraftPath_Click(sender As Object, e As EventArgs) Handles Кнопка_Изменить_AircraftPath.Click

        ' Дефолтный путь
        If AircraftPath = "" Then
            FolderBrowserDialog1.SelectedPath = simroot & "SimObjects\Airplanes\"
        Else
            FolderBrowserDialog1.SelectedPath = AircraftPath
        End If

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            AircraftPath = FolderBrowserDialog1.SelectedPath
            TextBox_AircraftPath.Text = AircraftPath
            Button_Сохранить.Enabled = True
        Else
            Exit Sub
        End If
    End Sub

    Private Sub Кнопка_Изменить_путь_к_симу_Click(sender As Object, e As EventArgs) Handles Кнопка_изменить_путь_к_симу.Click

        FolderBrowserDialog1.SelectedPath = simroot
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' A trailing backslash is added because other code joins simroot directly with
            ' relative paths such as "Civa\ADEU\".
            simroot = FolderBrowserDialog1.SelectedPath & "\"

            TextBox_Simroot.Text = simroot
            Button_Сохранить.Enabled = True
        Else
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Picks the navigation database file, starting in the program folder; Cancel keeps the current
    ''' file.
    ''' </summary>
    Private Sub Кнопка_Изменить_NAVDATA_Click(sender As Object, e As EventArgs) Handles Кнопка_Изменить_NAVDATA.Click

        ' Дефолтный путь
        If IO.Directory.Exists(Appfolder) Then
            IO.Directory.SetCurrentDirectory(Appfolder)
        End If

        ' Формат отображаемых файлов
        OpenFileDialog3.Filter = "Навигационная база |*.dat"
        ' Путь по умолчанию
        OpenFileDialog3.InitialDirectory = Appfolder
        ' Имя файла по умолчанию
        OpenFileDialog3.FileName = "ARPT_RWY.dat"
        If OpenFileDialog3.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        TextBox_NAV_DATA.Text = OpenFileDialog3.FileName
        файл_NAV_DATA = OpenFileDialog3.FileName
        Button_Сохранить.Enabled = True
    End Sub

    ''' <summary>
    ''' As with the simulator root, a backslash is added so file names can be appended directly.
    ''' </summary>
    Private Sub Кнопка_Изменить_Путь_к_планам_Click(sender As Object, e As EventArgs) Handles Кнопка_Изменить_Путь_к_планам.Click

        FolderBrowserDialog2.SelectedPath = Путь_к_планам
        If FolderBrowserDialog2.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Путь_к_планам = FolderBrowserDialog2.SelectedPath & "\"
            TextBox_путь_к_планам.Text = Путь_к_планам
            Button_Сохранить.Enabled = True
        Else
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Save writes the config first and then calls Интеграция_в_планшет; the button stays disabled
    ''' until another setting is changed.
    ''' </summary>
    Private Sub Кнопка_Сохранить_Настройки(sender As Object, e As EventArgs) Handles Button_Сохранить.Click
        обновление_файла_конфига()
        Интеграция_в_планшет()
        Button_Сохранить.Enabled = False
    End Sub

    Private Sub Кнопка_Сброс_настроек_Click(sender As Object, e As EventArgs) Handles Кнопка_Сброс_настроек.Click
        ' File.Delete does not throw when the file is already gone, so pressing reset twice is
        ' harmless.
        IO.File.Delete(файл_конфига)
        MsgBox("Файл настроек очищен. При следющем запуске программы будут загружены настройки по умолчанию.")
    End Sub

    ''' <summary>
    ''' Each setting has a fixed record number in a random-access file, so the record position, not
    ''' the order of these calls, identifies the value.
    ''' </summary>
    Public Sub обновление_файла_конфига()

        FileOpen(1, файл_конфига, OpenMode.Random)
        FilePut(1, LoadManager_path, 1)
        FilePut(1, файл_NAV_DATA, 2) 'путь к ARPT_RWY.dat
        FilePut(1, Расч_кол_топлива, 3) 'расч_кол_топлива
        ' The typed total weight is stored as the raw text box text, not as a parsed number.
        FilePut(1, TextBox_Total_load.Text, 4) 'введенный суммарный вес
        FilePut(1, коммерческий_груз, 5) 'коммерческий_груз
        FilePut(1, PLN, 6)
        FilePut(1, simroot, 7)
        FilePut(1, Путь_к_планам, 8)
        FilePut(1, Больше_не_показывать_про_стоянку, 9)
        FilePut(1, AircraftPath, 10)


        FileClose(1)


    End Sub

    ''' <summary>
    ''' If the notice was turned off, the parking position is copied at once; otherwise Yes copies
    ''' it, No turns the notice off, saves the config straight away so the choice persists, then
    ''' copies it, and Cancel does nothing.
    ''' </summary>
    Private Sub Кнопка_стоянка_Click(sender As Object, e As EventArgs) Handles Кнопка_стоянка.Click

        If Больше_не_показывать_про_стоянку = True Then
            копирование_стоянки()
        Else
            Dim MsgBox_стоянка As Microsoft.VisualBasic.MsgBoxResult
            MsgBox_стоянка = MsgBox("Нажав на эту кнопку можно изменить стоянку отправления. Необходимость может возникнуть, если вы создали план полета из исходного, нажав кнопку ""Обратно"". В этом случае стартовой стоянкой всегда назначается GATE1, однако такой стоянки может реально не быть в аэропорту. " & vbNewLine & vbNewLine & "Изменить стоянку в P3D можно при загрузке плана в симулятор. В FSX, к сожалению, такой возможности нет. Поэтому единственный вариант - это заимствовать стоянку из другого плана полета с тем же аэропортом отправления. Если такого плана еще нет, вы можете создать в FSX временный план полета, в котором задать аэропорт отправления и стоянку. Потом при нажатии этой кнопки выбрать созданный план, и стоянка скопируется из него." & vbNewLine & vbNewLine & "Нажмите ""Нет"", чтобы больше не получать это сообщение.", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Information, "Внимание!")

            If MsgBox_стоянка = MsgBoxResult.Yes Then
                копирование_стоянки()
            ElseIf MsgBox_стоянка = MsgBoxResult.No Then
                Больше_не_показывать_про_стоянку = True
                обновление_файла_конфига()
                копирование_стоянки()
            ElseIf MsgBox_стоянка = MsgBoxResult.Cancel Then
            End If
        End If

    End Sub


    ''' <summary>
    ''' Only files directly in the folder are deleted; subfolders are left alone, and GetFiles
    ''' throws if the folder itself is missing.
    ''' </summary>
    Public Sub удаление_файлов_из_папки(ByVal Имя_папки As String)
        Dim Список_файлов As String() = IO.Directory.GetFiles(Имя_папки)

        For Each Файл As String In Список_файлов
            IO.File.Delete(Файл)
        Next
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Process.Start opens the spreadsheet with whatever program is associated with .xlsx
        ' files.
        System.Diagnostics.Process.Start(Appfolder & "\" & "CS_L-1011-1 Trip Planner.xlsx")
    End Sub

    Private Sub TextBox_AircraftPath_TextChanged(sender As Object, e As EventArgs) Handles TextBox_AircraftPath.TextChanged

    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' The program is started only when the stored file exists; otherwise the user is told to
        ' set the path in Settings.
        If IO.File.Exists(LoadManager_path) = True Then
            ' AppWinStyle.NormalFocus starts the program with its window shown and focused.
            Shell(LoadManager_path, AppWinStyle.NormalFocus)
        Else
            MsgBox("Path to  «ACE707.exe» not found. Specify the path manually in the Settings.")
        End If
    End Sub

    Private Sub RadioButton_B707_300C_CheckedChanged(sender As Object, e As EventArgs)
        Button_Сохранить.Enabled = True
    End Sub


#Region "логирование"
    ''' <summary>
    ''' Appends one line per call, opening and closing the log each time; for example, at 9:05:03
    ''' the line reads "09:05:03 " followed by the text.
    ''' </summary>
    Public Sub Добавление_записи_в_лог(ByVal Строка As String)

        If logging = True Then
            Dim objWriter As New System.IO.StreamWriter(Путь_к_логу, True)
            objWriter.WriteLine(Format(Date.Now.Hour, "00") & ":" & Format(Date.Now.Minute, "00") & ":" & Format(Date.Now.Second, "00") & " " & Строка)
            objWriter.Close()
        End If
    End Sub



#End Region

    ''' <summary>
    ''' components are disposed only on an explicit dispose, and the Finally block makes sure the
    ''' base form is always disposed, even if that step throws.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
