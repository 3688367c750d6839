' Locates the flight simulator install folder from the registry, redraws the load and fuel bars,
' and edits flight plan (.PLN) files: choosing a plan, building a reversed return plan, raising a
' low cruising altitude, switching VFR to IFR, and copying a departure position from another plan.
' It also writes checklist and reference pages into the aircraft folder, and converts coordinates
' between degree strings and decimal degrees. Shared form state ties these together: PLN holds the
' current plan path, and every plan editor reads that file fully into memory before rewriting it
' in UTF-8. After PLN changes, the code calls Создаем_Html; the button handlers then save the
' config and reload the checklist page in WebBrowser1.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Загрузка данных из симулятора"
    ''' <summary>
    ''' Reads a fixed series of registry values and assigns simroot each time one exists, so the
    ''' last value found wins. For example, with both FSX and Prepar3D v4 installed, the v4
    ''' SetupPath replaces the FSX path, and the Steam Install_Path checked at the end overrides
    ''' everything. GetValue returns Nothing both for a missing value and for a missing key, so an
    ''' absent product just leaves simroot unchanged. Each present value is read twice, once to test
    ''' and once to assign.
    ''' </summary>
    Sub получение_корневой_папки_сима()

        'Проверяем наличие параметра FSX "AppPath" в реестре, если его нет, то пробуем другой путь
        'Если ключа нет в реестре, то программа вернет ошибку, поэтому в этом случае переходим к следующей строке
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Microsoft Games\Flight Simulator\10.0", "AppPath", Nothing) Is Nothing Then
        Else
            simroot = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Microsoft Games\Flight Simulator\10.0", "AppPath", Nothing)
        End If

        'Проверяем наличие параметра "SetupPath" в реестре, если его нет, то пробуем другой путь
        If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\microsoft games\flight simulator\10.0", "SetupPath", Nothing) Is Nothing Then
        Else
            simroot = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\microsoft games\flight simulator\10.0", "SetupPath", Nothing)
        End If

        'Проверяем наличие параметра Prepar3D "AppPath" в реестре, если его нет, то пробуем другой путь
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Lockheed Martin\Prepar3D v1", "AppPath", Nothing) Is Nothing Then
        Else
            simroot = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Lockheed Martin\Prepar3D v1", "AppPath", Nothing)
        End If

        'Проверяем наличие параметра "SetupPath" в реестре, если его нет, то пробуем другой путь
        If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Lockheed Martin\Prepar3D v1", "SetupPath", Nothing) Is Nothing Then
        Else
            simroot = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Lockheed Martin\Prepar3D v1", "SetupPath", Nothing)
        End If


        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Lockheed Martin\Prepar3D v2", "AppPath", Nothing) Is Nothing Then
        Else
            simroot = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Lockheed Martin\Prepar3D v2", "AppPath", Nothing)
        End If

        If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Lockheed Martin\Prepar3D v2", "SetupPath", Nothing) Is Nothing Then
        Else
            simroot = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Lockheed Martin\Prepar3D v2", "SetupPath", Nothing)
        End If


        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Lockheed Martin\Prepar3D v3", "AppPath", Nothing) Is Nothing Then
        Else
            simroot = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Lockheed Martin\Prepar3D v3", "AppPath", Nothing)
        End If

        If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Lockheed Martin\Prepar3D v3", "SetupPath", Nothing) Is Nothing Then
        Else
            simroot = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Lockheed Martin\Prepar3D v3", "SetupPath", Nothing)
        End If

        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Lockheed Martin\Prepar3D v4", "AppPath", Nothing) Is Nothing Then
        Else
            simroot = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Lockheed Martin\Prepar3D v4", "AppPath", Nothing)
        End If

        ' Unlike the v1 to v3 machine-wide lookups, the v4 SetupPath is read from outside the
        ' Wow6432Node branch.
        If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Lockheed Martin\Prepar3D v4", "SetupPath", Nothing) Is Nothing Then
        Else
            simroot = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Lockheed Martin\Prepar3D v4", "SetupPath", Nothing)
        End If

        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Microsoft Games\Flight Simulator - Steam Edition\10.0", "AppPath", Nothing) Is Nothing Then
        Else
            simroot = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Microsoft Games\Flight Simulator - Steam Edition\10.0", "AppPath", Nothing)
        End If

        'Для версии FSX Steam edition в домашнем каталоге FSX нет папки "Aircraft". Проверяем наличие параметра FSX SE "Install_Path" в реестре
        If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\DovetailGames\FSX", "Install_Path", Nothing) Is Nothing Then
        Else
            ' Only this value gets a trailing backslash appended; every other path is stored
            ' exactly as the registry returns it.
            simroot = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\DovetailGames\FSX", "Install_Path", Nothing) & "\"
        End If

        ' simroot is not cleared at the start of the method, so this warning appears only if it
        ' was already empty or Nothing before the call and no registry value matched.
        If simroot = "" Then
            MsgBox("Симулятор в системе не установлен")
        End If


        '64-битные программы ищут ключ "SetupPath" в папке "Wow6432Node", 32-битные программы ищут в реестре ключе "AppPath"
    End Sub
