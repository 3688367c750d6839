Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Этот участок кода был создан при помощи Visual Designer и его менять не нужно.
    ' Для изменения этого участка кода, пользуйтесь Visual Designer.
    ' Не используйте Code Editor для изменения.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Кнопка_стоянка = New System.Windows.Forms.Button()
        Me.Label_PLN = New System.Windows.Forms.Label()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PictureBox_топливо_израсходовать = New System.Windows.Forms.PictureBox()
        Me.PictureBox_топливо = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Total_Load = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox_взлетный_вес = New System.Windows.Forms.TextBox()
        Me.TextBox_Total_load = New System.Windows.Forms.TextBox()
        Me.TextBox_топливо = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.WebBrowser4 = New System.Windows.Forms.WebBrowser()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Кнопка_Сброс_настроек = New System.Windows.Forms.Button()
        Me.Button_Сохранить = New System.Windows.Forms.Button()
        Me.Кнопка_Изменить_Путь_к_планам = New System.Windows.Forms.Button()
        Me.Кнопка_изменить_путь_к_симу = New System.Windows.Forms.Button()
        Me.Кнопка_Изменить_NAVDATA = New System.Windows.Forms.Button()
        Me.Кнопка_Изменить_AircraftPath = New System.Windows.Forms.Button()
        Me.Кнопка_Изменить_LoadManager = New System.Windows.Forms.Button()
        Me.TextBox_путь_к_планам = New System.Windows.Forms.TextBox()
        Me.TextBox_Simroot = New System.Windows.Forms.TextBox()
        Me.TextBox_NAV_DATA = New System.Windows.Forms.TextBox()
        Me.TextBox_AircraftPath = New System.Windows.Forms.TextBox()
        Me.TextBox_LM = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.WebBrowser3 = New System.Windows.Forms.WebBrowser()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog3 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FolderBrowserDialog2 = New System.Windows.Forms.FolderBrowserDialog()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox_топливо_израсходовать, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_топливо, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Total_Load, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(204, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(36, 38)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(575, 638)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.Кнопка_стоянка)
        Me.TabPage2.Controls.Add(Me.Label_PLN)
        Me.TabPage2.Controls.Add(Me.WebBrowser1)
        Me.TabPage2.Controls.Add(Me.Button1)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabPage2.Size = New System.Drawing.Size(567, 612)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Navigation"
        '
        'Кнопка_стоянка
        '
        Me.Кнопка_стоянка.Enabled = False
        Me.Кнопка_стоянка.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(204, Byte))
        Me.Кнопка_стоянка.Location = New System.Drawing.Point(140, 37)
        Me.Кнопка_стоянка.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Кнопка_стоянка.Name = "Кнопка_стоянка"
        Me.Кнопка_стоянка.Size = New System.Drawing.Size(74, 20)
        Me.Кнопка_стоянка.TabIndex = 7
        Me.Кнопка_стоянка.Text = "GATE"
        Me.Кнопка_стоянка.UseVisualStyleBackColor = True
        '
        'Label_PLN
        '
        Me.Label_PLN.AutoSize = True
        Me.Label_PLN.Font = New System.Drawing.Font("Arial", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(204, Byte))
        Me.Label_PLN.Location = New System.Drawing.Point(137, 19)
        Me.Label_PLN.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label_PLN.Name = "Label_PLN"
        Me.Label_PLN.Size = New System.Drawing.Size(116, 16)
        Me.Label_PLN.TabIndex = 5
        Me.Label_PLN.Text = "Select flight plan"
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(13, 76)
        Me.WebBrowser1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(550, 540)
        Me.WebBrowser1.TabIndex = 4
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(449, 17)
        Me.Button1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(91, 40)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Backward"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(29, 17)
        Me.Button3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(91, 40)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "Flight Plan:"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.LinkLabel2)
        Me.TabPage1.Controls.Add(Me.LinkLabel1)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.PictureBox_топливо_израсходовать)
        Me.TabPage1.Controls.Add(Me.PictureBox_топливо)
        Me.TabPage1.Controls.Add(Me.PictureBox_Total_Load)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.TextBox_взлетный_вес)
        Me.TabPage1.Controls.Add(Me.TextBox_Total_load)
        Me.TabPage1.Controls.Add(Me.TextBox_топливо)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabPage1.Size = New System.Drawing.Size(567, 612)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Loading"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(204, Byte))
        Me.Label3.Location = New System.Drawing.Point(49, 350)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(442, 97)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(232, 249)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(52, 13)
        Me.LinkLabel2.TabIndex = 13
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "ACE1011"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(175, 274)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(149, 13)
        Me.LinkLabel1.TabIndex = 12
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "CS_L-1011-1 Trip Planner.xlsx"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(529, 312)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "lbs"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(346, 313)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(89, 13)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "TO Gross Weight"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(306, 201)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(0, 13)
        Me.Label7.TabIndex = 8
        '
        'PictureBox_топливо_израсходовать
        '
        Me.PictureBox_топливо_израсходовать.Location = New System.Drawing.Point(392, 112)
        Me.PictureBox_топливо_израсходовать.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox_топливо_израсходовать.Name = "PictureBox_топливо_израсходовать"
        Me.PictureBox_топливо_израсходовать.Size = New System.Drawing.Size(0, 35)
        Me.PictureBox_топливо_израсходовать.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_топливо_израсходовать.TabIndex = 7
        Me.PictureBox_топливо_израсходовать.TabStop = False
        '
        'PictureBox_топливо
        '
        Me.PictureBox_топливо.Image = My.Resources.Resources.Топливо
        Me.PictureBox_топливо.Location = New System.Drawing.Point(278, 112)
        Me.PictureBox_топливо.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox_топливо.Name = "PictureBox_топливо"
        Me.PictureBox_топливо.Size = New System.Drawing.Size(30, 35)
        Me.PictureBox_топливо.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_топливо.TabIndex = 7
        Me.PictureBox_топливо.TabStop = False
        '
        'PictureBox_Total_Load
        '
        Me.PictureBox_Total_Load.Image = My.Resources.Resources.Пассажиры
        Me.PictureBox_Total_Load.Location = New System.Drawing.Point(237, 112)
        Me.PictureBox_Total_Load.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox_Total_Load.Name = "PictureBox_Total_Load"
        Me.PictureBox_Total_Load.Size = New System.Drawing.Size(41, 35)
        Me.PictureBox_Total_Load.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_Total_Load.TabIndex = 7
        Me.PictureBox_Total_Load.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(204, Byte))
        Me.Label2.Location = New System.Drawing.Point(58, 247)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(382, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Total load weight, lbs (get from                   )................................................ "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(204, Byte))
        Me.Label1.Location = New System.Drawing.Point(37, 272)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(402, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Block Fuel, lbs  (get from                                                  *) ................................."
        '
        'TextBox_взлетный_вес
        '
        Me.TextBox_взлетный_вес.Enabled = False
        Me.TextBox_взлетный_вес.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(204, Byte))
        Me.TextBox_взлетный_вес.Location = New System.Drawing.Point(440, 308)
        Me.TextBox_взлетный_вес.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TextBox_взлетный_вес.Name = "TextBox_взлетный_вес"
        Me.TextBox_взлетный_вес.Size = New System.Drawing.Size(84, 20)
        Me.TextBox_взлетный_вес.TabIndex = 1
        Me.TextBox_взлетный_вес.Text = "0"
        Me.TextBox_взлетный_вес.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_Total_load
        '
        Me.TextBox_Total_load.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(204, Byte))
        Me.TextBox_Total_load.Location = New System.Drawing.Point(441, 245)
        Me.TextBox_Total_load.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TextBox_Total_load.Name = "TextBox_Total_load"
        Me.TextBox_Total_load.Size = New System.Drawing.Size(84, 20)
        Me.TextBox_Total_load.TabIndex = 1
        Me.TextBox_Total_load.Text = "0"
        Me.TextBox_Total_load.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox_топливо
        '
        Me.TextBox_топливо.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(204, Byte))
        Me.TextBox_топливо.Location = New System.Drawing.Point(440, 272)
        Me.TextBox_топливо.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TextBox_топливо.Name = "TextBox_топливо"
        Me.TextBox_топливо.Size = New System.Drawing.Size(84, 20)
        Me.TextBox_топливо.TabIndex = 1
        Me.TextBox_топливо.Text = "0"
        Me.TextBox_топливо.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.load
        Me.PictureBox1.Location = New System.Drawing.Point(6, 6)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(560, 235)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.WebBrowser4)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(567, 612)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Tables from FCOM"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'WebBrowser4
        '
        Me.WebBrowser4.Location = New System.Drawing.Point(13, 6)
        Me.WebBrowser4.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser4.Name = "WebBrowser4"
        Me.WebBrowser4.Size = New System.Drawing.Size(550, 603)
        Me.WebBrowser4.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.Кнопка_Сброс_настроек)
        Me.TabPage3.Controls.Add(Me.Button_Сохранить)
        Me.TabPage3.Controls.Add(Me.Кнопка_Изменить_Путь_к_планам)
        Me.TabPage3.Controls.Add(Me.Кнопка_изменить_путь_к_симу)
        Me.TabPage3.Controls.Add(Me.Кнопка_Изменить_NAVDATA)
        Me.TabPage3.Controls.Add(Me.Кнопка_Изменить_AircraftPath)
        Me.TabPage3.Controls.Add(Me.Кнопка_Изменить_LoadManager)
        Me.TabPage3.Controls.Add(Me.TextBox_путь_к_планам)
        Me.TabPage3.Controls.Add(Me.TextBox_Simroot)
        Me.TabPage3.Controls.Add(Me.TextBox_NAV_DATA)
        Me.TabPage3.Controls.Add(Me.TextBox_AircraftPath)
        Me.TabPage3.Controls.Add(Me.TextBox_LM)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(567, 612)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Settings"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(35, 135)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(309, 26)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Define full path to CS_L-1011 aircraft. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "I.e. <Path to Flight S" & _
            "imulator>\SimObjects\Airplanes\CS_L-1011"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(34, 266)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(98, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Path to Flight Plans"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(35, 213)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(122, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Path to Navigation Base"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(36, 25)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(115, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Path to Flight Simulator"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(35, 77)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(159, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Path to LoadManager ACEB707"
        '
        'Кнопка_Сброс_настроек
        '
        Me.Кнопка_Сброс_настроек.Location = New System.Drawing.Point(283, 335)
        Me.Кнопка_Сброс_настроек.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Кнопка_Сброс_настроек.Name = "Кнопка_Сброс_настроек"
        Me.Кнопка_Сброс_настроек.Size = New System.Drawing.Size(140, 39)
        Me.Кнопка_Сброс_настроек.TabIndex = 1
        Me.Кнопка_Сброс_настроек.Text = "Reset to Default"
        Me.Кнопка_Сброс_настроек.UseVisualStyleBackColor = True
        '
        'Button_Сохранить
        '
        Me.Button_Сохранить.Enabled = False
        Me.Button_Сохранить.Location = New System.Drawing.Point(132, 335)
        Me.Button_Сохранить.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button_Сохранить.Name = "Button_Сохранить"
        Me.Button_Сохранить.Size = New System.Drawing.Size(140, 39)
        Me.Button_Сохранить.TabIndex = 1
        Me.Button_Сохранить.Text = "Save"
        Me.Button_Сохранить.UseVisualStyleBackColor = True
        '
        'Кнопка_Изменить_Путь_к_планам
        '
        Me.Кнопка_Изменить_Путь_к_планам.Location = New System.Drawing.Point(471, 283)
        Me.Кнопка_Изменить_Путь_к_планам.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Кнопка_Изменить_Путь_к_планам.Name = "Кнопка_Изменить_Путь_к_планам"
        Me.Кнопка_Изменить_Путь_к_планам.Size = New System.Drawing.Size(74, 23)
        Me.Кнопка_Изменить_Путь_к_планам.TabIndex = 1
        Me.Кнопка_Изменить_Путь_к_планам.Text = "Edit"
        Me.Кнопка_Изменить_Путь_к_планам.UseVisualStyleBackColor = True
        '
        'Кнопка_изменить_путь_к_симу
        '
        Me.Кнопка_изменить_путь_к_симу.Location = New System.Drawing.Point(473, 40)
        Me.Кнопка_изменить_путь_к_симу.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Кнопка_изменить_путь_к_симу.Name = "Кнопка_изменить_путь_к_симу"
        Me.Кнопка_изменить_путь_к_симу.Size = New System.Drawing.Size(74, 23)
        Me.Кнопка_изменить_путь_к_симу.TabIndex = 1
        Me.Кнопка_изменить_путь_к_симу.Text = "Edit"
        Me.Кнопка_изменить_путь_к_симу.UseVisualStyleBackColor = True
        '
        'Кнопка_Изменить_NAVDATA
        '
        Me.Кнопка_Изменить_NAVDATA.Location = New System.Drawing.Point(472, 232)
        Me.Кнопка_Изменить_NAVDATA.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Кнопка_Изменить_NAVDATA.Name = "Кнопка_Изменить_NAVDATA"
        Me.Кнопка_Изменить_NAVDATA.Size = New System.Drawing.Size(74, 23)
        Me.Кнопка_Изменить_NAVDATA.TabIndex = 1
        Me.Кнопка_Изменить_NAVDATA.Text = "Edit"
        Me.Кнопка_Изменить_NAVDATA.UseVisualStyleBackColor = True
        '
        'Кнопка_Изменить_AircraftPath
        '
        Me.Кнопка_Изменить_AircraftPath.Location = New System.Drawing.Point(471, 164)
        Me.Кнопка_Изменить_AircraftPath.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Кнопка_Изменить_AircraftPath.Name = "Кнопка_Изменить_AircraftPath"
        Me.Кнопка_Изменить_AircraftPath.Size = New System.Drawing.Size(74, 23)
        Me.Кнопка_Изменить_AircraftPath.TabIndex = 1
        Me.Кнопка_Изменить_AircraftPath.Text = "Edit"
        Me.Кнопка_Изменить_AircraftPath.UseVisualStyleBackColor = True
        '
        'Кнопка_Изменить_LoadManager
        '
        Me.Кнопка_Изменить_LoadManager.Location = New System.Drawing.Point(472, 92)
        Me.Кнопка_Изменить_LoadManager.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Кнопка_Изменить_LoadManager.Name = "Кнопка_Изменить_LoadManager"
        Me.Кнопка_Изменить_LoadManager.Size = New System.Drawing.Size(74, 23)
        Me.Кнопка_Изменить_LoadManager.TabIndex = 1
        Me.Кнопка_Изменить_LoadManager.Text = "Edit"
        Me.Кнопка_Изменить_LoadManager.UseVisualStyleBackColor = True
        '
        'TextBox_путь_к_планам
        '
        Me.TextBox_путь_к_планам.Location = New System.Drawing.Point(24, 285)
        Me.TextBox_путь_к_планам.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TextBox_путь_к_планам.Name = "TextBox_путь_к_планам"
        Me.TextBox_путь_к_планам.Size = New System.Drawing.Size(432, 20)
        Me.TextBox_путь_к_планам.TabIndex = 0
        '
        'TextBox_Simroot
        '
        Me.TextBox_Simroot.Location = New System.Drawing.Point(26, 43)
        Me.TextBox_Simroot.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TextBox_Simroot.Name = "TextBox_Simroot"
        Me.TextBox_Simroot.Size = New System.Drawing.Size(432, 20)
        Me.TextBox_Simroot.TabIndex = 0
        '
        'TextBox_NAV_DATA
        '
        Me.TextBox_NAV_DATA.Location = New System.Drawing.Point(25, 234)
        Me.TextBox_NAV_DATA.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TextBox_NAV_DATA.Name = "TextBox_NAV_DATA"
        Me.TextBox_NAV_DATA.Size = New System.Drawing.Size(432, 20)
        Me.TextBox_NAV_DATA.TabIndex = 0
        '
        'TextBox_AircraftPath
        '
        Me.TextBox_AircraftPath.Location = New System.Drawing.Point(26, 166)
        Me.TextBox_AircraftPath.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TextBox_AircraftPath.Name = "TextBox_AircraftPath"
        Me.TextBox_AircraftPath.Size = New System.Drawing.Size(432, 20)
        Me.TextBox_AircraftPath.TabIndex = 0
        '
        'TextBox_LM
        '
        Me.TextBox_LM.Location = New System.Drawing.Point(25, 95)
        Me.TextBox_LM.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TextBox_LM.Name = "TextBox_LM"
        Me.TextBox_LM.Size = New System.Drawing.Size(432, 20)
        Me.TextBox_LM.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.White
        Me.TabPage4.Controls.Add(Me.WebBrowser3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(567, 612)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Help"
        '
        'WebBrowser3
        '
        Me.WebBrowser3.Location = New System.Drawing.Point(2, 19)
        Me.WebBrowser3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.WebBrowser3.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser3.Name = "WebBrowser3"
        Me.WebBrowser3.Size = New System.Drawing.Size(564, 578)
        Me.WebBrowser3.TabIndex = 0
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog2"
        '
        'OpenFileDialog3
        '
        Me.OpenFileDialog3.FileName = "OpenFileDialog3"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.BG1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(642, 731)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(204, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "L-1011 Tristar Flight Tablet v1.1"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox_топливо_израсходовать, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_топливо, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Total_Load, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
