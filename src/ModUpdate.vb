Namespace BelbeFen
''' <summary>
''' Update check: fetches the list of the versions on offer (CheckVersion.xml) from the vendor FTP
''' into AppPath, where the caller reads it through ModCheckVersion.
''' </summary>
Public Module ModUpdate

    ''' <summary>
    ''' Returns 1 when CheckVersion.xml was fetched, 0 when the FTP could not be reached (logged; a
    ''' CheckVersion.xml already in AppPath is kept). 2 (an update installed, restart) is not given
    ''' by this check.
    ''' </summary>
    Public Function NewUpdate(Logiciel As String) As Integer
        Try
            Using mFTP As New FtpClient(Decrypt(Serveur_FTP))
                mFTP.Credentials = New NetworkCredential(Decrypt(Login_FTP), Decrypt(Pass_FTP))
                mFTP.Connect()
                If mFTP.DownloadFile(Path.Combine(AppPath, "CheckVersion.xml"), Decrypt(Rep_FTP) & "CheckVersion.xml", FtpLocalExists.Overwrite, FtpVerify.None) = FtpStatus.Success Then
                    Log_Write("Update " & Logiciel & " : CheckVersion.xml downloaded.")
                    Return 1
                End If
            End Using
        Catch ex As Exception
            Log_Write("Update " & Logiciel & " : Error !!!" & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
        End Try
        Return 0
    End Function

End Module
End Namespace