#End Region

#Region "Работа с диаграммой и XML"
    ''' <summary>
    ''' Computes the takeoff weight as a fixed 241720 plus the load and fuel text boxes, and sizes
    ''' two 35-pixel-high bars at 1 pixel per 1000 units. Val reads leading digits only and gives 0
    ''' for non-numeric text. Example: load 30000 and fuel 50000 give a weight of 321720, a load bar
    ''' at X 275 that is 30 wide, and a fuel bar at X 305 that is 50 wide.
    ''' </summary>
    Sub обновление_диаграммы()
        Dim диаграмма_топлива_размер As New Size
        Dim диаграмма_топлива_положение As New Point
        диаграмма_топлива_размер.Height = 35

        'Рассчитываем фактический вес
        вес_фактический = 241720 + Val(TextBox_Total_Load.Text) + Val(TextBox_топливо.Text)

        'Задаем черный цвет, на случай если вес выше 180т, а ранее заливку мы сделали оранжевой
        TextBox_топливо.ForeColor = Color.Black

        '(275,112) - координаты верхней левой точки заливки полоски нагрузки в подсчете фактического веса на вкладке "Нагрузка и расчет веса"
        диаграмма_топлива_положение.X = 275
        диаграмма_топлива_положение.Y = 112
        диаграмма_топлива_размер.Width = Val(TextBox_Total_load.Text) / 1000
        PictureBox_Total_Load.Left = диаграмма_топлива_положение.X
        PictureBox_Total_Load.Size = диаграмма_топлива_размер
        TextBox_взлетный_вес.Text = вес_фактический

        'смещаем заливку веса топлива к полоске всей нагрузки
        диаграмма_топлива_положение.X = 275 + CInt(Val(TextBox_Total_Load.Text) / 1000)
        диаграмма_топлива_размер.Width = Val(TextBox_топливо.Text) / 1000
        PictureBox_топливо.Left = диаграмма_топлива_положение.X
        PictureBox_топливо.Size = диаграмма_топлива_размер

    End Sub
#End Region

