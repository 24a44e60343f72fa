Namespace BelbeFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Les images des listes et des boutons sont des images de remplacement dessinées ici (pas de .resx).
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel_Main = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel_Entete1 = New System.Windows.Forms.Panel()
        Me.PictureBox_Parametre = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Data = New System.Windows.Forms.PictureBox()
        Me.PictureBox_About = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Registre = New System.Windows.Forms.PictureBox()
        Me.Label_Main_Titre = New System.Windows.Forms.Label()
        Me.PictureBox_Logo = New System.Windows.Forms.PictureBox()
        Me.Label_Time = New System.Windows.Forms.Label()
        Me.Panel_Entete2 = New System.Windows.Forms.Panel()
        Me.Button_Regist = New System.Windows.Forms.Button()
        Me.PictureBox_Reduce = New System.Windows.Forms.PictureBox()
        Me.PictureBox_End = New System.Windows.Forms.PictureBox()
        Me.Panel_Entete3 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel_Info = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox_Network = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Internet = New System.Windows.Forms.PictureBox()
        Me.PictureBox_SendWeb = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Baterry = New System.Windows.Forms.PictureBox()
        Me.BProgBar_Web = New BelbeFen.BProgBar()
        Me.Panel_BackControl = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel_Control = New System.Windows.Forms.TableLayoutPanel()
        Me.LanConnection_Check = New WlanCheck.LanConnection()
        Me.Meteo1 = New MeteoControl.Meteo()
        Me.Panel_Entete4 = New System.Windows.Forms.Panel()
        Me.Panel_Separator = New System.Windows.Forms.Panel()
        Me.TextBox_Barcode = New System.Windows.Forms.TextBox()
        Me.Panel_Service = New System.Windows.Forms.Panel()
        Me.Panel_Personnel = New System.Windows.Forms.Panel()
        Me.Label_Bas = New System.Windows.Forms.Label()
        Me.Timer_Hour = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Baterry = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_First = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Network = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Internet = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_LoadForm = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker_CheckLicence = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker_Update = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker_Baterry = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker_DeleteTemps = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker_RapportGlobal = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker_RapportUser = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker_RapportForUser = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker_DataWeb = New System.ComponentModel.BackgroundWorker()
        Me.ImageList_Baterry = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_Pays = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_Button_Next = New System.Windows.Forms.ImageList(Me.components)
        Me.ImagesHomme = New System.Windows.Forms.ImageList(Me.components)
        Me.ImagesFemme = New System.Windows.Forms.ImageList(Me.components)
        Me.ImagesAutre = New System.Windows.Forms.ImageList(Me.components)
        Me.TableLayoutPanel_Main.SuspendLayout()
        Me.Panel_Entete1.SuspendLayout()
        Me.Panel_Entete2.SuspendLayout()
        Me.Panel_Entete3.SuspendLayout()
        Me.TableLayoutPanel_Info.SuspendLayout()
        Me.Panel_BackControl.SuspendLayout()
        Me.TableLayoutPanel_Control.SuspendLayout()
        CType(Me.PictureBox_Parametre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Data, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_About, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Registre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Reduce, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_End, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Network, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Internet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_SendWeb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Baterry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel_Main
        '
        'Colonnes : 0 menu, 1 titre, 2 logo, 3 heure (1 à 3 en pourcentage, changées à l'exécution), 4 licence/réduire/quitter.
        'Lignes : 0 en-tête, 1 indicateurs et météo, 2 bande, 3 séparateur, 4 espace, 5 services (100 ou 0), 6 personnel, 7 bas.
        Me.TableLayoutPanel_Main.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TableLayoutPanel_Main.ColumnCount = 5
        Me.TableLayoutPanel_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 228.0!))
        Me.TableLayoutPanel_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 1.0!))
        Me.TableLayoutPanel_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 49.0!))
        Me.TableLayoutPanel_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 206.0!))
        Me.TableLayoutPanel_Main.Controls.Add(Me.Panel_Entete1, 0, 0)
        Me.TableLayoutPanel_Main.Controls.Add(Me.Label_Main_Titre, 1, 0)
        Me.TableLayoutPanel_Main.Controls.Add(Me.PictureBox_Logo, 2, 0)
        Me.TableLayoutPanel_Main.Controls.Add(Me.Label_Time, 3, 0)
        Me.TableLayoutPanel_Main.Controls.Add(Me.Panel_Entete2, 4, 0)
        Me.TableLayoutPanel_Main.Controls.Add(Me.Panel_Entete3, 0, 1)
        Me.TableLayoutPanel_Main.Controls.Add(Me.Panel_Entete4, 0, 2)
        Me.TableLayoutPanel_Main.Controls.Add(Me.Panel_Separator, 0, 3)
        Me.TableLayoutPanel_Main.Controls.Add(Me.Panel_Service, 0, 5)
        Me.TableLayoutPanel_Main.Controls.Add(Me.Panel_Personnel, 0, 6)
        Me.TableLayoutPanel_Main.Controls.Add(Me.Label_Bas, 0, 7)
        Me.TableLayoutPanel_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Main.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel_Main.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel_Main.Name = "TableLayoutPanel_Main"
        Me.TableLayoutPanel_Main.RowCount = 8
        Me.TableLayoutPanel_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 6.0!))
        Me.TableLayoutPanel_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 3.0!))
        Me.TableLayoutPanel_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.TableLayoutPanel_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel_Main.SetColumnSpan(Me.Panel_Entete3, 5)
        Me.TableLayoutPanel_Main.SetColumnSpan(Me.Panel_Entete4, 5)
        Me.TableLayoutPanel_Main.SetColumnSpan(Me.Panel_Separator, 5)
        Me.TableLayoutPanel_Main.SetColumnSpan(Me.Panel_Service, 5)
        Me.TableLayoutPanel_Main.SetColumnSpan(Me.Panel_Personnel, 5)
        Me.TableLayoutPanel_Main.SetColumnSpan(Me.Label_Bas, 5)
        Me.TableLayoutPanel_Main.Size = New System.Drawing.Size(1024, 768)
        Me.TableLayoutPanel_Main.TabIndex = 0
        '
        'Panel_Entete1
        '
        Me.Panel_Entete1.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.Panel_Entete1.Controls.Add(Me.PictureBox_Parametre)
        Me.Panel_Entete1.Controls.Add(Me.PictureBox_Data)
        Me.Panel_Entete1.Controls.Add(Me.PictureBox_About)
        Me.Panel_Entete1.Controls.Add(Me.PictureBox_Registre)
        Me.Panel_Entete1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Entete1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel_Entete1.Name = "Panel_Entete1"
        Me.Panel_Entete1.TabIndex = 1
        '
        'PictureBox_Parametre
        '
        Me.PictureBox_Parametre.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_Parametre.Image = PlaceholderImage(System.Drawing.Color.SteelBlue, 48, 48, "P")
        Me.PictureBox_Parametre.Location = New System.Drawing.Point(8, 11)
        Me.PictureBox_Parametre.Name = "PictureBox_Parametre"
        Me.PictureBox_Parametre.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox_Parametre.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Parametre.TabStop = False
        '
        'PictureBox_Data
        '
        Me.PictureBox_Data.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_Data.Image = PlaceholderImage(System.Drawing.Color.SeaGreen, 48, 48, "S")
        Me.PictureBox_Data.Location = New System.Drawing.Point(62, 11)
        Me.PictureBox_Data.Name = "PictureBox_Data"
        Me.PictureBox_Data.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox_Data.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Data.TabStop = False
        '
        'PictureBox_About
        '
        Me.PictureBox_About.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_About.Image = PlaceholderImage(System.Drawing.Color.DarkCyan, 48, 48, "i")
        Me.PictureBox_About.Location = New System.Drawing.Point(116, 11)
        Me.PictureBox_About.Name = "PictureBox_About"
        Me.PictureBox_About.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox_About.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_About.TabStop = False
        '
        'PictureBox_Registre
        '
        Me.PictureBox_Registre.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_Registre.Image = PlaceholderImage(System.Drawing.Color.DarkOrange, 48, 48, "R")
        Me.PictureBox_Registre.Location = New System.Drawing.Point(170, 11)
        Me.PictureBox_Registre.Name = "PictureBox_Registre"
        Me.PictureBox_Registre.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox_Registre.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Registre.TabStop = False
        '
        'Label_Main_Titre
        '
        Me.Label_Main_Titre.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.Label_Main_Titre.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Main_Titre.Font = New System.Drawing.Font("Segoe UI Light", 22.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Main_Titre.ForeColor = System.Drawing.Color.White
        Me.Label_Main_Titre.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_Main_Titre.Name = "Label_Main_Titre"
        Me.Label_Main_Titre.TabIndex = 2
        Me.Label_Main_Titre.Text = Lang.TitreSoftware
        Me.Label_Main_Titre.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox_Logo
        '
        'Sans image : le logo du client (logo.png) est chargé au démarrage.
        Me.PictureBox_Logo.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.PictureBox_Logo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_Logo.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox_Logo.Name = "PictureBox_Logo"
        Me.PictureBox_Logo.Padding = New System.Windows.Forms.Padding(0, 4, 0, 4)
        Me.PictureBox_Logo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Logo.TabStop = False
        '
        'Label_Time
        '
        Me.Label_Time.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.Label_Time.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Time.Font = New System.Drawing.Font("Segoe UI Light", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Time.ForeColor = System.Drawing.Color.White
        Me.Label_Time.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_Time.Name = "Label_Time"
        Me.Label_Time.TabIndex = 3
        Me.Label_Time.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel_Entete2
        '
        Me.Panel_Entete2.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.Panel_Entete2.Controls.Add(Me.Button_Regist)
        Me.Panel_Entete2.Controls.Add(Me.PictureBox_Reduce)
        Me.Panel_Entete2.Controls.Add(Me.PictureBox_End)
        Me.Panel_Entete2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Entete2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel_Entete2.Name = "Panel_Entete2"
        Me.Panel_Entete2.TabIndex = 4
        '
        'Button_Regist
        '
        Me.Button_Regist.BackColor = System.Drawing.Color.FromArgb(CType(CType(167, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Button_Regist.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Regist.FlatAppearance.BorderSize = 0
        Me.Button_Regist.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button_Regist.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Regist.ForeColor = System.Drawing.Color.White
        Me.Button_Regist.Location = New System.Drawing.Point(8, 17)
        Me.Button_Regist.Name = "Button_Regist"
        Me.Button_Regist.Size = New System.Drawing.Size(82, 36)
        Me.Button_Regist.TabIndex = 5
        Me.Button_Regist.TabStop = False
        Me.Button_Regist.Text = Lang.Licence
        Me.Button_Regist.UseVisualStyleBackColor = False
        '
        'PictureBox_Reduce
        '
        Me.PictureBox_Reduce.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_Reduce.Image = PlaceholderImage(System.Drawing.Color.SlateGray, 48, 48, "_")
        Me.PictureBox_Reduce.Location = New System.Drawing.Point(96, 11)
        Me.PictureBox_Reduce.Name = "PictureBox_Reduce"
        Me.PictureBox_Reduce.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox_Reduce.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Reduce.TabStop = False
        '
        'PictureBox_End
        '
        Me.PictureBox_End.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_End.Image = PlaceholderImage(System.Drawing.Color.Firebrick, 48, 48, "X")
        Me.PictureBox_End.Location = New System.Drawing.Point(150, 11)
        Me.PictureBox_End.Name = "PictureBox_End"
        Me.PictureBox_End.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox_End.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_End.TabStop = False
        '
        'Panel_Entete3
        '
        Me.Panel_Entete3.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.Panel_Entete3.Controls.Add(Me.TableLayoutPanel_Info)
        Me.Panel_Entete3.Controls.Add(Me.Panel_BackControl)
        Me.Panel_Entete3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Entete3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel_Entete3.Name = "Panel_Entete3"
        Me.Panel_Entete3.TabIndex = 6
        '
        'TableLayoutPanel_Info
        '
        Me.TableLayoutPanel_Info.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.TableLayoutPanel_Info.ColumnCount = 5
        Me.TableLayoutPanel_Info.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel_Info.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel_Info.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel_Info.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel_Info.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Info.Controls.Add(Me.PictureBox_Network, 0, 0)
        Me.TableLayoutPanel_Info.Controls.Add(Me.PictureBox_Internet, 1, 0)
        Me.TableLayoutPanel_Info.Controls.Add(Me.PictureBox_SendWeb, 2, 0)
        Me.TableLayoutPanel_Info.Controls.Add(Me.PictureBox_Baterry, 3, 0)
        Me.TableLayoutPanel_Info.Controls.Add(Me.BProgBar_Web, 4, 0)
        Me.TableLayoutPanel_Info.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutPanel_Info.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel_Info.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel_Info.Name = "TableLayoutPanel_Info"
        Me.TableLayoutPanel_Info.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.TableLayoutPanel_Info.RowCount = 1
        Me.TableLayoutPanel_Info.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Info.Size = New System.Drawing.Size(340, 50)
        Me.TableLayoutPanel_Info.TabIndex = 7
        '
        'PictureBox_Network
        '
        Me.PictureBox_Network.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox_Network.Image = PlaceholderImage(System.Drawing.Color.MediumPurple, 36, 36, "N")
        Me.PictureBox_Network.Name = "PictureBox_Network"
        Me.PictureBox_Network.Size = New System.Drawing.Size(36, 36)
        Me.PictureBox_Network.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Network.TabStop = False
        Me.PictureBox_Network.Visible = False
        '
        'PictureBox_Internet
        '
        Me.PictureBox_Internet.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox_Internet.Image = PlaceholderImage(System.Drawing.Color.DodgerBlue, 36, 36, "@")
        Me.PictureBox_Internet.Name = "PictureBox_Internet"
        Me.PictureBox_Internet.Size = New System.Drawing.Size(36, 36)
        Me.PictureBox_Internet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Internet.TabStop = False
        Me.PictureBox_Internet.Visible = False
        '
        'PictureBox_SendWeb
        '
        Me.PictureBox_SendWeb.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox_SendWeb.Image = PlaceholderImage(System.Drawing.Color.Teal, 36, 36, "W")
        Me.PictureBox_SendWeb.Name = "PictureBox_SendWeb"
        Me.PictureBox_SendWeb.Size = New System.Drawing.Size(36, 36)
        Me.PictureBox_SendWeb.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_SendWeb.TabStop = False
        Me.PictureBox_SendWeb.Visible = False
        '
        'PictureBox_Baterry
        '
        Me.PictureBox_Baterry.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox_Baterry.Name = "PictureBox_Baterry"
        Me.PictureBox_Baterry.Size = New System.Drawing.Size(36, 36)
        Me.PictureBox_Baterry.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Baterry.TabStop = False
        '
        'BProgBar_Web
        '
        Me.BProgBar_Web.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BProgBar_Web.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.BProgBar_Web.Name = "BProgBar_Web"
        Me.BProgBar_Web.Size = New System.Drawing.Size(140, 14)
        Me.BProgBar_Web.TabStop = False
        Me.BProgBar_Web.Value = 0
        Me.BProgBar_Web.Visible = False
        '
        'Panel_BackControl
        '
        Me.Panel_BackControl.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.Panel_BackControl.Controls.Add(Me.TableLayoutPanel_Control)
        Me.Panel_BackControl.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel_BackControl.Location = New System.Drawing.Point(694, 0)
        Me.Panel_BackControl.Name = "Panel_BackControl"
        Me.Panel_BackControl.Padding = New System.Windows.Forms.Padding(6)
        Me.Panel_BackControl.Size = New System.Drawing.Size(330, 50)
        Me.Panel_BackControl.TabIndex = 8
        '
        'TableLayoutPanel_Control
        '
        Me.TableLayoutPanel_Control.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TableLayoutPanel_Control.ColumnCount = 2
        Me.TableLayoutPanel_Control.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel_Control.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Control.Controls.Add(Me.LanConnection_Check, 0, 0)
        Me.TableLayoutPanel_Control.Controls.Add(Me.Meteo1, 1, 0)
        Me.TableLayoutPanel_Control.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_Control.Location = New System.Drawing.Point(6, 6)
        Me.TableLayoutPanel_Control.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel_Control.Name = "TableLayoutPanel_Control"
        Me.TableLayoutPanel_Control.Padding = New System.Windows.Forms.Padding(12, 0, 12, 0)
        Me.TableLayoutPanel_Control.RowCount = 1
        Me.TableLayoutPanel_Control.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_Control.Size = New System.Drawing.Size(318, 38)
        Me.TableLayoutPanel_Control.TabIndex = 9
        '
        'LanConnection_Check
        '
        Me.LanConnection_Check.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LanConnection_Check.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LanConnection_Check.Margin = New System.Windows.Forms.Padding(0)
        Me.LanConnection_Check.Name = "LanConnection_Check"
        Me.LanConnection_Check.Scan = False
        Me.LanConnection_Check.TabStop = False
        '
        'Meteo1
        '
        Me.Meteo1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Meteo1.DeltaLeft = 0
        Me.Meteo1.DeltaTop = 0
        Me.Meteo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Meteo1.EnableMeteo = False
        Me.Meteo1.EnableViewWindowDetail = False
        Me.Meteo1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Meteo1.ForeColor = System.Drawing.Color.Black
        Me.Meteo1.Langage = "fr"
        Me.Meteo1.Margin = New System.Windows.Forms.Padding(0)
        Me.Meteo1.Name = "Meteo1"
        Me.Meteo1.TabStop = False
        '
        'Panel_Entete4
        '
        Me.Panel_Entete4.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.Panel_Entete4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Entete4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel_Entete4.Name = "Panel_Entete4"
        Me.Panel_Entete4.TabIndex = 10
        '
        'Panel_Separator
        '
        Me.Panel_Separator.BackColor = System.Drawing.Color.DarkOrange
        Me.Panel_Separator.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Separator.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel_Separator.Name = "Panel_Separator"
        Me.Panel_Separator.TabIndex = 11
        '
        'TextBox_Barcode
        '
        'Lecteur de badges : 1x1, visible (pour prendre le focus) mais placé sur la fenêtre derrière TableLayoutPanel_Main.
        Me.TextBox_Barcode.AutoSize = False
        Me.TextBox_Barcode.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TextBox_Barcode.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_Barcode.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.TextBox_Barcode.Location = New System.Drawing.Point(0, 0)
        Me.TextBox_Barcode.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBox_Barcode.Name = "TextBox_Barcode"
        Me.TextBox_Barcode.ShortcutsEnabled = False
        Me.TextBox_Barcode.Size = New System.Drawing.Size(1, 1)
        Me.TextBox_Barcode.TabIndex = 0
        '
        'Panel_Service
        '
        Me.Panel_Service.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Service.Margin = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.Panel_Service.Name = "Panel_Service"
        Me.Panel_Service.TabIndex = 12
        '
        'Panel_Personnel
        '
        Me.Panel_Personnel.AutoScroll = True
        Me.Panel_Personnel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Personnel.Margin = New System.Windows.Forms.Padding(10, 0, 10, 6)
        Me.Panel_Personnel.Name = "Panel_Personnel"
        Me.Panel_Personnel.TabIndex = 13
        '
        'Label_Bas
        '
        Me.Label_Bas.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.Label_Bas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Bas.Font = New System.Drawing.Font("Segoe UI Light", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Bas.ForeColor = System.Drawing.Color.White
        Me.Label_Bas.Margin = New System.Windows.Forms.Padding(0)
        Me.Label_Bas.Name = "Label_Bas"
        Me.Label_Bas.TabIndex = 14
        Me.Label_Bas.Text = Lang.Texte_Bas
        Me.Label_Bas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer_Hour
        '
        'Horloge, écran de veille, rapports et envoi web : actif dès le départ (aucun code ne l'active au démarrage).
        Me.Timer_Hour.Enabled = True
        Me.Timer_Hour.Interval = 1000
        '
        'Timer_Baterry
        '
        'Activé au démarrage si Params.ActiveBatteryLevel.
        Me.Timer_Baterry.Interval = 5000
        '
        'Timer_First
        '
        'Activé à la fin de Timer_LoadForm_Tick, une seule fois.
        Me.Timer_First.Interval = 500
        '
        'Timer_Network
        '
        'Intervalle fixé au démarrage (Networks.NetWorkCheck minutes).
        Me.Timer_Network.Interval = 60000
        '
        'Timer_Internet
        '
        'Contrôle de la connexion internet : actif dès le départ (aucun code ne l'active au démarrage).
        Me.Timer_Internet.Enabled = True
        Me.Timer_Internet.Interval = 30000
        '
        'Timer_LoadForm
        '
        'Activé par Main_Load, une seule fois.
        Me.Timer_LoadForm.Interval = 100
        '
        'BackgroundWorker_DataWeb
        '
        Me.BackgroundWorker_DataWeb.WorkerReportsProgress = True
        Me.BackgroundWorker_DataWeb.WorkerSupportsCancellation = True
        '
        'ImageList_Baterry
        '
        '0 secteur, 1 <= 5 %, 2 <= 20 %, 3 <= 40 %, 4 <= 60 %, 5 <= 80 %, 6 <= 100 %
        Me.ImageList_Baterry.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList_Baterry.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList_Baterry.Images.Add(PlaceholderBattery(100, System.Drawing.Color.LimeGreen, "~"))
        Me.ImageList_Baterry.Images.Add(PlaceholderBattery(5, System.Drawing.Color.Red, ""))
        Me.ImageList_Baterry.Images.Add(PlaceholderBattery(20, System.Drawing.Color.OrangeRed, ""))
        Me.ImageList_Baterry.Images.Add(PlaceholderBattery(40, System.Drawing.Color.Orange, ""))
        Me.ImageList_Baterry.Images.Add(PlaceholderBattery(60, System.Drawing.Color.Gold, ""))
        Me.ImageList_Baterry.Images.Add(PlaceholderBattery(80, System.Drawing.Color.YellowGreen, ""))
        Me.ImageList_Baterry.Images.Add(PlaceholderBattery(100, System.Drawing.Color.LimeGreen, ""))
        '
        'ImageList_Pays
        '
        '0 France (réécrit en Flags\France.png au premier démarrage)
        Me.ImageList_Pays.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList_Pays.ImageSize = New System.Drawing.Size(48, 32)
        Me.ImageList_Pays.Images.Add(PlaceholderFlag(System.Drawing.Color.FromArgb(0, 85, 164), System.Drawing.Color.White, System.Drawing.Color.FromArgb(239, 65, 53)))
        '
        'ImageList_Button_Next
        '
        '0 services suivants, 1 services précédents
        Me.ImageList_Button_Next.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList_Button_Next.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList_Button_Next.Images.Add(PlaceholderImage(System.Drawing.Color.DimGray, 32, 32, ">"))
        Me.ImageList_Button_Next.Images.Add(PlaceholderImage(System.Drawing.Color.DimGray, 32, 32, "<"))
        '
        'ImagesHomme
        '
        Me.ImagesHomme.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImagesHomme.ImageSize = New System.Drawing.Size(64, 64)
        Me.ImagesHomme.Images.Add(PlaceholderAvatar(System.Drawing.Color.SteelBlue))
        Me.ImagesHomme.Images.Add(PlaceholderAvatar(System.Drawing.Color.SeaGreen))
        Me.ImagesHomme.Images.Add(PlaceholderAvatar(System.Drawing.Color.SlateGray))
        Me.ImagesHomme.Images.Add(PlaceholderAvatar(System.Drawing.Color.DarkOrange))
        '
        'ImagesFemme
        '
        Me.ImagesFemme.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImagesFemme.ImageSize = New System.Drawing.Size(64, 64)
        Me.ImagesFemme.Images.Add(PlaceholderAvatar(System.Drawing.Color.HotPink))
        Me.ImagesFemme.Images.Add(PlaceholderAvatar(System.Drawing.Color.MediumOrchid))
        Me.ImagesFemme.Images.Add(PlaceholderAvatar(System.Drawing.Color.Coral))
        Me.ImagesFemme.Images.Add(PlaceholderAvatar(System.Drawing.Color.CadetBlue))
        '
        'ImagesAutre
        '
        '0 personne par défaut (réécrite en Photos\nobody.png) ; la liste est rechargée depuis Photos au démarrage.
        Me.ImagesAutre.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImagesAutre.ImageSize = New System.Drawing.Size(64, 64)
        Me.ImagesAutre.Images.Add(PlaceholderAvatar(System.Drawing.Color.Silver))
        '
        'FrmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.Controls.Add(Me.TableLayoutPanel_Main)
        Me.Controls.Add(Me.TextBox_Barcode)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "FrmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pointeuse"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TableLayoutPanel_Main.ResumeLayout(False)
        Me.TableLayoutPanel_Main.PerformLayout()
        Me.Panel_Entete1.ResumeLayout(False)
        Me.Panel_Entete2.ResumeLayout(False)
        Me.Panel_Entete3.ResumeLayout(False)
        Me.TableLayoutPanel_Info.ResumeLayout(False)
        Me.TableLayoutPanel_Info.PerformLayout()
        Me.Panel_BackControl.ResumeLayout(False)
        Me.TableLayoutPanel_Control.ResumeLayout(False)
        Me.TableLayoutPanel_Control.PerformLayout()
        CType(Me.PictureBox_Parametre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Data, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_About, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Registre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Reduce, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_End, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Network, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Internet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_SendWeb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Baterry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    'Images de remplacement (aucune ressource .resx) : carré arrondi coloré portant un texte court.
    Private Shared Function PlaceholderImage(Fond As System.Drawing.Color, Largeur As Integer, Hauteur As Integer, Texte As String) As System.Drawing.Bitmap
        Dim Img As New System.Drawing.Bitmap(Largeur, Hauteur)
        Using G As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Img)
            G.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            G.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            Using Chemin As System.Drawing.Drawing2D.GraphicsPath = PlaceholderPath(New System.Drawing.Rectangle(1, 1, Largeur - 2, Hauteur - 2), Math.Min(Largeur, Hauteur) \ 5)
                Using Pinceau As New System.Drawing.SolidBrush(Fond)
                    G.FillPath(Pinceau, Chemin)
                End Using
            End Using
            Using Police As New System.Drawing.Font(System.Drawing.FontFamily.GenericSansSerif, Math.Min(Largeur, Hauteur) * 0.55!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
                Using Format As New System.Drawing.StringFormat With {.Alignment = System.Drawing.StringAlignment.Center, .LineAlignment = System.Drawing.StringAlignment.Center}
                    G.DrawString(Texte, Police, System.Drawing.Brushes.White, New System.Drawing.RectangleF(0, 0, Largeur, Hauteur), Format)
                End Using
            End Using
        End Using
        Return Img
    End Function

    'Pile 32x32 remplie à Niveau % ; Texte (ex. "~" pour le secteur) écrit au centre.
    Private Shared Function PlaceholderBattery(Niveau As Integer, Couleur As System.Drawing.Color, Texte As String) As System.Drawing.Bitmap
        Dim Img As New System.Drawing.Bitmap(32, 32)
        Using G As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Img)
            G.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            Using Pinceau As New System.Drawing.SolidBrush(Couleur)
                G.FillRectangle(Pinceau, 4, 10, CInt(22 * Niveau / 100), 12)
            End Using
            Using Stylo As New System.Drawing.Pen(System.Drawing.Color.White, 2)
                G.DrawRectangle(Stylo, 3, 9, 24, 14)
            End Using
            G.FillRectangle(System.Drawing.Brushes.White, 27, 13, 3, 6)
            Using Police As New System.Drawing.Font(System.Drawing.FontFamily.GenericSansSerif, 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel)
                Using Format As New System.Drawing.StringFormat With {.Alignment = System.Drawing.StringAlignment.Center, .LineAlignment = System.Drawing.StringAlignment.Center}
                    G.DrawString(Texte, Police, System.Drawing.Brushes.Black, New System.Drawing.RectangleF(3, 9, 24, 14), Format)
                End Using
            End Using
        End Using
        Return Img
    End Function

    'Drapeau 48x32 à trois bandes verticales.
    Private Shared Function PlaceholderFlag(Bande1 As System.Drawing.Color, Bande2 As System.Drawing.Color, Bande3 As System.Drawing.Color) As System.Drawing.Bitmap
        Dim Img As New System.Drawing.Bitmap(48, 32)
        Using G As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Img)
            Using B1 As New System.Drawing.SolidBrush(Bande1), B2 As New System.Drawing.SolidBrush(Bande2), B3 As New System.Drawing.SolidBrush(Bande3)
                G.FillRectangle(B1, 0, 0, 16, 32)
                G.FillRectangle(B2, 16, 0, 16, 32)
                G.FillRectangle(B3, 32, 0, 16, 32)
            End Using
        End Using
        Return Img
    End Function

    'Avatar 64x64 : silhouette (tête et épaules) blanche sur un carré arrondi coloré.
    Private Shared Function PlaceholderAvatar(Fond As System.Drawing.Color) As System.Drawing.Bitmap
        Dim Img As System.Drawing.Bitmap = PlaceholderImage(Fond, 64, 64, "")
        Using G As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Img)
            G.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            Using Pinceau As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(230, System.Drawing.Color.White))
                G.FillEllipse(Pinceau, 21, 10, 22, 22)
                G.FillPie(Pinceau, 10, 36, 44, 44, 180, 180)
            End Using
        End Using
        Return Img
    End Function

    Private Shared Function PlaceholderPath(Zone As System.Drawing.Rectangle, Rayon As Integer) As System.Drawing.Drawing2D.GraphicsPath
        Dim Chemin As New System.Drawing.Drawing2D.GraphicsPath()
        Dim D As Integer = Math.Max(Rayon * 2, 1)
        Chemin.AddArc(Zone.Left, Zone.Top, D, D, 180, 90)
        Chemin.AddArc(Zone.Right - D, Zone.Top, D, D, 270, 90)
        Chemin.AddArc(Zone.Right - D, Zone.Bottom - D, D, D, 0, 90)
        Chemin.AddArc(Zone.Left, Zone.Bottom - D, D, D, 90, 90)
        Chemin.CloseFigure()
        Return Chemin
    End Function

    Friend WithEvents TableLayoutPanel_Main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel_Entete1 As System.Windows.Forms.Panel
    Friend WithEvents Panel_Entete2 As System.Windows.Forms.Panel
    Friend WithEvents Panel_Separator As System.Windows.Forms.Panel
    Friend WithEvents PictureBox_Parametre As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_About As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_Personnel As System.Windows.Forms.Panel
    Friend WithEvents Label_Time As System.Windows.Forms.Label
    Friend WithEvents Timer_Hour As System.Windows.Forms.Timer
    Friend WithEvents PictureBox_Data As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Bas As System.Windows.Forms.Label
    Friend WithEvents PictureBox_End As System.Windows.Forms.PictureBox
    Friend WithEvents BackgroundWorker_CheckLicence As System.ComponentModel.BackgroundWorker
    Friend WithEvents Panel_Entete4 As System.Windows.Forms.Panel
    Friend WithEvents Timer_Baterry As System.Windows.Forms.Timer
    Friend WithEvents LanConnection_Check As WlanCheck.LanConnection
    Friend WithEvents Button_Regist As System.Windows.Forms.Button
    Friend WithEvents BackgroundWorker_Update As System.ComponentModel.BackgroundWorker
    Friend WithEvents PictureBox_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList_Baterry As System.Windows.Forms.ImageList
    Friend WithEvents BackgroundWorker_Baterry As System.ComponentModel.BackgroundWorker
    Friend WithEvents Panel_Entete3 As System.Windows.Forms.Panel
    Friend WithEvents ImageList_Pays As System.Windows.Forms.ImageList
    Friend WithEvents Timer_First As System.Windows.Forms.Timer
    Friend WithEvents Timer_Network As System.Windows.Forms.Timer
    Friend WithEvents PictureBox_Network As System.Windows.Forms.PictureBox
    Friend WithEvents Timer_Internet As System.Windows.Forms.Timer
    Friend WithEvents Panel_Service As System.Windows.Forms.Panel
    Friend WithEvents ImageList_Button_Next As System.Windows.Forms.ImageList
    Friend WithEvents Meteo1 As MeteoControl.Meteo
    Friend WithEvents Timer_LoadForm As System.Windows.Forms.Timer
    Friend WithEvents BackgroundWorker_DeleteTemps As System.ComponentModel.BackgroundWorker
    Friend WithEvents TextBox_Barcode As System.Windows.Forms.TextBox
    Friend WithEvents BackgroundWorker_RapportGlobal As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker_RapportUser As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker_RapportForUser As System.ComponentModel.BackgroundWorker
    Friend WithEvents TableLayoutPanel_Info As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox_Internet As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel_Control As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PictureBox_Baterry As System.Windows.Forms.PictureBox
    Friend WithEvents Panel_BackControl As System.Windows.Forms.Panel
    Friend WithEvents Label_Main_Titre As System.Windows.Forms.Label
    Friend WithEvents PictureBox_SendWeb As System.Windows.Forms.PictureBox
    Friend WithEvents BackgroundWorker_DataWeb As System.ComponentModel.BackgroundWorker
    Friend WithEvents BProgBar_Web As BelbeFen.BProgBar
    Friend WithEvents PictureBox_Reduce As System.Windows.Forms.PictureBox
    Friend WithEvents ImagesHomme As System.Windows.Forms.ImageList
    Friend WithEvents ImagesFemme As System.Windows.Forms.ImageList
    Friend WithEvents ImagesAutre As System.Windows.Forms.ImageList
    Friend WithEvents PictureBox_Registre As System.Windows.Forms.PictureBox
End Class
End Namespace
