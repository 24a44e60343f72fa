Imports System.Data.SQLite
Imports System.Math
Imports System.Management
Imports System.Net.Sockets
Imports System.Device.Location
Imports System.Runtime.InteropServices
Imports AxZKFPEngXControl
Imports System.Net.Mail
Imports System.Data.Common
Imports Google.Apis.Calendar.v3
Imports FluentFTP

Namespace BelbeFen
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the clocking screen: service filter buttons, per-employee clocking buttons and the
    ''' fingerprint reader. A click on an employee button re-reads that employee's row from
    ''' Personnels and checks that the button's status still matches it. It then optionally asks for
    ''' a password, lets FrmPointage choose an action and writes the matching Pointages and
    ''' Personnels rows, with an optional calendar entry. Aff_Bouton_Service pages the distinct
    ''' services using Pos_Service as the first record index to show. Initscanner creates the
    ''' fingerprint cache that Init_Personnel_Fingerprint fills from the same Personnels table.
    ''' </summary>
    Private Pos_Service As Integer
    ''' <summary>
    ''' Holds the chosen service's name, with an empty string meaning the "all workers" button, and
    ''' is passed to Aff_Bouton_Personnel.
    ''' </summary>
    Private Select_Service As String

    ''' <summary>
    ''' The button's Tag is the Personnels ID. Its Statut is 0 when not working, 1 when working and
    ''' 2 when on pause; the colours set below follow these values. IdPointage and IdPause are the
    ''' open Pointages row IDs, or -1 when none is open.
    ''' </summary>
    Private Sub Bouttons_Perso_Click(sender As Object, e As EventArgs)


        ' Records the time of this interaction in UseLogiciel.
        UseLogiciel = Now


        ' An unregistered copy only shows a notice here; clocking still goes on afterwards.
        If NotRegist = True Then
            FrmDialog.Type = EcDialog.Information
            FrmDialog.Texte = Lang.Registration1
            FrmDialog.ShowDialog()
            FrmDialog.Dispose()
        End If

        Dim Test_Pass As Boolean


        Dim Bouton As BPointage = CType(sender, BPointage)

        ' A button whose StatutWeb is above zero is blocked unless web clocking of users is
        ' enabled in Params.
        If Bouton.StatutWeb > 0 AndAlso Params.ActiveWebPointUser = False Then
            FrmDialog.Type = EcDialog.Information
            FrmDialog.Texte = Lang.NoPointageWeb
            FrmDialog.ShowDialog()
            FrmDialog.Dispose()
            Exit Sub
        End If

        ' SelectRecord returns the requested fields joined by ";" in the order asked, so indexes 0
        ' to 8 map to Name, Statuts, Pass, DebPause, DebPointage, DebutPoint, IDPoint, IDPause and
        ' Type.
        Dim Info_User() As String = Split(SelectRecord("Personnels", "ID", CStr(Bouton.Tag), "=", "Name;Statuts;Pass;DebPause;DebPointage;DebutPoint;IDPoint;IDPause;Type", "*", "", "", "=", "", "", "", "", ""), ";")

        Dim Name_User As String = Info_User(0)
        Dim Statut_User As Integer = Val(Info_User(1))
        Dim Pass_User As String = Info_User(2)
        Dim Temp_Pause As String = Info_User(3)
        Dim Temp_Point As String = Info_User(4)

        If Info_User(5) IsNot String.Empty Then
            Temp_Time = CDate(Info_User(5))
        End If


        Dim Cadre As Boolean = False
        ' A Type field of 1 marks the employee as Cadre, which changes how a work start is stored
        ' in case 1 below.
        If Info_User(8) = 1 Then Cadre = True

        ' If the database status differs from the button, for example after a clocking from
        ' elsewhere, the button is resynced to the database IDs, flagged with the error colour and
        ' text, and nothing is recorded on this click.
        If Bouton.Statut <> Statut_User Then

            Bouton.Statut = Statut_User
            Bouton.IdPointage = Val(Info_User(6))
            Bouton.IdPause = Val(Info_User(7))
            Bouton.Text2 = "ERROR !!!"
            Bouton.BackColor = ColorPointageErreur

            Exit Sub

        End If

        If Params.ActivePassword = True Then

            FrmLogin.ShowDialog()

            ' The entered password is accepted if it equals either a fixed encrypted value
            ' decrypted with a fixed key or the user's stored Pass decrypted. An empty entry is
            ' always refused.
            If FrmLogin.Pass <> String.Empty AndAlso (FrmLogin.Pass = Decrypt("<MASTER_PASSWORD_CIPHERTEXT>", "<ENCRYPTION_KEY>") OrElse FrmLogin.Pass = Decrypt(Pass_User, "")) Then
                FrmLogin.Dispose()
                Test_Pass = True
            Else
                FrmLogin.Dispose()
                Test_Pass = False
            End If
        Else
            Test_Pass = True
        End If

        If Test_Pass = True Then

            FrmPointage.Nom = Name_User
            FrmPointage.Type = Statut_User
            FrmPointage.Perso = CInt(Bouton.Tag)
            FrmPointage.Repas = Bouton.Repas
            FrmPointage.Cadre = Cadre
            FrmPointage.CadreStatut = Bouton.CadreStatut

            ' FrmPointage.Type goes in as the current status and comes back as the chosen action.
            ' It is read before Dispose so the value is kept.
            FrmPointage.ShowDialog()
            Dim Type_Poin As Integer = FrmPointage.Type
            FrmPointage.Dispose()

            ' Action 4 records nothing. It only reloads every employee button from the database
            ' and stamps LastrefreshUser.
            If Type_Poin = 4 Then

                Refresh_Bouton_Personnel()
                LastrefreshUser = Now

                Exit Sub

            End If


            Select Case Type_Poin
                Case 0 'Arrêt travail

                    ' An IdPointage of -1 means no open work record, so stopping is impossible and
                    ' the error branch below is taken.
                    If Bouton.IdPointage <> -1 Then

                        ' With a pause open, "stop" closes only the pause and the employee returns
                        ' to working status 1. Otherwise the work record itself is closed.
                        If Bouton.IdPause <> -1 Then

                            UpdateRecord("Pointages", CStr(Bouton.IdPause), "Fin", DateToDB(Now, True), "Etat", CStr(False), "Type", CStr(Statut_User), "Designation", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
                            UpdateRecord("Personnels", CStr(Bouton.Tag), "Statuts", CStr(1), "IDPause", CStr(-1), "DebPause", String.Empty, "Web", String.Empty, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")

                            If Networks.ActiveGoogle Then
                                ' The calendar entry spans from the pause row's stored Debut to
                                ' now.
                                UpdateCalendar(Bouton.Text1, Statut_User, CDate(SelectRecord("Pointages", "ID", CStr(Bouton.IdPause), "=", "Debut", "*", "", "", "=", "", "", "", "", "")), Now)
                            End If

                            Bouton.IdPause = -1
                            Bouton.Text2 = Temp_Point
                            Bouton.BackColor = ColorPointageWork
                            Bouton.Statut = 1
                            ' Marks that this employee has already taken a pause.
                            Bouton.Pause = True
                            Bouton.Refresh()

                        Else

                            ' The end time is captured before any comment prompt, so time spent
                            ' typing does not extend the work record.
                            Dim Heure_Fin As Date = Now
                            Dim Fin_Pointage As String = DateToDB(Now, True)
                            Dim Commentaire As String = String.Empty

                            ' ActiveComment 1 makes the comment optional behind a yes/no question.
                            ' A value of 2 makes it mandatory, and any other value records no
                            ' comment.
                            Select Case Params.ActiveComment
                                Case 1
                                    FrmDialog.Type = EcDialog.Question
                                    FrmDialog.Texte = Lang.CommentQuestion
                                    FrmDialog.ShowDialog()

                                    If FrmDialog.DialogResult = DialogResult.OK Then
                                        FrmClavierTexte.TexteClav = ""
                                        FrmClavierTexte.Text = Lang.PointageComment
                                        FrmClavierTexte.TypeClav = False
                                        FrmClavierTexte.ShowDialog()

                                        If FrmClavierTexte.DialogResult = DialogResult.OK Then
                                            Commentaire = FrmClavierTexte.TexteClav
                                        End If

                                        FrmClavierTexte.Dispose()
                                    End If

                                    FrmDialog.Dispose()

                                Case 2
                                    ' The loop leaves only when the text keyboard returns OK with
                                    ' non-empty text. Any other close shows the required-comment
                                    ' message and reopens the keyboard.
                                    Do
                                        FrmClavierTexte.TexteClav = ""
                                        FrmClavierTexte.Text = Lang.PointageComment
                                        FrmClavierTexte.TypeClav = False
                                        FrmClavierTexte.ShowDialog()

                                        If FrmClavierTexte.DialogResult = DialogResult.OK AndAlso FrmClavierTexte.TexteClav IsNot String.Empty Then
                                            Commentaire = FrmClavierTexte.TexteClav
                                        Else
                                            FrmClavierTexte.Dispose()
                                            FrmDialog.Type = EcDialog.Erreur
                                            FrmDialog.Texte = Lang.CommentQuestionRequis
                                            FrmDialog.ShowDialog()
                                            FrmDialog.Dispose()
                                            Continue Do
                                        End If

                                        If FrmClavierTexte.DialogResult <> DialogResult.Cancel Then
                                            Exit Do
                                        End If

                                        FrmClavierTexte.Dispose()
                                        FrmDialog.Type = EcDialog.Erreur
                                        FrmDialog.Texte = Lang.CommentQuestionRequis
                                        FrmDialog.ShowDialog()
                                        FrmDialog.Dispose()
                                    Loop

                                    FrmClavierTexte.Dispose()
                            End Select

                            ' Closes the open work record by setting Fin and Etat False, and
                            ' stores the comment in Designation.
                            UpdateRecord("Pointages", CStr(Bouton.IdPointage), "Fin", Fin_Pointage, "Etat", CStr(False), "Type", CStr(Statut_User), "Designation", Commentaire, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
                            ' Resets the employee to status 0 and clears both open-record IDs and
                            ' the start texts, so later clicks start from a clean state.
                            UpdateRecord("Personnels", CStr(Bouton.Tag), "Statuts", CStr(0), "IDPoint", CStr(-1), "IDPause", CStr(-1), "DebPause", String.Empty, "DebPointage", String.Empty, "Web", String.Empty, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")

                            If Networks.ActiveGoogle Then
                                ' Heure_Fin is used here instead of a fresh Now so the calendar
                                ' end matches the stored Fin.
                                UpdateCalendar(Bouton.Text1, Statut_User, CDate(SelectRecord("Pointages", "ID", CStr(Bouton.IdPointage), "=", "Debut", "*", "", "", "=", "", "", "", "", "")), Heure_Fin)
                            End If

                            Bouton.Text2 = ""
                            Bouton.IdPointage = -1
                            Bouton.IdPause = -1
                            Bouton.BackColor = ColorPointageNoWork
                            Bouton.Statut = 0

                        End If

                    Else

                        FrmDialog.Type = EcDialog.Erreur
                        FrmDialog.Texte = Lang.Erreur_Pointage & vbCrLf & Name_User & vbCrLf & vbCrLf & Lang.Contact_Tech
                        FrmDialog.ShowDialog()
                        FrmDialog.Dispose()

                        ' The log keeps the three IDs so the inconsistent state can be traced in
                        ' the database.
                        Log_Write(Lang.Erreur_Pointage & vbCrLf & Name_User & vbCrLf & "ID Personnel : " & Bouton.Tag & vbCrLf & "ID Pointage : " & Bouton.IdPointage & vbCrLf & "ID Pause : " & Bouton.IdPause)

                        Bouton.BackColor = ColorPointageErreur

                        Exit Sub

                    End If

                ' Action 1 starts work and action 2 starts a pause. Both insert an open Pointages
                ' row whose Type is the action.
                Case 1, 2

                    If Cadre = False Then

                        ' InsertRecordID returns the new row's ID. Etat True marks the row as open
                        ' until a later stop sets it to False.
                        Dim IDPointage As Integer = InsertRecordID("Pointages", "IDUtilisateur", Bouton.Tag, "Debut", DateToDB(Now, True), "Type", Type_Poin, "Etat", True, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
                        Bouton.Statut = Type_Poin

                        Select Case Type_Poin
                            Case 1 'Début travail

                                Bouton.IdPointage = IDPointage
                                Bouton.Text2 = Lang.Debut_Travail & " : " & Now.ToShortTimeString
                                Bouton.BackColor = ColorPointageWork

                                ' DebPointage stores the displayed start text, which
                                ' Refresh_Bouton_Personnel later copies back into Text2.
                                UpdateRecord("Personnels", CStr(Bouton.Tag), "IDPoint", CStr(IDPointage), "IDPause", CStr(-1), "DebPointage", Bouton.Text2, "DebPause", String.Empty, "Statuts", CStr(1), "Web", String.Empty, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")

                            Case 2 'Début Pause
                                Bouton.IdPause = IDPointage
                                Bouton.Text2 = Lang.Debut_Pause & " : " & Now.ToShortTimeString
                                Bouton.BackColor = ColorPointagePause

                                ' Only the pause fields change here, so IDPoint keeps pointing at
                                ' the still-open work record.
                                UpdateRecord("Personnels", CStr(Bouton.Tag), "IDPause", CStr(IDPointage), "DebPause", Bouton.Text2, "Statuts", CStr(2), "Web", String.Empty, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")

                        End Select
                    Else
                        ' A Cadre employee gets one already-closed work row lasting
                        ' ExecutiveStaffHours, and no status change. For example, 7:30 clicked at
                        ' 09:00 gives Debut 09:00 and Fin 16:30.
                        InsertRecord("Pointages", "IDUtilisateur", Bouton.Tag, "Debut", DateToDB(Now, True), "Fin", DateToDB(Now.AddHours(Params.ExecutiveStaffHours.Hour).AddMinutes(Params.ExecutiveStaffHours.Minute), True), "Type", CStr(1), "Etat", CStr(False), "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")

                        ' CadreStatut flags that this employee's fixed-length work row has been
                        ' recorded.
                        Bouton.CadreStatut = True
                        Bouton.Refresh()

                        If Networks.ActiveGoogle Then
                            UpdateCalendar(Bouton.Text1, EcStatut.Travail, Now, Now.AddHours(Params.ExecutiveStaffHours.Hour).AddMinutes(Params.ExecutiveStaffHours.Minute))
                        End If

                    End If


                Case 3 'Repas

                    ' A meal is stored as a closed row of Duree_Repas minutes from now, so 45
                    ' clicked at 12:00 gives 12:00 to 12:45. The status is not changed.
                    InsertRecord("Pointages", "IDUtilisateur", Bouton.Tag, "Debut", DateToDB(Now, True), "Fin", DateToDB(Now.AddMinutes(Params.Duree_Repas), True), "Type", CStr(3), "Etat", CStr(False), "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")

                    Bouton.Repas = True
                    Bouton.Refresh()

                    If Networks.ActiveGoogle Then
                        UpdateCalendar(Bouton.Text1, EcStatut.Repas, Now, Now.AddMinutes(Params.Duree_Repas))
                    End If

            End Select
        End If

        ' Reached on every path except the early exits above.
        BarcodeSet()

    End Sub

    ''' <summary>
    ''' Reloads each employee button from Personnels. Colours, texts, IDs and flags are rewritten
    ''' only when the stored status differs from the button's, while the status image is refreshed
    ''' every time.
    ''' </summary>
    Private Sub Refresh_Bouton_Personnel()

        For Each Bouton As BPointage In Panel_Personnel.Controls

            Dim Info() As String = Split(SelectRecord("Personnels", "ID", CStr(Bouton.Tag), "=", "Statuts;DebPointage;DebPause;IDPoint;IDPause", "*", "", "", "=", "", "", "", "", ""), ";")

            If Bouton.Statut <> CInt(Info(0)) Then
                Bouton.Statut = CInt(Info(0))

                Select Case Bouton.Statut

                    Case 0
                        Bouton.BackColor = ColorPointageNoWork
                        Bouton.Text2 = String.Empty
                    Case 1
                        Bouton.BackColor = ColorPointageWork
                        Bouton.Text2 = Info(1)
                    Case 2
                        Bouton.BackColor = ColorPointagePause
                        Bouton.Text2 = Info(2)
                End Select

                Bouton.IdPointage = CInt(Info(3))
                Bouton.IdPause = CInt(Info(4))

                ' The Pause and Repas flags come from counting that employee's records of each
                ' type.
                Bouton.Pause = CountTypePointage(CInt(Bouton.Tag), EcStatut.Pause)
                Bouton.Repas = CountTypePointage(CInt(Bouton.Tag), EcStatut.Repas)

                If Bouton.Cadre = True Then
                    Bouton.CadreStatut = CountTypePointage(CInt(Bouton.Tag), EcStatut.Travail)
                End If

                ' Only buttons already marked as web users have their StatutWeb reloaded, from the
                ' matching UserWeb entry's Statut plus one.
                If Bouton.StatutWeb > 0 Then
                    For tmp As Integer = 0 To UserWeb.Count - 1
                        If UserWeb.Item(tmp).ID = Bouton.Tag Then
                            Bouton.StatutWeb = UserWeb.Item(tmp).Statut + 1
                        End If
                    Next
                End If

            End If

            Bouton.StatutImage = TestStatutUser(CInt(Bouton.Tag))
            Bouton.Refresh()

        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the service bar for the page that starts at record Pos_Service. Buttons are 194
    ''' wide on a 200 step, with a 50-wide previous or next arrow when the page does not fit. Any
    ''' employee buttons on screen are cleared as well.
    ''' </summary>
    Private Sub Aff_Bouton_Service()

        ' Each loop runs over a copied list because disposing a control removes it from the
        ' collection being enumerated.
        For Each Old As Control In Panel_Service.Controls.Cast(Of Control).ToList() : Old.Dispose() : Next
        Panel_Service.Controls.Clear()
        For Each Old As Control In Panel_Personnel.Controls.Cast(Of Control).ToList() : Old.Dispose() : Next
        Panel_Personnel.Controls.Clear()

        Select_Service = -1

        Dim nb_Bouton As Integer = 0
        Dim nb_Record As Integer = 0

        Dim Position As Integer = 0
        ' With a panel 1000 wide, Nb_Bouts is Int(950 / 200) = 4, the step the previous arrow goes
        ' back by.
        Dim Nb_Bouts As Integer = CInt(Int((Panel_Service.Width - 50) / 200))

        ' Past the first page, a previous arrow takes the first 56 pixels in place of the "all
        ' workers" button. Its Tag is the earlier start index.
        If Pos_Service > 0 Then

            Dim Bout_Precedent As New Button
            Bout_Precedent.Top = 0
            Bout_Precedent.Width = 50
            Bout_Precedent.Height = 80
            Bout_Precedent.Left = 0
            Bout_Precedent.Tag = Pos_Service - Nb_Bouts
            Bout_Precedent.FlatStyle = FlatStyle.Flat
            Bout_Precedent.BackColor = ColorPointageNoWork
            Bout_Precedent.ForeColor = Color.Black
            Bout_Precedent.Image = ImageList_Button_Next.Images(1)
            Panel_Service.Controls.Add(Bout_Precedent)
            AddHandler Bout_Precedent.Click, AddressOf Bouttons_Service_PlusMoins
            Position = 56

        Else

            Dim Bout_Tous As New BService

            With Bout_Tous
                .Font = New Font("Segoe UI Light", 10)
                .BackColor = ColorPointageNoWork
                .Left = nb_Bouton * 200 + Position
                .Top = 0
                .Width = 194
                .Height = 74
                .Texte = Lang.AllWoker
                .Visible = True
                .Region = ClassShape.RoundedRegion(.Size, 10, ClassShape.Corner.None)
                Panel_Service.Controls.Add(Bout_Tous)
                AddHandler .Click, AddressOf Bouttons_Service_Click
            End With

            nb_Bouton += 1

        End If

        ' GROUP BY returns each service name once, sorted in ascending order.
        Dim strReq As String = "Select Service from Personnels Group By Service ORDER BY Service ASC"

        Using Rs As SQLiteConnection = New SQLiteConnection()
            Rs.ConnectionString = "Data Source=" & DataDB
            Rs.Open()

            Using Req As SQLiteCommand = New SQLiteCommand(strReq, Rs)
                Using Rd As SQLiteDataReader = Req.ExecuteReader()

                    Do While Rd.Read()
                        ' Rows before Pos_Service are only counted, which skips the earlier pages.
                        If Rd.HasRows = True AndAlso nb_Record >= Pos_Service Then
                            ' Rows with an empty service name get no button but still advance
                            ' nb_Record, so page indexes stay in step with the query rows.
                            If Rd("Service").ToString IsNot String.Empty Then

                                Dim Bouton As New BService
                                With Bouton
                                    .Font = New Font("Segoe UI Light", 10)
                                    .BackColor = ColorPointageNoWork

                                    ' A service button is placed only if a 50-wide arrow would
                                    ' still fit after it. With width 1000 and Position 0, slots 0
                                    ' to 3 fit (850 < 1000), and slot 4 (1050) becomes the next
                                    ' arrow at Left 800.
                                    If (nb_Bouton + 1) * 200 + 50 + Position < Panel_Service.Width Then
                                        .Left = nb_Bouton * 200 + Position
                                        .Top = 0
                                        .Width = 194
                                        .Height = 74
                                        .Texte = Rd("Service").ToString
                                        .Visible = True
                                        .Region = ClassShape.RoundedRegion(.Size, 10, ClassShape.Corner.None)

                                        Panel_Service.Controls.Add(Bouton)
                                        AddHandler .Click, AddressOf Bouttons_Service_Click
                                    Else
                                        Dim Bout_Suivant As New Button
                                        Bout_Suivant.Top = 0
                                        Bout_Suivant.Width = 50
                                        Bout_Suivant.Height = 80
                                        Bout_Suivant.Left = nb_Bouton * 200 + Position
                                        Bout_Suivant.BackColor = ColorPointageNoWork
                                        Bout_Suivant.ForeColor = Color.Black
                                        Bout_Suivant.FlatStyle = FlatStyle.Flat
                                        Bout_Suivant.Image = ImageList_Button_Next.Images(0)
                                        ' The next arrow's Tag is the index of the first row not
                                        ' shown, so that row starts the following page.
                                        Bout_Suivant.Tag = nb_Record
                                        Panel_Service.Controls.Add(Bout_Suivant)
                                        AddHandler Bout_Suivant.Click, AddressOf Bouttons_Service_PlusMoins
                                        Exit Do
                                    End If
                                End With
                                nb_Bouton += 1
                            End If
                        End If
                        nb_Record += 1
                    Loop
                End Using
            End Using
        End Using

        Panel_Service.Refresh()

        BarcodeSet()

    End Sub

    ''' <summary>
    ''' Highlights the clicked service and shows its employees. Every control in the service bar,
    ''' arrows included, is reset to the unselected colours first.
    ''' </summary>
    Private Sub Bouttons_Service_Click(sender As Object, e As EventArgs)

        For Each Old As Control In Panel_Personnel.Controls.Cast(Of Control).ToList() : Old.Dispose() : Next
        Panel_Personnel.Controls.Clear()
        Select_Service = String.Empty

        For control_temp As Integer = 0 To Panel_Service.Controls.Count - 1
            Panel_Service.Controls.Item(control_temp).BackColor = ColorPointageNoWork
            Panel_Service.Controls.Item(control_temp).ForeColor = Color.Black
        Next

        Dim Bouton As BService = CType(sender, BService)
        Bouton.BackColor = ColorButSelect
        Bouton.ForeColor = Color.Black

        Select_Service = Bouton.Texte

        ' The "all workers" button is recognised by its text and passed on as an empty filter.
        If Select_Service = Lang.AllWoker Then
            Select_Service = String.Empty
        End If

        Aff_Bouton_Personnel(Select_Service)

        BarcodeSet()

    End Sub

    Private Sub Bouttons_Service_PlusMoins(sender As Object, e As EventArgs)

        Dim Bouton As Button = CType(sender, Button)

        ' The arrow's Tag is the record index where the new page starts. Rebuilding the bar also
        ' clears the displayed employees.
        Pos_Service = CInt(Bouton.Tag)
        Aff_Bouton_Service()

        BarcodeSet()

    End Sub

    ''' <summary>
    ''' The fingerprint engine control used by Initscanner and Init_Personnel_Fingerprint.
    ''' </summary>
    Private ZkFinger As New AxZKFPEngX

    ''' <summary>
    ''' Handle of the engine's template cache, returned by CreateFPCacheDB and passed to each cache
    ''' call.
    ''' </summary>
    Private ZkMenoire As Integer

    ''' <summary>
    ''' The engine is treated as ready when InitEngine returns 0. On another result or on an
    ''' exception, fingerprint support is switched off in Params so the rest of the screen works
    ''' without it.
    ''' </summary>
    Public Sub Initscanner()

        Try
            If Not Controls.Contains(ZkFinger) Then Controls.Add(ZkFinger)
            AddHandler ZkFinger.OnCapture, AddressOf ZKFPrint_OnCapture
            If 0 = ZkFinger.InitEngine Then

                ZkFinger.FPEngineVersion = "10"
                ' Each enrolment takes three captures.
                ZkFinger.EnrollCount = 3

                ' A cache must exist before the templates are loaded and capture begins.
                ZkMenoire = ZkFinger.CreateFPCacheDB
                Init_Personnel_Fingerprint()

                ZkFinger.BeginCapture()
            Else
                ZkFinger.EndEngine()
                FrmDialog.Type = EcDialog.Erreur
                FrmDialog.Texte = Lang.WarningFingerprintReader
                FrmDialog.ShowDialog()
                FrmDialog.Dispose()

                Params.ActiveFingerprint = False
            End If
        Catch ex As Exception
            Params.ActiveFingerprint = False
        End Try


    End Sub

    ''' <summary>
    ''' Fills a fresh cache with the template of each Personnels row whose Statuts is not 99 and
    ''' whose Fingerprint is not null, keyed by that row's ID.
    ''' </summary>
    Private Sub Init_Personnel_Fingerprint()

        ' The templates are loaded into a new cache, in place of the one freed.
        ZkFinger.FreeFPCacheDB(ZkMenoire)
        ZkMenoire = ZkFinger.CreateFPCacheDB

        Using Rs As SQLiteConnection = New SQLiteConnection()
            Rs.ConnectionString = "Data Source=" & DataDB

            Rs.Open()

            Dim ssql As String = "SELECT * FROM Personnels WHERE Statuts<>99 "
            ssql &= "ORDER BY Name"

            Using Req As SQLiteCommand = New SQLiteCommand(ssql, Rs)


                Using RD As SQLiteDataReader = Req.ExecuteReader()
                    Do While RD.Read()

                        If RD.HasRows = True Then
                            If RD("Fingerprint") IsNot DBNull.Value Then
                                ' The row ID becomes the template's key in the cache, and the same
                                ' stored Fingerprint text is passed in both template parameters.
                                ZkFinger.AddRegTemplateStrToFPCacheDBEx(ZkMenoire, CInt(RD("ID").ToString), RD("Fingerprint").ToString, RD("Fingerprint").ToString)
                            End If
                        End If

                    Loop

                End Using

            End Using

        End Using

    End Sub

End Class
End Namespace
