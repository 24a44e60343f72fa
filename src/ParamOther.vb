Namespace BelbeFen
''' <summary>
''' "Other settings" panel shown by FrmParametre. Each control edits one setting of Params; the
''' PictureBox toggles keep their Boolean value in Tag. Button_Save writes them to Params.xml.
''' </summary>
Partial Public Class ParamOther

    ''' <summary>
    ''' Working copy of Params.MenuDistance. The plus and minus buttons change it and only Save
    ''' writes it back. No bounds are checked, so it goes 20, 10, 0, -10.
    ''' </summary>
    Dim MenuDistance As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The three combo boxes are filled before Aff_Param runs. Setting SelectedItem to a value that
    ''' is not in Items leaves no selection, and Save would then keep the old language or theme.
    ''' </summary>
    Private Sub ParamOther_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label_Titre.Text = "Paramètres divers"
        Label_Password.Text = "Nouveau mot de passe administrateur"
        Label_Meteo.Text = "Météo"
        Label_MeteoView.Text = "Détail de la météo"
        Label_MeteoLocalisation.Text = "Localisation automatique"
        Label_MeteoTown.Text = "Ville"
        Label_Baterry.Text = "Niveau de la batterie"
        Label_H24.Text = "Affichage 24 heures"
        Label_Qwerty.Text = "Clavier QWERTY"
        Label_KeyboardAuto.Text = "Clavier automatique"
        Label_Reduce.Text = "Bouton réduire"
        Label_PasswordEnd.Text = "Mot de passe pour quitter"
        Label_PasswordInfo.Text = "Mot de passe pour les informations"
        Label_Sauve_Rep.Text = "Répertoire des PDF"
        Label_Langage.Text = "Langue"
        Label_Theme.Text = "Thème"
        Button_Update.Text = "Mise à jour"
        Button_Save.Text = "Enregistrer"
        Label_Backup.Text = "Sauvegarde web"
        Label_DelaisBackup.Text = "Sauvegarde tous les"
        Label_DelaisBackupDays.Text = "jours"
        Button_BackupNow.Text = "Sauvegarder maintenant"
        Button_ReinitBackup.Text = "Réinitialiser la sauvegarde"
        Label_Autorun.Text = "Démarrage automatique"
        Button_RestorDemo.Text = "Restaurer la base de démonstration"
        Button_Correction.Text = "Correction"

        ' The theme colours are read once here. A theme change in Save only redraws the toggles,
        ' not these backgrounds.
        TableLayoutPanel_Main.BackColor = ColorParamBack
        Label_Titre.ForeColor = ColorParamBackText
        For Each C As Control In FlowLayoutPanel_Divers.Controls
            If TypeOf C Is TableLayoutPanel Then
                C.BackColor = ColorParamBackSub
                C.ForeColor = ColorParamBackTextSub
            End If
        Next

        ' Lists the base names of the xml files in AppPath\Langage. A missing folder leaves the
        ' list empty.
        ComboBox_Langage.Items.Clear()
        If Directory.Exists(Path.Combine(AppPath, "Langage")) Then
            For Each F As String In Directory.GetFiles(Path.Combine(AppPath, "Langage"), "*.xml")
                ComboBox_Langage.Items.Add(Path.GetFileNameWithoutExtension(F))
            Next
        End If

        ' The names come from ModTheme.Themes, so the list is empty when Theme.xml failed to load.
        ComboBox_Theme.Items.Clear()
        For i As Integer = 0 To ModTheme.Themes.Count - 1
            ComboBox_Theme.Items.Add(ModTheme.Themes(i).Name)
        Next

        ' The items are boxed Integers from 1 to 30, which lets Aff_Param match the stored delay
        ' by Equals.
        ComboBox_DelaisBackup.Items.Clear()
        For i As Integer = 1 To 30
            ComboBox_DelaisBackup.Items.Add(i)
        Next

        Aff_Param()
    End Sub

    ''' <summary>Shows the values held in Params.</summary>
    Private Sub Aff_Param()
        ' The stored master password is never shown. An empty box at Save means the password stays
        ' unchanged.
        TextBox_Password.Text = String.Empty
        ' Each toggle keeps its value as a Boolean in Tag. Aff_Toggles, Toggle_Click and Save read
        ' it with CBool.
        PictureBox_Meteo.Tag = Params.ActiveMeteo
        PictureBox_MeteoView.Tag = Params.ActiveMeteoDetail
        PictureBox_MeteoLocalisation.Tag = Params.ActiveMeteoLocalisation
        PictureBox_Baterry.Tag = Params.ActiveBatteryLevel
        PictureBox_H24.Tag = Params.H24
        PictureBox_Qwerty.Tag = Params.Qwerty
        PictureBox_KeyboardAuto.Tag = Params.ActiveKeyboardAuto
        PictureBox_Reduce.Tag = Params.AppReduce
        PictureBox_PasswordEnd.Tag = Params.ActivePasswordEnd
        PictureBox_PasswordInfo.Tag = Params.ActivePasswordInfo
        PictureBox_Backup.Tag = Params.ActiveBackupWeb
        PictureBox_AutoRun.Tag = Params.ActiveAutorun
        Aff_Toggles()

        TextBox_MeteoTown.Text = Params.MeteoLocalisationTown
        TextBox_Rep_PDF.Text = Params.Repertoire_PDF
        ComboBox_Langage.SelectedItem = Params.Langage
        ComboBox_Theme.SelectedItem = Params.Theme
        ' A stored value outside 1 to 30, for example 45, is appended as a 31st item so that
        ' SelectedItem can match it.
        If Not ComboBox_DelaisBackup.Items.Contains(Params.DelaisBackupWeb) Then
            ComboBox_DelaisBackup.Items.Add(Params.DelaisBackupWeb)
        End If
        ComboBox_DelaisBackup.SelectedItem = Params.DelaisBackupWeb
        ' Resets the working copy from Params. Unsaved plus and minus steps are dropped, which
        ' also happens when Aff_Param runs after a restore.
        MenuDistance = Params.MenuDistance
        Label_Taille_Menu.Text = "Taille du menu : " & MenuDistance
    End Sub

    ''' <summary>
    ''' Reads PictureOn and PictureOff each time it runs, so a call after ModTheme.Apply shows the
    ''' new theme's switch pictures.
    ''' </summary>
    Private Sub Aff_Toggles()
        For Each P As PictureBox In {PictureBox_Meteo, PictureBox_MeteoView, PictureBox_MeteoLocalisation, PictureBox_Baterry, PictureBox_H24, PictureBox_Qwerty, PictureBox_KeyboardAuto, PictureBox_Reduce, PictureBox_PasswordEnd, PictureBox_PasswordInfo, PictureBox_Backup, PictureBox_AutoRun}
            If CBool(P.Tag) Then
                P.Image = PictureOn
            Else
                P.Image = PictureOff
            End If
        Next
    End Sub

    ''' <summary>
    ''' One handler serves all twelve toggles. It flips Tag and the picture, and nothing reaches
    ''' Params until Save.
    ''' </summary>
    Private Sub Toggle_Click(sender As Object, e As EventArgs) Handles PictureBox_Meteo.Click, PictureBox_MeteoView.Click, PictureBox_MeteoLocalisation.Click, PictureBox_Baterry.Click, PictureBox_H24.Click, PictureBox_Qwerty.Click, PictureBox_KeyboardAuto.Click, PictureBox_Reduce.Click, PictureBox_PasswordEnd.Click, PictureBox_PasswordInfo.Click, PictureBox_Backup.Click, PictureBox_AutoRun.Click
        Dim P As PictureBox = DirectCast(sender, PictureBox)
        P.Tag = Not CBool(P.Tag)
        If CBool(P.Tag) Then
            P.Image = PictureOn
        Else
            P.Image = PictureOff
        End If
    End Sub

    ''' <summary>
    ''' Steps of 10 with no lower limit. The label shows the working value, not the saved one.
    ''' </summary>
    Private Sub Button_Moins_Click(sender As Object, e As EventArgs) Handles Button_Moins.Click
        MenuDistance -= 10
        Label_Taille_Menu.Text = "Taille du menu : " & MenuDistance
    End Sub

    Private Sub Button_Plus_Click(sender As Object, e As EventArgs) Handles Button_Plus.Click
        MenuDistance += 10
        Label_Taille_Menu.Text = "Taille du menu : " & MenuDistance
    End Sub

    Private Sub Button_Find_Rep_Click(sender As Object, e As EventArgs) Handles Button_Find_Rep.Click
        ' The dialog opens on the current path. Cancel keeps the text as it is.
        FolderBrowserDialog1.SelectedPath = TextBox_Rep_PDF.Text
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            TextBox_Rep_PDF.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub Button_Save_Click(sender As Object, e As EventArgs) Handles Button_Save.Click
        ' Only a non-empty box replaces Password_Master. The box is cleared afterwards, so a
        ' second Save keeps the password just set.
        If TextBox_Password.Text <> String.Empty Then
            Params.Password_Master = Encrypt(TextBox_Password.Text, "ENCRYPTION_KEY_PLACEHOLDER")
            TextBox_Password.Text = String.Empty
        End If
        Params.ActiveMeteo = CBool(PictureBox_Meteo.Tag)
        Params.ActiveMeteoDetail = CBool(PictureBox_MeteoView.Tag)
        Params.ActiveMeteoLocalisation = CBool(PictureBox_MeteoLocalisation.Tag)
        Params.MeteoLocalisationTown = TextBox_MeteoTown.Text
        Params.ActiveBatteryLevel = CBool(PictureBox_Baterry.Tag)
        Params.H24 = CBool(PictureBox_H24.Tag)
        Params.Qwerty = CBool(PictureBox_Qwerty.Tag)
        Params.ActiveKeyboardAuto = CBool(PictureBox_KeyboardAuto.Tag)
        Params.AppReduce = CBool(PictureBox_Reduce.Tag)
        Params.ActivePasswordEnd = CBool(PictureBox_PasswordEnd.Tag)
        Params.ActivePasswordInfo = CBool(PictureBox_PasswordInfo.Tag)
        Params.ActiveBackupWeb = CBool(PictureBox_Backup.Tag)
        Params.ActiveAutorun = CBool(PictureBox_AutoRun.Tag)
        Params.Repertoire_PDF = TextBox_Rep_PDF.Text
        Params.MenuDistance = MenuDistance
        ' With no selection, DelaisBackupWeb stays unchanged.
        If ComboBox_DelaisBackup.SelectedItem IsNot Nothing Then
            Params.DelaisBackupWeb = CInt(ComboBox_DelaisBackup.SelectedItem)
        End If
        ' The caller re-reads the Lang texts and the theme colours when the settings close.
        If ComboBox_Langage.SelectedItem IsNot Nothing AndAlso ComboBox_Langage.SelectedItem.ToString <> Params.Langage Then
            ' The language is reloaded only when the choice differs from the stored one.
            Params.Langage = ComboBox_Langage.SelectedItem.ToString
            ModLang.Load(Params.Langage)
        End If
        If ComboBox_Theme.SelectedItem IsNot Nothing AndAlso ComboBox_Theme.SelectedItem.ToString <> Params.Theme Then
            Params.Theme = ComboBox_Theme.SelectedItem.ToString
            ' Applies the new theme and then redraws the toggles so they pick up its pictures. The
            ' other controls keep their old colours until they are shown again.
            ModTheme.Apply(Params.Theme)
            Aff_Toggles()
        End If
        ' All the in-memory changes above are written to Params.xml in a single save.
        ModParam.Save(AppPath)
    End Sub

    ''' <summary>
    ''' After a restore, Params, the language and the theme are reloaded in that order, and then
    ''' everything is shown again. The theme is applied before Aff_Param, so the toggles get the
    ''' restored theme's pictures.
    ''' </summary>
    Private Sub PictureBox_Restor_Click(sender As Object, e As EventArgs) Handles PictureBox_Restor.Click
        ' NameFile goes in as Params.xml and is read back after OK as the chosen backup's file
        ' name under SauveLocal.
        FrmRecupSauvegarde.NameFile = "Params.xml"
        FrmRecupSauvegarde.ShowDialog()
        If FrmRecupSauvegarde.DialogResult = DialogResult.OK Then
            ' RestorLocal drops the 16-character "yyyyMMdd_HHmmss_" prefix, so the backup lands on
            ' AppPath\Params.xml.
            RestorLocal(Path.Combine(AppPath, "SauveLocal", FrmRecupSauvegarde.NameFile), AppPath)
            Application.DoEvents()
            ModParam.Load(AppPath)
            ModLang.Load(Params.Langage)
            ModTheme.Apply(Params.Theme)
            Aff_Param()
        End If
        ' The default instance is disposed whatever the dialog returned.
        FrmRecupSauvegarde.Dispose()
    End Sub

    Private Sub Button_Log_Click(sender As Object, e As EventArgs) Handles Button_Log.Click
        Try
            ' Opens the log with the program associated with its file type. If that fails, the
            ' failure is only logged.
            Process.Start(LogFile)
        Catch ex As Exception
            Log_Write("Error Open Log : " & ex.Message)
        End Try
    End Sub

    Private Sub Button_TestMeteo_Click(sender As Object, e As EventArgs) Handles Button_TestMeteo.Click
        ' Tests the town typed in the box with auto location off, whatever is saved. Nothing is
        ' written to Params.
        Meteo1.CityAutoLocation = False
        Meteo1.CityName = TextBox_MeteoTown.Text
        Meteo1.Langage = Lang.CodeLang
        Meteo1.EnableMeteo = True
        Meteo1.Refresh()
    End Sub

    Private Sub Button_BackupNow_Click(sender As Object, e As EventArgs) Handles Button_BackupNow.Click
        FrmSaveBackup.BackupDirectory = AppPath
        FrmSaveBackup.BackupDelete = False
        FrmSaveBackup.ShowDialog()
        FrmSaveBackup.Dispose()
        ' BackupWeb is set to Now after the dialog closes, whatever the dialog's result.
        Params.BackupWeb = Now
    End Sub

    ''' <summary>Forgets the last web backup date, so the backup is due at the next close.</summary>
    Private Sub Button_ReinitBackup_Click(sender As Object, e As EventArgs) Handles Button_ReinitBackup.Click
        ' Date.MinValue marks that no web backup has been made yet.
        Params.BackupWeb = New Date
    End Sub

    ''' <summary>
    ''' Copies the shipped demo database over the current one, then restarts the program, which
    ''' rebuilds everything from it.
    ''' </summary>
    Private Sub Button_RestorDemo_Click(sender As Object, e As EventArgs) Handles Button_RestorDemo.Click
        ' Asks for confirmation first, and only OK goes on to overwrite the database.
        FrmDialog.Texte = Lang.DemoBD
        FrmDialog.Type = EcDialog.Question
        FrmDialog.ShowDialog()
        If FrmDialog.DialogResult = DialogResult.OK Then
            FrmDialog.Dispose()
            Try
                ' AppRestart and the saved Params are written before Application.Restart, so the
                ' restarted program starts with them. A failed copy, such as a locked file, is
                ' only logged, and the program carries on with the current database.
                File.Copy(Path.Combine(Application.StartupPath, "Other", "Base.db3"), DataDB, True)
                AppRestart = True
                ModParam.Save(AppPath)
                Application.Restart()
            Catch ex As Exception
                Log_Write("Erreur Restore Demo Data : " & ex.Message)
            End Try
        Else
            ' The dialog is disposed on both branches.
            FrmDialog.Dispose()
        End If
    End Sub

    ''' <summary>Update check as the main form does it after start-up.</summary>
    Private Sub Button_Update_Click(sender As Object, e As EventArgs) Handles Button_Update.Click
        ' The main window's update check does the work and offers what it finds, as on its own timer.
        If Not FrmMain.BackgroundWorker_Update.IsBusy Then FrmMain.BackgroundWorker_Update.RunWorkerAsync()
    End Sub

End Class
End Namespace
