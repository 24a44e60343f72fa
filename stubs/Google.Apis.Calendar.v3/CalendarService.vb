' Plain stand-in for the Google Calendar v3 client library (Google.Apis.Calendar.v3), which is not served here.
' It talks to no server: CalendarService keeps every event inserted in the Shared list Inserted,
' so the program and its tests can read what would have been sent (summary, start, end).

Namespace Google.Apis.Calendar.v3

    Public Class CalendarService
        Implements IDisposable

        ''' <summary>The scopes the program asks for.</summary>
        Public Class Scope
            Public Const CalendarEvents As String = "https://www.googleapis.com/auth/calendar.events"
        End Class

        ''' <summary>Every event inserted through any CalendarService, oldest first.</summary>
        Public Shared ReadOnly Inserted As New List(Of [Event])

        Public ReadOnly Property Events As EventsResource

        Public Sub New(initializer As BaseClientService.Initializer)
            Events = New EventsResource()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class EventsResource

        Public Function List(calendarId As String) As ListRequest
            Return New ListRequest(calendarId)
        End Function

        Public Function Insert(body As [Event], calendarId As String) As InsertRequest
            Return New InsertRequest(body, calendarId)
        End Function

        Public Class ListRequest
            Public ReadOnly Property CalendarId As String

            Public Sub New(calendarId As String)
                Me.CalendarId = calendarId
            End Sub

            ''' <summary>The events kept so far.</summary>
            Public Function Execute() As Events
                SyncLock CalendarService.Inserted
                    Return New Events With {.Items = New List(Of [Event])(CalendarService.Inserted)}
                End SyncLock
            End Function
        End Class

        Public Class InsertRequest
            Public ReadOnly Property Body As [Event]
            Public ReadOnly Property CalendarId As String

            Public Sub New(body As [Event], calendarId As String)
                Me.Body = body
                Me.CalendarId = calendarId
            End Sub

            ''' <summary>Keeps the event and gives it back.</summary>
            Public Function Execute() As [Event]
                SyncLock CalendarService.Inserted
                    CalendarService.Inserted.Add(Body)
                End SyncLock
                Return Body
            End Function
        End Class
    End Class

End Namespace

Namespace Google.Apis.Calendar.v3.Data

    Public Class [Event]
        Public Property Summary As String
        Public Property Description As String
        Public Property Start As EventDateTime
        Public Property [End] As EventDateTime
        Public Property Reminders As RemindersData
        Public Property ColorId As String

        Public Class RemindersData
            Public Property UseDefault As Boolean?
        End Class
    End Class

    Public Class EventDateTime
        Public Property DateTime As Date?
    End Class

    Public Class Events
        Public Property Items As IList(Of [Event])
    End Class

End Namespace
