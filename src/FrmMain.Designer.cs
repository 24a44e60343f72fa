using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Windows.Forms;
using BelbeFen.My;
using MeteoControl;
using WlanCheck;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace BelbeFen;

public partial class FrmMain : Form
{
    internal virtual TableLayoutPanel TableLayoutPanel_Main
    {
        get
        {
            return _TableLayoutPanel_Main;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _TableLayoutPanel_Main = value;
        }
    }

    internal virtual Panel Panel_Entete1
    {
        get
        {
            return _Panel_Entete1;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _Panel_Entete1 = value;
        }
    }

    internal virtual Panel Panel_Entete2
    {
        get
        {
            return _Panel_Entete2;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _Panel_Entete2 = value;
        }
    }

    internal virtual Panel Panel_Separator
    {
        get
        {
            return _Panel_Separator;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _Panel_Separator = value;
        }
    }

    internal virtual PictureBox PictureBox_Parametre
    {
        get
        {
            return _PictureBox_Parametre;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler clickHandler = PictureBox_Parametre_Click;
            var pictureBox_Parametre = _PictureBox_Parametre;
            if (pictureBox_Parametre != null)
            {
                pictureBox_Parametre.Click -= clickHandler;
            }
            _PictureBox_Parametre = value;
            pictureBox_Parametre = _PictureBox_Parametre;
            if (pictureBox_Parametre != null)
            {
                pictureBox_Parametre.Click += clickHandler;
            }
        }
    }

    internal virtual PictureBox PictureBox_About
    {
        get
        {
            return _PictureBox_About;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler clickHandler = PictureBox_About_Click;
            var pictureBox_About = _PictureBox_About;
            if (pictureBox_About != null)
            {
                pictureBox_About.Click -= clickHandler;
            }
            _PictureBox_About = value;
            pictureBox_About = _PictureBox_About;
            if (pictureBox_About != null)
            {
                pictureBox_About.Click += clickHandler;
            }
        }
    }

    internal virtual Panel Panel_Personnel
    {
        get
        {
            return _Panel_Personnel;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _Panel_Personnel = value;
        }
    }

    internal virtual ImageList Image_homme
    {
        get
        {
            return _Image_homme;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _Image_homme = value;
        }
    }

    internal virtual Label Label_Time
    {
        get
        {
            return _Label_Time;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _Label_Time = value;
        }
    }

    internal virtual System.Windows.Forms.Timer Timer_Hour
    {
        get
        {
            return _Timer_Hour;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler tickHandler = Timer_Hour_Tick;
            var timer_Hour = _Timer_Hour;
            if (timer_Hour != null)
            {
                timer_Hour.Tick -= tickHandler;
            }
            _Timer_Hour = value;
            timer_Hour = _Timer_Hour;
            if (timer_Hour != null)
            {
                timer_Hour.Tick += tickHandler;
            }
        }
    }

    internal virtual PictureBox PictureBox_Data
    {
        get
        {
            return _PictureBox_Data;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler clickHandler = PictureBox_Data_Click;
            var pictureBox_Data = _PictureBox_Data;
            if (pictureBox_Data != null)
            {
                pictureBox_Data.Click -= clickHandler;
            }
            _PictureBox_Data = value;
            pictureBox_Data = _PictureBox_Data;
            if (pictureBox_Data != null)
            {
                pictureBox_Data.Click += clickHandler;
            }
        }
    }

    internal virtual ImageList Image_Femme
    {
        get
        {
            return _Image_Femme;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _Image_Femme = value;
        }
    }

    internal virtual Label Label_Bas
    {
        get
        {
            return _Label_Bas;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _Label_Bas = value;
        }
    }

    internal virtual PictureBox PictureBox_Aide
    {
        get
        {
            return _PictureBox_Aide;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler clickHandler = PictureBox_Aide_Click;
            var pictureBox_Aide = _PictureBox_Aide;
            if (pictureBox_Aide != null)
            {
                pictureBox_Aide.Click -= clickHandler;
            }
            _PictureBox_Aide = value;
            pictureBox_Aide = _PictureBox_Aide;
            if (pictureBox_Aide != null)
            {
                pictureBox_Aide.Click += clickHandler;
            }
        }
    }

