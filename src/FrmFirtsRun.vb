Namespace BelbeFen
''' <summary>
''' Premier démarrage : choix de la langue parmi les fichiers AppPath\Langage\*.xml.
''' </summary>
Public Class FrmFirtsRun

    Private Sub FrmFirtsRun_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = Lang.TitreSoftware
        If Directory.Exists(Path.Combine(AppPath, "Langage")) Then
            For Each Fichier As String In Directory.GetFiles(Path.Combine(AppPath, "Langage"), "*.xml")
                ListBox_Langage.Items.Add(Path.GetFileNameWithoutExtension(Fichier))
            Next
        End If
        ListBox_Langage.SelectedItem = Params.Langage
    End Sub

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        If ListBox_Langage.SelectedItem IsNot Nothing Then
            Params.Langage = ListBox_Langage.SelectedItem.ToString
            ModLang.Load(Params.Langage)
        End If
    End Sub

End Class
End Namespace
