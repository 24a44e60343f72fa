' Builds and emails timesheet reports on background workers and syncs clock-in data with a web
' service. Each report worker finds a date range from Params, either from a weekly day mask or as
' the previous month. It then generates PDF files, and CSV files when enabled, mails them with
' SendEmail, sets the next run date in Params and saves it with ModParam.Save. The per-employee
' worker reads Personnels rows and moves each employee's own due date in the database with
' UpdateRecord. The DataWeb worker imports web clock-ins into Pointages, rebuilds UserWeb, uploads
' unsent users and clock-ins one row at a time while reporting progress, and then retries queued
' web deletions.
Imports System.Net.Mail
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports System.IO

Imports AnalogClockControl
Imports Sentry

Namespace BelbeFen
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' OK becomes True only when a date range is found, and only then is mail attempted. Every path
    ''' ends by saving Params, so a new DateRapportGlobal is persisted even when the mail fails.
    ''' </summary>
    Private Sub BackgroundWorker_RapportGlobal_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_RapportGlobal.DoWork

        'Create Rapport Global

        Dim DateStart As Date
        Dim DateEnd As Date

        Dim ListPJ As New Collections.ObjectModel.Collection(Of String)
        Dim ListTo As New Collections.ObjectModel.Collection(Of String)

        Dim OK As Boolean = False

        ' RapportGlobalWeekly holds seven True/False flags indexed by DayOfWeek, so position 0 is
        ' Sunday. An empty setting becomes all False, which leads to the no-days branch below.
        If Params.RapportGlobalWeekly = String.Empty Then Params.RapportGlobalWeekly = "False;False;False;False;False;False;False"
        Dim ListDayWeek() As String = Split(Params.RapportGlobalWeekly, ";")

        ' 0 is weekly and 1 is monthly. Any other value leaves OK False, so nothing is sent and
        ' the next run moves two months ahead.
        Select Case Params.TypeRapportGlobal
            Case 0 'Hebdomadaire

                'Existe Un ou plusieurs jour Selectionné ?

                Dim OneOk As Boolean = False

                For i = 0 To ListDayWeek.Count() - 1

                    If ListDayWeek(i) = "True" Then
                        OneOk = True
                        Exit For
                    End If

                Next

                If OneOk Then

                    ' Looks back from yesterday (1) to a week ago (7) for the latest flagged
                    ' weekday. Example: on Wednesday with only Monday flagged, CurrentDay 1 gives
                    ' Tuesday and 2 gives Monday, so CountT is 2.
                    Dim CountT As Integer = -1
                    'Recherche du jour le plus proche
                    'Partie de 1, car test ausssi sur même semaine si jour demandé plus tard...

                    For CurrentDay As Integer = 1 To 7

                        For i = 0 To ListDayWeek.Count() - 1

                            If CBool(ListDayWeek(Now.AddDays(-CurrentDay).DayOfWeek)) Then
                                CountT = CurrentDay
                                Exit For
                            End If

                        Next

                        If CountT <> -1 Then Exit For

                    Next

                    If CountT <> -1 Then
                        OK = True
                        With Now.AddDays(-CountT)
                            DateStart = New Date(.Year, .Month, .Day, 0, 0, 0)
                        End With
                        ' DateStart is midnight of the found day and DateEnd is today at 23:59
                        ' with the current seconds kept. In the example above the range is Monday
                        ' 00:00 to Wednesday 23:59.
                        DateEnd = Now.AddHours(23 - Now.Hour).AddMinutes(59 - Now.Minute)
                    End If

                Else
                    Log_Write("Error Rapport Gloabl : No Days Selected...")
                End If

            Case 1 'Mensuel
                ' Covers the whole previous month. Run on 15 March, this gives 1 February 00:00:00
                ' to 28 or 29 February 23:59:59.
                Dim LastMonth As Date = Now.AddMonths(-1)
                DateStart = New Date(LastMonth.Year, LastMonth.Month, 1, 0, 0, 0)
                DateEnd = New Date(LastMonth.Year, LastMonth.Month, System.DateTime.DaysInMonth(LastMonth.Year, LastMonth.Month), 23, 59, 59)
                OK = True
        End Select

        If OK Then

            ' The generator's returned file name is joined to Repertoire_PDF to give the
            ' attachment path.
            ListPJ.Add(IO.Path.Combine(Params.Repertoire_PDF, StatistiqueGlobalPDF(DateStart, DateEnd, False)))
            If Params.ActiveCSV Then ListPJ.Add(IO.Path.Combine(Params.Repertoire_PDF, StatistiqueGlobalCSV(DateStart, DateEnd, False)))

            ListTo.Add(Params.Email)

            If Params.Autre_Email <> String.Empty Then

                ' Extra recipients may be separated by commas or semicolons. Commas become
                ' semicolons so one split handles both: "A,B;C" gives A, B and C.
                Dim ListDest() As String = Strings.Split(Params.Autre_Email.Replace(",", ";"), ";")

                For i = 0 To ListDest.Count() - 1
                    ListTo.Add(ListDest(i))
                Next

            End If

            ' The subject shows the range as short dates in the current culture, and the HTML body
            ' is built from Lang strings and the company name. The Boolean result decides whether
            ' the next run is scheduled.
            If SendEmail("Pointeuse", "noreply@mailer.example", ListTo, Lang.PointageFrom & " " & DateStart.ToShortDateString & " " & Lang.PointageTo & " " & DateEnd.ToShortDateString, Lang.MessageHello & ",<br><br>" & Lang.MessageCorps & "<br><br>" & Lang.MessageEnd & ",<br><br>" & Params.Company, ListPJ) Then

                Log_Write("Mail Ok : Rapport Global...")

                Select Case Params.TypeRapportGlobal
                    Case 0 'Hebdomadaire

                        'Recherche du jour le plus proche
                        Dim CountT As Integer = -1

                        ' Looks ahead one to seven days for the next flagged weekday and sets the
                        ' next run to midnight of that day. If today is the only flagged day,
                        ' CurrentDay 7 lands on the same weekday next week.
                        For CurrentDay As Integer = 1 To 7

                            For i = 0 To ListDayWeek.Count() - 1

                                If CBool(ListDayWeek(Now.AddDays(CurrentDay).DayOfWeek)) Then
                                    CountT = CurrentDay
                                    Exit For
                                End If

                            Next

                            If CountT <> -1 Then Exit For

                        Next

                        ' Falls back to one week ahead when no flag reads True.
                        If CountT = -1 Then CountT = 7
                        With Now.AddDays(CountT)
                            Params.DateRapportGlobal = New Date(.Year, .Month, .Day, 0, 0, 0)
                        End With

                    Case 1 'Mensuel
                        Dim NextMonth As Date = Now.AddMonths(+1)
                        If Params.RapportGlobalDelay = 0 Then Params.RapportGlobalDelay = 1
                        ' The next run is day RapportGlobalDelay of next month, at midnight, or
                        ' that month's last day when it is shorter.
                        Params.DateRapportGlobal = New Date(NextMonth.Year, NextMonth.Month, Math.Min(Params.RapportGlobalDelay, Date.DaysInMonth(NextMonth.Year, NextMonth.Month)), 0, 0, 0)
                End Select
            Else
                ' On a failed send DateRapportGlobal is left unchanged; only the log records it.
                Log_Write("Error Send Mail Rapport Global...")
            End If

        Else
            Log_Write("Error Paranètre Rapport Global...")
            ' A bad setting pushes the next attempt two months ahead.
            Params.DateRapportGlobal = Now.AddMonths(+2)
        End If

        Try
            ' The save runs on every path, including the fallbacks above. A failure is only
            ' logged, so the new date then exists only in memory.
            ModParam.Save(AppPath)
        Catch ex As Exception
            Log_Write("Error Save Param Rapport Global" & vbNewLine & ex.Message)
        End Try

    End Sub

    Private Sub BackgroundWorker_RapportGlobal_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_RapportGlobal.RunWorkerCompleted
        ' RunWorkerCompleted is raised after DoWork ends, even when DoWork threw, so SendRapGlobal
        ' is cleared in every case.
        SendRapGlobal = False
    End Sub

    ''' <summary>
    ''' Uses the same scheduling as the global report with the RapportUser settings. It attaches one
    ''' PDF, plus an optional CSV, per selected employee to a single mail and writes
    ''' DateRapportUser.
    ''' </summary>
    Private Sub BackgroundWorker_RapportUser_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_RapportUser.DoWork

        'Create Rapport for One User

        Dim DateStart As Date
        Dim DateEnd As Date

        Dim ListPJ As New Collections.ObjectModel.Collection(Of String)
        Dim ListTo As New Collections.ObjectModel.Collection(Of String)

        Dim OK As Boolean = False

        If Params.RapportUserWeekly = String.Empty Then Params.RapportUserWeekly = "False;False;False;False;False;False;False"
        Dim ListDayWeek() As String = Split(Params.RapportUserWeekly, ";")

        Select Case Params.TypeRapportUser
            Case 0 'Hebdomadaire

                'Existe Un ou plusieurs jour Selectionné ?

                Dim OneOk As Boolean = False

                For i = 0 To ListDayWeek.Count() - 1

                    If ListDayWeek(i) = "True" Then
                        OneOk = True
                        Exit For
                    End If

                Next

                If OneOk Then

                    Dim CountT As Integer = -1
                    'Recherche du jour le plus proche
                    'Partie de 1, car test ausssi sur même semaine si jour demandé plus tard...

                    For CurrentDay As Integer = 1 To 7

                        For i = 0 To ListDayWeek.Count() - 1

                            If CBool(ListDayWeek(Now.AddDays(-CurrentDay).DayOfWeek)) Then
                                CountT = CurrentDay
                                Exit For
                            End If

                        Next

                        If CountT <> -1 Then Exit For

                    Next

                    If CountT <> -1 Then
                        OK = True
                        With Now.AddDays(-CountT)
                            DateStart = New Date(.Year, .Month, .Day, 0, 0, 0)
                        End With
                        DateEnd = Now.AddHours(23 - Now.Hour).AddMinutes(59 - Now.Minute)
                    End If

                Else
                    Log_Write("Error Rapport User : No Days Selected...")
                End If

            Case 1 'Mensuel
                Dim LastMonth As Date = Now.AddMonths(-1)
                DateStart = New Date(LastMonth.Year, LastMonth.Month, 1, 0, 0, 0)
                DateEnd = New Date(LastMonth.Year, LastMonth.Month, System.DateTime.DaysInMonth(LastMonth.Year, LastMonth.Month), 23, 59, 59)
                OK = True
        End Select

        If OK Then

            Dim List As String()

            ' "All" selects every Personnels ID whose Statuts is not 99, returned as one
            ' semicolon-separated string. Otherwise ListRapportUser holds the IDs itself.
            If Params.ListRapportUser = "All" Then
                List = Split(SelectRecord("Personnels", "Statuts", 99, "<>", "ID", "*", "", "", "=", "", "", "", "", ""), ";" _
                    )
            Else
                List = Split(Params.ListRapportUser, ";")
            End If

            ' Splitting an empty string gives one empty element, so this test catches an empty
            ' selection.
            If List(0) <> String.Empty Then

                For j = 0 To List.Count() - 1

                    ' Each employee gets their own files, and all of them go into the same
                    ' message.
                    ListPJ.Add(IO.Path.Combine(Params.Repertoire_PDF, StatistiqueUserPDF(DateStart, DateEnd, List(j))))
                    If Params.ActiveCSV Then ListPJ.Add(IO.Path.Combine(Params.Repertoire_PDF, StatistiqueUserCSV(DateStart, DateEnd, List(j))))

                Next

                ListTo.Add(Params.Email)

                If Params.Autre_Email <> String.Empty Then

                    Dim ListDest() As String = Strings.Split(Params.Autre_Email.Replace(",", ";"), ";")

                    For i = 0 To ListDest.Count() - 1
                        ListTo.Add(ListDest(i))
                    Next

                End If

                If SendEmail("Pointeuse", "noreply@mailer.example", ListTo, Lang.PointageFrom & " " & DateStart.ToShortDateString & " " & Lang.PointageTo & " " & DateEnd.ToShortDateString, Lang.MessageHello & ",<br><br>" & Lang.MessageCorps & "<br><br>" & Lang.MessageEnd & ",<br><br>" & Params.Company, ListPJ) Then

                    Log_Write("Mail Ok : Rapport User...")

                    Select Case Params.TypeRapportUser
                        Case 0 'Hebdomadaire

                            'Recherche du jour le plus proche
                            Dim CountT As Integer = -1

                            For CurrentDay As Integer = 1 To 7

                                For i = 0 To ListDayWeek.Count() - 1

                                    If CBool(ListDayWeek(Now.AddDays(CurrentDay).DayOfWeek)) Then
                                        CountT = CurrentDay
                                        Exit For
                                    End If

                                Next

                                If CountT <> -1 Then Exit For

                            Next

                            If CountT = -1 Then CountT = 7
                            With Now.AddDays(CountT)
                                Params.DateRapportUser = New Date(.Year, .Month, .Day, 0, 0, 0)
                            End With

                        Case 1 'Mensuel
                            Dim NextMonth As Date = Now.AddMonths(+1)
                            If Params.RapportUserDelay = 0 Then Params.RapportUserDelay = 1
                            ' Day RapportUserDelay of next month, or its last day when it is
                            ' shorter.
                            Params.DateRapportUser = New Date(NextMonth.Year, NextMonth.Month, Math.Min(Params.RapportUserDelay, Date.DaysInMonth(NextMonth.Year, NextMonth.Month)), 0, 0, 0)
                    End Select
                Else
                    Log_Write("Error Send Mail Rapport User...")
                End If

            Else
                Log_Write("Error Rapport User : No User Selected...")
                ' With no employees selected, the next attempt moves two months ahead, as for a
                ' bad setting.
                Params.DateRapportUser = Now.AddMonths(+2)
            End If

        Else
            Log_Write("Error Paranètre Rapport User...")
            Params.DateRapportUser = Now.AddMonths(+2)
        End If

        Try
            ModParam.Save(AppPath)
        Catch ex As Exception
            Log_Write("Error Save Param Rapport User" & vbNewLine & ex.Message)
        End Try

    End Sub

    Private Sub BackgroundWorker_RapportUser_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_RapportUser.RunWorkerCompleted
        ' Raised after DoWork ends whatever its outcome, so SendRapUser is always cleared.
        SendRapUser = False
    End Sub

    ''' <summary>
    ''' Sends each employee their own weekly report at the Email on their Personnels row. After a
    ''' successful send, their DateRapport moves one week ahead.
    ''' </summary>
    Private Sub BackgroundWorker_RapportForUser_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_RapportForUser.DoWork

        'Create Rapport for All User and Send a One User

        ' Semicolons between addresses in Email are read as commas, so each row keeps its four fields.
        Dim List As String() = Split(SelectRecord("Personnels", "Statuts", 99, "<>", "ID;Email;DateRapport;Name", "ID, REPLACE(Email, ';', ',') AS Email, DateRapport, Name", "", "", "=", "", "", "", "", ""), ";")

        Dim ErrorSend As Boolean = False

        ' The flat result has four fields per row (ID, Email, DateRapport, Name), so j steps by 4
        ' and stops at the last full row.
        For j = 0 To List.Length - 4 Step 4

            Dim ToSend As Boolean = False

            Dim DateRap As Date

            ' A row with an email but no DateRapport is due now, and DateRap is set ten days back
            ' so the search below spans more than a week. A row with a date is due when that date
            ' is today or earlier. Rows without an email are not sent.
            If List(j + 2) = String.Empty Then
                If List(j + 1) <> String.Empty Then
                    ToSend = True
                    DateRap = Now.AddDays(-10)
                End If
            Else

                DateRap = CDate(List(j + 2))

                If List(j + 1) <> String.Empty Then
                    If DateRap.Date <= Now.Date Then
                        ToSend = True
                    End If
                End If

                If ToSend = False Then Log_Write("No Rapport for : " & List(j + 3))

            End If

            If ToSend Then

                Dim DateStart, DateEnd As Date

                ' ActiveRapportForUserDays is compared with DayOfWeek, so 0 is Sunday. On the
                ' report day the range is the previous seven full days: on a Monday at 10:20 it
                ' runs from the previous Monday 00:00 to Sunday 23:59.
                If Now.DayOfWeek = Params.ActiveRapportForUserDays Then
                    DateStart = Now.AddDays(-7).AddHours(-Now.Hour).AddMinutes(-Now.Minute)
                    DateEnd = Now.AddDays(-1).AddHours(23 - Now.Hour).AddMinutes(59 - Now.Minute)
                Else

                    'Search Last Day in Param
                    ' The search spans at least the last seven days, so it always meets the report day.
                    If DateRap > Now.AddDays(-7) Then DateRap = Now.AddDays(-7)
                    ' DiffDay counts day boundaries from DateRap to now. The loop walks offsets
                    ' from DiffDay-1 down to 0, from yesterday backwards, and stops at the latest
                    ' report weekday. Example: on Wednesday 20th with Monday as report day and
                    ' DateRap Sunday 10th, DiffDay is 10. Offset 9 is Tuesday and offset 8 is
                    ' Monday 18th, so the range is Monday 11th 00:00 to Sunday 17th 23:59.
                    Dim DiffDay As Integer = DateDiff(DateInterval.Day, DateRap, Now)

                    Dim NewDate As Date = DateRap

                    For i = DiffDay - 1 To 0 Step -1
                        If NewDate.AddDays(i).DayOfWeek = Params.ActiveRapportForUserDays Then
                            NewDate = NewDate.AddDays(i)
                            DateStart = NewDate.AddDays(-7).AddHours(-NewDate.Hour).AddMinutes(-NewDate.Minute)
                            DateEnd = NewDate.AddDays(-1).AddHours(23 - NewDate.Hour).AddMinutes(59 - NewDate.Minute)
                            Exit For
                        End If
                    Next

                End If

                Dim ListPJ As New Collections.ObjectModel.Collection(Of String)
                Dim ListTo As New Collections.ObjectModel.Collection(Of String)

                ListPJ.Add(IO.Path.Combine(Params.Repertoire_PDF, StatistiqueUserPDF(DateStart, DateEnd, List(j))))
                If Params.ActiveCSV Then ListPJ.Add(IO.Path.Combine(Params.Repertoire_PDF, StatistiqueUserCSV(DateStart, DateEnd, List(j))))

                ' Commas in the stored Email, including those the query made from semicolons, are
                ' turned back into semicolons so each address becomes its own recipient.
                Dim ListDest() As String = Strings.Split(List(j + 1).Replace(",", ";"), ";")

                For i = 0 To ListDest.Count() - 1
                    ListTo.Add(ListDest(i))
                Next

                If ListTo.Count > 0 Then
                    If SendEmail("Pointeuse", "noreply@mailer.example", ListTo, Lang.PointageFrom & " " & DateStart.ToShortDateString & " " & Lang.PointageTo & " " & DateEnd.ToShortDateString & " : " & List(j + 3), Lang.MessageHello & ",<br><br>" & Lang.MessageCorps & "<br><br>" & Lang.MessageEnd & ",<br><br>" & Params.Company, ListPJ) Then
                        Log_Write("Rapport To User OK : " & List(j + 3))
                        ' After success the row is due again seven days from now. A failed send
                        ' leaves DateRapport as it is, so the row stays due.
                        UpdateRecord("Personnels", List(j), "DateRapport", DateToDB(Now.AddDays(7), True), "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
                    Else
                        Log_Write("Error Send Mail Rapport for User to : " & List(j + 3))
                        ErrorSend = True
                    End If
                End If

            End If

        Next

        ' SendRapForUser is set True only when no send failed in this run; it is not reset here.
        If ErrorSend = False Then
            SendRapForUser = True
        End If

    End Sub


#Region "DataWeb"

    ''' <summary>
    ''' The import and user-status steps run only when ActiveWebPoint is on. The upload and
    ''' queued-deletion steps below run regardless.
    ''' </summary>
    Private Sub BackgroundWorker_DataWeb_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_DataWeb.DoWork

        Dim WorkerSend As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        If Params.ActiveWebPoint Then

            Dim ReceiveData As String = GetData()

            If ReceiveData <> String.Empty Then

                ' Records are separated by <br> and fields by <Champ>: user ID, start, end, type
                ' and designation, used in that order below.
                Dim lstCheckDataWeb() As String = Strings.Split(ReceiveData, "<br>")

                If lstCheckDataWeb(0) <> String.Empty Then

                    Console.WriteLine("Get Web Data : " & lstCheckDataWeb.Length & " Records")

                    For i = 0 To lstCheckDataWeb.Length - 1
                        Dim WData() As String = Strings.Split(lstCheckDataWeb(i), "<Champ>")

                        If WData(0) <> String.Empty Then
                            ' Imported rows are stored with Etat False and an empty Web value.
                            ' When the Google link is on, the employee's name and the times also
                            ' go to UpdateCalendar.
                            InsertRecord("Pointages", "IDUtilisateur", WData(0), "Debut", WData(1), "Fin", WData(2), "Type", WData(3), "Etat", False, "Designation", WData(4), "Web", String.Empty, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
                            If Networks.ActiveGoogle Then
                                UpdateCalendar(SelectRecord("Personnels", "ID", WData(0), "=", "Name", "*", "", "", "=", "", "", "", "", ""), CInt(WData(3)), CDate(WData(1)), CDate(WData(2)))
                            End If
                        End If

                    Next

                End If

            End If

            'Remove User On Web
            DelOneDataWeb("-1")

            'Get User on Web
            Dim ReceiveUser As String = GetUserWeb()

            If ReceiveUser <> String.Empty Then

                Dim lstUserWeb() As String = Strings.Split(ReceiveUser, "<br>")

                ' UserWeb is cleared and rebuilt only when the reply has a first record, so an
                ' empty reply keeps the previous list.
                If lstUserWeb(0) <> String.Empty Then

                    UserWeb.Clear()

                    For i = 0 To lstUserWeb.Length - 1

                        If lstUserWeb(i) <> String.Empty Then

                            Dim UData() As String = Strings.Split(lstUserWeb(i), "<Champ>")

                            If UData(0) <> String.Empty Then

                                ' Only the first field (ID) and the fifth (status) of each record
                                ' are kept.
                                UserWeb.Add(New DefUserWeb)
                                Dim X = UserWeb.Count - 1

                                UserWeb.Item(X).ID = UData(0)
                                UserWeb.Item(X).Statut = UData(4)

                            End If

                        End If

                    Next

                    Log_Write("Get User Web Statut : OK")

                End If

            End If

        End If

        'Send Data

        Dim CData = CountSendWebData()
        ' Counts are taken once. Each iteration fetches the next pending row after the last one
        ' tried (by ID) with Limit 1, and only the Web update marks it as sent. A row that fails,
        ' or is skipped while offline, stays pending for the next run.
        Dim CUData = CountSendWeb("Personnels")
        Dim LastID As String = "0"

        Console.WriteLine("Send Data : " & CData & " Records")
        Console.WriteLine("Send User : " & CUData & " Records")

        If CUData > 0 Then

            For i = 0 To CUData - 1

                Dim UData() As String = Strings.Split(SelectRecord("Personnels", "ID", LastID, ">", "ID;Name;Service;Email;Statuts;Picture;Type;WebPoint", "*", "", "", "=", "", "", "", "", "And (Web is NULL or Web='') Order By ID Limit 1"), ";")
                ' LastID advances even when the row is not sent, so the next query returns the row
                ' after it. An empty ID means no pending rows remain.
                LastID = UData(0)

                Console.WriteLine("Send User ID : " & UData(0) & " (" & i & ")")

                If UData(0) <> String.Empty Then

                    ' Without an Internet connection the row is skipped and stays pending.
                    If Internet = True Then

                        ' UserType is 0 when WebPoint is not True, 1 when it is, and 2 when Type
                        ' is also 1.
                        Dim UserType As Integer = 0

                        If UData(7) = "True" Then
                            UserType = 1
                            If UData(6) = "1" Then
                                UserType = 2
                            End If
                        End If

                        If SendUserWeb(UData(0), UData(1), UData(2), UData(3), UData(4), UData(5), UserType) Then
                            Console.WriteLine("Update Personnels Send Data ID : " & UData(1))
                            UpdateRecord("Personnels", CInt(UData(0)), "Web", DateToDB(Now, True), "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
                        End If

                    End If

                End If

                Dim Moyen As Integer = 100
                ' Progress is a share of users and clock-ins together, truncated by Int. With 2
                ' users and 3 clock-ins the steps are 0 and 25, then 50, 75 and 100; with a single
                ' item it is 100.
                If CData + CUData > 1 Then Moyen = Int(i / (CData + CUData - 1) * 100)
                WorkerSend.ReportProgress(Moyen)
                ' Cancellation is checked after each row. Leaving this loop still runs the
                ' clock-in loop, which checks again after its first row.
                If WorkerSend.CancellationPending = True Then Exit For

            Next

        End If

        If CData > 0 Then

            LastID = "0"
            For i = 0 To CData - 1

                ' Picks only clock-ins with Etat False that have not been sent yet, in ascending
                ' ID after LastID.
                Dim CDat() As String = Strings.Split(SelectRecord("Pointages", "Etat", "False", "=", "ID;IDUtilisateur;Debut;Fin;Type;Designation", "*", "ID", LastID, ">", "", "", "", "", "And (Web is NULL or Web='') Order By ID Limit 1"), ";")
                LastID = CDat(0)

                Console.WriteLine("Send Data ID : " & CDat(0) & " (" & i & ")")

                If CDat(0) <> String.Empty Then

                    If Internet = True Then

                        Dim TypeP As String = "???"

                        ' Maps the numeric type to its localized label, and an unknown value keeps
                        ' "???". The raw type is still sent next to the label.
                        Select Case CInt(CDat(4))

                            Case EcStatut.Travail : TypeP = Lang.Work
                            Case EcStatut.Pause : TypeP = Lang.Pause
                            Case EcStatut.Repas : TypeP = Lang.Repas
                            Case EcStatut.Absence : TypeP = Lang.Absence
                            Case EcStatut.Maladie : TypeP = Lang.Maladie
                            Case EcStatut.Congé : TypeP = Lang.Conge
                            Case EcStatut.Recup : TypeP = Lang.RecoveryTime
                            Case EcStatut.RTT : TypeP = Lang.RTT

                        End Select

                        If SendDataWeb(CDat(0), CDat(1), CDate(CDat(2)), CDate(CDat(3)), TypeP, CDat(4), CDat(5)) Then
                            Console.WriteLine("Update Pointages Send Data ID : " & CDat(0))
                            UpdateRecord("Pointages", CInt(CDat(0)), "Web", DateToDB(Now, True), "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
                        End If

                    End If

                End If

                Dim Moyen As Integer = 100
                ' Clock-ins follow the users in the combined progress.
                If CData + CUData > 1 Then Moyen = Int((CUData + i) / (CData + CUData - 1) * 100)
                WorkerSend.ReportProgress(Moyen)
                If WorkerSend.CancellationPending = True Then Exit For

            Next

        End If

        If Params.ListDelWeb.Count > 0 Then

            ' Walks the queued deletions from the end so RemoveAt does not shift entries not yet
            ' visited. A failed delete stays in Params.ListDelWeb for the next run.
            For i = Params.ListDelWeb.Count - 1 To 0 Step -1

                If DelOneDataWeb(Params.ListDelWeb(i)) Then
                    Params.ListDelWeb.RemoveAt(i)
                End If

            Next
        End If

    End Sub

#End Region

End Class
End Namespace
