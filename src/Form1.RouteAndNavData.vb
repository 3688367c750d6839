' Performs great-circle navigation on a sphere of radius 6371 km: distance, bearings, the point
' reached along a course, and a cosine correction for longitude. It also reads the flight plan,
' NDB and nav-data files into the form's shared fields, and draws the route map and a runway
' compass image. Читаем_план_полета must run first, because it fills the waypoint arrays and sets
' DepartureID and DestinationID. Читаем_ARPT_RWY and Читаем_PPT_NDB match against those IDs, the
' map is drawn from the waypoint arrays, and the compass picture is drawn from the runway arrays
' filled by Читаем_ARPT_RWY.
Imports System.IO

Partial Public Class Form1
    Inherits Form

#Region "Маршрут полета"
    ''' <summary>
    ''' Haversine distance in kilometres between two points given as coordinate strings, each turned
    ''' into decimal degrees by град_мин_сек_в_дес_дробь and then into radians. Example: two points
    ''' on one meridian 1° apart give C = π/180, so D = 6371 × 0.017453 ≈ 111.19, which the Integer
    ''' return rounds to 111.
    ''' </summary>
    Public Function Дистанция(ByVal широта1 As String, ByVal долгота1 As String, ByVal широта2 As String, ByVal долгота2 As String) As Integer
        Dim R As Double = 6371000 'радиус земли в метрах
        Dim a As Double = градусы_в_радианы(град_мин_сек_в_дес_дробь(широта1))
        Dim b As Double = градусы_в_радианы(град_мин_сек_в_дес_дробь(широта2))
        Dim delitta_широта As Double = градусы_в_радианы(град_мин_сек_в_дес_дробь(широта2) - град_мин_сек_в_дес_дробь(широта1))
        Dim delitta_долгота As Double = градусы_в_радианы(град_мин_сек_в_дес_дробь(долгота2) - град_мин_сек_в_дес_дробь(долгота1))
        ' Aa is the haversine of the central angle: sin² of half the latitude difference plus cos
        ' φ1 · cos φ2 · sin² of half the longitude difference.
        Dim Aa As Double = Math.Sin(delitta_широта / 2) * Math.Sin(delitta_широта / 2) + Math.Cos(a) * Math.Cos(b) * Math.Sin(delitta_долгота / 2) * Math.Sin(delitta_долгота / 2)
        ' Atan2(√Aa, √(1−Aa)) equals asin(√Aa) but keeps its precision when Aa is near 0 or 1.
        Dim C As Double = 2 * Math.Atan2(Math.Sqrt(Aa), Math.Sqrt(1 - Aa))
        Dim D As Double = R * C / 1000 'Расстояние в километрах
        Дистанция = D
    End Function
    ''' <summary>
    ''' Same haversine as Дистанция, but its strings must already hold decimal degrees, since they
    ''' go to градусы_в_радианы and into subtraction through VB's implicit string-to-number
    ''' conversion without DMS parsing.
    ''' </summary>
    Public Function Дистанция2(ByVal широта1 As String, ByVal долгота1 As String, ByVal широта2 As String, ByVal долгота2 As String) As Integer
        Dim R As Double = 6371000 'радиус земли в метрах
        Dim a As Double = градусы_в_радианы(широта1)
        Dim b As Double = градусы_в_радианы(широта2)
        Dim delitta_широта As Double = градусы_в_радианы(широта2 - широта1)
        Dim delitta_долгота As Double = градусы_в_радианы(долгота2 - долгота1)
        Dim Aa As Double = Math.Sin(delitta_широта / 2) * Math.Sin(delitta_широта / 2) + Math.Cos(a) * Math.Cos(b) * Math.Sin(delitta_долгота / 2) * Math.Sin(delitta_долгота / 2)
        Dim C As Double = 2 * Math.Atan2(Math.Sqrt(Aa), Math.Sqrt(1 - Aa))
        Dim D As Double = R * C / 1000 'Расстояние в километрах
        Дистанция2 = D
    End Function
    ''' <summary>
    ''' Latitude reached after flying Дистанция_км from широта1 on course Курс along a great circle:
    ''' φ2 = asin(sin φ1 cos δ + cos φ1 sin δ cos θ), where δ = distance / R. Example: from 0° on
    ''' course 0 for 111.195 km, δ = π/180, so the result is 1°.
    ''' </summary>
    Public Function широта_по_курсу(ByVal широта1 As Double, ByVal Курс As Double, ByVal Дистанция_км As Double) As Double
        Dim R As Double = 6371000 'радиус земли в метрах
        Dim Дистанция As Double = Дистанция_км * 1000
        Dim a As Double = градусы_в_радианы(широта1)
        Курс = градусы_в_радианы(Курс)
        Dim широта2 As Double = Math.Asin(Math.Sin(a) * Math.Cos(Дистанция / R) + Math.Cos(a) * Math.Sin(Дистанция / R) * Math.Cos(Курс))
        широта_по_курсу = радианы_в_градусы(широта2)
    End Function
    ''' <summary>
    ''' Longitude reached on the same great-circle leg; широта2 must be the value already returned
    ''' by широта_по_курсу for the same start, course and distance. The result is c plus an Atan2
    ''' term and is not wrapped back into the ±180° range.
    ''' </summary>
    Public Function долгота_по_курсу(ByVal долгота1 As Double, ByVal широта1 As Double, ByVal широта2 As Double, ByVal Курс As Double, ByVal Дистанция_км As Double) As Double
        Dim R As Double = 6371000 'радиус земли в метрах
        Dim Дистанция As Double = Дистанция_км * 1000 'расстояние в метрах
        Dim a As Double = градусы_в_радианы(широта1)
        Dim b As Double = градусы_в_радианы(широта2)
        Dim c As Double = градусы_в_радианы(долгота1)
        Курс = градусы_в_радианы(Курс)
        Dim долгота2 As Double
        долгота2 = c + Math.Atan2(Math.Sin(Курс) * Math.Sin(Дистанция / R) * Math.Cos(a), Math.Cos(Дистанция / R) - Math.Sin(a) * Math.Sin(b))
        долгота_по_курсу = радианы_в_градусы(долгота2)
    End Function
    ''' <summary>
    ''' Final bearing on arrival at point 2. It takes the initial bearing from point 2 back to point
    ''' 1 (the roles of the two points are swapped in Y and X) and adds 180. Atan2 gives −180…180,
    ''' so the sum falls in 0…360 before the Integer return rounds it.
    ''' </summary>
    Public Function Курс_на_точку2(ByVal широта1 As String, ByVal долгота1 As String, ByVal широта2 As String, ByVal долгота2 As String) As Integer
        Dim X As Double
        Dim Y As Double

        Dim b As Double = градусы_в_радианы(град_мин_сек_в_дес_дробь(широта2))  'начало b1    
        Dim a As Double = градусы_в_радианы(град_мин_сек_в_дес_дробь(широта1))  '        / \
        Dim d As Double = градусы_в_радианы(град_мин_сек_в_дес_дробь(долгота2))  '      /    \
        Dim c As Double = градусы_в_радианы(град_мин_сек_в_дес_дробь(долгота1))  '     /       \
        Y = Math.Sin(c - d) * Math.Cos(a) '                                          a___________d
        X = Math.Cos(b) * Math.Sin(a) - Math.Sin(b) * Math.Cos(a) * Math.Cos(c - d) 'конец b1 c1
        Курс_на_точку2 = (радианы_в_градусы(Math.Atan2(Y, X)) + 180)
        If Курс_на_точку2 < 0 Then Курс_на_точку2 = Курс_на_точку2 + 360
    End Function
    ''' <summary>
    ''' Course for the whole leg: the average of the initial bearing at point 1 and the final
    ''' bearing at point 2, so on long legs, where a great-circle course changes along the way, the
    ''' result lies between the two.
    ''' </summary>
    Public Function Курс_на_точку(ByVal широта1 As String, ByVal долгота1 As String, ByVal широта2 As String, ByVal долгота2 As String) As Integer
        Dim X As Double
        Dim Y As Double
        Dim c As Double = градусы_в_радианы(град_мин_сек_в_дес_дробь(широта1))  'начало 
        Dim a As Double = градусы_в_радианы(град_мин_сек_в_дес_дробь(широта2))  '        / \
        Dim b As Double = градусы_в_радианы(град_мин_сек_в_дес_дробь(долгота1))  '      /    \
        Dim d As Double = градусы_в_радианы(град_мин_сек_в_дес_дробь(долгота2))  '     /       \
        ' Standard initial-bearing formula, y = sin Δλ · cos φ2 and x = cos φ1 sin φ2 − sin φ1 cos
        ' φ2 cos Δλ, with c and a as the two latitudes and b and d as the two longitudes.
        Y = Math.Sin(d - b) * Math.Cos(a) '                                         a ___________ d
        X = Math.Cos(c) * Math.Sin(a) - Math.Sin(c) * Math.Cos(a) * Math.Cos(d - b) 'конец С     b
        Dim Курс_на_точку_оригинал As Double = радианы_в_градусы(Math.Atan2(Y, X))
        If Курс_на_точку_оригинал < 0 Then Курс_на_точку_оригинал = Курс_на_точку_оригинал + 360

        Dim y1 As Double
        Dim x1 As Double
        ' The second block repeats Курс_на_точку2 inline and yields the final bearing at point 2.
        Dim b1 As Double = градусы_в_радианы(град_мин_сек_в_дес_дробь(широта2))  'начало b1    
        Dim a1 As Double = градусы_в_радианы(град_мин_сек_в_дес_дробь(широта1))  '        / \
        Dim d1 As Double = градусы_в_радианы(град_мин_сек_в_дес_дробь(долгота2))  '      /    \
        Dim c1 As Double = градусы_в_радианы(град_мин_сек_в_дес_дробь(долгота1))  '     /       \
        y1 = Math.Sin(c1 - d1) * Math.Cos(a1) '                                          a1___________d1
        x1 = Math.Cos(b1) * Math.Sin(a1) - Math.Sin(b1) * Math.Cos(a1) * Math.Cos(c1 - d1) 'конец c1 b1
        Dim Курс_на_точку2 As Double = (радианы_в_градусы(Math.Atan2(y1, x1)) + 180)
        If Курс_на_точку2 < 0 Then Курс_на_точку2 = Курс_на_точку2 + 360

        ' Averages the initial bearing at point 1 and the final bearing at point 2 across north, then
        ' rounds to Integer: 80 and 100 give 90, 350 and 10 give 0.
        If Курс_на_точку2 - Курс_на_точку_оригинал > 180 Then Курс_на_точку2 -= 360
        If Курс_на_точку_оригинал - Курс_на_точку2 > 180 Then Курс_на_точку2 += 360
        ' Adding 360 before Mod covers an average that has gone negative: 5 and 345 turn the
        ' second bearing into −15, the average is −5, and (−5 + 360) Mod 360 = 355.
        Return ((Курс_на_точку_оригинал + Курс_на_точку2) / 2 + 360) Mod 360
    End Function
    ''' <summary>
    ''' Converts a longitude difference into latitude-sized degrees by multiplying by the cosine of
    ''' the mean latitude, so east-west and north-south offsets share one scale. Example: X = 2 at
    ''' 60° for both latitudes gives 2 × 0.5 = 1.
    ''' </summary>
    Public Function Поправка_на_широту(ByVal X As Double, ByVal Широта As Double, ByVal Начальная_широта As Double) As Double 'на вход подать начальную X, широту, начальную широту. На выходе поправка на широту.
        Dim Средняя_широта As Double = (Широта + Начальная_широта) / 2
        Поправка_на_широту = X * Math.Cos(градусы_в_радианы(Средняя_широта))
    End Function
