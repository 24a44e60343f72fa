Namespace BelbeFen
''' <summary>
''' Choix d'une sauvegarde locale (AppPath\SauveLocal) du fichier NameFile, la plus récente en tête.
''' </summary>
Public Class FrmRecupSauvegarde

    ''' <summary>Entrée : fichier à restaurer ("Params.xml", "Base.db3"). Sortie : nom du fichier
    ''' de sauvegarde choisi dans AppPath\SauveLocal.</summary>
    Public Property NameFile As String = String.Empty

    Private Sub FrmRecupSauvegarde_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = Lang.TitreSoftware
        If Directory.Exists(Path.Combine(AppPath, "SauveLocal")) Then
            ' Les noms commencent par la date (yyyyMMdd_HHmmss_) : l'ordre décroissant des noms
            ' met la plus récente en tête.
            For Each Fichier As String In Directory.GetFiles(Path.Combine(AppPath, "SauveLocal")).
                    Select(Function(F) Path.GetFileName(F)).
                    Where(Function(F) F.EndsWith(NameFile, StringComparison.OrdinalIgnoreCase)).
                    OrderByDescending(Function(F) F)
                ListBox_Fichiers.Items.Add(Fichier)
            Next
        End If
        If ListBox_Fichiers.Items.Count > 0 Then ListBox_Fichiers.SelectedIndex = 0
        Button_OK.Enabled = ListBox_Fichiers.Items.Count > 0
    End Sub

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        If ListBox_Fichiers.SelectedItem Is Nothing Then Return
        NameFile = ListBox_Fichiers.SelectedItem.ToString
        DialogResult = DialogResult.OK
    End Sub

End Class
End Namespace
