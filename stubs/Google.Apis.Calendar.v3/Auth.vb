' Plain stand-in for the Google sign-in classes (Google.Apis.Auth) that ModGoogle calls. The real
' GoogleWebAuthorizationBroker opens a browser and waits for the user; sign-in services are not
' rebuilt here, so AuthorizeAsync hands back a credential at once and nothing is sent anywhere.

Namespace Google.Apis.Auth.OAuth2

    Public Class ClientSecrets
        Public Property ClientId As String
        Public Property ClientSecret As String
    End Class

    Public Class GoogleClientSecrets
        Public Property Secrets As ClientSecrets

        ''' <summary>Takes the client-secrets file; its content is not read by this stand-in.</summary>
        Public Shared Function Load(stream As Stream) As GoogleClientSecrets
            Return New GoogleClientSecrets With {.Secrets = New ClientSecrets()}
        End Function
    End Class

    Public Class UserCredential
        Implements IConfigurableHttpClientInitializer

        Public ReadOnly Property UserId As String

        Public Sub New(userId As String)
            Me.UserId = userId
        End Sub

        Public Sub Initialize(httpClient As ConfigurableHttpClient) Implements IConfigurableHttpClientInitializer.Initialize
        End Sub
    End Class

    Public Class GoogleWebAuthorizationBroker
        Public Shared Function AuthorizeAsync(clientSecrets As ClientSecrets, scopes As IEnumerable(Of String), user As String, taskCancellationToken As CancellationToken, Optional dataStore As IDataStore = Nothing, Optional codeReceiver As Object = Nothing) As Task(Of UserCredential)
            Return Task.FromResult(New UserCredential(user))
        End Function
    End Class

End Namespace
