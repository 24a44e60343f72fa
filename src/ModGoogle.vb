Namespace BelbeFen
''' <summary>Clock periods as events of the user's Google calendar (Visual Basic form of ModGoogle.cs).</summary>
Public Module ModGoogle
    Private Const ApplicationName As String = "Pointeuse"
    Private ReadOnly Scopes As String() = New String() {CalendarService.Scope.CalendarEvents}

    Private Function GetCredential() As UserCredential
        Using stream As New FileStream(Path.Combine(Application.StartupPath, "credentials.json"), FileMode.Open, FileAccess.Read)
            Dim tokenPath As String = Path.Combine(AppPath, "token.json")
            Return GoogleWebAuthorizationBroker.AuthorizeAsync(
                GoogleClientSecrets.Load(stream).Secrets,
                Scopes,
                "user",
                CancellationToken.None,
                New FileDataStore(tokenPath, True),
                Nothing).Result
        End Using
    End Function

    Public Function Authenticate() As Boolean
        If Not Internet Then Return False

        Try
            Dim credential As UserCredential = GetCredential()
            Dim initializer As New BaseClientService.Initializer()
            initializer.HttpClientInitializer = credential
            initializer.ApplicationName = ApplicationName
            Using service As New CalendarService(initializer)
                service.Events.List("primary")
            End Using
            Return True
        Catch ex As Exception
            Log_Write(MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Return False
        End Try
    End Function

    Public Sub UpdateCalendar(User As String, Type As Integer, TimeDeb As Date, TimeEnd As Date)
        If Not Internet Then Return

        Dim credential As UserCredential = GetCredential()
        Dim initializer As New BaseClientService.Initializer()
        initializer.HttpClientInitializer = credential
        initializer.ApplicationName = ApplicationName
        Using service As New CalendarService(initializer)
            Dim description As String = ""
            Dim colorId As Integer = 0
            Select Case Type
                Case EcStatut.Travail
                    description = Lang.Work
                    colorId = 2
                Case EcStatut.Pause
                    description = Lang.Pause
                    colorId = 6
                Case EcStatut.Absence
                    description = Lang.Absence
                    colorId = 4
                Case EcStatut.Congé
                    description = Lang.Conge
                    colorId = 4
                Case EcStatut.Maladie
                    description = Lang.Maladie
                    colorId = 4
                Case EcStatut.Repas
                    description = Lang.Repas
                    colorId = 1
            End Select

            Dim calendarEvent As New [Event]() With {
                .Summary = ApplicationName & " : " & User,
                .Description = description,
                .Start = New EventDateTime() With {.DateTime = TimeDeb},
                .End = New EventDateTime() With {.DateTime = TimeEnd},
                .Reminders = New [Event].RemindersData() With {.UseDefault = False},
                .ColorId = colorId.ToString()
            }

            Try
                service.Events.Insert(calendarEvent, "primary").Execute()
            Catch ex As Exception
                Log_Write("Error: Google Agenda : " & vbCrLf & MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            End Try
        End Using
    End Sub
End Module
End Namespace
