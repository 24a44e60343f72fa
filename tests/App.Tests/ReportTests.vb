''' <summary>The report builders of ModPDF, the three scheduled reports of the main window and their mail.</summary>
Public Class ReportTests

    ' A week of the demo records (Monday 7 to Friday 11 December 2026).
    Private Shared ReadOnly WeekStart As New Date(2026, 12, 7)
    Private Shared ReadOnly WeekEnd As New Date(2026, 12, 11)
    ''' <summary>
    ''' The week's file-name part is the start and end dates in yyyyMMdd joined together, the same
    ''' as DayName of WeekStart followed by DayName of WeekEnd.
    ''' </summary>
    Private Const WeekName As String = "2026120720261211"

    ''' <summary>First start with the demo database.</summary>
    Private Shared Function StartDemo() As FrmMain
        NewDataFolder()
        AnswerOk("FrmFirtsRun")
        AnswerOk("FrmDialog")
        ' The licence check is not awaited here. Tests that need the scheduled-report state do
        ' that waiting in BehindLicence.
        Return StartTests.StartMain(4)
    End Function

    ''' <summary>The statistics screen on the demo week; the report dialogs' texts go to shown.</summary>
    Private Shared Function OpenStatistics(shown As List(Of String)) As FrmStatistique
        StartDemo()
        ' Every report dialog is answered OK and its text is recorded. The same reply also accepts
        ' any offer a builder makes after creating a report.
        Answer("FrmDialog", Sub(f)
                                shown.Add(DirectCast(f, FrmDialog).Texte)
                                f.DialogResult = DialogResult.OK
                            End Sub)
        Dim stat As FrmStatistique = My.MyProject.Forms.FrmStatistique
        stat.Show()
        ' The pickers are set after Show so the form's own loading cannot reset them to its
        ' default period.
        stat.DateTimePicker_Debut.Value = WeekStart
        stat.DateTimePicker_Fin.Value = WeekEnd
        Return stat
    End Function

    ''' <summary>Closed records per staff name and type (minutes), read from the database.</summary>
    Private Shared Function Minutes(first As Date, last As Date) As Dictionary(Of String, Integer())
        Dim result As New Dictionary(Of String, Integer())
        Using connection As New SQLiteConnection("Data Source=" & DataDB)
            connection.Open()
            ' Closed records are those with Etat stored as the text False. Staff whose Statuts is
            ' 99 are left out, so the expected totals skip them as the reports do.
            Using command As New SQLiteCommand("SELECT Name, Pointages.Type AS Type, Debut, Fin FROM Pointages JOIN Personnels ON Personnels.ID = IDUtilisateur WHERE Etat = 'False' AND Statuts <> 99", connection)
                Using reader As SQLiteDataReader = command.ExecuteReader()
                    While reader.Read()
                        Dim debut As Date = CDate(reader("Debut"))
                        ' The period is filtered in code on the parsed start, inclusive at both
                        ' ends; callers pass a last moment of 23:59:59 to include the whole final
                        ' day.
                        If debut < first OrElse debut > last Then Continue While
                        Dim name As String = reader("Name").ToString()
                        ' One slot for each record type 0 to 8. The type read from the database
                        ' indexes the array directly, so a type above 8 would throw.
                        If Not result.ContainsKey(name) Then result(name) = New Integer(8) {}
                        ' Each row must have an end date, because CDate of a null Fin throws. The
                        ' record without an end added in a later test is never passed through
                        ' here. CInt rounds each record's minutes separately before they are added
                        ' up.
                        result(name)(CInt(reader("Type"))) += CInt((CDate(reader("Fin")) - debut).TotalMinutes)
                    End While
                End Using
            End Using
        End Using
        Return result
    End Function

    ''' <summary>"hhh:mm" as minutes.</summary>
    Private Shared Function ToMinutes(text As String) As Integer
        Dim parts() As String = text.Split(":"c)
        ' "012:30" gives 12 × 60 + 30 = 750. The hours part may have any number of digits.
        Return CInt(parts(0)) * 60 + CInt(parts(1))
    End Function

    ''' <summary>Asserts a PDF file and returns its text (pdftotext).</summary>
    Private Shared Function PdfText(file As String) As String
        Assert.True(IO.File.Exists(file), "missing " & file)
        Dim head(3) As Byte
        Using stream As FileStream = IO.File.OpenRead(file)
            ' If the file is shorter than four bytes, the unread bytes stay zero and the signature
            ' check below fails.
            stream.Read(head, 0, 4)
        End Using
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(head))
        ' pdftotext must be on the path. -layout keeps rows on one line, and "-" sends the text to
        ' standard output, which is redirected here.
        Dim info As New ProcessStartInfo("pdftotext", "-layout """ & file & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using tool As Process = Process.Start(info)
            ' The output is read to its end before WaitForExit, so a full output pipe cannot block
            ' the tool while the test waits for it to exit.
            Dim output As String = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return output
        End Using
    End Function

    Private Shared Function LogText() As String
        ' A missing log reads as empty, so the Contains checks polled by Pump stay false instead
        ' of throwing before the first entry is written.
        Return If(IO.File.Exists(LogFile), IO.File.ReadAllText(LogFile), String.Empty)
    End Function

    ''' <summary>Today's weekday alone selected, as the settings write it (index = DayOfWeek).</summary>
    Private Shared Function TodayOnly() As String
        ' There are seven True/False texts joined by semicolons, Sunday first. On a Wednesday only
        ' the fourth is True.
        Return String.Join(";", Enumerable.Range(0, 7).Select(Function(d) (d = CInt(Now.DayOfWeek)).ToString()))
    End Function

    Private Shared Function DayName(d As Date) As String
        Return d.ToString("yyyyMMdd")
    End Function

    ''' <summary>Licence above demo, internet, a manager's address: the state the scheduled reports need.
    ''' Set once the start's licence checks (refused here: demo) are done; the internet probe (wininet,
    ''' False under Mono) is stopped so that Internet stays as set.</summary>
    Private Shared Sub BehindLicence(main As FrmMain)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        ' The 1.5-second minimum lets the check started by the clock's first tick begin before
        ' idleness is tested. The state below is set only once no check can overwrite it.
        Pump(Function() watch.ElapsedMilliseconds > 1500 AndAlso Not main.BackgroundWorker_CheckLicence.IsBusy)
        main.Timer_Internet.Enabled = False
        Params.Email = "chef@example.org"
        Params.ActiveCSV = True
        NotRegist = False
        ' Licence 1 is above demo (0), the level at which the scheduled reports run.
        Licence = 1
        Internet = True
    End Sub

    ' ---- Report builders, through the statistics screen ----

    <Fact>
    Public Sub Statistics_UserAndGlobalReports_PdfAndCsvHoldTheRecordsAndTheirTotals()
        RunUi(Sub()
                  Dim shown As New List(Of String)
                  Dim stat As FrmStatistique = OpenStatistics(shown)
                  ' The last moment is Friday at 23:59:59, so records started any time on WeekEnd
                  ' are counted.
                  Dim expected As Dictionary(Of String, Integer()) = Minutes(WeekStart, WeekEnd.AddDays(1).AddSeconds(-1))
                  Dim alice() As Integer = expected("Alice Martin")
                  ' Both totals must be non-zero, or the comparisons below would pass on empty
                  ' reports.
                  Assert.True(alice(EcStatut.Travail) > 0 AndAlso alice(EcStatut.Repas) > 0)

                  ' One person: PDF with the name and the totals, CSV with one row per record.
                  stat.ListView_Personnel.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "Alice Martin").Selected = True
                  stat.Button_PDF.PerformClick()
                  Dim userPdf As String = PdfText(Path.Combine(Params.Repertoire_PDF, "POINT_" & WeekName & "_Alice Martin.pdf"))
                  Assert.Contains("Alice Martin", userPdf)
                  Assert.Contains(Conv_Text_Minute(alice(EcStatut.Travail), False, 3), userPdf)
                  Assert.Contains(Conv_Text_Minute(alice(EcStatut.Repas), False, 3), userPdf)
                  stat.Button_CSV.PerformClick()
                  Dim userCsv As String() = IO.File.ReadAllLines(Path.Combine(Params.Repertoire_PDF, "POINT_" & WeekName & "_Alice Martin.csv"))
                  ' Only six-field lines are rows. Skip(1) drops the header; field 3 is the type
                  ' label and field 4 the duration.
                  Dim rows = userCsv.Where(Function(l) l.Split(";"c).Length = 6).Skip(1).Select(Function(l) l.Split(";"c)).ToList()
                  Assert.Equal(alice(EcStatut.Travail), rows.Where(Function(r) r(3) = Lang.Work).Sum(Function(r) ToMinutes(r(4))))
                  Assert.Equal(alice(EcStatut.Repas), rows.Where(Function(r) r(3) = Lang.Repas).Sum(Function(r) ToMinutes(r(4))))
                  ' The row count must equal the closed records of staff id 1 in the week, so each
                  ' record has exactly one row.
                  Assert.Equal(CInt(DbValue("SELECT COUNT(*) FROM Pointages WHERE IDUtilisateur = 1 AND Etat = 'False' AND Debut BETWEEN '2026-12-07' AND '2026-12-11 23:59:59'")), rows.Count)

                  ' No selection: all staff, one row each and the totals row.
                  stat.ListView_Personnel.SelectedItems.Clear()
                  stat.Button_PDF.PerformClick()
                  Dim globalPdf As String = PdfText(Path.Combine(Params.Repertoire_PDF, "GPOINT" & WeekName & ".pdf"))
                  For Each name As String In {"Alice Martin", "Bernard Petit", "Claire Dubois", "David Moreau", Lang.Totaux}
                      Assert.Contains(name, globalPdf)
                  Next
                  Assert.Contains(Conv_Text_Minute(expected.Values.Sum(Function(v) v(EcStatut.Travail)), False, 3), globalPdf)
                  stat.Button_CSV.PerformClick()
                  Dim globalCsv As String() = IO.File.ReadAllLines(Path.Combine(Params.Repertoire_PDF, "POINT" & WeekName & ".csv"))
                  For Each person In expected
                      ' Single requires exactly one line for each person, and in it field 1 holds
                      ' the work total and field 3 the meal total.
                      Dim fields() As String = globalCsv.Single(Function(l) l.StartsWith(person.Key & ";")).Split(";"c)
                      Assert.Equal(person.Value(EcStatut.Travail), ToMinutes(fields(1)))
                      Assert.Equal(person.Value(EcStatut.Repas), ToMinutes(fields(3)))
                  Next
                  Dim totals() As String = globalCsv.Single(Function(l) l.StartsWith(Lang.Totaux & ";")).Split(";"c)
                  Assert.Equal(expected.Values.Sum(Function(v) v(EcStatut.Travail)), ToMinutes(totals(1)))
                  Assert.Equal(expected.Values.Sum(Function(v) v(EcStatut.Repas)), ToMinutes(totals(3)))
                  ' Four reports were built (user PDF and CSV, global PDF and CSV), and each one
                  ' gives one creation message.
                  Assert.Equal(4, shown.Where(Function(t) t.StartsWith("Rapport créé")).Count())
              End Sub)
    End Sub

    <Fact>
    Public Sub Statistics_RecordWithoutEnd_UserPdfAndCsvStillMadeWithAnEmptyEnd()
        RunUi(Sub()
                  Dim shown As New List(Of String)
                  Dim stat As FrmStatistique = OpenStatistics(shown)
                  ' The added record is closed but has no end. The builders must still make both
                  ' files instead of failing on the missing date.
                  DbValue("INSERT INTO Pointages (IDUtilisateur, Debut, Type, Etat) VALUES (1, '2026-12-09 06:00:00', 1, 'False')")
                  stat.ListView_Personnel.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "Alice Martin").Selected = True
                  stat.Button_PDF.PerformClick()
                  Assert.Contains("Alice Martin", PdfText(Path.Combine(Params.Repertoire_PDF, "POINT_" & WeekName & "_Alice Martin.pdf")))
                  stat.Button_CSV.PerformClick()
                  Dim csv As String() = IO.File.ReadAllLines(Path.Combine(Params.Repertoire_PDF, "POINT_" & WeekName & "_Alice Martin.csv"))
                  ' The row has an empty end field and a duration of 000:00, so the record is
                  ' listed without adding time.
                  Assert.Contains(csv, Function(l) l.StartsWith(New Date(2026, 12, 9).ToShortDateString & ";" & New Date(2026, 12, 9, 6, 0, 0).ToShortTimeString & ";;" & Lang.Work & ";000:00;"))
              End Sub)
    End Sub

    <Fact>
    Public Sub Statistics_StaffListAndBadgeCards_NamesAndOneBarcodePerBadge()
        RunUi(Sub()
                  Dim shown As New List(Of String)
                  Dim stat As FrmStatistique = OpenStatistics(shown)
                  ' With barcodes on, each badge card carries a barcode image as well as the
                  ' avatar.
                  Params.ActiveBarcode = True
                  Dim names() As String = {"Alice Martin", "Bernard Petit", "Claire Dubois", "David Moreau"}

                  stat.Button_ListPDF.PerformClick()
                  Dim list As String = PdfText(Path.Combine(Params.Repertoire_PDF, "ListStaff_" & DayName(Now) & ".pdf"))
                  For Each name As String In names
                      Assert.Contains(name, list)
                  Next
                  ' The list must contain this value from the demo data as well as the four names.
                  Assert.Contains("1004", list)

                  stat.Button_CardPDF.PerformClick()
                  Dim cardFile As String = Path.Combine(Params.Repertoire_PDF, "CardStaff_" & DayName(Now) & ".pdf")
                  Dim cards As String = PdfText(cardFile)
                  For Each name As String In names
                      Assert.Contains(name, cards)
                  Next
                  ' Each badge: the avatar and the barcode image.
                  Dim raw As String = Text.Encoding.GetEncoding(28591).GetString(IO.File.ReadAllBytes(cardFile))
                  ' Eight image objects means two per badge for the four demo staff members: the
                  ' avatar and the barcode.
                  Assert.Equal(8, Text.RegularExpressions.Regex.Matches(raw, "/Subtype\s*/Image").Count)
              End Sub)
    End Sub

    ' ---- FrmSendMail, from a builder's own mail offer ----

    <Fact>
    Public Sub StaffList_MailAccepted_SendMailSendsOnShowAndTheFailureIsLogged()
        RunUi(Sub()
                  Dim shown As New List(Of String)
                  Dim stat As FrmStatistique = OpenStatistics(shown)
                  Params.Email = "chef@example.org"
                  Params.Autre_Email = "rh@example.org"
                  ' With internet set, the builder offers to send the report, and the statistics
                  ' reply accepts that offer.
                  Internet = True
                  Dim mailTo As List(Of String) = Nothing
                  Dim pieces As List(Of String) = Nothing
                  Answer("FrmSendMail", Sub(f)
                                            ' The recipients and attachments are copied as the
                                            ' form opens. The form then sends by itself, without a
                                            ' click.
                                            mailTo = DirectCast(f, FrmSendMail).MailTo.ToList()
                                            pieces = DirectCast(f, FrmSendMail).PiecesTo.ToList()
                                        End Sub)
                  stat.Button_ListPDF.PerformClick()
                  Assert.Contains(Lang.DoYouWantSendMail, shown)
                  ' The recipients are Params.Email then Params.Autre_Email, in that order.
                  Assert.Equal({"chef@example.org", "rh@example.org"}, mailTo)
                  Assert.Equal({Path.Combine(Params.Repertoire_PDF, "ListStaff_" & DayName(Now) & ".pdf")}, pieces)
                  Assert.Contains("L'e-mail n'a pas pu être envoyé.", shown)
                  Assert.Contains("Send Mail : Error", LogText())
                  ' After the failed send the mail form is not left visible.
                  Assert.False(Application.OpenForms.Cast(Of Form).Any(Function(f) TypeOf f Is FrmSendMail AndAlso f.Visible))
              End Sub)
    End Sub

    ' ---- Scheduled reports, started by the main window's clock ----

    <Fact>
    Public Sub HourTimer_GlobalReportDueOnToday_MakesLastWeekPdfAndCsvAndLogsTheFailedSend()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  BehindLicence(main)
                  Params.TypeRapportGlobal = 0
                  ' Only today's weekday is selected, so the weekly global report is due on this
                  ' run.
                  Params.RapportGlobalWeekly = TodayOnly()
                  ' The due time is a minute in the past, so the hour timer starts the report on
                  ' its next tick.
                  Dim due As Date = Now.AddMinutes(-1)
                  Params.DateRapportGlobal = due
                  Params.ActiveRapportGlobal = True
                  Assert.True(Pump(Function() LogText().Contains("Error Send Mail Rapport Global"), 60000), LogText())
                  ' The report is switched off once the failure is logged, because a report that
                  ' stays due would be tried again on later ticks.
                  Params.ActiveRapportGlobal = False
                  ' The worker is allowed to finish before its files and log lines are read.
                  Pump(Function() Not main.BackgroundWorker_RapportGlobal.IsBusy, 3000)

                  ' Weekly on today's weekday: from the same day last week to today.
                  Dim period As String = DayName(Now.AddDays(-7)) & DayName(Now)
                  Assert.Contains(Lang.Totaux, PdfText(Path.Combine(Params.Repertoire_PDF, "GPOINT" & period & ".pdf")))
                  Assert.Contains(IO.File.ReadAllLines(Path.Combine(Params.Repertoire_PDF, "POINT" & period & ".csv")), Function(l) l.StartsWith("Alice Martin;"))
                  Assert.Contains("Rapport Global Do", LogText())
                  ' The send failed: the report stays due, to be tried again.
                  Assert.Equal(due, Params.DateRapportGlobal)
              End Sub)
    End Sub

    <Fact>
    Public Sub HourTimer_ReportRules_DemoLicenceWaitsMonthlyTakesLastMonthNoWeekdayPostponesTwoMonths()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  BehindLicence(main)
                  ' At the demo level the due report must not run, even though it is active and
                  ' overdue.
                  Licence = 0
                  Params.TypeRapportGlobal = 1
                  Params.DateRapportGlobal = Now.AddMinutes(-1)
                  Params.ActiveRapportGlobal = True
                  ' Demo licence: no report.
                  Dim watch As Stopwatch = Stopwatch.StartNew()
                  ' A plain 2.5-second wait gives the hour timer time to tick while the demo level
                  ' is in force.
                  Pump(Function() watch.ElapsedMilliseconds > 2500)
                  Assert.DoesNotContain("Rapport Global Do", LogText())

                  ' Monthly: the whole previous month.
                  Licence = 1
                  Assert.True(Pump(Function() LogText().Contains("Error Send Mail Rapport Global"), 30000), LogText())
                  Params.ActiveRapportGlobal = False
                  ' The first day of last month. The expected file runs from it to the day before
                  ' the next month's first, so a run in March covers all of February.
                  Dim lastMonth As New Date(Now.AddMonths(-1).Year, Now.AddMonths(-1).Month, 1)
                  Assert.True(IO.File.Exists(Path.Combine(Params.Repertoire_PDF, "GPOINT" & DayName(lastMonth) & DayName(lastMonth.AddMonths(1).AddDays(-1)) & ".pdf")))

                  ' Weekly with no weekday selected: no report, next try in two months.
                  Params.TypeRapportUser = 0
                  Params.ListRapportUser = "All"
                  Params.DateRapportUser = Now.AddMinutes(-1)
                  Params.ActiveRapportUser = True
                  Assert.True(Pump(Function() LogText().Contains("Error Rapport User : No Days Selected"), 30000), LogText())
                  ' The due date moves forward only after the log line is written, so the test
                  ' waits for it before switching the report off.
                  Assert.True(Pump(Function() Params.DateRapportUser > Now))
                  Params.ActiveRapportUser = False
                  ' Only the date part is compared, two months from today; the time of day is not
                  ' checked.
                  Assert.Equal(Now.AddMonths(2).Date, Params.DateRapportUser.Date)
                  ' No user report file may exist, so nothing was built for the run without a
                  ' weekday.
                  Assert.Empty(Directory.GetFiles(Params.Repertoire_PDF, "POINT_*"))
              End Sub)
    End Sub

    <Fact>
    Public Sub HourTimer_UserReportDue_MakesEachStaffPdfAndCsvForManagersAndLogsTheFailedSend()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  BehindLicence(main)
                  Params.TypeRapportUser = 0
                  Params.RapportUserWeekly = TodayOnly()
                  ' "All" selects every staff member, so one PDF and one CSV are expected for each
                  ' of the four.
                  Params.ListRapportUser = "All"
                  Params.DateRapportUser = Now.AddMinutes(-1)
                  Params.ActiveRapportUser = True
                  Assert.True(Pump(Function() LogText().Contains("Error Send Mail Rapport User"), 60000), LogText())
                  Params.ActiveRapportUser = False
                  Pump(Function() Not main.BackgroundWorker_RapportUser.IsBusy, 3000)

                  Dim period As String = DayName(Now.AddDays(-7)) & DayName(Now)
                  For Each name As String In {"Alice Martin", "Bernard Petit", "Claire Dubois", "David Moreau"}
                      Assert.Contains(name, PdfText(Path.Combine(Params.Repertoire_PDF, "POINT_" & period & "_" & name & ".pdf")))
                      Assert.True(IO.File.Exists(Path.Combine(Params.Repertoire_PDF, "POINT_" & period & "_" & name & ".csv")), name)
                  Next
              End Sub)
    End Sub

    <Fact>
    Public Sub HourTimer_ReportForEachUser_OnlyStaffWithAnEmailGetLastWeekAndFailedSendStaysDue()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  ' Two addresses separated by a semicolon. Only this staff member has an email,
                  ' so only one report is built.
                  DbValue("UPDATE Personnels SET Email = @p0 WHERE Name = 'Alice Martin'", "alice@example.org;alice.martin@example.org")
                  BehindLicence(main)
                  ' The report day is today's weekday, and the field takes the DayOfWeek number.
                  Params.ActiveRapportForUserDays = CInt(Now.DayOfWeek)
                  Params.ActiveRapportForUser = True
                  Assert.True(Pump(Function() LogText().Contains("Error Send Mail Rapport for User to : Alice Martin"), 60000), LogText())
                  Pump(Function() Not main.BackgroundWorker_RapportForUser.IsBusy, 3000)

                  ' Report day today: the seven days before it.
                  Dim period As String = DayName(Now.AddDays(-7)) & DayName(Now.AddDays(-1))
                  Assert.Contains("Alice Martin", PdfText(Path.Combine(Params.Repertoire_PDF, "POINT_" & period & "_Alice Martin.pdf")))
                  ' Exactly one user PDF shows that staff members without an email got no report.
                  Assert.Single(Directory.GetFiles(Params.Repertoire_PDF, "POINT_*.pdf"))
                  ' DateRapport stays null after the failed send, so the staff member is still
                  ' due.
                  Assert.Equal(DBNull.Value, DbValue("SELECT DateRapport FROM Personnels WHERE Name = 'Alice Martin'"))
              End Sub)
    End Sub

    <Fact>
    Public Sub HourTimer_ReportForEachUser_DueTodayOffTheReportDay_WeekBeforeTheLastReportDay()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  ' DateRapport is set a minute in the past, so this staff member is due now
                  ' although today is not the report day.
                  DbValue("UPDATE Personnels SET Email = @p0, DateRapport = @p1 WHERE Name = 'Bernard Petit'", "bernard@example.org", DateToDB(Now.AddMinutes(-1), True))
                  BehindLicence(main)
                  ' The report day is yesterday's weekday, so the period is counted back from
                  ' yesterday and not from today.
                  Params.ActiveRapportForUserDays = CInt(Now.AddDays(-1).DayOfWeek)
                  Params.ActiveRapportForUser = True
                  Assert.True(Pump(Function() LogText().Contains("Error Send Mail Rapport for User to : Bernard Petit"), 60000), LogText())
                  Pump(Function() Not main.BackgroundWorker_RapportForUser.IsBusy, 3000)

                  ' Report day yesterday: the seven days before it.
                  Dim period As String = DayName(Now.AddDays(-8)) & DayName(Now.AddDays(-2))
                  Assert.Contains("Bernard Petit", PdfText(Path.Combine(Params.Repertoire_PDF, "POINT_" & period & "_Bernard Petit.pdf")))
              End Sub)
    End Sub

    <Fact>
    Public Sub HourTimer_ReportForEachUser_NoStaffLeft_WorkerEndsWithoutError()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  ' Giving every staff member status 99 leaves no one to report on, so the worker
                  ' has an empty list.
                  DbValue("UPDATE Personnels SET Statuts = 99")
                  Dim done As Boolean = False
                  Dim failure As Exception = Nothing
                  ' The handler is attached before BehindLicence sets the state that starts the
                  ' worker, so its completion cannot be missed.
                  AddHandler main.BackgroundWorker_RapportForUser.RunWorkerCompleted, Sub(s, e)
                                                                                         failure = e.Error
                                                                                         done = True
                                                                                     End Sub
                  BehindLicence(main)
                  Params.ActiveRapportForUser = True
                  Assert.True(Pump(Function() done, 30000))
                  ' A null Error means the empty list did not raise an exception inside the
                  ' worker.
                  Assert.Null(failure)
              End Sub)
    End Sub

End Class