#End Region

#Region "Чтение и обработка файлов"
    ''' <summary>
    ''' Scans the plan file line by line and takes each value by tag substring rather than with an
    ''' XML parser, so each tag must sit on its own line. wp is the shared waypoint index and is not
    ''' reset here.
    ''' </summary>
    Public Sub Читаем_план_полета()
        If File.Exists(PLN) = True Then
            Dim поток As New StreamReader(PLN, System.Text.Encoding.Default)
            Do While (поток.Peek <> -1)
                Dim листаем_файл_План_полета As String
                листаем_файл_План_полета = поток.ReadLine
                If InStr(листаем_файл_План_полета, "<FPType>") <> 0 Then FPType = xml_значение(листаем_файл_План_полета, "FPType")
                If InStr(листаем_файл_План_полета, "<CruisingAlt>") <> 0 Then CruisingAlt = xml_значение(листаем_файл_План_полета, "CruisingAlt")
                If InStr(листаем_файл_План_полета, "<DepartureID>") <> 0 Then DepartureID = xml_значение(листаем_файл_План_полета, "DepartureID")
                If InStr(листаем_файл_План_полета, "<DepartureLLA>") <> 0 Then DepartureLLA = xml_значение(листаем_файл_План_полета, "DepartureLLA")
                If InStr(листаем_файл_План_полета, "<DepartureName>") <> 0 Then DepartureName = xml_значение(листаем_файл_План_полета, "DepartureName")
                If InStr(листаем_файл_План_полета, "<DestinationID>") <> 0 Then DestinationID = xml_значение(листаем_файл_План_полета, "DestinationID")
                If InStr(листаем_файл_План_полета, "<DestinationLLA>") <> 0 Then DestinationLLA = xml_значение(листаем_файл_План_полета, "DestinationLLA")
                If InStr(листаем_файл_План_полета, "<DestinationName>") <> 0 Then DestinationName = xml_значение(листаем_файл_План_полета, "DestinationName")
                If InStr(листаем_файл_План_полета, "<DeparturePosition>") <> 0 Then Позиция = xml_значение(листаем_файл_План_полета, "DeparturePosition")
                ' Waypoint type and position are stored at the current wp, and only ICAOIdent
                ' advances wp, so within each waypoint block ICAOIdent must come after the other
                ' two tags.
                If InStr(листаем_файл_План_полета, "<ATCWaypointType>") <> 0 Then ATCWaypointType(wp) = xml_значение(листаем_файл_План_полета, "ATCWaypointType")
                If InStr(листаем_файл_План_полета, "<WorldPosition>") <> 0 Then WaypointPos(wp) = xml_значение(листаем_файл_План_полета, "WorldPosition") 'широта, долгота, высота
                If InStr(листаем_файл_План_полета, "<ICAOIdent>") <> 0 Then Waypoint(wp) = xml_значение(листаем_файл_План_полета, "ICAOIdent") : wp += 1
                ' When wp passes the upper bound, all five waypoint arrays grow together to wp, so
                ' every index below wp stays valid in each of them.
                If wp > UBound(Waypoint) Then ReDim Preserve ATCWaypointType(wp), WaypointPos(wp), Waypoint(wp), Waypoint_широта(wp), Waypoint_долгота(wp)
            Loop
            поток.Close()
        End If
        ' This runs even when the file is missing, using whatever DepartureLLA and DestinationLLA
        ' already hold. Each must contain at least one comma, or index 1 is out of range.
        Dim разделенный_массив() As String = DepartureLLA.Split(",")
        Departure_широта = разделенный_массив(0)
        Departure_долгота = разделенный_массив(1)
        Dim разделенный_массив2() As String = DestinationLLA.Split(",")
        Destination_широта = разделенный_массив2(0)
        Destination_долгота = разделенный_массив2(1)
        Dim I As Integer
        ' Only indices 0 to wp−1 hold complete waypoints; each WorldPosition is split into
        ' latitude and longitude strings, and the altitude after the second comma is ignored.
        For I = 0 To wp - 1
            Dim разделенный_массив3() As String = WaypointPos(I).Split(",")
            Waypoint_широта(I) = разделенный_массив3(0)
            Waypoint_долгота(I) = разделенный_массив3(1)
        Next
        Направление_полета = Курс_на_точку(Departure_широта, Departure_долгота, Destination_широта, Destination_долгота)

    End Sub
    ''' <summary>
    ''' Collects NDB rows for the destination airport into the two-dimensional NDB array. The count
    ''' is reset to 0 on each call, and rows are written without resizing, so the matches must fit
    ''' NDB's declared first dimension.
    ''' </summary>
    Public Sub Читаем_PPT_NDB()
        Dim файл_PTT_NDB As String = Appfolder & "\" & "PTT_NDB.dat"
        If File.Exists(файл_PTT_NDB) = True Then
            Dim поток As New StreamReader(файл_PTT_NDB)
            Dim строка As String
            Количество_NDB = 0
            Do While (поток.Peek <> -1)
                строка = поток.ReadLine
                ' A substring test on "APT_ID=[" plus the ID followed by "]" keeps the match to
                ' the exact destination ID.
                If InStr(строка, "APT_ID=[" & DestinationID & "]") <> 0 Then
                    Dim поля As String() = строка.Split("]")
                    ' Fields are cut by fixed prefix lengths after splitting on "]", so the column
                    ' order and prefix widths must match the file exactly. The dot becomes the
                    ' current culture's decimal separator. Slot 0 takes field 1 and slot 1 takes
                    ' field 0.
                    NDB(Количество_NDB, 0) = поля(1).Remove(0, 6).Replace(".", Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator)
                    NDB(Количество_NDB, 1) = поля(0).Remove(0, 5).Replace(".", Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator)
                    NDB(Количество_NDB, 2) = поля(2).Remove(0, 10)
                    NDB(Количество_NDB, 3) = поля(3).Remove(0, 7)
                    ' Field 6 loses its 7-character prefix and is divided by 1000 through implicit
                    ' string-to-number conversion, so it must be numeric in the current culture.
                    NDB(Количество_NDB, 4) = поля(6).Remove(0, 7) / 1000
                    Количество_NDB += 1
                End If
            Loop
            поток.Close()
        End If
    End Sub
    ''' <summary>
    ''' Reads the semicolon-separated nav-data file for the departure and destination airport names
    ''' and the destination's runways. Names default to "НЕТ ДАННЫХ" when no AP line matches.
    ''' </summary>
    Public Sub Читаем_ARPT_RWY()
        If File.Exists(файл_NAV_DATA) = True Then
            Dim поток As New StreamReader(файл_NAV_DATA)
            Dim строка As String
            Dim считываем_полосы As Boolean
            DepartureAP = "НЕТ ДАННЫХ"
            DestinationAP = "НЕТ ДАННЫХ"
            Do While (поток.Peek <> -1)
                строка = поток.ReadLine
                ' StartsWith is a prefix test, so an ID "ABC" also matches a line "AP;ABCD". After
                ' a match, the next line is read at once so the runway test below sees it in the
                ' same pass.
                If строка.StartsWith("AP;" & DepartureID) = True Then
                    Dim поля As String() = строка.Split(";")
                    DepartureAP = поля(2) ' название аэропорта вылета
                    считываем_полосы = False
                    строка = поток.ReadLine
                End If
                ' The destination line switches runway reading on; the line after it is read
                ' immediately and is the first candidate RW line.
                If строка.StartsWith("AP;" & DestinationID) = True Then
                    считываем_полосы = True
                    Dim поля As String() = строка.Split(";")
                    DestinationAP = поля(2) ' название аэропорта назначения
                    строка = поток.ReadLine
                End If
                ' Runway lines are read only while they directly follow the destination AP line;
                ' the departure AP line or the first line not starting with "RW;" ends the block.
                ' количество_полос is not reset here, so a second call appends.
                If считываем_полосы = True Then
                    ' RW fields: 1 is the number, 2 and 3 are the threshold coordinates, 5 is
                    ' divided by 100, 6 is the course, and 8 is multiplied by 0.3048 to turn feet
                    ' into metres.
                    If строка.StartsWith("RW;") = True Then
                        Dim поля() As String = строка.Split(";")
                        номер_полосы(количество_полос) = поля(1) 'номер полосы
                        Широта_торца_полосы(количество_полос) = поля(2).Replace(".", Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator) 'широта торца полосы
                        Долгота_торца_полосы(количество_полос) = поля(3).Replace(".", Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator) 'долгота торца полосы
                        частота_ИЛС_полосы(количество_полос) = поля(5) / 100 'частота ИЛС полосы если есть
                        курс_полосы(количество_полос) = поля(6) 'курс
                        длина_полосы(количество_полос) = поля(8) * 0.3048 'длина полосы
                        количество_полос += 1
                    Else : считываем_полосы = False
                    End If
                End If
            Loop
            поток.Close()
        End If
    End Sub