    internal virtual ImageList Image_Autre
    {
        get
        {
            return _Image_Autre;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _Image_Autre = value;
        }
    }

    internal virtual BackgroundWorker BackgroundWorker_CheckLicence
    {
        get
        {
            return _BackgroundWorker_CheckLicence;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            DoWorkEventHandler doWorkHandler = BackgroundWorker_CheckLicence_DoWork;
            RunWorkerCompletedEventHandler runWorkerCompletedHandler = BackgroundWorker_CheckLicence_RunWorkerCompleted;
            var backgroundWorker_CheckLicence = _BackgroundWorker_CheckLicence;
            if (backgroundWorker_CheckLicence != null)
            {
                backgroundWorker_CheckLicence.DoWork -= doWorkHandler;
                backgroundWorker_CheckLicence.RunWorkerCompleted -= runWorkerCompletedHandler;
            }
            _BackgroundWorker_CheckLicence = value;
            backgroundWorker_CheckLicence = _BackgroundWorker_CheckLicence;
            if (backgroundWorker_CheckLicence != null)
            {
                backgroundWorker_CheckLicence.DoWork += doWorkHandler;
                backgroundWorker_CheckLicence.RunWorkerCompleted += runWorkerCompletedHandler;
            }
        }
    }

    internal virtual Panel Panel_Entete4
    {
        get
        {
            return _Panel_Entete4;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _Panel_Entete4 = value;
        }
    }

    internal virtual System.Windows.Forms.Timer Timer_Baterry
    {
        get
        {
            return _Timer_Baterry;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler tickHandler = Timer_Baterry_Tick;
            var timer_Baterry = _Timer_Baterry;
            if (timer_Baterry != null)
            {
                timer_Baterry.Tick -= tickHandler;
            }
            _Timer_Baterry = value;
            timer_Baterry = _Timer_Baterry;
            if (timer_Baterry != null)
            {
                timer_Baterry.Tick += tickHandler;
            }
        }
    }

    internal virtual LanConnection LanConnection_Check
    {
        get
        {
            return _LanConnection_Check;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _LanConnection_Check = value;
        }
    }

    internal virtual Button Button_Regist
    {
        get
        {
            return _Button_Regist;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler clickHandler = Button_Regist_Click;
            var button_Regist = _Button_Regist;
            if (button_Regist != null)
            {
                button_Regist.Click -= clickHandler;
            }
            _Button_Regist = value;
            button_Regist = _Button_Regist;
            if (button_Regist != null)
            {
                button_Regist.Click += clickHandler;
            }
        }
    }

    internal virtual BackgroundWorker BackgroundWorker_Update
    {
        get
        {
            return _BackgroundWorker_Update;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            DoWorkEventHandler doWorkHandler = BackgroundWorker_Update_DoWork;
            RunWorkerCompletedEventHandler runWorkerCompletedHandler = BackgroundWorker_Update_RunWorkerCompleted;
            var backgroundWorker_Update = _BackgroundWorker_Update;
            if (backgroundWorker_Update != null)
            {
                backgroundWorker_Update.DoWork -= doWorkHandler;
                backgroundWorker_Update.RunWorkerCompleted -= runWorkerCompletedHandler;
            }
            _BackgroundWorker_Update = value;
            backgroundWorker_Update = _BackgroundWorker_Update;
            if (backgroundWorker_Update != null)
            {
                backgroundWorker_Update.DoWork += doWorkHandler;
                backgroundWorker_Update.RunWorkerCompleted += runWorkerCompletedHandler;
            }
        }
    }

    internal virtual PictureBox PictureBox_Logo
    {
        get
        {
            return _PictureBox_Logo;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _PictureBox_Logo = value;
        }
    }

    internal virtual ImageList ImageList_Baterry
    {
        get
        {
            return _ImageList_Baterry;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _ImageList_Baterry = value;
        }
    }

