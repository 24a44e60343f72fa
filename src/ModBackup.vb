Namespace BelbeFen
''' <summary>Index of the files sent to the web backup, BackupFtp.xml (Visual Basic form of ModBackup.cs).</summary>
Public Module ModBackup
    Public FilesBackup As New List(Of DefBackup)

    Public Sub Load(Rep As String)
        Try
            Dim serializer As New XmlSerializer(GetType(List(Of DefBackup)))
            Using stream As New StreamReader(Path.Combine(Rep, "BackupFtp.xml"))
                Using reader As New XmlTextReader(stream)
                    reader.DtdProcessing = DtdProcessing.Prohibit
                    FilesBackup = CType(serializer.Deserialize(reader), List(Of DefBackup))
                End Using
            End Using
        Catch ex As Exception
            FilesBackup.Clear()
            Log_Write("Error Load File Backup : " & vbCrLf & ex.Message)
        End Try
    End Sub

    Public Sub Save(Rep As String)
        Try
            Dim serializer As New XmlSerializer(GetType(List(Of DefBackup)))
            Using stream As New StreamWriter(Path.Combine(Rep, "BackupFtp.xml"))
                serializer.Serialize(stream, FilesBackup)
            End Using
        Catch ex As Exception
            Log_Write("Error: Save File Backup : " & vbCrLf & ex.Message)
        End Try
    End Sub

    Public Class DefBackup
        Public Sub New()
            DateBackup = CStr(Now)
            NameFTP = "NameFTP"
            NameLocal = "NameLocal"
            Replocal = String.Empty
            Update = False
        End Sub

        Public Property DateBackup As String
        Public Property NameFTP As String
        Public Property NameLocal As String
        Public Property Replocal As String
        Public Property Update As Boolean
    End Class
End Module
End Namespace
