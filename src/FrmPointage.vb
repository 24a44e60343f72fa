Namespace BelbeFen
    ''' <summary>
    ''' Clock action chooser. In: Type = current status (0 not clocked in, 1 working, 2 on break).
    ''' Out: Type = chosen action (0 stop, 1 start work, 2 start break, 3 meal, 4 back).
    ''' </summary>
    Public Class FrmPointage

        Public Nom As String = String.Empty
        Public Type As Integer
        Public Perso As Integer
        Public Repas As Boolean
        Public Cadre As Boolean
        Public CadreStatut As Boolean

        Private Choix As Boolean = False

        Private Sub FrmPointage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            Text = Nom
            Label_Nom.Text = Nom

            Button_Travail.Text = Lang.Debut_Travail
            Button_Pause.Text = Lang.Debut_Pause
            Button_Repas.Text = Lang.Repas
            Button_Arret.Text = If(Type = EcStatut.Pause, "Fin pause", "Fin travail")
            Button_Retour.Text = "Retour"

            Button_Travail.BackColor = ColorPointageWork
            Button_Pause.BackColor = ColorPointagePause
            Button_Repas.BackColor = ColorPointageWork
            Button_Arret.BackColor = ColorPointageNoWork
            Button_Retour.BackColor = ColorButtonBack

            ' Executive staff record one closed day of work (once a day), never a break; a stop
            ' stays offered for an open record. Other staff: start work when not clocked in; stop,
            ' break and meal while working; end of break while on break.
            Dim Travail, Pause, RepasOK, Arret As Boolean
            If Cadre Then
                Travail = Not CadreStatut
                Pause = False
                Arret = Type <> 0
                RepasOK = Not Repas AndAlso Type <> EcStatut.Pause
            Else
                Travail = Type = 0
                Pause = Type = EcStatut.Travail
                Arret = Type = EcStatut.Travail OrElse Type = EcStatut.Pause
                RepasOK = Not Repas AndAlso Type = EcStatut.Travail
            End If
            Button_Travail.Visible = Travail
            Button_Pause.Visible = Pause
            Button_Arret.Visible = Arret
            Button_Repas.Visible = RepasOK

            Dim Nb As Integer = 1 + {Travail, Pause, Arret, RepasOK}.Count(Function(b) b)
            ClientSize = New Size(Math.Max(Nb, 3) * 160 + 10, Label_Nom.Height + 170)
        End Sub

        Private Sub Choisir(Action As Integer)
            Type = Action
            Choix = True
            DialogResult = DialogResult.OK
        End Sub

        Private Sub Button_Arret_Click(sender As Object, e As EventArgs) Handles Button_Arret.Click
            Choisir(0)
        End Sub

        Private Sub Button_Travail_Click(sender As Object, e As EventArgs) Handles Button_Travail.Click
            Choisir(1)
        End Sub

        Private Sub Button_Pause_Click(sender As Object, e As EventArgs) Handles Button_Pause.Click
            Choisir(2)
        End Sub

        Private Sub Button_Repas_Click(sender As Object, e As EventArgs) Handles Button_Repas.Click
            Choisir(3)
        End Sub

        Private Sub Button_Retour_Click(sender As Object, e As EventArgs) Handles Button_Retour.Click
            Choisir(4)
        End Sub

        Private Sub FrmPointage_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
            If Not Choix Then Type = 4
        End Sub

    End Class
End Namespace