    internal virtual BackgroundWorker BackgroundWorker_Baterry
    {
        get
        {
            return _BackgroundWorker_Baterry;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            DoWorkEventHandler doWorkHandler = BackgroundWorker_Baterry_DoWork;
            var backgroundWorker_Baterry = _BackgroundWorker_Baterry;
            if (backgroundWorker_Baterry != null)
            {
                backgroundWorker_Baterry.DoWork -= doWorkHandler;
            }
            _BackgroundWorker_Baterry = value;
            backgroundWorker_Baterry = _BackgroundWorker_Baterry;
            if (backgroundWorker_Baterry != null)
            {
                backgroundWorker_Baterry.DoWork += doWorkHandler;
            }
        }
    }

    internal virtual Panel Panel_Entete3
    {
        get
        {
            return _Panel_Entete3;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _Panel_Entete3 = value;
        }
    }

    internal virtual ImageList ImageList_Pays
    {
        get
        {
            return _ImageList_Pays;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _ImageList_Pays = value;
        }
    }

    internal virtual System.Windows.Forms.Timer Timer_First
    {
        get
        {
            return _Timer_First;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler tickHandler = Timer_First_Tick;
            var timer_First = _Timer_First;
            if (timer_First != null)
            {
                timer_First.Tick -= tickHandler;
            }
            _Timer_First = value;
            timer_First = _Timer_First;
            if (timer_First != null)
            {
                timer_First.Tick += tickHandler;
            }
        }
    }

    internal virtual System.Windows.Forms.Timer Timer_Network
    {
        get
        {
            return _Timer_Network;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler tickHandler = Timer_Network_Tick;
            var timer_Network = _Timer_Network;
            if (timer_Network != null)
            {
                timer_Network.Tick -= tickHandler;
            }
            _Timer_Network = value;
            timer_Network = _Timer_Network;
            if (timer_Network != null)
            {
                timer_Network.Tick += tickHandler;
            }
        }
    }

    internal virtual PictureBox PictureBox_Network
    {
        get
        {
            return _PictureBox_Network;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _PictureBox_Network = value;
        }
    }

    internal virtual System.Windows.Forms.Timer Timer_Internet
    {
        get
        {
            return _Timer_Internet;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler tickHandler = Timer_Internet_Tick;
            var timer_Internet = _Timer_Internet;
            if (timer_Internet != null)
            {
                timer_Internet.Tick -= tickHandler;
            }
            _Timer_Internet = value;
            timer_Internet = _Timer_Internet;
            if (timer_Internet != null)
            {
                timer_Internet.Tick += tickHandler;
            }
        }
    }

    internal virtual Panel Panel_Service
    {
        get
        {
            return _Panel_Service;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _Panel_Service = value;
        }
    }

    internal virtual ImageList ImageList_Button_Next
    {
        get
        {
            return _ImageList_Button_Next;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _ImageList_Button_Next = value;
        }
    }

    internal virtual Meteo Meteo1
    {
        get
        {
            return _Meteo1;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _Meteo1 = value;
        }
    }

    internal virtual System.Windows.Forms.Timer Timer_LoadForm
    {
        get
        {
            return _Timer_LoadForm;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler tickHandler = Timer_LoadForm_Tick;
            var timer_LoadForm = _Timer_LoadForm;
            if (timer_LoadForm != null)
            {
                timer_LoadForm.Tick -= tickHandler;
            }
            _Timer_LoadForm = value;
            timer_LoadForm = _Timer_LoadForm;
            if (timer_LoadForm != null)
            {
                timer_LoadForm.Tick += tickHandler;
            }
        }
    }

    internal virtual BackgroundWorker BackgroundWorker_DeleteTemps
    {
        get
        {
            return _BackgroundWorker_DeleteTemps;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            DoWorkEventHandler doWorkHandler = BackgroundWorker_DeleteTemps_DoWork;
            var backgroundWorker_DeleteTemps = _BackgroundWorker_DeleteTemps;
            if (backgroundWorker_DeleteTemps != null)
            {
                backgroundWorker_DeleteTemps.DoWork -= doWorkHandler;
            }
            _BackgroundWorker_DeleteTemps = value;
            backgroundWorker_DeleteTemps = _BackgroundWorker_DeleteTemps;
            if (backgroundWorker_DeleteTemps != null)
            {
                backgroundWorker_DeleteTemps.DoWork += doWorkHandler;
            }
        }
    }

