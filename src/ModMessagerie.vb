' Keeps a shared list of messages and stores it as XML in Message.xml inside a folder the caller
' passes in. Load replaces the shared list with the one read from the file. Save writes the
' current list back, so callers change Messages between the two calls. Both methods log failures
' rather than raise them.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO

Namespace BelbeFen
Public Module ModMessagerie
    Public Class DefMessage
        Public Property DateMessage As Date '== Date
        Public Property IDComputer As String '== ID Machine
        Public Property Image As Byte() '== Image converti en binaire
        Public Property Langage As String '== Langage
        Public Property Link As String '== Lien
        Public Property Logiciel As String '== Logiciel
        Public Property Message_Text As String '== Message
        Public Property View As Boolean '== Lu ou non
        Public Property Warning As Boolean '== Afficher en rouge ?

        ''' <summary>
        ''' XmlSerializer builds each message through this parameterless constructor, so any
        ''' property missing from the XML keeps these defaults: empty strings, no image, unread, no
        ''' warning, and the time the object was created.
        ''' </summary>
        Sub New()
            Me.DateMessage = Now
            Me.IDComputer = String.Empty
            Me.Image = Nothing
            Me.Langage = String.Empty
            Me.Link = String.Empty
            Me.Logiciel = String.Empty
            Me.Message_Text = String.Empty
            Me.View = False
            Me.Warning = False
        End Sub
    End Class

    '== Liste des messages = Message.xml
    Public Messages As New List(Of DefMessage)

    Public Sub Load(ByVal Rep As String)
        Try
            Dim MySerializer As New XmlSerializer(GetType(List(Of DefMessage)))
            Using MyFileStream As New StreamReader(Path.Combine(Rep, "Message.xml"))
                Using MyXmlTextReader As New XmlTextReader(MyFileStream)
                    ' Assigning a new list replaces the shared one, so any reference taken earlier
                    ' to Messages still points at the old contents.
                    Messages = CType(MySerializer.Deserialize(MyXmlTextReader), List(Of DefMessage))
                End Using
            End Using
        Catch ex As Exception
            ' On any failure, such as a missing file or malformed XML, the list in hand is
            ' emptied, so a failed load leaves no messages rather than stale ones.
            Messages.Clear()
            Log_Write("Error: Load File Message : " & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & ex.Message)
        End Try
    End Sub

    Public Sub Save(ByVal Rep As String)
        Try
            Dim MySerializer As New XmlSerializer(GetType(List(Of DefMessage)))
            ' StreamWriter creates or overwrites Message.xml, and the folder must already exist,
            ' otherwise the error is only logged.
            Using MyFileStream As New StreamWriter(Path.Combine(Rep, "Message.xml"))
                MySerializer.Serialize(MyFileStream, Messages)
            End Using
        Catch ex As Exception
            Log_Write("Error: Save File Message : " & vbCrLf & System.Reflection.MethodInfo.GetCurrentMethod().Name & " : " & ex.Message)
        End Try
    End Sub
End Module
End Namespace