#End Region

#Region "Создание карт, картинок, шкал"
    ''' <summary>
    ''' Draws the route as a 512-pixel-wide PNG. Offsets are taken from waypoint 0 in degrees, with
    ''' longitude scaled by Поправка_на_широту, and the larger of the two spans is fitted to 400 px.
    ''' </summary>
    Public Sub создание_карты_схемы_плана_полета()
        Dim самая_маленькая_долгота As Decimal = 0
        Dim самая_маленькая_широта As Decimal = 0
        Dim самая_большая_долгота As Decimal = 0
        Dim самая_большая_широта As Decimal = 0
        Dim I As Integer
        For I = 1 To wp - 1
            Dim смещение_X As Decimal = (град_мин_сек_в_дес_дробь(Waypoint_долгота(I)) - град_мин_сек_в_дес_дробь(Waypoint_долгота(0)))
            Dim смещение_Y As Decimal = (град_мин_сек_в_дес_дробь(Waypoint_широта(I)) - град_мин_сек_в_дес_дробь(Waypoint_широта(0)))
            смещение_X = Поправка_на_широту(смещение_X, град_мин_сек_в_дес_дробь(Waypoint_широта(I)), град_мин_сек_в_дес_дробь(Waypoint_широта(0)))
            ' Every bound starts at 0, so waypoint 0 always lies inside the box.
            If смещение_X < самая_маленькая_долгота Then самая_маленькая_долгота = смещение_X
            If смещение_Y < самая_маленькая_широта Then самая_маленькая_широта = смещение_Y
            If смещение_X > самая_большая_долгота Then самая_большая_долгота = смещение_X
            If смещение_Y > самая_большая_широта Then самая_большая_широта = смещение_Y
        Next
        ' L is the east-west span and K the north-south span of the box. Example: L = 3.2 and K =
        ' 1.5 give PixelsPerDegree = 125 and a bitmap height of CInt(1.5 × 125 + 80) = 268.
        Dim L As Decimal = Math.Abs(самая_большая_долгота - самая_маленькая_долгота)
        Dim K As Decimal = Math.Abs(самая_большая_широта - самая_маленькая_широта)
        Dim PixelsPerDegree As Integer = 1
        Dim StartX As Integer = 50
        Dim StartY As Integer = 0
        If L > K Then
            ' PixelsPerDegree is an Integer, so 400 / L is rounded. StartX shifts right by the
            ' most western offset so that it lands 50 px from the left edge.
            PixelsPerDegree = 400 / L 'вычисляем коэффициент умножения
            StartX = 50 + Math.Abs(самая_маленькая_долгота) * PixelsPerDegree
            StartY = самая_большая_широта * PixelsPerDegree + 40
        Else
            ' When the north-south span is the larger one, the left margin is 100 px instead of
            ' 50. StartY always keeps 40 px above the most northern point.
            PixelsPerDegree = 400 / K 'вычисляем коэффициент умножения
            StartX = 100 + Math.Abs(самая_маленькая_долгота) * PixelsPerDegree
            StartY = самая_большая_широта * PixelsPerDegree + 40
        End If
        Dim Bmp As New Bitmap(512, CInt(K * PixelsPerDegree + 80))
        Dim g As Graphics = Graphics.FromImage(Bmp)
        g.DrawRectangle(Pens.Black, 0, 0, 511, K * PixelsPerDegree + 79)
        Dim Pen_Blue As New Pen(Color.Blue, 2) 'Карандаш для линий маршрута
        For I = 0 To wp - 1
            Dim aX2 As Decimal = град_мин_сек_в_дес_дробь(Waypoint_долгота(I)) - град_мин_сек_в_дес_дробь(Waypoint_долгота(0))
            aX2 = Поправка_на_широту(aX2, град_мин_сек_в_дес_дробь(Waypoint_широта(I)), град_мин_сек_в_дес_дробь(Waypoint_широта(0)))
            aX2 = StartX + aX2 * PixelsPerDegree
            ' Subtracting from StartY puts north up, since screen Y grows downward.
            Dim aY2 As Decimal = StartY - (град_мин_сек_в_дес_дробь(Waypoint_широта(I)) - град_мин_сек_в_дес_дробь(Waypoint_широта(0))) * PixelsPerDegree
            ' Waypoint 0 has no predecessor, so segments are drawn from the previous point to this
            ' one, starting with I = 1.
            If I = 0 Then Continue For
            Dim aX1 As Decimal = град_мин_сек_в_дес_дробь(Waypoint_долгота(I - 1)) - град_мин_сек_в_дес_дробь(Waypoint_долгота(0))
            aX1 = Поправка_на_широту(aX1, град_мин_сек_в_дес_дробь(Waypoint_широта(I - 1)), град_мин_сек_в_дес_дробь(Waypoint_широта(0)))
            aX1 = StartX + aX1 * PixelsPerDegree
            Dim aY1 As Decimal = StartY - (град_мин_сек_в_дес_дробь(Waypoint_широта(I - 1)) - град_мин_сек_в_дес_дробь(Waypoint_широта(0))) * PixelsPerDegree
            aX2 = град_мин_сек_в_дес_дробь(Waypoint_долгота(I)) - град_мин_сек_в_дес_дробь(Waypoint_долгота(0))
            aX2 = Поправка_на_широту(aX2, град_мин_сек_в_дес_дробь(Waypoint_широта(I)), град_мин_сек_в_дес_дробь(Waypoint_широта(0)))
            aX2 = StartX + aX2 * PixelsPerDegree
            aY2 = StartY - (град_мин_сек_в_дес_дробь(Waypoint_широта(I)) - град_мин_сек_в_дес_дробь(Waypoint_широта(0))) * PixelsPerDegree
            g.DrawLine(Pen_Blue, aX1, aY1, aX2, aY2)
        Next
        ' Markers are drawn in a second pass so that they sit on top of every route line. Labels
        ' are numbered from 1 and drawn at the marker centre.
        For I = 0 To wp - 1
            Dim aX1 As Decimal = град_мин_сек_в_дес_дробь(Waypoint_долгота(I)) - град_мин_сек_в_дес_дробь(Waypoint_долгота(0))
            aX1 = Поправка_на_широту(aX1, град_мин_сек_в_дес_дробь(Waypoint_широта(I)), град_мин_сек_в_дес_дробь(Waypoint_широта(0)))
            aX1 = StartX + aX1 * PixelsPerDegree
            Dim aY1 As Decimal = StartY - (град_мин_сек_в_дес_дробь(Waypoint_широта(I)) - град_мин_сек_в_дес_дробь(Waypoint_широта(0))) * PixelsPerDegree
            g.FillEllipse(Brushes.Red, aX1 - 4, aY1 - 4, 8, 8)
            g.DrawEllipse(Pens.DarkRed, aX1 - 4, aY1 - 4, 8, 8)
            g.FillEllipse(Brushes.White, aX1 - 3, aY1 - 3, 3, 3)
            Табличка_Подпись_точки_план_полета(g, I + 1, Waypoint(I), aX1, aY1)
        Next
        Bmp.Save(Appfolder & "\" & "0.png")
        Pen_Blue.Dispose()
        g.Dispose()
        Bmp.Dispose()
    End Sub
    ''' <summary>
    ''' Composes a 218×218 compass image with one runway strip for each runway entry, then saves it
    ''' under a name that includes Номер.
    ''' </summary>
    Public Sub Создание_картинки_полосы_на_компасе()
        Dim Bmp As New Bitmap(218, 218)
        Dim g As Graphics = Graphics.FromImage(Bmp)
        Dim Compas As New Bitmap(My.Resources.Compas)
        Dim Runway As New Bitmap(My.Resources.Runway)
        Dim center As New Bitmap(My.Resources.Center)
        g.DrawImage(Compas, 0, 0)
        ' The origin moves to the centre (109, 109) so that each RotateTransform turns a strip
        ' around the compass centre.
        g.TranslateTransform(109, 109)
        Dim курс_полосы As Integer = 34
        Dim I As Integer
        ' Runway entries 1 through количество_полос−1 are drawn, and entry 0 is not.
        For I = 1 To количество_полос - 1
            курс_полосы = Val(номер_полосы(I)) * 10 - 90 + 180
            g.RotateTransform(курс_полосы)
            g.DrawImage(Runway, 0, 0)
            ' Flipping Y with ScaleTransform(1, −1) draws the same strip mirrored across its axis.
            ' The second flip and the reverse rotation restore the matrix for the next runway.
            g.ScaleTransform(1, -1)
            g.DrawImage(Runway, 0, 0)
            g.ScaleTransform(1, -1)
            g.RotateTransform(-курс_полосы)
        Next
        ' The origin is shifted by 11 px on each axis before the centre image is drawn over the
        ' strips.
        g.TranslateTransform(-11, -11)
        g.DrawImage(center, 0, 0)
        Bmp.Save(Appfolder & "\" & "Runways" & Номер & ".png")
        g.Dispose()
        Compas.Dispose()
        Runway.Dispose()
        center.Dispose()
        Bmp.Dispose()
    End Sub
#End Region

End Class