    internal virtual TextBox TextBox_Barcode
    {
        get
        {
            return _TextBox_Barcode;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            KeyPressEventHandler keyPressHandler = TextBox_Barcode_KeyPress;
            EventHandler gotFocusHandler = TextBox_Barcode_GotFocus;
            var textBox_Barcode = _TextBox_Barcode;
            if (textBox_Barcode != null)
            {
                textBox_Barcode.KeyPress -= keyPressHandler;
                textBox_Barcode.GotFocus -= gotFocusHandler;
            }
            _TextBox_Barcode = value;
            textBox_Barcode = _TextBox_Barcode;
            if (textBox_Barcode != null)
            {
                textBox_Barcode.KeyPress += keyPressHandler;
                textBox_Barcode.GotFocus += gotFocusHandler;
            }
        }
    }

    internal virtual BackgroundWorker BackgroundWorker_RapportGlobal
    {
        get
        {
            return _BackgroundWorker_RapportGlobal;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            DoWorkEventHandler doWorkHandler = BackgroundWorker_RapportGlobal_DoWork;
            RunWorkerCompletedEventHandler runWorkerCompletedHandler = BackgroundWorker_RapportGlobal_RunWorkerCompleted;
            var backgroundWorker_RapportGlobal = _BackgroundWorker_RapportGlobal;
            if (backgroundWorker_RapportGlobal != null)
            {
                backgroundWorker_RapportGlobal.DoWork -= doWorkHandler;
                backgroundWorker_RapportGlobal.RunWorkerCompleted -= runWorkerCompletedHandler;
            }
            _BackgroundWorker_RapportGlobal = value;
            backgroundWorker_RapportGlobal = _BackgroundWorker_RapportGlobal;
            if (backgroundWorker_RapportGlobal != null)
            {
                backgroundWorker_RapportGlobal.DoWork += doWorkHandler;
                backgroundWorker_RapportGlobal.RunWorkerCompleted += runWorkerCompletedHandler;
            }
        }
    }

    internal virtual BackgroundWorker BackgroundWorker_RapportUser
    {
        get
        {
            return _BackgroundWorker_RapportUser;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            DoWorkEventHandler doWorkHandler = BackgroundWorker_RapportUser_DoWork;
            RunWorkerCompletedEventHandler runWorkerCompletedHandler = BackgroundWorker_RapportUser_RunWorkerCompleted;
            var backgroundWorker_RapportUser = _BackgroundWorker_RapportUser;
            if (backgroundWorker_RapportUser != null)
            {
                backgroundWorker_RapportUser.DoWork -= doWorkHandler;
                backgroundWorker_RapportUser.RunWorkerCompleted -= runWorkerCompletedHandler;
            }
            _BackgroundWorker_RapportUser = value;
            backgroundWorker_RapportUser = _BackgroundWorker_RapportUser;
            if (backgroundWorker_RapportUser != null)
            {
                backgroundWorker_RapportUser.DoWork += doWorkHandler;
                backgroundWorker_RapportUser.RunWorkerCompleted += runWorkerCompletedHandler;
            }
        }
    }

    internal virtual BackgroundWorker BackgroundWorker_RapportForUser
    {
        get
        {
            return _BackgroundWorker_RapportForUser;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            DoWorkEventHandler doWorkHandler = BackgroundWorker_RapportForUser_DoWork;
            var backgroundWorker_RapportForUser = _BackgroundWorker_RapportForUser;
            if (backgroundWorker_RapportForUser != null)
            {
                backgroundWorker_RapportForUser.DoWork -= doWorkHandler;
            }
            _BackgroundWorker_RapportForUser = value;
            backgroundWorker_RapportForUser = _BackgroundWorker_RapportForUser;
            if (backgroundWorker_RapportForUser != null)
            {
                backgroundWorker_RapportForUser.DoWork += doWorkHandler;
            }
        }
    }

    internal virtual TableLayoutPanel TableLayoutPanel_Info
    {
        get
        {
            return _TableLayoutPanel_Info;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _TableLayoutPanel_Info = value;
        }
    }

