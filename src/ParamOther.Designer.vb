Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ParamOther
    Inherits System.Windows.Forms.UserControl

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ParamOther))
        Me.FlowLayoutPanel_Divers = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel15 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel_Text02 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox_Password = New System.Windows.Forms.TextBox()
        Me.Label_Password = New System.Windows.Forms.Label()
        Me.TableLayoutPanel_Meteo = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox_Meteo = New System.Windows.Forms.PictureBox()
        Me.Label_Meteo = New System.Windows.Forms.Label()
        Me.TableLayoutPanel_MeteoView = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox_MeteoView = New System.Windows.Forms.PictureBox()
        Me.Label_MeteoView = New System.Windows.Forms.Label()
        Me.TableLayoutPanel_MetoLocalisation = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox_MeteoLocalisation = New System.Windows.Forms.PictureBox()
        Me.Label_MeteoLocalisation = New System.Windows.Forms.Label()
        Me.TableLayoutPanel_MeteoTown = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_MeteoTown = New System.Windows.Forms.Label()
        Me.Button_TestMeteo = New System.Windows.Forms.Button()
        Me.Meteo1 = New MeteoControl.Meteo()
        Me.TableLayoutPanel22 = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox_Baterry = New System.Windows.Forms.PictureBox()
        Me.Label_Baterry = New System.Windows.Forms.Label()
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox_H24 = New System.Windows.Forms.PictureBox()
        Me.Label_H24 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel24 = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox_Qwerty = New System.Windows.Forms.PictureBox()
        Me.Label_Qwerty = New System.Windows.Forms.Label()
        Me.TableLayoutPanel_KeyboardAuto = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox_KeyboardAuto = New System.Windows.Forms.PictureBox()
        Me.Label_KeyboardAuto = New System.Windows.Forms.Label()
        Me.TableLayoutPanel_Reduce = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_Reduce = New System.Windows.Forms.Label()
        Me.PictureBox_Reduce = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel_PasswordEnd = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_PasswordEnd = New System.Windows.Forms.Label()
        Me.PictureBox_PasswordEnd = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel_PasswordInfo = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_PasswordInfo = New System.Windows.Forms.Label()
        Me.PictureBox_PasswordInfo = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel17 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel_Text01 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox_Rep_PDF = New System.Windows.Forms.TextBox()
        Me.Label_Sauve_Rep = New System.Windows.Forms.Label()
        Me.Button_Find_Rep = New System.Windows.Forms.Button()
        Me.PictureBox_Restor = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel18 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel_Text03 = New System.Windows.Forms.TableLayoutPanel()
        Me.ComboBox_Langage = New System.Windows.Forms.ComboBox()
        Me.Label_Langage = New System.Windows.Forms.Label()
        Me.TableLayoutPanel23 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel_Text04 = New System.Windows.Forms.TableLayoutPanel()
        Me.ComboBox_Theme = New System.Windows.Forms.ComboBox()
        Me.Label_Theme = New System.Windows.Forms.Label()
        Me.Button_Correction = New System.Windows.Forms.Button()
        Me.TableLayoutPanel13 = New System.Windows.Forms.TableLayoutPanel()
        Me.Button_Log = New System.Windows.Forms.Button()
        Me.Button_Update = New System.Windows.Forms.Button()
        Me.TableLayoutPanel19 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_Taille_Menu = New System.Windows.Forms.Label()
        Me.Button_Moins = New System.Windows.Forms.Button()
        Me.Button_Plus = New System.Windows.Forms.Button()
        Me.Button_Save = New System.Windows.Forms.Button()
        Me.TableLayoutPanel_Backup = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox_Backup = New System.Windows.Forms.PictureBox()
        Me.Label_Backup = New System.Windows.Forms.Label()
        Me.TableLayoutPanel_DelaisBackup = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_DelaisBackupDays = New System.Windows.Forms.Label()
        Me.Label_DelaisBackup = New System.Windows.Forms.Label()
        Me.ComboBox_DelaisBackup = New System.Windows.Forms.ComboBox()
        Me.Button_BackupNow = New System.Windows.Forms.Button()
        Me.Button_ReinitBackup = New System.Windows.Forms.Button()
        Me.TableLayoutPanel_Autorun = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_Autorun = New System.Windows.Forms.Label()
        Me.PictureBox_AutoRun = New System.Windows.Forms.PictureBox()
        Me.Button_RestorDemo = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.TableLayoutPanel_Main = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_Titre = New System.Windows.Forms.Label()
        Me.TableLayoutPanel_Text05 = New System.Windows.Forms.TableLayoutPanel()
        Me.TextBox_MeteoTown = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel_Divers.SuspendLayout()
        Me.TableLayoutPanel15.SuspendLayout()
        Me.TableLayoutPanel_Text02.SuspendLayout()
        Me.TableLayoutPanel_Meteo.SuspendLayout()
        CType(Me.PictureBox_Meteo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel_MeteoView.SuspendLayout()
        CType(Me.PictureBox_MeteoView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel_MetoLocalisation.SuspendLayout()
        CType(Me.PictureBox_MeteoLocalisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel_MeteoTown.SuspendLayout()
        Me.TableLayoutPanel22.SuspendLayout()
        CType(Me.PictureBox_Baterry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel10.SuspendLayout()
        CType(Me.PictureBox_H24, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel24.SuspendLayout()
        CType(Me.PictureBox_Qwerty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel_KeyboardAuto.SuspendLayout()
        CType(Me.PictureBox_KeyboardAuto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel_Reduce.SuspendLayout()
        CType(Me.PictureBox_Reduce, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel_PasswordEnd.SuspendLayout()
        CType(Me.PictureBox_PasswordEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel_PasswordInfo.SuspendLayout()
        CType(Me.PictureBox_PasswordInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel17.SuspendLayout()
        Me.TableLayoutPanel_Text01.SuspendLayout()
        CType(Me.PictureBox_Restor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel18.SuspendLayout()
        Me.TableLayoutPanel_Text03.SuspendLayout()
        Me.TableLayoutPanel23.SuspendLayout()
        Me.TableLayoutPanel_Text04.SuspendLayout()
        Me.TableLayoutPanel13.SuspendLayout()
        Me.TableLayoutPanel19.SuspendLayout()
        Me.TableLayoutPanel_Backup.SuspendLayout()
        CType(Me.PictureBox_Backup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel_DelaisBackup.SuspendLayout()
        Me.TableLayoutPanel_Autorun.SuspendLayout()
        CType(Me.PictureBox_AutoRun, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel_Main.SuspendLayout()
        Me.TableLayoutPanel_Text05.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel_Divers
        '
        Me.FlowLayoutPanel_Divers.AutoScroll = True
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel15)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel_Meteo)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel_MeteoView)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel_MetoLocalisation)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel_MeteoTown)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel22)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel10)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel24)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel_KeyboardAuto)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel_Reduce)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel_PasswordEnd)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel_PasswordInfo)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel17)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel18)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel23)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.Button_Correction)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel13)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel19)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.Button_Save)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel_Backup)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel_DelaisBackup)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.TableLayoutPanel_Autorun)
        Me.FlowLayoutPanel_Divers.Controls.Add(Me.Button_RestorDemo)
        Me.FlowLayoutPanel_Divers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel_Divers.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel_Divers.Location = New System.Drawing.Point(3, 33)
        Me.FlowLayoutPanel_Divers.Name = "FlowLayoutPanel_Divers"
        Me.FlowLayoutPanel_Divers.Size = New System.Drawing.Size(1158, 664)
        Me.FlowLayoutPanel_Divers.TabIndex = 9
        '
        'TableLayoutPanel15
        '
        Me.TableLayoutPanel15.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel15.ColumnCount = 2
        Me.TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel15.Controls.Add(Me.TableLayoutPanel_Text02, 0, 0)
        Me.TableLayoutPanel15.Controls.Add(Me.Label_Password, 0, 0)
        Me.TableLayoutPanel15.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel15.Name = "TableLayoutPanel15"
        Me.TableLayoutPanel15.RowCount = 1
        Me.TableLayoutPanel15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel15.Size = New System.Drawing.Size(474, 57)
        Me.TableLayoutPanel15.TabIndex = 0
        '
        'TableLayoutPanel_Text02
        '
        Me.TableLayoutPanel_Text02.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel_Text02.ColumnCount = 3
        Me.TableLayoutPanel_Text02.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel_Text02.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Text02.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel_Text02.Controls.Add(Me.TextBox_Password, 1, 0)
        Me.TableLayoutPanel_Text02.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Text02.Location = New System.Drawing.Point(330, 6)
        Me.TableLayoutPanel_Text02.Margin = New System.Windows.Forms.Padding(6)
        Me.TableLayoutPanel_Text02.Name = "TableLayoutPanel_Text02"
        Me.TableLayoutPanel_Text02.RowCount = 1
        Me.TableLayoutPanel_Text02.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Text02.Size = New System.Drawing.Size(138, 45)
        Me.TableLayoutPanel_Text02.TabIndex = 145
        '
        'TextBox_Password
        '
        Me.TextBox_Password.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Password.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_Password.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.TextBox_Password.Location = New System.Drawing.Point(20, 9)
        Me.TextBox_Password.Margin = New System.Windows.Forms.Padding(5)
        Me.TextBox_Password.Name = "TextBox_Password"
        Me.TextBox_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox_Password.Size = New System.Drawing.Size(98, 26)
        Me.TextBox_Password.TabIndex = 109
        Me.TextBox_Password.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label_Password
        '
        Me.Label_Password.AutoSize = True
        Me.Label_Password.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Password.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_Password.Location = New System.Drawing.Point(3, 0)
        Me.Label_Password.Name = "Label_Password"
        Me.Label_Password.Size = New System.Drawing.Size(318, 57)
        Me.Label_Password.TabIndex = 108
        Me.Label_Password.Text = "--"
        Me.Label_Password.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel_Meteo
        '
        Me.TableLayoutPanel_Meteo.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel_Meteo.ColumnCount = 2
        Me.TableLayoutPanel_Meteo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Meteo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel_Meteo.Controls.Add(Me.PictureBox_Meteo, 1, 0)
        Me.TableLayoutPanel_Meteo.Controls.Add(Me.Label_Meteo, 0, 0)
        Me.TableLayoutPanel_Meteo.Location = New System.Drawing.Point(3, 66)
        Me.TableLayoutPanel_Meteo.Name = "TableLayoutPanel_Meteo"
        Me.TableLayoutPanel_Meteo.RowCount = 1
        Me.TableLayoutPanel_Meteo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Meteo.Size = New System.Drawing.Size(474, 57)
        Me.TableLayoutPanel_Meteo.TabIndex = 120
        '
        'PictureBox_Meteo
        '
        Me.PictureBox_Meteo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_Meteo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_Meteo.Location = New System.Drawing.Point(377, 3)
        Me.PictureBox_Meteo.Name = "PictureBox_Meteo"
        Me.PictureBox_Meteo.Size = New System.Drawing.Size(94, 51)
        Me.PictureBox_Meteo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox_Meteo.TabIndex = 117
        Me.PictureBox_Meteo.TabStop = False
        '
        'Label_Meteo
        '
        Me.Label_Meteo.AutoSize = True
        Me.Label_Meteo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Meteo.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_Meteo.Location = New System.Drawing.Point(3, 0)
        Me.Label_Meteo.Name = "Label_Meteo"
        Me.Label_Meteo.Size = New System.Drawing.Size(368, 57)
        Me.Label_Meteo.TabIndex = 116
        Me.Label_Meteo.Text = "--"
        Me.Label_Meteo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel_MeteoView
        '
        Me.TableLayoutPanel_MeteoView.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel_MeteoView.ColumnCount = 2
        Me.TableLayoutPanel_MeteoView.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_MeteoView.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel_MeteoView.Controls.Add(Me.PictureBox_MeteoView, 1, 0)
        Me.TableLayoutPanel_MeteoView.Controls.Add(Me.Label_MeteoView, 0, 0)
        Me.TableLayoutPanel_MeteoView.Location = New System.Drawing.Point(3, 129)
        Me.TableLayoutPanel_MeteoView.Name = "TableLayoutPanel_MeteoView"
        Me.TableLayoutPanel_MeteoView.RowCount = 1
        Me.TableLayoutPanel_MeteoView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_MeteoView.Size = New System.Drawing.Size(474, 57)
        Me.TableLayoutPanel_MeteoView.TabIndex = 121
        '
        'PictureBox_MeteoView
        '
        Me.PictureBox_MeteoView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_MeteoView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_MeteoView.Location = New System.Drawing.Point(377, 3)
        Me.PictureBox_MeteoView.Name = "PictureBox_MeteoView"
        Me.PictureBox_MeteoView.Size = New System.Drawing.Size(94, 51)
        Me.PictureBox_MeteoView.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox_MeteoView.TabIndex = 117
        Me.PictureBox_MeteoView.TabStop = False
        '
        'Label_MeteoView
        '
        Me.Label_MeteoView.AutoSize = True
        Me.Label_MeteoView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_MeteoView.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_MeteoView.Location = New System.Drawing.Point(3, 0)
        Me.Label_MeteoView.Name = "Label_MeteoView"
        Me.Label_MeteoView.Size = New System.Drawing.Size(368, 57)
        Me.Label_MeteoView.TabIndex = 116
        Me.Label_MeteoView.Text = "--"
        Me.Label_MeteoView.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel_MetoLocalisation
        '
        Me.TableLayoutPanel_MetoLocalisation.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel_MetoLocalisation.ColumnCount = 2
        Me.TableLayoutPanel_MetoLocalisation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_MetoLocalisation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel_MetoLocalisation.Controls.Add(Me.PictureBox_MeteoLocalisation, 1, 0)
        Me.TableLayoutPanel_MetoLocalisation.Controls.Add(Me.Label_MeteoLocalisation, 0, 0)
        Me.TableLayoutPanel_MetoLocalisation.Location = New System.Drawing.Point(3, 192)
        Me.TableLayoutPanel_MetoLocalisation.Name = "TableLayoutPanel_MetoLocalisation"
        Me.TableLayoutPanel_MetoLocalisation.RowCount = 1
        Me.TableLayoutPanel_MetoLocalisation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_MetoLocalisation.Size = New System.Drawing.Size(474, 57)
        Me.TableLayoutPanel_MetoLocalisation.TabIndex = 139
        '
        'PictureBox_MeteoLocalisation
        '
        Me.PictureBox_MeteoLocalisation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_MeteoLocalisation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_MeteoLocalisation.Location = New System.Drawing.Point(377, 3)
        Me.PictureBox_MeteoLocalisation.Name = "PictureBox_MeteoLocalisation"
        Me.PictureBox_MeteoLocalisation.Size = New System.Drawing.Size(94, 51)
        Me.PictureBox_MeteoLocalisation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox_MeteoLocalisation.TabIndex = 117
        Me.PictureBox_MeteoLocalisation.TabStop = False
        '
        'Label_MeteoLocalisation
        '
        Me.Label_MeteoLocalisation.AutoSize = True
        Me.Label_MeteoLocalisation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_MeteoLocalisation.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_MeteoLocalisation.Location = New System.Drawing.Point(3, 0)
        Me.Label_MeteoLocalisation.Name = "Label_MeteoLocalisation"
        Me.Label_MeteoLocalisation.Size = New System.Drawing.Size(368, 57)
        Me.Label_MeteoLocalisation.TabIndex = 116
        Me.Label_MeteoLocalisation.Text = "--"
        Me.Label_MeteoLocalisation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel_MeteoTown
        '
        Me.TableLayoutPanel_MeteoTown.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel_MeteoTown.ColumnCount = 2
        Me.TableLayoutPanel_MeteoTown.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_MeteoTown.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel_MeteoTown.Controls.Add(Me.Label_MeteoTown, 0, 0)
        Me.TableLayoutPanel_MeteoTown.Controls.Add(Me.Button_TestMeteo, 1, 0)
        Me.TableLayoutPanel_MeteoTown.Controls.Add(Me.Meteo1, 1, 1)
        Me.TableLayoutPanel_MeteoTown.Controls.Add(Me.TableLayoutPanel_Text05, 0, 1)
        Me.TableLayoutPanel_MeteoTown.Location = New System.Drawing.Point(3, 255)
        Me.TableLayoutPanel_MeteoTown.Name = "TableLayoutPanel_MeteoTown"
        Me.TableLayoutPanel_MeteoTown.RowCount = 2
        Me.TableLayoutPanel_MeteoTown.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_MeteoTown.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_MeteoTown.Size = New System.Drawing.Size(474, 86)
        Me.TableLayoutPanel_MeteoTown.TabIndex = 140
        '
        'Label_MeteoTown
        '
        Me.Label_MeteoTown.AutoSize = True
        Me.Label_MeteoTown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_MeteoTown.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_MeteoTown.Location = New System.Drawing.Point(3, 0)
        Me.Label_MeteoTown.Name = "Label_MeteoTown"
        Me.Label_MeteoTown.Size = New System.Drawing.Size(368, 43)
        Me.Label_MeteoTown.TabIndex = 135
        Me.Label_MeteoTown.Text = "--"
        Me.Label_MeteoTown.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_TestMeteo
        '
        Me.Button_TestMeteo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_TestMeteo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_TestMeteo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_TestMeteo.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_TestMeteo.FlatAppearance.BorderSize = 0
        Me.Button_TestMeteo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_TestMeteo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_TestMeteo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_TestMeteo.ForeColor = System.Drawing.Color.Black
        Me.Button_TestMeteo.Location = New System.Drawing.Point(377, 3)
        Me.Button_TestMeteo.Name = "Button_TestMeteo"
        Me.Button_TestMeteo.Size = New System.Drawing.Size(94, 37)
        Me.Button_TestMeteo.TabIndex = 138
        Me.Button_TestMeteo.Text = "Test"
        Me.Button_TestMeteo.UseVisualStyleBackColor = False
        '
        'Meteo1
        '
        Me.Meteo1.APIKey = "YOUR_WEATHER_API_KEY"
        Me.Meteo1.CityAutoLocation = True
        Me.Meteo1.CityLat = ""
        Me.Meteo1.CityLon = ""
        Me.Meteo1.CityName = ""
        Me.Meteo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Meteo1.DayBrokenClouds = Nothing
        Me.Meteo1.DayClearSky = Nothing
        Me.Meteo1.DayFewClouds = Nothing
        Me.Meteo1.DayMist = Nothing
        Me.Meteo1.DayRain = Nothing
        Me.Meteo1.DayScatteredClouds = Nothing
        Me.Meteo1.DayShowerRain = Nothing
        Me.Meteo1.DaySnow = Nothing
        Me.Meteo1.DayThunderstorm = Nothing
        Me.Meteo1.DeltaLeft = 0
        Me.Meteo1.DeltaTop = 0
        Me.Meteo1.DetailSeveralDays = False
        Me.Meteo1.EnableDate = True
        Me.Meteo1.EnableHumidity = False
        Me.Meteo1.EnableMeteo = False
        Me.Meteo1.EnablePressure = False
        Me.Meteo1.EnableTemperature = True
        Me.Meteo1.EnableTemperatureMinMax = False
        Me.Meteo1.EnableViewWindowDetail = False
        Me.Meteo1.EnableWindCompass = False
        Me.Meteo1.EnableWindSpeed = False
        Me.Meteo1.ErrorMeteo = Nothing
        Me.Meteo1.Humidity = "Humidity"
        Me.Meteo1.Langage = "fr"
        Me.Meteo1.Location = New System.Drawing.Point(374, 43)
        Me.Meteo1.Margin = New System.Windows.Forms.Padding(0)
        Me.Meteo1.MaxTemperature = "Max Temperature"
        Me.Meteo1.MinTemperature = "Min Temperature"
        Me.Meteo1.Name = "Meteo1"
        Me.Meteo1.NbDaysView = MeteoControl.Meteo.MultiViews.Five_Days
        Me.Meteo1.NightBrokenClouds = Nothing
        Me.Meteo1.NightClearSky = Nothing
        Me.Meteo1.NightFewClouds = Nothing
        Me.Meteo1.NightMist = Nothing
        Me.Meteo1.NightRain = Nothing
        Me.Meteo1.NightScatteredClouds = Nothing
        Me.Meteo1.NightShowerRain = Nothing
        Me.Meteo1.NightSnow = Nothing
        Me.Meteo1.NightThunderstorm = Nothing
        Me.Meteo1.PosDetail = MeteoControl.Meteo.TypePosDetail.Bottom
        Me.Meteo1.Pressure = "Pressure"
        Me.Meteo1.ShowPic = MeteoControl.Meteo.TypeImage.OnPanel
        Me.Meteo1.Size = New System.Drawing.Size(100, 43)
        Me.Meteo1.TabIndex = 139
        Me.Meteo1.Temperature = "Temperature"
        Me.Meteo1.TimeInterval = 15
        Me.Meteo1.Units = MeteoControl.Meteo.TypeUnits.Metric
        Me.Meteo1.View = MeteoControl.Meteo.TypeView.Extended
        Me.Meteo1.ViewDelay = 3
        Me.Meteo1.WindDirection = "Wind Direction"
        Me.Meteo1.WindSpeed = "Wind Speed"
        '
        'TableLayoutPanel22
        '
        Me.TableLayoutPanel22.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel22.ColumnCount = 2
        Me.TableLayoutPanel22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel22.Controls.Add(Me.PictureBox_Baterry, 1, 0)
        Me.TableLayoutPanel22.Controls.Add(Me.Label_Baterry, 0, 0)
        Me.TableLayoutPanel22.Location = New System.Drawing.Point(3, 347)
        Me.TableLayoutPanel22.Name = "TableLayoutPanel22"
        Me.TableLayoutPanel22.RowCount = 1
        Me.TableLayoutPanel22.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel22.Size = New System.Drawing.Size(474, 57)
        Me.TableLayoutPanel22.TabIndex = 116
        '
        'PictureBox_Baterry
        '
        Me.PictureBox_Baterry.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_Baterry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_Baterry.Location = New System.Drawing.Point(377, 3)
        Me.PictureBox_Baterry.Name = "PictureBox_Baterry"
        Me.PictureBox_Baterry.Size = New System.Drawing.Size(94, 51)
        Me.PictureBox_Baterry.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox_Baterry.TabIndex = 117
        Me.PictureBox_Baterry.TabStop = False
        '
        'Label_Baterry
        '
        Me.Label_Baterry.AutoSize = True
        Me.Label_Baterry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Baterry.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_Baterry.Location = New System.Drawing.Point(3, 0)
        Me.Label_Baterry.Name = "Label_Baterry"
        Me.Label_Baterry.Size = New System.Drawing.Size(368, 57)
        Me.Label_Baterry.TabIndex = 116
        Me.Label_Baterry.Text = "--"
        Me.Label_Baterry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel10
        '
        Me.TableLayoutPanel10.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel10.ColumnCount = 2
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel10.Controls.Add(Me.PictureBox_H24, 1, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.Label_H24, 0, 0)
        Me.TableLayoutPanel10.Location = New System.Drawing.Point(3, 410)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        Me.TableLayoutPanel10.RowCount = 1
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel10.Size = New System.Drawing.Size(474, 57)
        Me.TableLayoutPanel10.TabIndex = 113
        '
        'PictureBox_H24
        '
        Me.PictureBox_H24.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_H24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_H24.Location = New System.Drawing.Point(377, 3)
        Me.PictureBox_H24.Name = "PictureBox_H24"
        Me.PictureBox_H24.Size = New System.Drawing.Size(94, 51)
        Me.PictureBox_H24.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox_H24.TabIndex = 117
        Me.PictureBox_H24.TabStop = False
        '
        'Label_H24
        '
        Me.Label_H24.AutoSize = True
        Me.Label_H24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_H24.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_H24.Location = New System.Drawing.Point(3, 0)
        Me.Label_H24.Name = "Label_H24"
        Me.Label_H24.Size = New System.Drawing.Size(368, 57)
        Me.Label_H24.TabIndex = 116
        Me.Label_H24.Text = "--"
        Me.Label_H24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel24
        '
        Me.TableLayoutPanel24.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel24.ColumnCount = 2
        Me.TableLayoutPanel24.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel24.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel24.Controls.Add(Me.PictureBox_Qwerty, 1, 0)
        Me.TableLayoutPanel24.Controls.Add(Me.Label_Qwerty, 0, 0)
        Me.TableLayoutPanel24.Location = New System.Drawing.Point(3, 473)
        Me.TableLayoutPanel24.Name = "TableLayoutPanel24"
        Me.TableLayoutPanel24.RowCount = 1
        Me.TableLayoutPanel24.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel24.Size = New System.Drawing.Size(474, 57)
        Me.TableLayoutPanel24.TabIndex = 119
        '
        'PictureBox_Qwerty
        '
        Me.PictureBox_Qwerty.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_Qwerty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_Qwerty.Location = New System.Drawing.Point(377, 3)
        Me.PictureBox_Qwerty.Name = "PictureBox_Qwerty"
        Me.PictureBox_Qwerty.Size = New System.Drawing.Size(94, 51)
        Me.PictureBox_Qwerty.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox_Qwerty.TabIndex = 117
        Me.PictureBox_Qwerty.TabStop = False
        '
        'Label_Qwerty
        '
        Me.Label_Qwerty.AutoSize = True
        Me.Label_Qwerty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Qwerty.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_Qwerty.Location = New System.Drawing.Point(3, 0)
        Me.Label_Qwerty.Name = "Label_Qwerty"
        Me.Label_Qwerty.Size = New System.Drawing.Size(368, 57)
        Me.Label_Qwerty.TabIndex = 116
        Me.Label_Qwerty.Text = "--"
        Me.Label_Qwerty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel_KeyboardAuto
        '
        Me.TableLayoutPanel_KeyboardAuto.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel_KeyboardAuto.ColumnCount = 2
        Me.TableLayoutPanel_KeyboardAuto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_KeyboardAuto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel_KeyboardAuto.Controls.Add(Me.PictureBox_KeyboardAuto, 1, 0)
        Me.TableLayoutPanel_KeyboardAuto.Controls.Add(Me.Label_KeyboardAuto, 0, 0)
        Me.TableLayoutPanel_KeyboardAuto.Location = New System.Drawing.Point(3, 536)
        Me.TableLayoutPanel_KeyboardAuto.Name = "TableLayoutPanel_KeyboardAuto"
        Me.TableLayoutPanel_KeyboardAuto.RowCount = 1
        Me.TableLayoutPanel_KeyboardAuto.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_KeyboardAuto.Size = New System.Drawing.Size(474, 57)
        Me.TableLayoutPanel_KeyboardAuto.TabIndex = 126
        '
        'PictureBox_KeyboardAuto
        '
        Me.PictureBox_KeyboardAuto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_KeyboardAuto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_KeyboardAuto.Location = New System.Drawing.Point(377, 3)
        Me.PictureBox_KeyboardAuto.Name = "PictureBox_KeyboardAuto"
        Me.PictureBox_KeyboardAuto.Size = New System.Drawing.Size(94, 51)
        Me.PictureBox_KeyboardAuto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox_KeyboardAuto.TabIndex = 117
        Me.PictureBox_KeyboardAuto.TabStop = False
        '
        'Label_KeyboardAuto
        '
        Me.Label_KeyboardAuto.AutoSize = True
        Me.Label_KeyboardAuto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_KeyboardAuto.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_KeyboardAuto.Location = New System.Drawing.Point(3, 0)
        Me.Label_KeyboardAuto.Name = "Label_KeyboardAuto"
        Me.Label_KeyboardAuto.Size = New System.Drawing.Size(368, 57)
        Me.Label_KeyboardAuto.TabIndex = 116
        Me.Label_KeyboardAuto.Text = "--"
        Me.Label_KeyboardAuto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel_Reduce
        '
        Me.TableLayoutPanel_Reduce.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel_Reduce.ColumnCount = 2
        Me.TableLayoutPanel_Reduce.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Reduce.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel_Reduce.Controls.Add(Me.Label_Reduce, 0, 0)
        Me.TableLayoutPanel_Reduce.Controls.Add(Me.PictureBox_Reduce, 1, 0)
        Me.TableLayoutPanel_Reduce.Location = New System.Drawing.Point(3, 599)
        Me.TableLayoutPanel_Reduce.Name = "TableLayoutPanel_Reduce"
        Me.TableLayoutPanel_Reduce.RowCount = 1
        Me.TableLayoutPanel_Reduce.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Reduce.Size = New System.Drawing.Size(474, 57)
        Me.TableLayoutPanel_Reduce.TabIndex = 135
        '
        'Label_Reduce
        '
        Me.Label_Reduce.AutoSize = True
        Me.Label_Reduce.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Reduce.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_Reduce.Location = New System.Drawing.Point(3, 0)
        Me.Label_Reduce.Name = "Label_Reduce"
        Me.Label_Reduce.Size = New System.Drawing.Size(368, 57)
        Me.Label_Reduce.TabIndex = 106
        Me.Label_Reduce.Text = "--"
        Me.Label_Reduce.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox_Reduce
        '
        Me.PictureBox_Reduce.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_Reduce.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_Reduce.Location = New System.Drawing.Point(377, 3)
        Me.PictureBox_Reduce.Name = "PictureBox_Reduce"
        Me.PictureBox_Reduce.Size = New System.Drawing.Size(94, 51)
        Me.PictureBox_Reduce.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox_Reduce.TabIndex = 107
        Me.PictureBox_Reduce.TabStop = False
        '
        'TableLayoutPanel_PasswordEnd
        '
        Me.TableLayoutPanel_PasswordEnd.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel_PasswordEnd.ColumnCount = 2
        Me.TableLayoutPanel_PasswordEnd.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_PasswordEnd.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel_PasswordEnd.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_PasswordEnd.Controls.Add(Me.Label_PasswordEnd, 0, 0)
        Me.TableLayoutPanel_PasswordEnd.Controls.Add(Me.PictureBox_PasswordEnd, 1, 0)
        Me.TableLayoutPanel_PasswordEnd.Location = New System.Drawing.Point(483, 3)
        Me.TableLayoutPanel_PasswordEnd.Name = "TableLayoutPanel_PasswordEnd"
        Me.TableLayoutPanel_PasswordEnd.RowCount = 1
        Me.TableLayoutPanel_PasswordEnd.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_PasswordEnd.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 57.0!))
        Me.TableLayoutPanel_PasswordEnd.Size = New System.Drawing.Size(474, 57)
        Me.TableLayoutPanel_PasswordEnd.TabIndex = 136
        '
        'Label_PasswordEnd
        '
        Me.Label_PasswordEnd.AutoSize = True
        Me.Label_PasswordEnd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_PasswordEnd.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_PasswordEnd.Location = New System.Drawing.Point(3, 0)
        Me.Label_PasswordEnd.Name = "Label_PasswordEnd"
        Me.Label_PasswordEnd.Size = New System.Drawing.Size(368, 57)
        Me.Label_PasswordEnd.TabIndex = 111
        Me.Label_PasswordEnd.Text = "--"
        Me.Label_PasswordEnd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox_PasswordEnd
        '
        Me.PictureBox_PasswordEnd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_PasswordEnd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_PasswordEnd.Location = New System.Drawing.Point(377, 3)
        Me.PictureBox_PasswordEnd.Name = "PictureBox_PasswordEnd"
        Me.PictureBox_PasswordEnd.Size = New System.Drawing.Size(94, 51)
        Me.PictureBox_PasswordEnd.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox_PasswordEnd.TabIndex = 112
        Me.PictureBox_PasswordEnd.TabStop = False
        '
        'TableLayoutPanel_PasswordInfo
        '
        Me.TableLayoutPanel_PasswordInfo.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel_PasswordInfo.ColumnCount = 2
        Me.TableLayoutPanel_PasswordInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_PasswordInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel_PasswordInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_PasswordInfo.Controls.Add(Me.Label_PasswordInfo, 0, 0)
        Me.TableLayoutPanel_PasswordInfo.Controls.Add(Me.PictureBox_PasswordInfo, 1, 0)
        Me.TableLayoutPanel_PasswordInfo.Location = New System.Drawing.Point(483, 66)
        Me.TableLayoutPanel_PasswordInfo.Name = "TableLayoutPanel_PasswordInfo"
        Me.TableLayoutPanel_PasswordInfo.RowCount = 1
        Me.TableLayoutPanel_PasswordInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_PasswordInfo.Size = New System.Drawing.Size(474, 57)
        Me.TableLayoutPanel_PasswordInfo.TabIndex = 137
        '
        'Label_PasswordInfo
        '
        Me.Label_PasswordInfo.AutoSize = True
        Me.Label_PasswordInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_PasswordInfo.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_PasswordInfo.Location = New System.Drawing.Point(3, 0)
        Me.Label_PasswordInfo.Name = "Label_PasswordInfo"
        Me.Label_PasswordInfo.Size = New System.Drawing.Size(368, 57)
        Me.Label_PasswordInfo.TabIndex = 111
        Me.Label_PasswordInfo.Text = "--"
        Me.Label_PasswordInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox_PasswordInfo
        '
        Me.PictureBox_PasswordInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_PasswordInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_PasswordInfo.Location = New System.Drawing.Point(377, 3)
        Me.PictureBox_PasswordInfo.Name = "PictureBox_PasswordInfo"
        Me.PictureBox_PasswordInfo.Size = New System.Drawing.Size(94, 51)
        Me.PictureBox_PasswordInfo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox_PasswordInfo.TabIndex = 112
        Me.PictureBox_PasswordInfo.TabStop = False
        '
        'TableLayoutPanel17
        '
        Me.TableLayoutPanel17.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel17.ColumnCount = 2
        Me.TableLayoutPanel17.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel17.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel17.Controls.Add(Me.TableLayoutPanel_Text01, 0, 1)
        Me.TableLayoutPanel17.Controls.Add(Me.Label_Sauve_Rep, 0, 0)
        Me.TableLayoutPanel17.Controls.Add(Me.Button_Find_Rep, 1, 1)
        Me.TableLayoutPanel17.Controls.Add(Me.PictureBox_Restor, 1, 0)
        Me.TableLayoutPanel17.Location = New System.Drawing.Point(483, 129)
        Me.TableLayoutPanel17.Name = "TableLayoutPanel17"
        Me.TableLayoutPanel17.RowCount = 2
        Me.TableLayoutPanel17.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel17.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel17.Size = New System.Drawing.Size(474, 83)
        Me.TableLayoutPanel17.TabIndex = 3
        '
        'TableLayoutPanel_Text01
        '
        Me.TableLayoutPanel_Text01.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel_Text01.ColumnCount = 3
        Me.TableLayoutPanel_Text01.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel_Text01.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Text01.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel_Text01.Controls.Add(Me.TextBox_Rep_PDF, 1, 0)
        Me.TableLayoutPanel_Text01.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Text01.Location = New System.Drawing.Point(6, 41)
        Me.TableLayoutPanel_Text01.Margin = New System.Windows.Forms.Padding(6)
        Me.TableLayoutPanel_Text01.Name = "TableLayoutPanel_Text01"
        Me.TableLayoutPanel_Text01.RowCount = 1
        Me.TableLayoutPanel_Text01.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Text01.Size = New System.Drawing.Size(412, 36)
        Me.TableLayoutPanel_Text01.TabIndex = 144
        '
        'TextBox_Rep_PDF
        '
        Me.TextBox_Rep_PDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Rep_PDF.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_Rep_PDF.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.TextBox_Rep_PDF.Location = New System.Drawing.Point(15, 5)
        Me.TextBox_Rep_PDF.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox_Rep_PDF.Name = "TextBox_Rep_PDF"
        Me.TextBox_Rep_PDF.Size = New System.Drawing.Size(382, 26)
        Me.TextBox_Rep_PDF.TabIndex = 96
        '
        'Label_Sauve_Rep
        '
        Me.Label_Sauve_Rep.AutoSize = True
        Me.Label_Sauve_Rep.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Sauve_Rep.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_Sauve_Rep.Location = New System.Drawing.Point(3, 0)
        Me.Label_Sauve_Rep.Name = "Label_Sauve_Rep"
        Me.Label_Sauve_Rep.Size = New System.Drawing.Size(418, 35)
        Me.Label_Sauve_Rep.TabIndex = 95
        Me.Label_Sauve_Rep.Text = "--"
        Me.Label_Sauve_Rep.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button_Find_Rep
        '
        Me.Button_Find_Rep.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Find_Rep.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Find_Rep.FlatAppearance.BorderSize = 0
        Me.Button_Find_Rep.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Find_Rep.Image = CType(resources.GetObject("Button_Find_Rep.Image"), System.Drawing.Image)
        Me.Button_Find_Rep.Location = New System.Drawing.Point(424, 35)
        Me.Button_Find_Rep.Margin = New System.Windows.Forms.Padding(0)
        Me.Button_Find_Rep.Name = "Button_Find_Rep"
        Me.Button_Find_Rep.Size = New System.Drawing.Size(50, 48)
        Me.Button_Find_Rep.TabIndex = 97
        Me.Button_Find_Rep.UseVisualStyleBackColor = True
        '
        'PictureBox_Restor
        '
        Me.PictureBox_Restor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_Restor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_Restor.Image = CType(resources.GetObject("PictureBox_Restor.Image"), System.Drawing.Image)
        Me.PictureBox_Restor.Location = New System.Drawing.Point(429, 5)
        Me.PictureBox_Restor.Margin = New System.Windows.Forms.Padding(5)
        Me.PictureBox_Restor.Name = "PictureBox_Restor"
        Me.PictureBox_Restor.Size = New System.Drawing.Size(40, 25)
        Me.PictureBox_Restor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Restor.TabIndex = 98
        Me.PictureBox_Restor.TabStop = False
        '
        'TableLayoutPanel18
        '
        Me.TableLayoutPanel18.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel18.ColumnCount = 2
        Me.TableLayoutPanel18.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel18.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel18.Controls.Add(Me.TableLayoutPanel_Text03, 0, 0)
        Me.TableLayoutPanel18.Controls.Add(Me.Label_Langage, 0, 0)
        Me.TableLayoutPanel18.Location = New System.Drawing.Point(483, 218)
        Me.TableLayoutPanel18.Name = "TableLayoutPanel18"
        Me.TableLayoutPanel18.RowCount = 1
        Me.TableLayoutPanel18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel18.Size = New System.Drawing.Size(474, 51)
        Me.TableLayoutPanel18.TabIndex = 4
        '
        'TableLayoutPanel_Text03
        '
        Me.TableLayoutPanel_Text03.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel_Text03.ColumnCount = 3
        Me.TableLayoutPanel_Text03.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel_Text03.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Text03.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel_Text03.Controls.Add(Me.ComboBox_Langage, 1, 0)
        Me.TableLayoutPanel_Text03.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Text03.Location = New System.Drawing.Point(243, 6)
        Me.TableLayoutPanel_Text03.Margin = New System.Windows.Forms.Padding(6)
        Me.TableLayoutPanel_Text03.Name = "TableLayoutPanel_Text03"
        Me.TableLayoutPanel_Text03.RowCount = 1
        Me.TableLayoutPanel_Text03.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Text03.Size = New System.Drawing.Size(225, 39)
        Me.TableLayoutPanel_Text03.TabIndex = 146
        '
        'ComboBox_Langage
        '
        Me.ComboBox_Langage.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox_Langage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Langage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox_Langage.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.ComboBox_Langage.FormattingEnabled = True
        Me.ComboBox_Langage.Location = New System.Drawing.Point(18, 3)
        Me.ComboBox_Langage.Name = "ComboBox_Langage"
        Me.ComboBox_Langage.Size = New System.Drawing.Size(189, 33)
        Me.ComboBox_Langage.TabIndex = 113
        '
        'Label_Langage
        '
        Me.Label_Langage.AutoSize = True
        Me.Label_Langage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Langage.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_Langage.Location = New System.Drawing.Point(3, 0)
        Me.Label_Langage.Name = "Label_Langage"
        Me.Label_Langage.Size = New System.Drawing.Size(231, 51)
        Me.Label_Langage.TabIndex = 114
        Me.Label_Langage.Text = "--"
        Me.Label_Langage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel23
        '
        Me.TableLayoutPanel23.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel23.ColumnCount = 2
        Me.TableLayoutPanel23.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel23.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel23.Controls.Add(Me.TableLayoutPanel_Text04, 0, 0)
        Me.TableLayoutPanel23.Controls.Add(Me.Label_Theme, 0, 0)
        Me.TableLayoutPanel23.Location = New System.Drawing.Point(483, 275)
        Me.TableLayoutPanel23.Name = "TableLayoutPanel23"
        Me.TableLayoutPanel23.RowCount = 1
        Me.TableLayoutPanel23.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel23.Size = New System.Drawing.Size(474, 51)
        Me.TableLayoutPanel23.TabIndex = 117
        '
        'TableLayoutPanel_Text04
        '
        Me.TableLayoutPanel_Text04.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel_Text04.ColumnCount = 3
        Me.TableLayoutPanel_Text04.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel_Text04.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Text04.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel_Text04.Controls.Add(Me.ComboBox_Theme, 1, 0)
        Me.TableLayoutPanel_Text04.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Text04.Location = New System.Drawing.Point(243, 6)
        Me.TableLayoutPanel_Text04.Margin = New System.Windows.Forms.Padding(6)
        Me.TableLayoutPanel_Text04.Name = "TableLayoutPanel_Text04"
        Me.TableLayoutPanel_Text04.RowCount = 1
        Me.TableLayoutPanel_Text04.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Text04.Size = New System.Drawing.Size(225, 39)
        Me.TableLayoutPanel_Text04.TabIndex = 146
        '
        'ComboBox_Theme
        '
        Me.ComboBox_Theme.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox_Theme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Theme.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox_Theme.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.ComboBox_Theme.FormattingEnabled = True
        Me.ComboBox_Theme.Location = New System.Drawing.Point(18, 3)
        Me.ComboBox_Theme.Name = "ComboBox_Theme"
        Me.ComboBox_Theme.Size = New System.Drawing.Size(189, 33)
        Me.ComboBox_Theme.TabIndex = 113
        '
        'Label_Theme
        '
        Me.Label_Theme.AutoSize = True
        Me.Label_Theme.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Theme.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_Theme.Location = New System.Drawing.Point(3, 0)
        Me.Label_Theme.Name = "Label_Theme"
        Me.Label_Theme.Size = New System.Drawing.Size(231, 51)
        Me.Label_Theme.TabIndex = 114
        Me.Label_Theme.Text = "--"
        Me.Label_Theme.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button_Correction
        '
        Me.Button_Correction.AutoEllipsis = True
        Me.Button_Correction.BackColor = System.Drawing.Color.Red
        Me.Button_Correction.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.Button_Correction.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Red
        Me.Button_Correction.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Red
        Me.Button_Correction.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Correction.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Button_Correction.ForeColor = System.Drawing.Color.White
        Me.Button_Correction.Location = New System.Drawing.Point(483, 332)
        Me.Button_Correction.Name = "Button_Correction"
        Me.Button_Correction.Size = New System.Drawing.Size(474, 57)
        Me.Button_Correction.TabIndex = 110
        Me.Button_Correction.Text = "--"
        Me.Button_Correction.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel13
        '
        Me.TableLayoutPanel13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TableLayoutPanel13.ColumnCount = 2
        Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel13.Controls.Add(Me.Button_Log, 0, 0)
        Me.TableLayoutPanel13.Controls.Add(Me.Button_Update, 1, 0)
        Me.TableLayoutPanel13.Location = New System.Drawing.Point(483, 395)
        Me.TableLayoutPanel13.Name = "TableLayoutPanel13"
        Me.TableLayoutPanel13.RowCount = 1
        Me.TableLayoutPanel13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel13.Size = New System.Drawing.Size(474, 57)
        Me.TableLayoutPanel13.TabIndex = 114
        '
        'Button_Log
        '
        Me.Button_Log.AutoEllipsis = True
        Me.Button_Log.BackColor = System.Drawing.Color.White
        Me.Button_Log.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Log.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button_Log.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.Button_Log.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.Button_Log.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Log.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.Button_Log.Location = New System.Drawing.Point(3, 3)
        Me.Button_Log.Name = "Button_Log"
        Me.Button_Log.Size = New System.Drawing.Size(231, 51)
        Me.Button_Log.TabIndex = 112
        Me.Button_Log.Text = "Log"
        Me.Button_Log.UseVisualStyleBackColor = False
        '
        'Button_Update
        '
        Me.Button_Update.AutoEllipsis = True
        Me.Button_Update.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_Update.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Update.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_Update.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_Update.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_Update.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Update.Font = New System.Drawing.Font("Segoe UI Light", 14.0!)
        Me.Button_Update.ForeColor = System.Drawing.Color.Black
        Me.Button_Update.Location = New System.Drawing.Point(240, 3)
        Me.Button_Update.Name = "Button_Update"
        Me.Button_Update.Size = New System.Drawing.Size(231, 51)
        Me.Button_Update.TabIndex = 118
        Me.Button_Update.Text = "--"
        Me.Button_Update.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel19
        '
        Me.TableLayoutPanel19.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel19.ColumnCount = 3
        Me.TableLayoutPanel19.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel19.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel19.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel19.Controls.Add(Me.Label_Taille_Menu, 0, 0)
        Me.TableLayoutPanel19.Controls.Add(Me.Button_Moins, 1, 0)
        Me.TableLayoutPanel19.Controls.Add(Me.Button_Plus, 2, 0)
        Me.TableLayoutPanel19.Location = New System.Drawing.Point(483, 458)
        Me.TableLayoutPanel19.Name = "TableLayoutPanel19"
        Me.TableLayoutPanel19.RowCount = 1
        Me.TableLayoutPanel19.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel19.Size = New System.Drawing.Size(474, 57)
        Me.TableLayoutPanel19.TabIndex = 115
        '
        'Label_Taille_Menu
        '
        Me.Label_Taille_Menu.AutoSize = True
        Me.Label_Taille_Menu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Taille_Menu.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_Taille_Menu.Location = New System.Drawing.Point(3, 0)
        Me.Label_Taille_Menu.Name = "Label_Taille_Menu"
        Me.Label_Taille_Menu.Size = New System.Drawing.Size(268, 57)
        Me.Label_Taille_Menu.TabIndex = 116
        Me.Label_Taille_Menu.Text = "--"
        Me.Label_Taille_Menu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button_Moins
        '
        Me.Button_Moins.BackColor = System.Drawing.Color.White
        Me.Button_Moins.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Moins.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Moins.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button_Moins.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.Button_Moins.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.Button_Moins.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.Button_Moins.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Moins.Image = CType(resources.GetObject("Button_Moins.Image"), System.Drawing.Image)
        Me.Button_Moins.Location = New System.Drawing.Point(277, 3)
        Me.Button_Moins.Name = "Button_Moins"
        Me.Button_Moins.Size = New System.Drawing.Size(94, 51)
        Me.Button_Moins.TabIndex = 117
        Me.Button_Moins.UseVisualStyleBackColor = False
        '
        'Button_Plus
        '
        Me.Button_Plus.BackColor = System.Drawing.Color.White
        Me.Button_Plus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Plus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_Plus.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button_Plus.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.Button_Plus.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.Button_Plus.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.Button_Plus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Plus.Image = CType(resources.GetObject("Button_Plus.Image"), System.Drawing.Image)
        Me.Button_Plus.Location = New System.Drawing.Point(377, 3)
        Me.Button_Plus.Name = "Button_Plus"
        Me.Button_Plus.Size = New System.Drawing.Size(94, 51)
        Me.Button_Plus.TabIndex = 118
        Me.Button_Plus.UseVisualStyleBackColor = False
        '
        'Button_Save
        '
        Me.Button_Save.AutoEllipsis = True
        Me.Button_Save.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_Save.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_Save.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_Save.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_Save.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Save.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Button_Save.ForeColor = System.Drawing.Color.Black
        Me.Button_Save.Location = New System.Drawing.Point(483, 521)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(474, 57)
        Me.Button_Save.TabIndex = 127
        Me.Button_Save.Text = "--"
        Me.Button_Save.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel_Backup
        '
        Me.TableLayoutPanel_Backup.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel_Backup.ColumnCount = 2
        Me.TableLayoutPanel_Backup.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Backup.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel_Backup.Controls.Add(Me.PictureBox_Backup, 1, 0)
        Me.TableLayoutPanel_Backup.Controls.Add(Me.Label_Backup, 0, 0)
        Me.TableLayoutPanel_Backup.Location = New System.Drawing.Point(483, 584)
        Me.TableLayoutPanel_Backup.Name = "TableLayoutPanel_Backup"
        Me.TableLayoutPanel_Backup.RowCount = 1
        Me.TableLayoutPanel_Backup.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Backup.Size = New System.Drawing.Size(474, 57)
        Me.TableLayoutPanel_Backup.TabIndex = 131
        '
        'PictureBox_Backup
        '
        Me.PictureBox_Backup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_Backup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_Backup.Location = New System.Drawing.Point(377, 3)
        Me.PictureBox_Backup.Name = "PictureBox_Backup"
        Me.PictureBox_Backup.Size = New System.Drawing.Size(94, 51)
        Me.PictureBox_Backup.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox_Backup.TabIndex = 117
        Me.PictureBox_Backup.TabStop = False
        '
        'Label_Backup
        '
        Me.Label_Backup.AutoSize = True
        Me.Label_Backup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Backup.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_Backup.Location = New System.Drawing.Point(3, 0)
        Me.Label_Backup.Name = "Label_Backup"
        Me.Label_Backup.Size = New System.Drawing.Size(368, 57)
        Me.Label_Backup.TabIndex = 116
        Me.Label_Backup.Text = "--"
        Me.Label_Backup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel_DelaisBackup
        '
        Me.TableLayoutPanel_DelaisBackup.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel_DelaisBackup.ColumnCount = 3
        Me.TableLayoutPanel_DelaisBackup.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel_DelaisBackup.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel_DelaisBackup.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel_DelaisBackup.Controls.Add(Me.Label_DelaisBackupDays, 2, 0)
        Me.TableLayoutPanel_DelaisBackup.Controls.Add(Me.Label_DelaisBackup, 0, 0)
        Me.TableLayoutPanel_DelaisBackup.Controls.Add(Me.ComboBox_DelaisBackup, 1, 0)
        Me.TableLayoutPanel_DelaisBackup.Controls.Add(Me.Button_BackupNow, 0, 1)
        Me.TableLayoutPanel_DelaisBackup.Controls.Add(Me.Button_ReinitBackup, 1, 1)
        Me.TableLayoutPanel_DelaisBackup.Location = New System.Drawing.Point(963, 3)
        Me.TableLayoutPanel_DelaisBackup.Name = "TableLayoutPanel_DelaisBackup"
        Me.TableLayoutPanel_DelaisBackup.RowCount = 2
        Me.TableLayoutPanel_DelaisBackup.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_DelaisBackup.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_DelaisBackup.Size = New System.Drawing.Size(474, 96)
        Me.TableLayoutPanel_DelaisBackup.TabIndex = 132
        '
        'Label_DelaisBackupDays
        '
        Me.Label_DelaisBackupDays.AutoSize = True
        Me.Label_DelaisBackupDays.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_DelaisBackupDays.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_DelaisBackupDays.Location = New System.Drawing.Point(381, 0)
        Me.Label_DelaisBackupDays.Name = "Label_DelaisBackupDays"
        Me.Label_DelaisBackupDays.Size = New System.Drawing.Size(90, 48)
        Me.Label_DelaisBackupDays.TabIndex = 115
        Me.Label_DelaisBackupDays.Text = "--"
        Me.Label_DelaisBackupDays.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_DelaisBackup
        '
        Me.Label_DelaisBackup.AutoSize = True
        Me.Label_DelaisBackup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_DelaisBackup.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_DelaisBackup.Location = New System.Drawing.Point(3, 0)
        Me.Label_DelaisBackup.Name = "Label_DelaisBackup"
        Me.Label_DelaisBackup.Size = New System.Drawing.Size(278, 48)
        Me.Label_DelaisBackup.TabIndex = 114
        Me.Label_DelaisBackup.Text = "--"
        Me.Label_DelaisBackup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBox_DelaisBackup
        '
        Me.ComboBox_DelaisBackup.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox_DelaisBackup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_DelaisBackup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboBox_DelaisBackup.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.ComboBox_DelaisBackup.FormattingEnabled = True
        Me.ComboBox_DelaisBackup.Location = New System.Drawing.Point(287, 7)
        Me.ComboBox_DelaisBackup.Name = "ComboBox_DelaisBackup"
        Me.ComboBox_DelaisBackup.Size = New System.Drawing.Size(88, 33)
        Me.ComboBox_DelaisBackup.TabIndex = 113
        '
        'Button_BackupNow
        '
        Me.Button_BackupNow.AutoEllipsis = True
        Me.Button_BackupNow.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_BackupNow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_BackupNow.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_BackupNow.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_BackupNow.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_BackupNow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_BackupNow.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.Button_BackupNow.ForeColor = System.Drawing.Color.Black
        Me.Button_BackupNow.Location = New System.Drawing.Point(3, 51)
        Me.Button_BackupNow.Name = "Button_BackupNow"
        Me.Button_BackupNow.Size = New System.Drawing.Size(278, 42)
        Me.Button_BackupNow.TabIndex = 116
        Me.Button_BackupNow.Text = "--"
        Me.Button_BackupNow.UseVisualStyleBackColor = False
        '
        'Button_ReinitBackup
        '
        Me.Button_ReinitBackup.AutoEllipsis = True
        Me.Button_ReinitBackup.BackColor = System.Drawing.Color.Red
        Me.TableLayoutPanel_DelaisBackup.SetColumnSpan(Me.Button_ReinitBackup, 2)
        Me.Button_ReinitBackup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button_ReinitBackup.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.Button_ReinitBackup.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Red
        Me.Button_ReinitBackup.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Red
        Me.Button_ReinitBackup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_ReinitBackup.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.Button_ReinitBackup.ForeColor = System.Drawing.Color.White
        Me.Button_ReinitBackup.Location = New System.Drawing.Point(287, 51)
        Me.Button_ReinitBackup.Name = "Button_ReinitBackup"
        Me.Button_ReinitBackup.Size = New System.Drawing.Size(184, 42)
        Me.Button_ReinitBackup.TabIndex = 117
        Me.Button_ReinitBackup.Text = "--"
        Me.Button_ReinitBackup.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel_Autorun
        '
        Me.TableLayoutPanel_Autorun.BackColor = System.Drawing.Color.Silver
        Me.TableLayoutPanel_Autorun.ColumnCount = 2
        Me.TableLayoutPanel_Autorun.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Autorun.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel_Autorun.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel_Autorun.Controls.Add(Me.Label_Autorun, 0, 0)
        Me.TableLayoutPanel_Autorun.Controls.Add(Me.PictureBox_AutoRun, 1, 0)
        Me.TableLayoutPanel_Autorun.Location = New System.Drawing.Point(963, 105)
        Me.TableLayoutPanel_Autorun.Name = "TableLayoutPanel_Autorun"
        Me.TableLayoutPanel_Autorun.RowCount = 1
        Me.TableLayoutPanel_Autorun.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Autorun.Size = New System.Drawing.Size(474, 57)
        Me.TableLayoutPanel_Autorun.TabIndex = 133
        '
        'Label_Autorun
        '
        Me.Label_Autorun.AutoSize = True
        Me.Label_Autorun.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Autorun.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Label_Autorun.Location = New System.Drawing.Point(3, 0)
        Me.Label_Autorun.Name = "Label_Autorun"
        Me.Label_Autorun.Size = New System.Drawing.Size(368, 57)
        Me.Label_Autorun.TabIndex = 111
        Me.Label_Autorun.Text = "--"
        Me.Label_Autorun.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox_AutoRun
        '
        Me.PictureBox_AutoRun.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_AutoRun.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_AutoRun.Location = New System.Drawing.Point(377, 3)
        Me.PictureBox_AutoRun.Name = "PictureBox_AutoRun"
        Me.PictureBox_AutoRun.Size = New System.Drawing.Size(94, 51)
        Me.PictureBox_AutoRun.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox_AutoRun.TabIndex = 112
        Me.PictureBox_AutoRun.TabStop = False
        '
        'Button_RestorDemo
        '
        Me.Button_RestorDemo.AutoEllipsis = True
        Me.Button_RestorDemo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_RestorDemo.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_RestorDemo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_RestorDemo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button_RestorDemo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_RestorDemo.Font = New System.Drawing.Font("Segoe UI Light", 14.25!)
        Me.Button_RestorDemo.ForeColor = System.Drawing.Color.Black
        Me.Button_RestorDemo.Location = New System.Drawing.Point(963, 168)
        Me.Button_RestorDemo.Name = "Button_RestorDemo"
        Me.Button_RestorDemo.Size = New System.Drawing.Size(474, 72)
        Me.Button_RestorDemo.TabIndex = 134
        Me.Button_RestorDemo.Text = "--"
        Me.Button_RestorDemo.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel_Main
        '
        Me.TableLayoutPanel_Main.ColumnCount = 1
        Me.TableLayoutPanel_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Main.Controls.Add(Me.Label_Titre, 0, 0)
        Me.TableLayoutPanel_Main.Controls.Add(Me.FlowLayoutPanel_Divers, 0, 1)
        Me.TableLayoutPanel_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Main.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel_Main.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel_Main.Name = "TableLayoutPanel_Main"
        Me.TableLayoutPanel_Main.RowCount = 2
        Me.TableLayoutPanel_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Main.Size = New System.Drawing.Size(1164, 700)
        Me.TableLayoutPanel_Main.TabIndex = 10
        '
        'Label_Titre
        '
        Me.Label_Titre.AutoSize = True
        Me.Label_Titre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Titre.Font = New System.Drawing.Font("Segoe UI Light", 14.0!)
        Me.Label_Titre.Location = New System.Drawing.Point(3, 0)
        Me.Label_Titre.Name = "Label_Titre"
        Me.Label_Titre.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label_Titre.Size = New System.Drawing.Size(1158, 30)
        Me.Label_Titre.TabIndex = 95
        Me.Label_Titre.Text = "--"
        '
        'TableLayoutPanel_Text05
        '
        Me.TableLayoutPanel_Text05.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel_Text05.ColumnCount = 3
        Me.TableLayoutPanel_Text05.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel_Text05.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Text05.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel_Text05.Controls.Add(Me.TextBox_MeteoTown, 1, 0)
        Me.TableLayoutPanel_Text05.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Text05.Location = New System.Drawing.Point(6, 49)
        Me.TableLayoutPanel_Text05.Margin = New System.Windows.Forms.Padding(6)
        Me.TableLayoutPanel_Text05.Name = "TableLayoutPanel_Text05"
        Me.TableLayoutPanel_Text05.RowCount = 1
        Me.TableLayoutPanel_Text05.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Text05.Size = New System.Drawing.Size(362, 31)
        Me.TableLayoutPanel_Text05.TabIndex = 145
        '
        'TextBox_MeteoTown
        '
        Me.TextBox_MeteoTown.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_MeteoTown.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_MeteoTown.Font = New System.Drawing.Font("Segoe UI Light", 12.0!)
        Me.TextBox_MeteoTown.Location = New System.Drawing.Point(18, 4)
        Me.TextBox_MeteoTown.Name = "TextBox_MeteoTown"
        Me.TextBox_MeteoTown.Size = New System.Drawing.Size(326, 22)
        Me.TextBox_MeteoTown.TabIndex = 137
        '
        'ParamOther
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel_Main)
        Me.Name = "ParamOther"
        Me.Size = New System.Drawing.Size(1164, 700)
        Me.FlowLayoutPanel_Divers.ResumeLayout(False)
        Me.TableLayoutPanel15.ResumeLayout(False)
        Me.TableLayoutPanel15.PerformLayout()
        Me.TableLayoutPanel_Text02.ResumeLayout(False)
        Me.TableLayoutPanel_Text02.PerformLayout()
        Me.TableLayoutPanel_Meteo.ResumeLayout(False)
        Me.TableLayoutPanel_Meteo.PerformLayout()
        CType(Me.PictureBox_Meteo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel_MeteoView.ResumeLayout(False)
        Me.TableLayoutPanel_MeteoView.PerformLayout()
        CType(Me.PictureBox_MeteoView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel_MetoLocalisation.ResumeLayout(False)
        Me.TableLayoutPanel_MetoLocalisation.PerformLayout()
        CType(Me.PictureBox_MeteoLocalisation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel_MeteoTown.ResumeLayout(False)
        Me.TableLayoutPanel_MeteoTown.PerformLayout()
        Me.TableLayoutPanel22.ResumeLayout(False)
        Me.TableLayoutPanel22.PerformLayout()
        CType(Me.PictureBox_Baterry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.TableLayoutPanel10.PerformLayout()
        CType(Me.PictureBox_H24, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel24.ResumeLayout(False)
        Me.TableLayoutPanel24.PerformLayout()
        CType(Me.PictureBox_Qwerty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel_KeyboardAuto.ResumeLayout(False)
        Me.TableLayoutPanel_KeyboardAuto.PerformLayout()
        CType(Me.PictureBox_KeyboardAuto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel_Reduce.ResumeLayout(False)
        Me.TableLayoutPanel_Reduce.PerformLayout()
        CType(Me.PictureBox_Reduce, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel_PasswordEnd.ResumeLayout(False)
        Me.TableLayoutPanel_PasswordEnd.PerformLayout()
        CType(Me.PictureBox_PasswordEnd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel_PasswordInfo.ResumeLayout(False)
        Me.TableLayoutPanel_PasswordInfo.PerformLayout()
        CType(Me.PictureBox_PasswordInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel17.ResumeLayout(False)
        Me.TableLayoutPanel17.PerformLayout()
        Me.TableLayoutPanel_Text01.ResumeLayout(False)
        Me.TableLayoutPanel_Text01.PerformLayout()
        CType(Me.PictureBox_Restor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel18.ResumeLayout(False)
        Me.TableLayoutPanel18.PerformLayout()
        Me.TableLayoutPanel_Text03.ResumeLayout(False)
        Me.TableLayoutPanel23.ResumeLayout(False)
        Me.TableLayoutPanel23.PerformLayout()
        Me.TableLayoutPanel_Text04.ResumeLayout(False)
        Me.TableLayoutPanel13.ResumeLayout(False)
        Me.TableLayoutPanel19.ResumeLayout(False)
        Me.TableLayoutPanel19.PerformLayout()
        Me.TableLayoutPanel_Backup.ResumeLayout(False)
        Me.TableLayoutPanel_Backup.PerformLayout()
        CType(Me.PictureBox_Backup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel_DelaisBackup.ResumeLayout(False)
        Me.TableLayoutPanel_DelaisBackup.PerformLayout()
        Me.TableLayoutPanel_Autorun.ResumeLayout(False)
        Me.TableLayoutPanel_Autorun.PerformLayout()
        CType(Me.PictureBox_AutoRun, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel_Main.ResumeLayout(False)
        Me.TableLayoutPanel_Main.PerformLayout()
        Me.TableLayoutPanel_Text05.ResumeLayout(False)
        Me.TableLayoutPanel_Text05.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents FlowLayoutPanel_Divers As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableLayoutPanel15 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel_Text02 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TextBox_Password As System.Windows.Forms.TextBox
    Friend WithEvents Label_Password As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel_Meteo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox_Meteo As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Meteo As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel_MeteoView As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox_MeteoView As System.Windows.Forms.PictureBox
    Friend WithEvents Label_MeteoView As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel_MetoLocalisation As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox_MeteoLocalisation As System.Windows.Forms.PictureBox
    Friend WithEvents Label_MeteoLocalisation As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel_MeteoTown As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_MeteoTown As System.Windows.Forms.Label
    Friend WithEvents Button_TestMeteo As System.Windows.Forms.Button
    Friend WithEvents Meteo1 As MeteoControl.Meteo
    Friend WithEvents TableLayoutPanel22 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox_Baterry As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Baterry As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox_H24 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_H24 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel24 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox_Qwerty As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Qwerty As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel_KeyboardAuto As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox_KeyboardAuto As System.Windows.Forms.PictureBox
    Friend WithEvents Label_KeyboardAuto As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel_Reduce As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_Reduce As System.Windows.Forms.Label
    Friend WithEvents PictureBox_Reduce As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel_PasswordEnd As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_PasswordEnd As System.Windows.Forms.Label
    Friend WithEvents PictureBox_PasswordEnd As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel_PasswordInfo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_PasswordInfo As System.Windows.Forms.Label
    Friend WithEvents PictureBox_PasswordInfo As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel17 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel_Text01 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TextBox_Rep_PDF As System.Windows.Forms.TextBox
    Friend WithEvents Label_Sauve_Rep As System.Windows.Forms.Label
    Friend WithEvents Button_Find_Rep As System.Windows.Forms.Button
    Friend WithEvents PictureBox_Restor As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel18 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel_Text03 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ComboBox_Langage As System.Windows.Forms.ComboBox
    Friend WithEvents Label_Langage As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel23 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel_Text04 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ComboBox_Theme As System.Windows.Forms.ComboBox
    Friend WithEvents Label_Theme As System.Windows.Forms.Label
    Friend WithEvents Button_Correction As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel13 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Button_Log As System.Windows.Forms.Button
    Friend WithEvents Button_Update As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel19 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_Taille_Menu As System.Windows.Forms.Label
    Friend WithEvents Button_Moins As System.Windows.Forms.Button
    Friend WithEvents Button_Plus As System.Windows.Forms.Button
    Friend WithEvents Button_Save As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel_Backup As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox_Backup As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Backup As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel_DelaisBackup As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_DelaisBackupDays As System.Windows.Forms.Label
    Friend WithEvents Label_DelaisBackup As System.Windows.Forms.Label
    Friend WithEvents ComboBox_DelaisBackup As System.Windows.Forms.ComboBox
    Friend WithEvents Button_BackupNow As System.Windows.Forms.Button
    Friend WithEvents Button_ReinitBackup As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel_Autorun As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_Autorun As System.Windows.Forms.Label
    Friend WithEvents PictureBox_AutoRun As System.Windows.Forms.PictureBox
    Friend WithEvents Button_RestorDemo As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TableLayoutPanel_Main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_Titre As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel_Text05 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TextBox_MeteoTown As System.Windows.Forms.TextBox
End Class
End Namespace
