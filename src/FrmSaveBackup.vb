Namespace BelbeFen
''' <summary>
''' Sauvegarde web à la fermeture : à l'affichage, envoie sur le FTP de sauvegarde les fichiers
''' de données listés dans BackupFtp.xml (ModBackup) du dossier BackupDirectory, puis se ferme.
''' </summary>
Public Class FrmSaveBackup

    Public Property BackupDirectory As String = String.Empty
    Public Property BackupDelete As Boolean = False

    ' Fichiers de données sauvegardés (ceux que FrmRecupSauvegarde sait restaurer).
    Private ReadOnly DataFiles As String() = {"Base.db3", "Params.xml"}

    Private Sub FrmSaveBackup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = Lang.TitreSoftware
    End Sub

    Private Sub FrmSaveBackup_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Application.DoEvents()

        ModBackup.Load(BackupDirectory)
        For Each NameFile As String In DataFiles
            If Not ModBackup.FilesBackup.Exists(Function(B As ModBackup.DefBackup) B.NameLocal = NameFile) Then
                ModBackup.FilesBackup.Add(New ModBackup.DefBackup With {.NameLocal = NameFile, .NameFTP = NameFile, .Replocal = BackupDirectory})
            End If
        Next

        Try
            Using mFTP As New FtpClient(Decrypt(Serveur_FTP))
                mFTP.Credentials = New NetworkCredential(Decrypt(Login_FTP), Decrypt(Pass_FTP))
                mFTP.Connect()
                Dim RepFTP As String = Decrypt(Adresse_FTPBackup) & GetID() & "/"
                If Not mFTP.DirectoryExists(RepFTP) Then mFTP.CreateDirectory(RepFTP)
                For Each Fichier As ModBackup.DefBackup In ModBackup.FilesBackup
                    Dim Local As String = Path.Combine(Fichier.Replocal, Fichier.NameLocal)
                    If File.Exists(Local) Then
                        Label_Texte.Text = Fichier.NameLocal
                        Application.DoEvents()
                        Fichier.Update = (mFTP.UploadFile(Local, RepFTP & Fichier.NameFTP, FtpRemoteExists.Overwrite, True, FtpVerify.None) = FtpStatus.Success)
                        If Fichier.Update Then Fichier.DateBackup = CStr(Now)
                    End If
                Next
            End Using
            Log_Write("Backup Web : OK")
        Catch ex As Exception
            Log_Write("Backup Web : Error !!!" & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
        End Try

        ModBackup.Save(BackupDirectory)
        Close()
    End Sub

End Class
End Namespace