    internal virtual PictureBox PictureBox_Internet
    {
        get
        {
            return _PictureBox_Internet;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _PictureBox_Internet = value;
        }
    }

    internal virtual TableLayoutPanel TableLayoutPanel_Control
    {
        get
        {
            return _TableLayoutPanel_Control;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _TableLayoutPanel_Control = value;
        }
    }

    internal virtual PictureBox PictureBox_Baterry
    {
        get
        {
            return _PictureBox_Baterry;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _PictureBox_Baterry = value;
        }
    }

    internal virtual Panel Panel_BackControl
    {
        get
        {
            return _Panel_BackControl;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _Panel_BackControl = value;
        }
    }

    internal virtual Label Label_Main_Titre
    {
        get
        {
            return _Label_Main_Titre;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _Label_Main_Titre = value;
        }
    }

    internal virtual PictureBox PictureBox_SendWeb
    {
        get
        {
            return _PictureBox_SendWeb;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _PictureBox_SendWeb = value;
        }
    }

    internal virtual BackgroundWorker BackgroundWorker_DataWeb
    {
        get
        {
            return _BackgroundWorker_DataWeb;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            DoWorkEventHandler doWorkHandler = BackgroundWorker_DataWeb_DoWork;
            ProgressChangedEventHandler progressChangedHandler = BackgroundWorker_DataWeb_ProgressChanged;
            RunWorkerCompletedEventHandler runWorkerCompletedHandler = BackgroundWorker_DataWeb_RunWorkerCompleted;
            var backgroundWorker_DataWeb = _BackgroundWorker_DataWeb;
            if (backgroundWorker_DataWeb != null)
            {
                backgroundWorker_DataWeb.DoWork -= doWorkHandler;
                backgroundWorker_DataWeb.ProgressChanged -= progressChangedHandler;
                backgroundWorker_DataWeb.RunWorkerCompleted -= runWorkerCompletedHandler;
            }
            _BackgroundWorker_DataWeb = value;
            backgroundWorker_DataWeb = _BackgroundWorker_DataWeb;
            if (backgroundWorker_DataWeb != null)
            {
                backgroundWorker_DataWeb.DoWork += doWorkHandler;
                backgroundWorker_DataWeb.ProgressChanged += progressChangedHandler;
                backgroundWorker_DataWeb.RunWorkerCompleted += runWorkerCompletedHandler;
            }
        }
    }

    internal virtual BProgBar BProgBar_Web
    {
        get
        {
            return _BProgBar_Web;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            _BProgBar_Web = value;
        }
    }

    private void Button_Regist_Click(object sender, EventArgs e)
    {
        string LicenceText;
        string DaysLeft = DateAndTime.DateDiff(DateInterval.Day, DateAndTime.Now, ModVariable.DateFinRegist) + " Licence Days";
        switch (ModVariable.Licence)
        {
            case Licences.DemoNotRegister:
                LicenceText = ModLang.Lang.Licence + " " + ModLang.Lang.DemoNotRegister;
                break;
            case Licences.DemoRegister:
                LicenceText = ModLang.Lang.Licence + " " + ModLang.Lang.DemoRegister;
                break;
            case Licences.RegisterYear:
                LicenceText = ModLang.Lang.Licence + " " + ModLang.Lang.RegisterYear;
                break;
            case Licences.RegisterMonth:
                LicenceText = ModLang.Lang.Licence + " " + ModLang.Lang.RegisterMonth;
                break;
            case Licences.Test:
                LicenceText = ModLang.Lang.Licence + " Test";
                break;
            case Licences.RegisterAll:
                LicenceText = ModLang.Lang.Licence + " " + ModLang.Lang.RegisterAll;
                DaysLeft = "";
                break;
            default:
                LicenceText = ModLang.Lang.Licence + " ???";
                DaysLeft = "";
                break;
        }
        My.MyProject.Forms.FrmDialog.Type = 1;
        My.MyProject.Forms.FrmDialog.Texte = LicenceText + "\r\n" + DaysLeft;
        My.MyProject.Forms.FrmDialog.ShowDialog();
        My.MyProject.Forms.FrmDialog.Dispose();
    }
}