#Region "Выбор плана полета или обратный полет"
    ''' <summary>
    ''' Handles picking a plan. It resets the speed-calculation flag, lets the user choose a .PLN
    ''' file, stores its path in PLN and calls Создаем_Html. It then checks altitude and plan type,
    ''' saves the config and reloads the checklist page. The altitude and VFR checks read
    ''' CruisingAlt and FPType after Создаем_Html, so those values must describe the newly chosen
    ''' plan by then.
    ''' </summary>
    Private Sub Кнопка_Выбрать_План_полета(sender As Object, e As EventArgs) Handles Button3.Click
        Кнопка_расчет_скоростей = False

        ' The current directory is changed only when the folder exists, while InitialDirectory is
        ' set either way.
        If Directory.Exists(Путь_к_планам) Then
            Directory.SetCurrentDirectory(Путь_к_планам)
        End If

        OpenFileDialog2.Filter = "Планы полетов |*.PLN"
        OpenFileDialog2.InitialDirectory = Путь_к_планам
        OpenFileDialog2.FileName = ""

        ' Cancelling leaves PLN, the label and the config exactly as they were.
        If OpenFileDialog2.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' GetName keeps the file name with its extension, and the next line strips the extension.
        ' For example, "C:\Plans\IFR A to B.PLN" becomes "IFR A to B".
        PLN_без_пути = FileIO.FileSystem.GetName(OpenFileDialog2.FileName)
        PLN_без_пути = Path.GetFileNameWithoutExtension(PLN_без_пути)
        Label_PLN.Text = PLN_без_пути
        PLN = OpenFileDialog2.FileName

        Создаем_Html()

        Эшелон_слишком_мал = False

        'Проверяем эшелон полета
        If CruisingAlt < 30000 Then
            Смена_эшелона()
        End If

        'Проверяем тип плана
        If FPType = "VFR" Then
            Смена_типа_плана()
        End If

        обновление_файла_конфига()
        WebBrowser1.Navigate(AircraftPath & "\l1011_check.htm")
    End Sub

    ''' <summary>
    ''' Builds or loads the return plan in the current plan's folder, named from the swapped airport
    ''' names. For example, departure "Moscow" and destination "Sochi" give "IFR Sochi to
    ''' Moscow.PLN". If that file exists, Yes loads it, No goes on to recreate and overwrite it, and
    ''' Cancel keeps the current plan. Both Yes and Cancel jump straight to the config save and skip
    ''' the GATE 1 notice.
    ''' </summary>
    Private Sub Кнопка_Обратно(sender As Object, e As EventArgs) Handles Button1.Click

        Кнопка_расчет_скоростей = False

        Dim новое_имя_файла As String
        Dim Путь_к_новому_плану_обратного_полета As String
        Путь_к_новому_плану_обратного_полета = Path.GetDirectoryName(PLN)
        новое_имя_файла = "IFR " & DestinationName & " to " & DepartureName & ".PLN"

        'Проверяем наличие уже существующего файла в исходной папке (где файл открытого плана)
        If File.Exists(Путь_к_новому_плану_обратного_полета & "\" & новое_имя_файла) Then

            Dim MsgBox_обратный_полет_есть As MsgBoxResult
            MsgBox_обратный_полет_есть = MsgBox("План """ & новое_имя_файла.Replace(".PLN", "") & """ уже существует." & vbNewLine & vbNewLine & "Нажмите ""Да"", чтобы загрузить существующий план " &
                            "или ""Нет"", чтобы создать новый обратный план на основе открытого плана.", _
                             MsgBoxStyle.YesNoCancel + MsgBoxStyle.Information, "Внимание!")

            If MsgBox_обратный_полет_есть = vbYes Then
                'Загружаем существующий план

                PLN = Путь_к_новому_плану_обратного_полета & "\" & новое_имя_файла
                PLN_без_пути = Path.GetFileNameWithoutExtension(PLN)
                Label_PLN.Text = PLN_без_пути
                Создаем_Html()
                GoTo Обновление_конфига

            ElseIf MsgBox_обратный_полет_есть = vbNo Then
                'Продолжаем, чтобы создать обратный план (идем в следующий IF)

            Else
                GoTo Обновление_конфига
            End If

        Else
        End If

        'Проверяем существующий эшелон полета
        'Определяем рекомендуемый эшелон
        Dim Эшелон_обратного_полета As Integer
        Эшелон_обратного_полета = 0
        ' The recommended level depends on heading and route length. A heading of 180 or less
        ' gives 35000 below 650 and 38000 otherwise; other headings give 33000 or 36000. For
        ' example, heading 270 with length 800 gives 36000. The pairs are swapped relative to
        ' Смена_эшелона, which matches a return leg flown on the reverse heading.
        If Направление_полета <= 180 Then
            If Протяженность_трассы < 650 Then
                Эшелон_обратного_полета = 35000
            Else
                Эшелон_обратного_полета = 38000
            End If
        Else
            If Протяженность_трассы < 650 Then
                Эшелон_обратного_полета = 33000
            Else
                Эшелон_обратного_полета = 36000
            End If
        End If

        Dim MsgBox_высота_обратного_полета As MsgBoxResult

        ' Yes builds the plan at the recommended level and No keeps CruisingAlt. Cancel creates
        ' nothing and instead restores PLN from the config.
        MsgBox_высота_обратного_полета = MsgBox("Изменить эшелон " & CruisingAlt & " ft на рекомендуемый для обратного полета " & Эшелон_обратного_полета & " ft?", _
                MsgBoxStyle.YesNoCancel + MsgBoxStyle.Information, "Внимание!")

        If MsgBox_высота_обратного_полета = vbYes Then
            Создаем_обратный_план(Эшелон_обратного_полета)
            PLN_без_пути = Path.GetFileNameWithoutExtension(PLN)
            Label_PLN.Text = PLN_без_пути
            Создаем_Html()

        ElseIf MsgBox_высота_обратного_полета = vbNo Then
            Создаем_обратный_план(CruisingAlt)
            PLN_без_пути = Path.GetFileNameWithoutExtension(PLN)
            Label_PLN.Text = PLN_без_пути
            Создаем_Html()

        ElseIf MsgBox_высота_обратного_полета = vbCancel Then
            ' Reads record 6 of the config file into PLN, so the form falls back to the plan path
            ' stored there.
            FileOpen(1, файл_конфига, OpenMode.Random)
            FileGet(1, PLN, 6)
            FileClose(1)

            PLN_без_пути = Path.GetFileNameWithoutExtension(PLN)
            Label_PLN.Text = PLN_без_пути
            Создаем_Html()
        End If

        MsgBox("Для созданного плана полета назначена стартовая стоянка ""GATE 1"". Рекомендуется изменить стоянку, указав реальную. Для изменения стоянки нажмите кнопку ""GATE 1"".")

Обновление_конфига:
        обновление_файла_конфига()
        WebBrowser1.Navigate(AircraftPath & "\l1011_check.htm")
    End Sub

    ''' <summary>
    ''' Writes a return plan: the departure and destination fields are swapped and the waypoints are
    ''' emitted in reverse order. PLN is pointed at the new file before writing, so callers that use
    ''' PLN afterwards work on the return plan. Each waypoint block runs from a line containing
    ''' "&lt;ATCWaypoint id=" to its closing tag.
    ''' </summary>
    Sub Создаем_обратный_план(ByVal Эшелон As Integer)
        ' Slots 0 to 50 grow as a longer plan needs them; the closing tag is not stored and is
        ' written back after each waypoint.
        Dim Точки_пути(50) As String
        Dim Номер_точки_пути As Integer
        Номер_точки_пути = 0

        'Создаем массив путевых точек (3.ReadLine - "<ATCWaypoint id="UDV01">")
        Dim reader As New System.IO.StreamReader(PLN)
        Dim pathPoint As String
        ' Lines outside waypoint blocks are also appended to the current slot. Header lines are
        ' discarded when the opening line overwrites that slot, and trailing lines pile up in the
        ' slot past the last waypoint, which the writer never emits.
        While reader.Peek <> -1
            pathPoint = reader.ReadLine
            If InStr(pathPoint, "<ATCWaypoint id=") Then
                Точки_пути(Номер_точки_пути) = pathPoint
                ' Reading ahead here keeps the opening line from also being appended to the slot
                ' by the Else branch below.
                pathPoint = reader.ReadLine
            End If
            If InStr(pathPoint, "</ATCWaypoint>") Then
                Номер_точки_пути = Номер_точки_пути + 1
                ' The array grows by one only when the count passes the bound. For example,
                ' closing the 51st waypoint makes the index 51 and resizes the array to 52 slots.
                If Номер_точки_пути > UBound(Точки_пути) Then ReDim Preserve Точки_пути(Номер_точки_пути)
            Else
                Точки_пути(Номер_точки_пути) = Точки_пути(Номер_точки_пути) & vbNewLine & pathPoint
            End If
        End While
        reader.Close()

        Dim Путь_к_новому_плану_обратного_полета As String
        Dim новое_имя_файла As String
        Путь_к_новому_плану_обратного_полета = Path.GetDirectoryName(PLN)
        новое_имя_файла = "IFR " & DestinationName & " to " & DepartureName & ".PLN"
        ' Opening with append set to False replaces any existing file of that name.
        PLN = Путь_к_новому_плану_обратного_полета & "\" & новое_имя_файла

        Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("utf-8")

        Dim writer As New StreamWriter(PLN, False, encoding)
        writer.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>" & vbNewLine & vbNewLine & "<SimBase.Document Type=""AceXML"" version=""1,0"">" & vbNewLine & _
                         "    <Descr>AceXML Document</Descr>" & vbNewLine & "    <FlightPlan.FlightPlan>")

        ' The title, description, IDs, coordinates and names all take the opposite end's values
        ' from the loaded plan. The departure position is fixed to GATE 1, which is why
        ' Кнопка_Обратно warns about it afterwards.
        writer.WriteLine("        <Title>" & DestinationID & " to " & DepartureID & "</Title>")
        writer.WriteLine("        <FPType>IFR</FPType>")
        writer.WriteLine("        <RouteType>HighAlt</RouteType>")
        writer.WriteLine("        <CruisingAlt>" & Эшелон & "</CruisingAlt>")
        writer.WriteLine("        <DepartureID>" & DestinationID & "</DepartureID>")
        writer.WriteLine("        <DepartureLLA>" & DestinationLLA & "</DepartureLLA>")
        writer.WriteLine("        <DestinationID>" & DepartureID & "</DestinationID>")
        writer.WriteLine("        <DestinationLLA>" & DepartureLLA & "</DestinationLLA>")
        writer.WriteLine("        <Descr>" & DestinationID & ", " & DepartureID & "</Descr>")
        writer.WriteLine("        <DeparturePosition>GATE 1</DeparturePosition>")
        writer.WriteLine("        <DepartureName>" & DestinationName & "</DepartureName>")
        writer.WriteLine("        <DestinationName>" & DepartureName & "</DestinationName>")

        writer.WriteLine("        <AppVersion>")
        writer.WriteLine("            <AppVersionMajor>10</AppVersionMajor>")
        writer.WriteLine("            <AppVersionBuild>61637</AppVersionBuild>")
        writer.WriteLine("        </AppVersion>")
        Dim Индекс_точки As Integer
        ' Slots are written from the last collected to the first. For example, waypoints A, B and
        ' C held in slots 0 to 2 (count 3) come out as C, B, A.
        For Индекс_точки = Номер_точки_пути - 1 To 0 Step -1
            writer.WriteLine(Точки_пути(Индекс_точки))
            writer.WriteLine("        </ATCWaypoint>")
        Next
        writer.WriteLine("    </FlightPlan.FlightPlan>")
        writer.WriteLine("</SimBase.Document>")

        writer.Close()
    End Sub
#End Region

#Region "Интеграция в планшет"
    ''' <summary>
    ''' If Aircraft.cfg has the exact line "kb_checklists=", it fills that entry and an empty
    ''' kb_reference entry with the l1011 page names and rewrites the file. Next it writes the
    ''' embedded reference page into the aircraft folder and shows it in WebBrowser4. If the
    ''' aircraft folder is missing, it instead switches to TabPage3, removes two tabs and tells the
    ''' user.
    ''' </summary>
    Sub Интеграция_в_планшет()

        Dim Наличие_запись_в_Aircraft_cfg As Boolean

        'Проверяем наличие строки kb_checklists= в файле Aircraft.cfg и при наличие меняем ссылку на html в этой строке
        If File.Exists(AircraftPath & "\Aircraft.cfg") Then

            Dim reader As New System.IO.StreamReader(AircraftPath & "\Aircraft.cfg")
            Dim cfgstring As String
            ' This first pass only detects the entry. The match is exact, so a line that is
            ' already filled in, or has extra spaces, does not trigger a rewrite.
            While reader.Peek <> -1
                cfgstring = reader.ReadLine
                If cfgstring = "kb_checklists=" Then
                    Наличие_запись_в_Aircraft_cfg = True
                End If
            End While
            reader.Close()

            If Наличие_запись_в_Aircraft_cfg Then

                ' Reading and writing both use code page 1251, so non-ASCII text in the cfg
                ' round-trips unchanged.
                Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(1251)
                ' Holds at most 2000 lines in slots 1 to 2000; unlike the plan editors, this array
                ' is never grown.
                Dim Конфиг As String() = New String(2000) {}
                Dim Номер_строки_cfg As Integer
                Номер_строки_cfg = 1

                Dim reader2 As New System.IO.StreamReader(AircraftPath & "\Aircraft.cfg", encoding)

                While reader2.Peek <> -1
                    Конфиг(Номер_строки_cfg) = reader2.ReadLine

                    If Конфиг(Номер_строки_cfg) = "kb_checklists=" Then
                        Конфиг(Номер_строки_cfg) = "kb_checklists=l1011_check"
                    End If

                    ' kb_reference is filled only when it is empty and only during a rewrite
                    ' triggered by an empty kb_checklists line.
                    If Конфиг(Номер_строки_cfg) = "kb_reference=" Then
                        Конфиг(Номер_строки_cfg) = "kb_reference=l1011_ref"
                    End If

                    Номер_строки_cfg = Номер_строки_cfg + 1
                End While
                reader2.Close() 'закрываем файл

                Dim Количество_строк_в_cfg As Integer
                Количество_строк_в_cfg = Номер_строки_cfg - 1

                'SetAttributes - снимаем атрибут "только для чтения"
                File.SetAttributes(AircraftPath & "\Aircraft.cfg", FileAttributes.Normal)

                'перезаписываем файл с использованием кодовой страницы 1251
                Dim writer As New StreamWriter(AircraftPath & "\Aircraft.cfg", False, encoding)

                For Номер_строки_cfg = 1 To Количество_строк_в_cfg
                    writer.WriteLine(Конфиг(Номер_строки_cfg))
                Next

                writer.Close()

            End If

        End If

        Dim InfoFile As FileInfo = Nothing

        If Directory.Exists(AircraftPath) Then
            'Удаляем файл, если он меньше ожидаемого размера, перед записью
            If File.Exists(AircraftPath & "\l1011_ref.htm") Then
                InfoFile = New FileInfo(AircraftPath & "\l1011_ref.htm")
                If InfoFile.Length < 9335 Then
                    File.Delete(AircraftPath & "\l1011_ref.htm")
                End If
            End If
            ' The resource bytes are written on every call, replacing whatever file is there.
            File.WriteAllBytes(AircraftPath & "\l1011_ref.htm", My.Resources.l1011_ref)
            WebBrowser4.Navigate(AircraftPath & "\l1011_ref.htm")
        Else
            Me.Show()
            TabControl1.SelectTab(TabPage3)
            ' The tabs are removed from the control rather than hidden.
            TabControl1.TabPages.Remove(TabPage2)
            TabControl1.TabPages.Remove(TabPage5)
            MsgBox("Папка " & AircraftPath & " не найдена. Проверьте настройку пути к самолету во вкладке «Настройки» или установите самолет и перезапустите программу.")
        End If
    End Sub
#End Region

#Region "Управление стоянкой"
    ''' <summary>
    ''' Copies the departure position from another plan the user picks into the current PLN, then
    ''' shows it on the button. If the picked file is not found, or has no DeparturePosition line,
    ''' the default "GATE1" is written instead.
    ''' </summary>
    Sub копирование_стоянки()
        If Directory.Exists(Путь_к_планам) Then
            'Перемещаем курсор в папку планы полетов из конфига
            Directory.SetCurrentDirectory(Путь_к_планам)
        End If

        OpenFileDialog2.Filter = "Планы полетов |*.PLN"
        OpenFileDialog2.InitialDirectory = Путь_к_планам
        OpenFileDialog2.FileName = ""

        If OpenFileDialog2.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' Only the bare file name is kept, so the existence check and the read resolve it against
        ' the process's current directory.
        Dim Путь_к_плану_с_нужно_стоянкой As String
        Путь_к_плану_с_нужно_стоянкой = FileIO.FileSystem.GetName(OpenFileDialog2.FileName)
        Dim стоянка_в_старом_плане As String
        стоянка_в_старом_плане = "GATE1"

        Dim stream As StreamReader
        If File.Exists(Путь_к_плану_с_нужно_стоянкой) Then

            stream = New System.IO.StreamReader(Путь_к_плану_с_нужно_стоянкой)
            Dim строка_xml_старый_план As String
            While stream.Peek <> -1
                строка_xml_старый_план = stream.ReadLine
                ' If several lines match, the last one wins.
                If InStr(строка_xml_старый_план, "<DeparturePosition>") <> 0 Then
                    стоянка_в_старом_плане = xml_значение(строка_xml_старый_план, "DeparturePosition")
                End If
            End While
            stream.Close()
        Else
        End If

        'Начало файла
        Dim xml As String() = New String(500) {}
        Dim Номер_строки As Integer
        Номер_строки = 1

        'Открываем текущий план и заменяем в нем стоянку
        stream = New System.IO.StreamReader(PLN)
        While stream.Peek <> -1
            xml(Номер_строки) = stream.ReadLine
            If InStr(xml(Номер_строки), "<DeparturePosition>") <> 0 Then
                ' The whole line is replaced with fixed indentation, so any other text on that
                ' line is dropped.
                xml(Номер_строки) = "        <DeparturePosition>" & стоянка_в_старом_плане & "</DeparturePosition>"
            End If

            Номер_строки = Номер_строки + 1
            If Номер_строки > UBound(xml) Then ReDim Preserve xml(Номер_строки)
        End While
        stream.Close()

        Dim количество_строк_плюс_1 As Integer
        количество_строк_плюс_1 = Номер_строки - 1

        'Отключаем атрибут только чтение
        File.SetAttributes(PLN, FileAttributes.Normal)

        'перезаписываем файл с использованием кодовой страницы utf-8
        Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("utf-8")
        Dim writer As New StreamWriter(PLN, False, encoding)

        For Номер_строки = 1 To количество_строк_плюс_1
            writer.WriteLine(xml(Номер_строки))
        Next

        writer.Close()

        Кнопка_стоянка.Text = стоянка_в_старом_плане
    End Sub
#End Region

#Region "Обработка эшелона и типа полета"
    ''' <summary>
    ''' Called when a plan's cruising altitude is under 30000. Yes writes a recommended altitude
    ''' into every line holding &lt;CruisingAlt&gt; and rewrites PLN in place. No only sets
    ''' Эшелон_слишком_мал. Cancel restores PLN from record 6 of the config.
    ''' </summary>
    Sub Смена_эшелона()

        Dim MsgBox_высота As MsgBoxResult

        MsgBox_высота = MsgBox("Эшелон " & CruisingAlt & " ft в выбранном плане слишком низкий для данного типа самолета. Задать оптимальный эшелон для этого плана полета?", _
                      MsgBoxStyle.YesNoCancel + MsgBoxStyle.Information, "Внимание!")

        If MsgBox_высота = vbYes Then

            'Проверяем существующий эшелон полета
            'Определяем рекомендуемый эшелон

            Dim Рекомендуемый_эшелон As Integer
            Рекомендуемый_эшелон = 0
            ' A heading of 180 or less gives 33000 for a route length under 650 and 36000
            ' otherwise; other headings give 35000 or 38000. For example, heading 90 with length
            ' 400 gives 33000.
            If Направление_полета <= 180 Then
                If Протяженность_трассы < 650 Then
                    Рекомендуемый_эшелон = 33000
                Else
                    Рекомендуемый_эшелон = 36000
                End If
            Else
                If Протяженность_трассы < 650 Then
                    Рекомендуемый_эшелон = 35000
                Else
                    Рекомендуемый_эшелон = 38000
                End If
            End If

            Dim Новая_строка_с_эшелоном As String() = New String(500) {}
            Dim Номер_строки_с_эшелоном As Integer
            Номер_строки_с_эшелоном = 1

            Dim reader As New System.IO.StreamReader(PLN)
            While reader.Peek <> -1
                Новая_строка_с_эшелоном(Номер_строки_с_эшелоном) = reader.ReadLine
                ' InStr returns a position, and any nonzero value counts as True here.
                If InStr(Новая_строка_с_эшелоном(Номер_строки_с_эшелоном), "<CruisingAlt>") Then
                    Новая_строка_с_эшелоном(Номер_строки_с_эшелоном) = "        <CruisingAlt>" & Рекомендуемый_эшелон & "</CruisingAlt>"
                End If
                Номер_строки_с_эшелоном = Номер_строки_с_эшелоном + 1
                If Номер_строки_с_эшелоном > UBound(Новая_строка_с_эшелоном) Then ReDim Preserve Новая_строка_с_эшелоном(Номер_строки_с_эшелоном)
            End While
            reader.Close()

            Dim Количество_строк_с_новым_эшелоном As Integer
            Количество_строк_с_новым_эшелоном = Номер_строки_с_эшелоном - 1

            ' The read-only attribute is cleared so the StreamWriter can open the file for
            ' writing.
            File.SetAttributes(PLN, FileAttributes.Normal)
            'перезаписываем файл с использованием кодовой страницы utf-8
            Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("utf-8")
            Dim writer As New StreamWriter(PLN, False, encoding)

            For Номер_строки_с_эшелоном = 1 To Количество_строк_с_новым_эшелоном
                writer.WriteLine(Новая_строка_с_эшелоном(Номер_строки_с_эшелоном))
            Next

            writer.Close()
            Создаем_Html()

        ElseIf MsgBox_высота = vbNo Then
            Эшелон_слишком_мал = True
            Создаем_Html()

        ElseIf MsgBox_высота = vbCancel Then
            FileOpen(1, файл_конфига, OpenMode.Random)
            FileGet(1, PLN, 6)
            FileClose(1)

            PLN_без_пути = Path.GetFileNameWithoutExtension(PLN)
            Label_PLN.Text = PLN_без_пути
            Создаем_Html()
        End If
    End Sub

    ''' <summary>
    ''' Called for VFR plans. Yes sets every line containing &lt;FPType&gt; to IFR and writes the
    ''' result, renaming the file when "VFR" appears in the path, and then points PLN at it. No
    ''' leaves the plan as VFR. Cancel restores PLN from record 6 of the config.
    ''' </summary>
    Sub Смена_типа_плана()
        Dim MsgBox_тип_полета As MsgBoxResult
        MsgBox_тип_полета = MsgBox("Выбранный план имеет тип VFR (по правилам визуального полета). Если вы полетите по правилам визуального полета, вас не будут контролировать диспетчеры, а посадку разрешат только в случае ПМУ (простых метео условий). Для данного типа самолета требуется летать по правилам полета по приборам (IFR). Изменить тип плана?", _
                      MsgBoxStyle.YesNoCancel + MsgBoxStyle.Information, "Внимание!")

        If MsgBox_тип_полета = vbYes Then

            Dim Новая_строка_IFR As String() = New String(500) {}
            Dim Номер_строки_IFR As Integer
            Номер_строки_IFR = 1

            Dim reader As New System.IO.StreamReader(PLN)
            While reader.Peek <> -1
                Новая_строка_IFR(Номер_строки_IFR) = reader.ReadLine
                If InStr(Новая_строка_IFR(Номер_строки_IFR), "<FPType>") Then
                    Новая_строка_IFR(Номер_строки_IFR) = "        <FPType>IFR</FPType>"
                End If
                Номер_строки_IFR = Номер_строки_IFR + 1
                If Номер_строки_IFR > UBound(Новая_строка_IFR) Then ReDim Preserve Новая_строка_IFR(Номер_строки_IFR)
            End While
            reader.Close()

            Dim Количество_строк_IFR As Integer
            Количество_строк_IFR = Номер_строки_IFR - 1

            Dim Новый_файл_IFR As String
            Новый_файл_IFR = PLN
            ' Replace acts on the file name only, so the plan stays in its folder. The old file is
            ' deleted before writing, which works because its lines are already held in memory.
            If InStr(Новый_файл_IFR, "VFR") Then
                Новый_файл_IFR = Path.GetDirectoryName(PLN) & "\" & Path.GetFileName(PLN).Replace("VFR", "IFR")
                File.Delete(PLN)
            End If

            'перезаписываем файл с использованием кодовой страницы utf-8
            Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("utf-8")
            Dim writer As New StreamWriter(Новый_файл_IFR, False, encoding)

            For Номер_строки_IFR = 1 To Количество_строк_IFR
                writer.WriteLine(Новая_строка_IFR(Номер_строки_IFR))
            Next

            writer.Close()

            PLN = Новый_файл_IFR
            PLN_без_пути = Path.GetFileNameWithoutExtension(PLN)
            Label_PLN.Text = PLN_без_пути
            Создаем_Html()

        ElseIf MsgBox_тип_полета = vbNo Then

        ElseIf MsgBox_тип_полета = vbCancel Then
            FileOpen(1, файл_конфига, OpenMode.Random)
            FileGet(1, PLN, 6)
            FileClose(1)

            PLN_без_пути = Path.GetFileNameWithoutExtension(PLN)
            Label_PLN.Text = PLN_без_пути
            Создаем_Html()
        End If
    End Sub
#End Region

#Region "Перевод координат"

    ''' <summary>
    ''' Parses a degrees-minutes-seconds string into signed decimal degrees. It expects a leading
    ''' hemisphere letter, because the first character is dropped whatever it is, and it accepts
    ''' either the degree sign or "*" as the degree separator. Example: N54°17'45.2" gives 54 +
    ''' 17/60 + 45.2/3600 = 54.295889. S and W make the result negative.
    ''' </summary>
    Function град_мин_сек_в_дес_дробь(ByVal градусы As String) As Double
        Dim НаправлениеЛатитуда As Boolean
        Dim Градусы_широта() As String, Минуты_широта() As String, Секунды_широта() As String
        Dim Строка_с_углом As String
        Строка_с_углом = "°"
        If InStr(градусы, "°") = 0 Then
            Строка_с_углом = "*"
        End If

        Градусы_широта = градусы.Split(CChar(Строка_с_углом))     'N54°17'45.2"
        Минуты_широта = Градусы_широта(1).Split(Chr(39))          '54, 17'45.2
        Секунды_широта = Минуты_широта(1).Split(Chr(34))          '17, 45.2"

        If (Градусы_широта(0).StartsWith("W") = True) Or (Градусы_широта(0).StartsWith("S") = True) Then
            НаправлениеЛатитуда = True
        End If

        Градусы_широта(0) = Градусы_широта(0).Remove(0, 1)      ' убираем знак S и W - при переводе в Decimal знак (-) значения не влияет (т.е. и так положит.)

        Секунды_широта(0) = Секунды_широта(0).Replace(".", Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator)
        Dim Широта As Double
        Широта = CDec(Градусы_широта(0)) _
               + CDec(Минуты_широта(0)) / 60 _
               + CDec(Секунды_широта(0)) / 3600

        If (НаправлениеЛатитуда = True) Then
            Широта = -Широта
        End If

        град_мин_сек_в_дес_дробь = Широта
    End Function

    ''' <summary>
    ''' Formats decimal latitude as a hemisphere, a two-digit degree and minutes to one decimal. Fix
    ''' truncates toward zero. Example: 54.295889 gives minutes 0.295889 × 60 = 17.75, so the result
    ''' is "N 54*17.8". For -33.5, the pieces "-33" and "-30.0" come out signed, and stripping the
    ''' minus signs yields "S 33*30.0". A fraction under 0.00001 degree counts as zero minutes.
    ''' </summary>
    Function Дес_дробь_широта_в_i21(ByVal градусы_десят_дробь As Double) As String
        Dim НаправлениеШирота As String
        НаправлениеШирота = ""
        Dim Градусы_широта_ц As Integer
        Градусы_широта_ц = Fix(градусы_десят_дробь)
        Dim Градусы_широта_и21 As String
        Градусы_широта_и21 = ""
        Dim Минуты_широта_и21 As String
        Минуты_широта_и21 = ""

        Dim Минуты As Double
        If Math.Abs(градусы_десят_дробь) - Math.Abs(Градусы_широта_ц) = 0 Or Math.Abs(градусы_десят_дробь) - Math.Abs(Градусы_широта_ц) < 0.00001 Then
            Минуты = 0
        Else
            Минуты = (градусы_десят_дробь - Градусы_широта_ц) * 60
        End If
        Градусы_широта_и21 = Format(Градусы_широта_ц, "00")
        Минуты_широта_и21 = Format(Минуты, "00.0")

        If градусы_десят_дробь < 0 Then
            НаправлениеШирота = "S "
        Else
            НаправлениеШирота = "N "
        End If

        Дес_дробь_широта_в_i21 = НаправлениеШирота & Градусы_широта_и21 & "*" & Минуты_широта_и21
        Дес_дробь_широта_в_i21 = Дес_дробь_широта_в_i21.Replace("-", "")
    End Function

    ''' <summary>
    ''' Same conversion as for latitude, but with three-digit degrees and E/W. Example: -73.75 gives
    ''' the raw text "W -073*-45.0", which becomes "W 073*45.0" once the minus signs are removed.
    ''' </summary>
    Function Дес_дробь_долгота_в_i21(ByVal градусы_десят_дробь As Double) As String
        Dim НаправлениеДолгота As String
        НаправлениеДолгота = ""
        Dim Градусы_долгота_ц As Integer
        Градусы_долгота_ц = Fix(градусы_десят_дробь)
        Dim Градусы_долгота_и21 As String
        Градусы_долгота_и21 = ""
        Dim Минуты_долгота_и21 As String
        Минуты_долгота_и21 = ""

        Dim Минуты As Double
        If Math.Abs(градусы_десят_дробь) - Math.Abs(Градусы_долгота_ц) = 0 Or Math.Abs(градусы_десят_дробь) - Math.Abs(Градусы_долгота_ц) < 0.00001 Then
            Минуты = 0
        Else
            Минуты = (градусы_десят_дробь - Градусы_долгота_ц) * 60
        End If
        Градусы_долгота_и21 = Format(Градусы_долгота_ц, "000")
        Минуты_долгота_и21 = Format(Минуты, "00.0")

        If градусы_десят_дробь < 0 Then
            НаправлениеДолгота = "W "
        Else
            НаправлениеДолгота = "E "
        End If

        Дес_дробь_долгота_в_i21 = НаправлениеДолгота & Градусы_долгота_и21 & "*" & Минуты_долгота_и21
        Дес_дробь_долгота_в_i21 = Дес_дробь_долгота_в_i21.Replace("-", "")
    End Function
#End Region

#Region "Функции, облегчающие ввод"

    ''' <summary>
    ''' Extracts an element's text from a single line holding exactly the opening and closing tags.
    ''' Example: "        &lt;DeparturePosition&gt;GATE 12&lt;/DeparturePosition&gt;" gives "GATE
    ''' 12". Trim removes only spaces, so tabs are removed separately, including any inside the
    ''' value. An opening tag with attributes is not stripped.
    ''' </summary>
    Function xml_значение(ByVal строка As String, ByVal тэг As String) As String
        строка = строка.Replace("<" & тэг & ">", "")
        строка = Trim(строка.Replace("</" & тэг & ">", ""))
        строка = строка.Replace(vbTab, "")
        xml_значение = строка
    End Function

    ''' <summary>
    ''' Example: 180 degrees gives π radians.
    ''' </summary>
    Function градусы_в_радианы(ByVal градусы As Double) As Double
        градусы_в_радианы = градусы * Math.PI / 180 ' Math.PI число пи равно 3,14
    End Function

    ''' <summary>
    ''' Example: π radians gives 180 degrees.
    ''' </summary>
    Function радианы_в_градусы(ByVal радианы As Double) As Double
        радианы_в_градусы = радианы * 180 / Math.PI ' Math.PI число пи равно 3,14
    End Function
#End Region

End Class
