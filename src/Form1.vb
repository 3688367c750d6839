' Sets up and runs an aircraft tablet window: on load it makes sure the application folder holds
' the navigation data, help pages and planner workbook, writing any missing file from embedded
' resources. It then either writes a default config or reads ten records back from the
' random-access config file, mirrors those values into the settings text boxes, and shows the help
' page and the aircraft checklist. The fuel and total-load boxes share one weight check that
' redraws the load diagram or rejects a gross weight of 430000 or more. Mouse-down and mouse-move
' together let the user drag the window by its body.
Imports System.IO
Imports System.IO.File, System.IO.Directory, System.IO.Path
Imports System.Drawing.Drawing2D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Dim число_пассажиров As Integer = 0
    Dim вес_пассажиров As Integer = 0
    Dim вес_пассажиров_и_экипажа = 1331
    ''' <summary>
    ''' Recomputed by both TextChanged handlers as 241720 plus load plus fuel, so this starting
    ''' value only lasts until the first of those edits.
    ''' </summary>
    Dim вес_фактический As Integer = 54439
    Dim общий_вес_топлива As Integer = 0
    Dim коммерческий_груз As Integer = 0
    Dim simroot As String = ""
    Dim LoadManager_path As String = ""
    ''' <summary>
    ''' A field initializer runs during construction, so Appfolder must already hold its value
    ''' before this form is created, or the config path is built from an empty folder name.
    ''' </summary>
    Dim файл_конфига As String = Appfolder & "\FlightTabletL1011.bin"
    Dim AircraftPath As String = ""
    Dim файл_NAV_DATA As String
    Dim Путь_к_планам As String
    Dim PLN As String = ""
    Dim PLN_без_пути As String = ""
    Dim FPType As String = "" ' не нужен, но сохранять в файл конфига надо, := VFR/IFR
    Dim Расч_кол_топлива As Integer = 0 ' максимальное расчетное количество топлива, зависит от длины трассы
    Dim CruisingAlt As Integer ' высота эшелона в метрах
    ''' <summary>
    ''' Each of these arrays has 51 slots, indices 0 to 50.
    ''' </summary>
    Dim ATCWaypointType() As String = New String(50) {}
    Dim Waypoint() As String = New String(50) {}
    Dim WaypointPos() As String = New String(50) {}
    Dim Waypoint_широта() As String = New String(50) {}
    Dim Waypoint_долгота() As String = New String(50) {}
    Dim курс_полосы() As String = New String(50) {}
    Dim Протяженность_трассы As Integer = 0
    Dim Направление_полета As Double = 0
    Dim Гр As System.Drawing.Graphics
    Dim wp As Integer = 0
    Dim порядковый_номер_полосы As Integer = 0
    Dim Порядковый_номер_ППМ As Integer = 1
    Dim Стартовый_Порядковый_номер_ППМ As Integer = 1
    ''' <summary>
    ''' Arrays declared with an upper bound of 20 hold 21 elements, indices 0 to 20.
    ''' </summary>
    Dim широта_4th(20) As Decimal
    Dim долгота_4th(20) As Decimal
    Dim широта_3th(20) As Decimal
    Dim долгота_3th(20) As Decimal
    Dim широта_2th(20) As Decimal
    Dim долгота_2th(20) As Decimal
    Dim широта_1th(20) As Decimal
    Dim долгота_1th(20) As Decimal
    Dim широта_TOD(20) As Decimal
    Dim долгота_TOD(20) As Decimal
    Dim широта_ДПРМ(20) As Decimal
    Dim долгота_ДПРМ(20) As Decimal
    Dim широта_БПРМ(20) As Decimal
    Dim долгота_БПРМ(20) As Decimal
    Dim Третий_нужен As Boolean ' третий этап снижения
    Dim Второй_нужен As Boolean
    Dim Расстояние_больше As Boolean
    Dim Эшелон_слишком_мал As Boolean
    Dim Больше_не_показывать_про_стоянку As Boolean
    Dim Записать_в_память_И21 As Boolean
    Dim Полос_меньше_трех As Boolean
    Dim Список_выбранных_полос_массив() As String
    ''' <summary>
    ''' 51 rows by 5 columns, indices 0..50 and 0..4.
    ''' </summary>
    Dim NDB(50, 4) As String
    Dim Количество_NDB As Integer
    Dim newPoint As System.Drawing.Point = New Point
    ''' <summary>
    ''' Set on mouse-down and read on every mouse-move; together they hold the cursor's offset from
    ''' the form's top-left corner in screen coordinates.
    ''' </summary>
    Dim смещение_курсора_X As Integer
    Dim смещение_курсора_Y As Integer
    Dim logging As Boolean = False
    Dim Desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
    ''' <summary>
    ''' Load deletes this file at startup, so each run begins with no old log on the desktop.
    ''' </summary>
    Dim Путь_к_логу As String = Desktop & "\FlifhtTablet_log.log"

    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_топливо As System.Windows.Forms.TextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Кнопка_Изменить_LoadManager As System.Windows.Forms.Button
    Friend WithEvents TextBox_LM As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox_Total_Load As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_топливо As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_топливо_израсходовать As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button_Сохранить As System.Windows.Forms.Button
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label_PLN As System.Windows.Forms.Label
    Friend WithEvents TextBox_NAV_DATA As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog3 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Кнопка_Изменить_NAVDATA As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents WebBrowser3 As System.Windows.Forms.WebBrowser
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Кнопка_изменить_путь_к_симу As System.Windows.Forms.Button
    Friend WithEvents TextBox_Simroot As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Кнопка_Изменить_Путь_к_планам As System.Windows.Forms.Button
    Friend WithEvents TextBox_путь_к_планам As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog2 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Кнопка_стоянка As System.Windows.Forms.Button
    Friend WithEvents Кнопка_Сброс_настроек As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Total_load As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_взлетный_вес As System.Windows.Forms.TextBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents WebBrowser4 As System.Windows.Forms.WebBrowser
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Кнопка_Изменить_AircraftPath As System.Windows.Forms.Button
    Friend WithEvents TextBox_AircraftPath As System.Windows.Forms.TextBox

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Both positions are screen coordinates, so the difference stays valid however the window
    ''' moves. Example: form at (100,100), click at (130,110) gives an offset of (30,10).
    ''' </summary>
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown, Me.MouseDown
        смещение_курсора_X = Control.MousePosition.X - Me.Location.X
        смещение_курсора_Y = Control.MousePosition.Y - Me.Location.Y
    End Sub

    Private Sub Form1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove, Me.MouseMove
        ' Only a left-button drag moves the window. Continuing the example, a cursor at (200,150)
        ' puts the form at (170,140), keeping the grab point under the cursor.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            newPoint = Control.MousePosition
            newPoint.X -= смещение_курсора_X
            newPoint.Y -= смещение_курсора_Y
            Me.Location = newPoint
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        F1 = Me

        ' Removing the log first means anything logged later in this run starts a fresh file.
        If File.Exists(Путь_к_логу) Then
            File.Delete(Путь_к_логу)
        End If

        ' если папки с файлами не существует, то создаем ее и закидываем туда все файлы 
        If Directory.Exists(Appfolder) = False Then
            CreateDirectory(Appfolder)
        End If

        ' Resources are written only when the file is missing, so an existing copy in the folder,
        ' edited or not, is kept.
        If File.Exists(Appfolder & "\ARPT_RWY.dat") = False Then
            File.WriteAllBytes(Appfolder & "\ARPT_RWY.dat", My.Resources.ARPT_RWY)
        End If

        If File.Exists(Appfolder & "\PTT_NDB.dat") = False Then
            File.WriteAllBytes(Appfolder & "\PTT_NDB.dat", My.Resources.PTT_NDB)
        End If

        получение_корневой_папки_сима()

        ' The defaults below are joined straight onto simroot, which comes from the call just
        ' above, so simroot needs a trailing path separator for these paths to be valid.
        If File.Exists(файл_конфига) = False Then
            'если конфиг не существует, то создаем его с пустыми значениями
            LoadManager_path = simroot + "Captain_Sim\1011\ace\ace_1011.exe"
            AircraftPath = simroot + "SimObjects\Airplanes\CS_L-1011"
            файл_NAV_DATA = Appfolder & "\ARPT_RWY.dat"
            Путь_к_планам = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) + "\Файлы Flight Simulator X"

            ' Setting this text raises TextChanged, which runs the weight check and redraws the
            ' diagram with a zero load.
            TextBox_Total_load.Text = 0

            обновление_файла_конфига()
        Else
            ' Record numbers 1 to 10 fix the layout; they must match the order in which
            ' обновление_файла_конфига writes the same values, or each field reads another field's
            ' data.
            FileOpen(1, файл_конфига, OpenMode.Random)
            FileGet(1, LoadManager_path, 1)
            FileGet(1, файл_NAV_DATA, 2)
            FileGet(1, Расч_кол_топлива, 3)
            ' VB copies a property passed ByRef back after the call, so the text box receives the
            ' stored load and its TextChanged handler runs the weight check.
            FileGet(1, TextBox_Total_load.Text, 4)
            FileGet(1, коммерческий_груз, 5)
            FileGet(1, PLN, 6)
            FileGet(1, simroot, 7)
            FileGet(1, Путь_к_планам, 8)
            FileGet(1, Больше_не_показывать_про_стоянку, 9)
            FileGet(1, AircraftPath, 10)

            FileClose(1)
        End If

        TextBox_Simroot.Text = simroot
        TextBox_LM.Text = LoadManager_path
        TextBox_NAV_DATA.Text = файл_NAV_DATA
        TextBox_путь_к_планам.Text = Путь_к_планам
        TextBox_AircraftPath.Text = AircraftPath

        ' Nothing has been edited yet at this point, so saving starts disabled.
        Button_Сохранить.Enabled = False

        ' This assignment raises TextChanged; if the stored fuel plus load pushes the total to
        ' 430000 or more, the fuel box is reset to 10000 and a warning is shown during startup.
        TextBox_топливо.Text = Расч_кол_топлива

        обновление_диаграммы()

        'проверяем наличие файла help.htm - он меняется каждую версию и при обновлении обнаружилось, что размер помощи не тот, значит надо скопировать вместо этого новый файл из ресурсов
        'на файле конфигурации это делать нельзя - он содержит нужные пользователю настройки
        'вычитаем из размера то, что всегда в HTML файле - это ссылки на все картинки помощи
        If File.Exists(Appfolder + "\help.htm") Then
            Dim f As System.IO.FileInfo
            f = New System.IO.FileInfo(Appfolder + "\help.htm")
            If f.Length < 33744 Then
                File.Delete(Appfolder + "\help.htm")
            End If
        End If

        ' This also runs right after the size check deleted a short copy, which is how that copy
        ' gets replaced from resources.
        If File.Exists(Appfolder & "\help.htm") = False Then
            File.WriteAllBytes(Appfolder & "\help.htm", My.Resources.help)
        End If

        If File.Exists(Appfolder & "\help1.png") = False Then
            File.WriteAllBytes(Appfolder & "\help1.png", My.Resources.help1)
        End If

        If File.Exists(Appfolder & "\help2.png") = False Then
            File.WriteAllBytes(Appfolder & "\help2.png", My.Resources.help2)
        End If

        If File.Exists(Appfolder & "\help3.png") = False Then
            File.WriteAllBytes(Appfolder & "\help3.png", My.Resources.help3)
        End If

        If File.Exists(Appfolder & "\help4.png") = False Then
            File.WriteAllBytes(Appfolder & "\help4.png", My.Resources.help4)
        End If

        If File.Exists(Appfolder & "\help5.png") = False Then
            File.WriteAllBytes(Appfolder & "\help5.png", My.Resources.help5)
        End If

        If File.Exists(Appfolder & "\help6.png") = False Then
            File.WriteAllBytes(Appfolder & "\help6.png", My.Resources.help6)
        End If

        If File.Exists(Appfolder & "\CS_L-1011-1 Trip Planner.xlsx") = False Then
            File.WriteAllBytes(Appfolder & "\CS_L-1011-1 Trip Planner.xlsx", My.Resources.CS_L_1011_1_Trip_Planner)
        End If

        ' Navigating only after the help page and its images are written ensures the browser finds
        ' them on first start.
        WebBrowser3.Navigate(Appfolder & "\help.htm")

        Интеграция_в_планшет()
        ' The plan label is filled only when the stored plan path still points to an existing
        ' file; otherwise it keeps its designer text.
        If File.Exists(PLN) = True Then
            PLN_без_пути = GetFileNameWithoutExtension(PLN)
            Label_PLN.Text = PLN_без_пути
        End If

        ' Showing the form here, before Load ends, means the remaining steps run with the window
        ' already visible.
        Me.Show()

        Создаем_Html()

        ' Only the aircraft folder is checked; if l1011_check.htm is absent inside it, the browser
        ' still navigates and shows its own error page.
        If Directory.Exists(AircraftPath) = True Then
            WebBrowser1.Navigate(AircraftPath + "\l1011_check.htm")
        End If
    End Sub

    ''' <summary>
    ''' All three boxes share this handler, but it always reads the fuel box, so any of them losing
    ''' focus saves the config. Val reads empty or non-numeric text as 0.
    ''' </summary>
    Private Sub TextBox_топливо_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_топливо.LostFocus, TextBox_Total_load.LostFocus, TextBox_взлетный_вес.LostFocus
        Расч_кол_топлива = Val(TextBox_топливо.Text)
        обновление_файла_конфига()
    End Sub

    ''' <summary>
    ''' Example: load 20000 and fuel 100000 give 361720, below the limit, so the diagram is redrawn.
    ''' Load 50000 and fuel 150000 give 441720, so the else branch runs.
    ''' </summary>
    Private Sub TextBox_топливо_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_топливо.TextChanged
        вес_фактический = 241720 + Val(TextBox_Total_load.Text) + Val(TextBox_топливо.Text)
        If вес_фактический < 430000 Then
            обновление_диаграммы()
        Else
            ' Setting the text re-enters this handler before the message appears; in the example
            ' it recomputes 241720+50000+10000=301720 and redraws, then the warning shows.
            TextBox_топливо.Text = 10000
            MsgBox("Warning! Max Gross Weight exceeding.")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Same formula and limit as the fuel handler, so editing either box checks the combined weight
    ''' against 430000.
    ''' </summary>
    Private Sub TextBox_Total_load_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_Total_load.TextChanged
        вес_фактический = 241720 + Val(TextBox_Total_load.Text) + Val(TextBox_топливо.Text)
        If вес_фактический < 430000 Then
            обновление_диаграммы()
        Else
            ' As with fuel, the reset re-enters this handler, which redraws with a load of 10000
            ' before the warning is shown.
            TextBox_Total_load.Text = 10000
            MsgBox("Warning! Max Gross Weight exceeding.")
            Exit Sub
        End If
    End Sub

    Private Sub Кнопка_запуск_Load_manager(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The program is started only when the configured path exists; otherwise the message
        ' points the user to the settings tab to set it by hand.
        If File.Exists(LoadManager_path) = True Then
            ' Shell without waiting returns at once, and the load manager window starts shown.
            Shell(LoadManager_path, AppWinStyle.NormalFocus)
        Else
            MsgBox("По заданному пути «LoadManager Tu154» не найден. Укажите путь вручную во вкладке «Настройки».")
        End If

    End Sub

End Class
