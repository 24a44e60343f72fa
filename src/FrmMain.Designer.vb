Namespace BelbeFen
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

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
