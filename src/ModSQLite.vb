' Provides the SQLite storage layer of the program. MakeDb creates the database file and five
' tables, and UpdateTable brings an older file to the current column layout. The other helpers
' build INSERT, SELECT, UPDATE and DELETE statements from table and field names passed in as
' strings. Every helper opens its own connection to the file named by DataDB and closes it before
' returning, so calls share no connection or transaction state. Table names, field names,
' operators and WHERE text go into the SQL text, while compared and stored values are bound as
' parameters; on failure the helpers log or swallow the error and return a fallback instead of
' throwing.
Namespace BelbeFen
''' <summary>
''' As a Module, all members are shared and can be called from anywhere in the namespace without
''' qualification, which is how UpdateTable reaches the helpers below.
''' </summary>
Public Module ModSQLite

#Region "Gestion Table"

	''' <summary>Création Database</summary>
	Sub MakeDb()
		'Database
		CreationDB()
		'Table Pointages
		MakeTable("Pointages", "IDUtilisateur INTEGER, Debut DATETIME, Fin DATETIME, Type INTEGER , Etat BIT , Designation TEXT, Temps INTEGER, Web DATETIME")
		'Table Users
		MakeTable("Personnels", "Name TEXT NOT NULL, Pass TEXT, Sex INTEGER, Images INTEGER, Statuts INTEGER, DebPointage TEXT, IDPoint INTEGER, DebPause TEXT, IDPause INTEGER, DebutPoint DATETIME, Image BLOB, Service TEXT,Barcode TEXT,Email TEXT,DateRapport DATETIME, Web DATETIME, Type INTEGER, WebPoint BIT")
		'Table Network
		MakeTable("Network", "IDComputer Text,  Etat BIT")
		'Table Agenda
		MakeTable("Agenda", "IDUtilisateur INTEGER, Debut DATETIME, Fin DATETIME, Type INTEGER , Web DATETIME")
		'Table Holidays
		MakeTable("Holidays", "IDUtilisateur INTEGER, Debut DATETIME, Fin DATETIME, Etat INTEGER ,Comment TEXT, Web DATETIME")
	End Sub

	''' <summary>MAJ Database</summary>
	Sub UpdateTable()
		'Table Network
		MakeTable("Network", "IDComputer Text,  Etat BIT")
		'Table Agenda
		MakeTable("Agenda", "IDUtilisateur INTEGER, Debut DATETIME, Fin DATETIME, Type INTEGER , Web DATETIME")
		'Table Holidays
		MakeTable("Holidays", "IDUtilisateur INTEGER, Debut DATETIME, Fin DATETIME, Etat INTEGER ,Comment TEXT, Web DATETIME")

		'Table Pointage Ajouter Champ
		AddChampTable("Pointages", "Web DATETIME")

		'Table Persons Ajouter Champ
		AddChampTable("Personnels", "Service TEXT")
		' Each ALTER runs on its own connection. When a column already exists SQLite rejects the
		' ALTER, and AddChampTable only logs the error, so running UpdateTable again on an
		' up-to-date file leaves these columns as they are.
		AddChampTable("Personnels", "Barcode TEXT")
		AddChampTable("Personnels", "Email TEXT")
		AddChampTable("Personnels", "DateRapport DATETIME")
		AddChampTable("Personnels", "Web DATETIME")
		AddChampTable("Personnels", "Type INTEGER")
		AddChampTable("Personnels", "WebPoint BIT")

		'Table Persons ReMap Picture
		ModifyTable("Personnels", "Picture TEXT", "Name", "Text Not NULL", "Pass", "TEXT", "Sex", "INTEGER", "Images", "INTEGER", "Statuts", "INTEGER", "DebPointage", "TEXT", "IDPoint", "INTEGER", "DebPause", "TEXT", "IDPause", "INTEGER", "DebutPoint", "DATETIME", "Service", "TEXT", "Barcode", "TEXT", "Email", "TEXT", "DateRapport", "DATETIME", "Web", "DATETIME", "Type", "INTEGER", "WebPoint", "BIT")
		' The ModifyTable call just before must come first, since it creates the Picture column
		' that the loop fills. SelectRecord flattens every matching row into one ';'-separated
		' string, so three consecutive entries belong to one person: "4;1;2;7;0;5" means ID 4, Sex
		' 1, Images 2, then ID 7, Sex 0, Images 5.
		Dim Split_Personnels As String() = Split(SelectRecord("Personnels", "ID", "0", "<>", "ID;Sex;Images"), ";")
		' When SelectRecord finds nothing it returns an empty string, which Split turns into a
		' single empty entry, and the loop is skipped.
		If Not (Split_Personnels(0) Is String.Empty) Then
			For I As Integer = 0 To Split_Personnels.Length - 1 Step 3
				' The Sex code chooses the image list: 0 ImagesHomme, 1 ImagesFemme, 2
				' ImagesAutre. Any other value matches no Case, and that row's Picture stays as
				' ModifyTable left it.
				Select Case CInt(Split_Personnels(I + 1))
					Case 0
						' The chosen image is passed through ImageToByteArray and stored as a
						' Base64 string in the Picture text column of that person's row.
						UpdateRecord("Personnels", Split_Personnels(I), "Picture", Convert.ToBase64String(ImageToByteArray(FrmMain.ImagesHomme.Images(CInt(Split_Personnels(I + 2))))))
					Case 1
						UpdateRecord("Personnels", Split_Personnels(I), "Picture", Convert.ToBase64String(ImageToByteArray(FrmMain.ImagesFemme.Images(CInt(Split_Personnels(I + 2))))))
					Case 2
						' Only this branch catches errors, for instance an Images index with no
						' entry in ImagesAutre. The error is logged and that row's Picture gets
						' the four-letter text "Null", which is a string and not SQL NULL.
						Try
							UpdateRecord("Personnels", Split_Personnels(I), "Picture", Convert.ToBase64String(ImageToByteArray(FrmMain.ImagesAutre.Images(CInt(Split_Personnels(I + 2))))))
						Catch ex As Exception
							Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
							UpdateRecord("Personnels", Split_Personnels(I), "Picture", "Null")
						End Try
				End Select
			Next
		End If
		' Condition "*" makes UpdateRecordWhere touch every row, so the SQL is "UPDATE Personnels
		' SET Web=@V01,Type=@V02" with "" and "0" bound. An empty Web counts as pending in
		' CountSendWeb, so afterwards every person in Personnels is counted as pending.
		UpdateRecordWhere("Personnels", "Web", String.Empty, "*", "Type", 0)

	End Sub


	''' <summary>Ajouter Champ Table</summary>
	''' <param name="Name_Table">Nom de la Table</param>
	''' <param name="Champ_Table">Nouveau Champ Table</param>
	Sub AddChampTable(Name_Table As String, Champ_Table As String)
		' Errors are logged and not rethrown, including the one for a column that already exists,
		' so the caller goes on with its next step.
		Try
			Using connexion As New SQLite.SQLiteConnection
				' The connection string names only the data source, so every helper works on the
				' same file held in DataDB.
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				connexion.CreateCommand()
				Using command As New SQLite.SQLiteCommand
					command.Connection = connexion
					command.CommandType = CommandType.Text
					' Champ_Table is a whole column definition such as "Email TEXT". SQLite adds
					' it as the last column, and rows that already exist get NULL in it.
					command.CommandText = "ALTER TABLE " & Name_Table & " ADD COLUMN " & Champ_Table
					command.ExecuteNonQuery()
				End Using
			End Using
		Catch ex As Exception
			Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
		End Try


	End Sub

	''' <summary>Modifier Table</summary>
	''' <param name="Name_Table">Nom de la Table</param>
	''' <param name="Champ01">Champ Table + Type</param>
	Sub ModifyTable(Name_Table As String, NewChamp As String, Champ01 As String, Type01 As String, Optional Champ02 As String = "", Optional Type02 As String = "", Optional Champ03 As String = "", Optional Type03 As String = "", Optional Champ04 As String = "", Optional Type04 As String = "", Optional Champ05 As String = "", Optional Type05 As String = "", Optional Champ06 As String = "", Optional Type06 As String = "", Optional Champ07 As String = "", Optional Type07 As String = "", Optional Champ08 As String = "", Optional Type08 As String = "", Optional Champ09 As String = "", Optional Type09 As String = "", Optional Champ10 As String = "", Optional Type10 As String = "", Optional Champ11 As String = "", Optional Type11 As String = "", Optional Champ12 As String = "", Optional Type12 As String = "", Optional Champ13 As String = "", Optional Type13 As String = "", Optional Champ14 As String = "", Optional Type14 As String = "", Optional Champ15 As String = "", Optional Type15 As String = "", Optional Champ16 As String = "", Optional Type16 As String = "", Optional Champ17 As String = "", Optional Type17 As String = "")
		' Builds one script that renames the table to <name>_old, creates a new table under the
		' original name, copies ID and the listed fields across, and drops the old copy.
		' Foreign-key enforcement is switched off before the copy and back on after it.
		Dim SQL As String = "PRAGMA foreign_keys = off;"
		SQL &= "BEGIN TRANSACTION;"
		' The rename keeps all rows in the _old copy, so the CREATE below can reuse the original
		' name.
		SQL &= "ALTER TABLE " & Name_Table & " RENAME TO " & Name_Table & "_old;"
		' ID is recreated as INTEGER PRIMARY KEY AUTOINCREMENT and is copied explicitly below, so
		' rows keep their IDs through the rebuild.
		SQL &= "CREATE TABLE " & Name_Table & " (ID INTEGER PRIMARY KEY AUTOINCREMENT"
		' Champ01 and Type01 are always written. Each later pair is added only when its field name
		' is given, so Champ05 can be used even when Champ04 is left out.
		SQL &= "," & Champ01 & " " & Type01
		If Champ02 IsNot String.Empty Then
			SQL &= "," & Champ02 & " " & Type02
		End If
		If Champ03 IsNot String.Empty Then
			SQL &= "," & Champ03 & " " & Type03
		End If
		If Champ04 IsNot String.Empty Then
			SQL &= "," & Champ04 & " " & Type04
		End If
		If Champ05 IsNot String.Empty Then
			SQL &= "," & Champ05 & " " & Type05
		End If
		If Champ06 IsNot String.Empty Then
			SQL &= "," & Champ06 & " " & Type06
		End If
		If Champ07 IsNot String.Empty Then
			SQL &= "," & Champ07 & " " & Type07
		End If
		If Champ08 IsNot String.Empty Then
			SQL &= "," & Champ08 & " " & Type08
		End If
		If Champ09 IsNot String.Empty Then
			SQL &= "," & Champ09 & " " & Type09
		End If
		If Champ10 IsNot String.Empty Then
			SQL &= "," & Champ10 & " " & Type10
		End If
		If Champ11 IsNot String.Empty Then
			SQL &= "," & Champ11 & " " & Type11
		End If
		If Champ12 IsNot String.Empty Then
			SQL &= "," & Champ12 & " " & Type12
		End If
		If Champ13 IsNot String.Empty Then
			SQL &= "," & Champ13 & " " & Type13
		End If
		If Champ14 IsNot String.Empty Then
			SQL &= "," & Champ14 & " " & Type14
		End If
		If Champ15 IsNot String.Empty Then
			SQL &= "," & Champ15 & " " & Type15
		End If
		If Champ16 IsNot String.Empty Then
			SQL &= "," & Champ16 & " " & Type16
		End If
		If Champ17 IsNot String.Empty Then
			SQL &= "," & Champ17 & " " & Type17
		End If
		' NewChamp is a full definition such as "Picture TEXT". It appears only in the CREATE list
		' and not in the copy, so it starts as NULL on every row. Any old column that is not
		' listed, such as Image in the UpdateTable call, is not recreated and its data goes with
		' the DROP.
		If NewChamp IsNot String.Empty Then
			SQL &= "," & NewChamp
		End If
		SQL &= ");"
		' The INSERT column list starts with ID and then repeats the field tests from the CREATE
		' list.
		SQL &= "INSERT INTO " & Name_Table & "(ID"
		SQL &= "," & Champ01
		' These tests must stay identical to the ones in the SELECT list below, because INSERT ...
		' SELECT pairs the columns by position.
		If Champ02 IsNot String.Empty Then
			SQL &= "," & Champ02
		End If
		If Champ03 IsNot String.Empty Then
			SQL &= "," & Champ03
		End If
		If Champ04 IsNot String.Empty Then
			SQL &= "," & Champ04
		End If
		If Champ05 IsNot String.Empty Then
			SQL &= "," & Champ05
		End If
		If Champ06 IsNot String.Empty Then
			SQL &= "," & Champ06
		End If
		If Champ07 IsNot String.Empty Then
			SQL &= "," & Champ07
		End If
		If Champ08 IsNot String.Empty Then
			SQL &= "," & Champ08
		End If
		If Champ09 IsNot String.Empty Then
			SQL &= "," & Champ09
		End If
		If Champ10 IsNot String.Empty Then
			SQL &= "," & Champ10
		End If
		If Champ11 IsNot String.Empty Then
			SQL &= "," & Champ11
		End If
		If Champ12 IsNot String.Empty Then
			SQL &= "," & Champ12
		End If
		If Champ13 IsNot String.Empty Then
			SQL &= "," & Champ13
		End If
		If Champ14 IsNot String.Empty Then
			SQL &= "," & Champ14
		End If
		If Champ15 IsNot String.Empty Then
			SQL &= "," & Champ15
		End If
		If Champ16 IsNot String.Empty Then
			SQL &= "," & Champ16
		End If
		If Champ17 IsNot String.Empty Then
			SQL &= "," & Champ17
		End If

		' The SELECT list mirrors the INSERT list field by field and reads from the renamed copy.
		SQL &= ") Select ID"
		SQL &= "," & Champ01
		If Champ02 IsNot String.Empty Then
			SQL &= "," & Champ02
		End If
		If Champ03 IsNot String.Empty Then
			SQL &= "," & Champ03
		End If
		If Champ04 IsNot String.Empty Then
			SQL &= "," & Champ04
		End If
		If Champ05 IsNot String.Empty Then
			SQL &= "," & Champ05
		End If
		If Champ06 IsNot String.Empty Then
			SQL &= "," & Champ06
		End If
		If Champ07 IsNot String.Empty Then
			SQL &= "," & Champ07
		End If
		If Champ08 IsNot String.Empty Then
			SQL &= "," & Champ08
		End If
		If Champ09 IsNot String.Empty Then
			SQL &= "," & Champ09
		End If
		If Champ10 IsNot String.Empty Then
			SQL &= "," & Champ10
		End If
		If Champ11 IsNot String.Empty Then
			SQL &= "," & Champ11
		End If
		If Champ12 IsNot String.Empty Then
			SQL &= "," & Champ12
		End If
		If Champ13 IsNot String.Empty Then
			SQL &= "," & Champ13
		End If
		If Champ14 IsNot String.Empty Then
			SQL &= "," & Champ14
		End If
		If Champ15 IsNot String.Empty Then
			SQL &= "," & Champ15
		End If
		If Champ16 IsNot String.Empty Then
			SQL &= "," & Champ16
		End If
		If Champ17 IsNot String.Empty Then
			SQL &= "," & Champ17
		End If

		' The source is <name>_old, the table renamed at the start of the script.
		SQL &= " From " & Name_Table & "_old;"
		' COMMIT ends the transaction after the copy, so the rename, the create and the insert are
		' applied together.
		SQL &= "COMMIT;"
		' Enforcement is switched back on before the old copy is removed.
		SQL &= "PRAGMA foreign_keys =on;"
		' The DROP comes after COMMIT, so it runs as a separate statement in autocommit mode.
		SQL &= "DROP TABLE " & Name_Table & "_old;"

		' The whole script is sent with one ExecuteNonQuery, and System.Data.SQLite runs its
		' ';'-separated statements one after another on this connection.
		Try
			Using connexion As New SQLite.SQLiteConnection
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				connexion.CreateCommand()
				Using command As New SQLite.SQLiteCommand
					command.Connection = connexion
					command.CommandType = CommandType.Text
					command.CommandText = SQL
					command.ExecuteNonQuery()
				End Using
			End Using
			' This fixed message is written only when no exception came from the script, and its
			' text is the same whatever table was rebuilt.
			Log_Write("Modify Data Table User")
		Catch ex As Exception
			' Errors are logged with the method name and not rethrown, so UpdateTable goes on to
			' fill Picture either way.
			Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
		End Try
	End Sub

	''' <summary>Création Database</summary>
	Sub CreationDB()
		' Opening a connection to a file that does not exist makes SQLite create an empty database
		' file. Nothing else is done, and the connection is closed at End Using.
		Using Cn As New SQLite.SQLiteConnection
			Cn.ConnectionString = "Data Source=" & DataDB
			Cn.Open()
		End Using
	End Sub

	''' <summary>Création Table</summary>
	''' <param name="Name_Table">Nom de la Table</param>
	''' <param name="Champ_Table">Champ Table + Type</param>
	Sub MakeTable(Name_Table As String, Champ_Table As String)
		' Errors are logged and swallowed, so MakeDb goes on to the next table even when one
		' CREATE fails.
		Try
			Using connexion As New SQLite.SQLiteConnection
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				connexion.CreateCommand()
				Using command As New SQLite.SQLiteCommand
					command.Connection = connexion
					command.CommandType = CommandType.Text
					' Every table gets an ID INTEGER PRIMARY KEY AUTOINCREMENT column first, so
					' Champ_Table must not declare ID. IF NOT EXISTS leaves an existing table
					' untouched even when Champ_Table lists more columns, which is why UpdateTable
					' uses AddChampTable to add new ones.
					command.CommandText = "CREATE TABLE IF NOT EXISTS " & Name_Table & " (ID INTEGER PRIMARY KEY AUTOINCREMENT, " & Champ_Table & ")"
					command.ExecuteNonQuery()
				End Using
			End Using
		Catch ex As Exception
			Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
		End Try
	End Sub

	''' <summary>Rechercher dans la Table</summary>
	''' <param name="Name_Table">Nom de la Table</param>
	''' <param name="Champ_Table">Champ à comparer</param>
	''' <param name="Valeur">Valeur à Comparer</param>
	''' <param name="Type_Operateur">Type de Comparaison</param>
	''' <param name="Retour">Champ à Retourner si Trouvé  (pour Plusieurs ex  "Name;Picture;Sex")</param>
	''' <param name="Champ">Champ à Retourner Si Aucun Résultat (pour Plusieurs ex "Name, Picture,Sex")</param>
	''' <returns>Les Champs Trouvés Séparés par ";" Sinon Chaîne Vide</returns>
	Function SelectRecord(Name_Table As String, Champ_Table As String, Valeur As String, Type_Operateur As String, Retour As String, Optional Champ As String = "*", Optional Champ_Table1 As String = "", Optional Valeur1 As String = "", Optional Type1 As String = "=", Optional Champ_Table2 As String = "", Optional Valeur2 As String = "", Optional Champ_Table3 As String = "", Optional Valeur3 As String = "", Optional AutreOptions As String = "") As String
		' Champ is the SELECT list. Left at "*", it is taken from Retour with ';' turned into ",
		' ", so "Name;Picture;Sex" selects "Name, Picture, Sex". An explicit Champ can select more
		' columns, but every name in Retour must still be a column of the result.
		If Champ = "*" Then
			Champ = Retour.Replace(";", ", ")
		End If
		' The order of names in Retour sets the order of the values in the returned string.
		Dim Liste As String() = Split(Retour, ";")
		Dim RetStr As String = ""
		Try
			Using connexion As New SQLite.SQLiteConnection
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				Using command As New SQLite.SQLiteCommand
					command.Connection = connexion
					command.CommandType = CommandType.Text
					Dim MoreReq As String = ""
					' Extra conditions are joined with AND. The first uses the operator in Type1,
					' which defaults to "=", and the second and third always use "=".
					If Champ_Table1 IsNot String.Empty Then
						MoreReq = " AND " & Champ_Table1 & " " & Type1 & " @Champ1"
					End If
					If Champ_Table2 IsNot String.Empty Then
						MoreReq &= " AND " & Champ_Table2 & "=@Champ2"
					End If
					If Champ_Table3 IsNot String.Empty Then
						MoreReq &= " AND " & Champ_Table3 & "=@Champ3"
					End If
					' For the UpdateTable call this gives "SELECT ID, Sex, Images FROM Personnels
					' WHERE ID <> @Id" followed by spaces. AutreOptions is raw text appended after
					' all conditions, so it can hold any trailing clause.
					command.CommandText = "SELECT " & Champ & " FROM " & Name_Table & " WHERE " & Champ_Table & " " & Type_Operateur & " @Id" & MoreReq & " " & AutreOptions
					' Prints the statement with its placeholders, not the bound values, to the
					' console.
					Console.WriteLine("SELECT " & Champ & " FROM " & Name_Table & " WHERE " & Champ_Table & " " & Type_Operateur & " @Id" & MoreReq & " " & AutreOptions)
					' Valeur is bound as text. Compared with a column of INTEGER affinity, SQLite
					' converts it to a number, so "0" matches the integer ID 0.
					command.Parameters.AddWithValue("@Id", Valeur)
					If Champ_Table1 IsNot String.Empty Then
						command.Parameters.AddWithValue("@Champ1", Valeur1)
					End If
					If Champ_Table2 IsNot String.Empty Then
						command.Parameters.AddWithValue("@Champ2", Valeur2)
					End If
					If Champ_Table3 IsNot String.Empty Then
						command.Parameters.AddWithValue("@Champ3", Valeur3)
					End If
					' Rows are read in the order SQLite returns them, and all of them are
					' flattened into one string with no row separator. Callers therefore step
					' through the split result by the number of fields in Retour.
					Using reader As SQLite.SQLiteDataReader = command.ExecuteReader
						While reader.Read
							If reader.HasRows Then
								For I As Integer = 0 To Liste.Count - 1
									' The value is looked up by column name. A name in Retour that
									' is not in the result throws, and the outer Catch then
									' returns an empty string.
									Dim ValeurChamp As Object = reader(Liste(I))
									' A NULL field adds only a separator, so the positions of
									' later fields in the split result stay correct.
									If ValeurChamp IsNot DBNull.Value Then
										' Each value is trimmed and followed by ';'. Two rows with
										' fields A,1 and B,0 build "A;1;B;0;".
										RetStr &= ValeurChamp.ToString.Trim & ";"
									Else
										RetStr &= String.Empty & ";"
									End If
								Next
							End If
						End While
					End Using
				End Using
			End Using
			' Lets pending window messages run between database calls.
			Application.DoEvents()
			' Removes the trailing separator, so "A;1;B;0;" becomes "A;1;B;0". A single row whose
			' only field is NULL builds ";", which becomes empty and cannot be told apart from no
			' match.
			If Len(RetStr) > 0 Then RetStr = RetStr.Substring(0, Len(RetStr) - 1)
			If RetStr IsNot String.Empty Then
				Return RetStr
			Else
				Return String.Empty
			End If
		Catch
			Return String.Empty
		End Try
	End Function

	''' <summary>Rechercher si Entrée Dans la Table</summary>
	''' <param name="Name_Table">Nom de la Table</param>
	''' <param name="Champ_Table">Champ à comparer</param>
	''' <param name="Valeur">Valeur à Comparer</param>
	''' <param name="Type_Operateur">Type de Comparaison</param>
	''' <returns>Si True Existe Sinon Existe pas</returns>
	Function TestRecord(Name_Table As String, Champ_Table As String, Valeur As String, Optional Type_Operateur As String = "=") As Boolean
		' Returns whether at least one row matches. Errors count as no match.
		Try
			Dim RetData As Integer = 0
			Using connexion As New SQLite.SQLiteConnection
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				' Type_Operateur goes between field name and placeholder with no spaces, so "ID"
				' and "=" give "ID=@Valeur". EXISTS with LIMIT 1 stops at the first matching row
				' and yields 1 or 0.
				Using command As New SQLite.SQLiteCommand("SELECT EXISTS(SELECT 1 FROM " & Name_Table & " WHERE " & Champ_Table & Type_Operateur & "@Valeur LIMIT 1)", connexion)
					command.Parameters.AddWithValue("@Valeur", Valeur)
					' ExecuteScalar returns a 64-bit count, which is narrowed to Integer here.
					' Only 0 or 1 can come back.
					RetData = command.ExecuteScalar
				End Using
				If RetData = 0 Then
					Return False
				Else
					Return True
				End If
			End Using
		Catch
			Return False
		End Try
	End Function

	''' <summary>Compter les Pointages d'un Type pour le Jour en Cours</summary>
	''' <param name="ID">ID Personel</param>
	''' <param name="Type">Type de Pointage</param>
	''' <returns>True si au Moins un Pointage Sinon False</returns>
	Function CountTypePointage(ID As Integer, Type As Integer) As Boolean
		Try
			' RetData stays 0 unless the query runs, so any early failure is reported as no
			' matching row.
			Dim RetData As Integer = 0
			Using connexion As New SQLite.SQLiteConnection
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				' Counts only today's rows whose Etat is stored as the text 'False'. strftime
				' needs Debut in a form SQLite can parse, such as the output of DateToDB. 'now' is
				' taken in local time, as Debut is stored, so "today" is the local date. The result is only
				' whether the count is above zero.
				Using command As New SQLite.SQLiteCommand("SELECT Count(*) From Pointages Where IDUtilisateur=@Champ1 and Type=@Champ2 and strftime('%Y',Debut)=strftime('%Y','now','localtime') and strftime('%m',Debut)=strftime('%m','now','localtime') and strftime('%d',Debut)=strftime('%d','now','localtime') and Etat='False'", connexion)
					' ID and Type are bound as integers and compare directly with the INTEGER
					' columns IDUtilisateur and Type.
					command.Parameters.AddWithValue("@Champ1", ID)
					command.Parameters.AddWithValue("@Champ2", Type)
					RetData = command.ExecuteScalar
				End Using
				If RetData = 0 Then
					Return False
				Else
					Return True
				End If
			End Using
		Catch ex As Exception
			Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
			Return False
		End Try
	End Function

	''' <summary>Compter le Nombre de Pointages à Mettre à jour sur Site Web</summary>
	''' <returns>Nombre de Lignes</returns>
	Function CountSendWebData() As Integer
		Try
			Using connexion As New SQLite.SQLiteConnection
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				' A row counts when Web is NULL or empty text and Etat is the text 'False'.
				' Pointages rows that existed before UpdateTable added Web hold NULL there, so
				' they count too.
				Using command As New SQLite.SQLiteCommand("SELECT Count(*) From Pointages Where (Web is NULL or Web='') And Etat='False' ", connexion)
					' The 64-bit count from ExecuteScalar is converted to the Integer return type.
					Return command.ExecuteScalar
				End Using
			End Using
		Catch ex As Exception
			' Errors are logged and reported as 0, the same as having nothing to send.
			Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
			Return 0
		End Try
	End Function

	''' <summary>Compter le Nombre de Lignes d'une Table à Mettre à jour sur Site Web</summary>
	''' <param name="Table">Nom de la Table</param>
	''' <returns>Nombre de Lignes</returns>
	Function CountSendWeb(Table As String) As Integer
		Try
			Using connexion As New SQLite.SQLiteConnection
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				' Same pending test as CountSendWebData without the Etat filter, on any table that
				' has a Web column. After UpdateTable has run, every Personnels row counts because
				' Web was set to "".
				Using command As New SQLite.SQLiteCommand("SELECT Count(*) From " & Table & " Where Web is NULL or Web=''", connexion)
					Return command.ExecuteScalar
				End Using
			End Using
		Catch ex As Exception
			' Errors, such as a table without a Web column, are logged and reported as 0.
			Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
			Return 0
		End Try
	End Function

	''' <summary>Mise à Jour de la Table</summary>
	''' <param name="Name_Table">Nom de la Table</param>
	''' <param name="ID">ID Table</param>
	''' <param name="Champ01">Champ</param>
	''' <param name="Value01">Valeur</param>
	Sub UpdateRecord(Name_Table As String, ID As String, Champ01 As String, Value01 As String, Optional Champ02 As String = "", Optional Value02 As String = "", Optional Champ03 As String = "", Optional Value03 As String = "", Optional Champ04 As String = "", Optional Value04 As String = "", Optional Champ05 As String = "", Optional Value05 As String = "", Optional Champ06 As String = "", Optional Value06 As String = "", Optional Champ07 As String = "", Optional Value07 As String = "", Optional Champ08 As String = "", Optional Value08 As String = "", Optional Champ09 As String = "", Optional Value09 As String = "", Optional Champ10 As String = "", Optional Value10 As String = "", Optional Champ11 As String = "", Optional Value11 As String = "", Optional Champ12 As String = "", Optional Value12 As String = "", Optional Champ13 As String = "", Optional Value13 As String = "", Optional Champ14 As String = "", Optional Value14 As String = "", Optional Champ15 As String = "", Optional Value15 As String = "", Optional Champ16 As String = "", Optional Value16 As String = "", Optional Champ17 As String = "", Optional Value17 As String = "", Optional Champ18 As String = "", Optional Value18 As String = "", Optional Champ19 As String = "", Optional Value19 As String = "", Optional Champ20 As String = "", Optional Value20 As String = "")
		' Errors are logged and swallowed. A call whose ID matches no row updates nothing and
		' raises no error.
		Try
			Using connexion As New SQLite.SQLiteConnection
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				Using command As New SQLite.SQLiteCommand
					command.Connection = connexion
					command.CommandType = CommandType.Text
					' The SET list pairs field N with placeholder @VNN.
					' UpdateRecord("Personnels","4","Picture",s) gives "UPDATE Personnels SET
					' Picture=@V01 WHERE ID=@ID ".
					Dim SQL As String = "UPDATE " & Name_Table & " SET "
					SQL &= Champ01 & "=@V01"
					' Each optional pair is tested on its own, and placeholders keep their
					' numbers, so giving Champ03 without Champ02 gives
					' "Champ01=@V01,Champ03=@V03".
					If Champ02 IsNot String.Empty Then
						SQL &= "," & Champ02 & "=@V02"
					End If
					If Champ03 IsNot String.Empty Then
						SQL &= "," & Champ03 & "=@V03"
					End If
					If Champ04 IsNot String.Empty Then
						SQL &= "," & Champ04 & "=@V04"
					End If
					If Champ05 IsNot String.Empty Then
						SQL &= "," & Champ05 & "=@V05"
					End If
					If Champ06 IsNot String.Empty Then
						SQL &= "," & Champ06 & "=@V06"
					End If
					If Champ07 IsNot String.Empty Then
						SQL &= "," & Champ07 & "=@V07"
					End If
					If Champ08 IsNot String.Empty Then
						SQL &= "," & Champ08 & "=@V08"
					End If
					If Champ09 IsNot String.Empty Then
						SQL &= "," & Champ09 & "=@V09"
					End If
					If Champ10 IsNot String.Empty Then
						SQL &= "," & Champ10 & "=@V10"
					End If
					If Champ11 IsNot String.Empty Then
						SQL &= "," & Champ11 & "=@V11"
					End If
					If Champ12 IsNot String.Empty Then
						SQL &= "," & Champ12 & "=@V12"
					End If
					If Champ13 IsNot String.Empty Then
						SQL &= "," & Champ13 & "=@V13"
					End If
					If Champ14 IsNot String.Empty Then
						SQL &= "," & Champ14 & "=@V14"
					End If
					If Champ15 IsNot String.Empty Then
						SQL &= "," & Champ15 & "=@V15"
					End If
					If Champ16 IsNot String.Empty Then
						SQL &= "," & Champ16 & "=@V16"
					End If
					If Champ17 IsNot String.Empty Then
						SQL &= "," & Champ17 & "=@V17"
					End If
					If Champ18 IsNot String.Empty Then
						SQL &= "," & Champ18 & "=@V18"
					End If
					If Champ19 IsNot String.Empty Then
						SQL &= "," & Champ19 & "=@V19"
					End If
					If Champ20 IsNot String.Empty Then
						SQL &= "," & Champ20 & "=@V20"
					End If
					SQL &= " WHERE ID=@ID "

					command.CommandText = SQL
					' Val reads the leading number of the text: "12" gives 12, "12abc" gives 12,
					' and "abc" gives 0, which selects only a row whose ID is 0.
					command.Parameters.AddWithValue("@ID", Val(ID))
					' Each value is added under the same test as its SET entry, so the
					' placeholders in the SQL and the bound parameters always match. Values are
					' bound as text, and SQLite stores them by column affinity, so "0" in an
					' INTEGER column becomes the integer 0.
					command.Parameters.AddWithValue("@V01", Value01)
					If Champ02 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V02", Value02)
					End If
					If Champ03 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V03", Value03)
					End If
					If Champ04 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V04", Value04)
					End If
					If Champ05 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V05", Value05)
					End If
					If Champ06 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V06", Value06)
					End If
					If Champ07 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V07", Value07)
					End If
					If Champ08 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V08", Value08)
					End If
					If Champ09 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V09", Value09)
					End If
					If Champ10 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V10", Value10)
					End If
					If Champ11 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V11", Value11)
					End If
					If Champ12 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V12", Value12)
					End If
					If Champ13 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V13", Value13)
					End If
					If Champ14 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V14", Value14)
					End If
					If Champ15 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V15", Value15)
					End If
					If Champ16 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V16", Value16)
					End If
					If Champ17 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V17", Value17)
					End If
					If Champ18 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V18", Value18)
					End If
					If Champ19 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V19", Value19)
					End If
					If Champ20 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V20", Value20)
					End If
					command.ExecuteNonQuery()
				End Using
			End Using
			' Lets pending window messages run after the write, as the other write helpers do.
			Application.DoEvents()
		Catch ex As Exception
			' Errors, such as an unknown column, are logged with the method name and not rethrown.
			Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
		End Try
	End Sub

	''' <summary>Mise à Jour de la Table</summary>
	''' <param name="Name_Table">Nom de la Table</param>
	''' <param name="Champ01">Champ</param>
	''' <param name="Value01">Valeur</param>
	''' <param name="Condition_Where">Condition Where ou "*" pour Toutes les Lignes</param>
	Sub UpdateRecordWhere(Name_Table As String, Champ01 As String, Value01 As String, Condition_Where As String, Optional Champ02 As String = "", Optional Value02 As String = "", Optional Champ03 As String = "", Optional Value03 As String = "", Optional Champ04 As String = "", Optional Value04 As String = "", Optional Champ05 As String = "", Optional Value05 As String = "", Optional Champ06 As String = "", Optional Value06 As String = "", Optional Champ07 As String = "", Optional Value07 As String = "", Optional Champ08 As String = "", Optional Value08 As String = "", Optional Champ09 As String = "", Optional Value09 As String = "", Optional Champ10 As String = "", Optional Value10 As String = "", Optional Champ11 As String = "", Optional Value11 As String = "", Optional Champ12 As String = "", Optional Value12 As String = "", Optional Champ13 As String = "", Optional Value13 As String = "", Optional Champ14 As String = "", Optional Value14 As String = "", Optional Champ15 As String = "", Optional Value15 As String = "", Optional Champ16 As String = "", Optional Value16 As String = "", Optional Champ17 As String = "", Optional Value17 As String = "", Optional Champ18 As String = "", Optional Value18 As String = "", Optional Champ19 As String = "", Optional Value19 As String = "", Optional Champ20 As String = "", Optional Value20 As String = "")
		Try
			' Builds the SET list the same way as UpdateRecord, but before opening the connection,
			' and takes the row choice from Condition_Where instead of an ID.
			Dim SQL As String = "UPDATE " & Name_Table & " SET "
			SQL &= Champ01 & "=@V01"
			If Champ02 IsNot String.Empty Then
				SQL &= "," & Champ02 & "=@V02"
			End If
			If Champ03 IsNot String.Empty Then
				SQL &= "," & Champ03 & "=@V03"
			End If
			If Champ04 IsNot String.Empty Then
				SQL &= "," & Champ04 & "=@V04"
			End If
			If Champ05 IsNot String.Empty Then
				SQL &= "," & Champ05 & "=@V05"
			End If
			If Champ06 IsNot String.Empty Then
				SQL &= "," & Champ06 & "=@V06"
			End If
			If Champ07 IsNot String.Empty Then
				SQL &= "," & Champ07 & "=@V07"
			End If
			If Champ08 IsNot String.Empty Then
				SQL &= "," & Champ08 & "=@V08"
			End If
			If Champ09 IsNot String.Empty Then
				SQL &= "," & Champ09 & "=@V09"
			End If
			If Champ10 IsNot String.Empty Then
				SQL &= "," & Champ10 & "=@V10"
			End If
			If Champ11 IsNot String.Empty Then
				SQL &= "," & Champ11 & "=@V11"
			End If
			If Champ12 IsNot String.Empty Then
				SQL &= "," & Champ12 & "=@V12"
			End If
			If Champ13 IsNot String.Empty Then
				SQL &= "," & Champ13 & "=@V13"
			End If
			If Champ14 IsNot String.Empty Then
				SQL &= "," & Champ14 & "=@V14"
			End If
			If Champ15 IsNot String.Empty Then
				SQL &= "," & Champ15 & "=@V15"
			End If
			If Champ16 IsNot String.Empty Then
				SQL &= "," & Champ16 & "=@V16"
			End If
			If Champ17 IsNot String.Empty Then
				SQL &= "," & Champ17 & "=@V17"
			End If
			If Champ18 IsNot String.Empty Then
				SQL &= "," & Champ18 & "=@V18"
			End If
			If Champ19 IsNot String.Empty Then
				SQL &= "," & Champ19 & "=@V19"
			End If
			If Champ20 IsNot String.Empty Then
				SQL &= "," & Champ20 & "=@V20"
			End If
			' Condition_Where is raw condition text and is not parameterised. "*" leaves out the WHERE and
			' updates every row.
			If Condition_Where <> "*" Then
				SQL &= " WHERE " & Condition_Where & " "
			End If

			Using connexion As New SQLite.SQLiteConnection
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				Using command As New SQLite.SQLiteCommand
					command.Connection = connexion
					command.CommandType = CommandType.Text
					command.CommandText = SQL
					' Parameters are added under the same field tests as the SET list. No
					' placeholder is bound for the WHERE text, so any value there must be written
					' into Condition_Where itself.
					command.Parameters.AddWithValue("@V01", Value01)
					If Champ02 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V02", Value02)
					End If
					If Champ03 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V03", Value03)
					End If
					If Champ04 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V04", Value04)
					End If
					If Champ05 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V05", Value05)
					End If
					If Champ06 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V06", Value06)
					End If
					If Champ07 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V07", Value07)
					End If
					If Champ08 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V08", Value08)
					End If
					If Champ09 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V09", Value09)
					End If
					If Champ10 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V10", Value10)
					End If
					If Champ11 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V11", Value11)
					End If
					If Champ12 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V12", Value12)
					End If
					If Champ13 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V13", Value13)
					End If
					If Champ14 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V14", Value14)
					End If
					If Champ15 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V15", Value15)
					End If
					If Champ16 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V16", Value16)
					End If
					If Champ17 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V17", Value17)
					End If
					If Champ18 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V18", Value18)
					End If
					If Champ19 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V19", Value19)
					End If
					If Champ20 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V20", Value20)
					End If
					command.ExecuteNonQuery()
					SQL = Nothing
				End Using
			End Using
			' Lets pending window messages run after the write.
			Application.DoEvents()
		Catch ex As Exception
			' Errors, including a malformed Condition_Where, are logged and swallowed.
			Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
		End Try
	End Sub

	''' <summary>Recherche Utilisateur par Codebarre Achat</summary>
	''' <param name="Codebarre">Valeur</param>
	''' <returns>ID Users ou 0</returns>
	Function FindUserBarcode(Codebarre As String) As Integer
		' Returns the ID of a person whose Barcode matches, or 0.
		Try
			Using connexion As New SQLite.SQLiteConnection
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				' LIKE without wildcards compares the whole value, case-insensitively for ASCII
				' letters, and a '%' or '_' in the scanned code acts as a wildcard. LIMIT 1
				' returns just one ID when several persons share a code.
				Using command As New SQLite.SQLiteCommand("SELECT ID FROM Personnels WHERE Barcode Like @Codebarre LIMIT 1", connexion)
					command.Parameters.AddWithValue("@Codebarre", Codebarre)
					' With no matching row ExecuteScalar returns Nothing, which converts to the
					' Integer 0, so a missing code and an error look the same to the caller.
					Return command.ExecuteScalar
				End Using
			End Using
		Catch ex As Exception
			' Errors are logged and reported as 0.
			Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
			Return 0
		End Try
	End Function

	''' <summary>Insérer dans la Table</summary>
	''' <param name="Name_Table">Nom de la Table</param>
	''' <param name="Champ01">Champ à Insérer</param>
	''' <param name="Value01">Valeur à Insérer</param>
	Sub InsertRecord(Name_Table As String, Champ01 As String, Value01 As String, Optional Champ02 As String = "", Optional Value02 As String = "", Optional Champ03 As String = "", Optional Value03 As String = "", Optional Champ04 As String = "", Optional Value04 As String = "", Optional Champ05 As String = "", Optional Value05 As String = "", Optional Champ06 As String = "", Optional Value06 As String = "", Optional Champ07 As String = "", Optional Value07 As String = "", Optional Champ08 As String = "", Optional Value08 As String = "", Optional Champ09 As String = "", Optional Value09 As String = "", Optional Champ10 As String = "", Optional Value10 As String = "", Optional Champ11 As String = "", Optional Value11 As String = "", Optional Champ12 As String = "", Optional Value12 As String = "", Optional Champ13 As String = "", Optional Value13 As String = "", Optional Champ14 As String = "", Optional Value14 As String = "", Optional Champ15 As String = "", Optional Value15 As String = "", Optional Champ16 As String = "", Optional Value16 As String = "", Optional Champ17 As String = "", Optional Value17 As String = "", Optional Champ18 As String = "", Optional Value18 As String = "", Optional Champ19 As String = "", Optional Value19 As String = "", Optional Champ20 As String = "", Optional Value20 As String = "")
		' Errors are logged and swallowed, so the caller gets no sign of a failed insert.
		' InsertRecordID reports the new ID when one is needed.
		Try
			Using connexion As New SQLite.SQLiteConnection
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				' The column list and the VALUES list are built from the same field tests, so the
				' Nth column pairs with @VNN.
				' InsertRecord("Agenda","IDUtilisateur","3","Type","1") gives "INSERT INTO Agenda
				' (IDUtilisateur,Type) VALUES (@V01,@V02)".
				Dim SQL As String = "INSERT INTO " & Name_Table & " (" & Champ01
				If Champ02 IsNot String.Empty Then
					SQL &= "," & Champ02
				End If
				If Champ03 IsNot String.Empty Then
					SQL &= "," & Champ03
				End If
				If Champ04 IsNot String.Empty Then
					SQL &= "," & Champ04
				End If
				If Champ05 IsNot String.Empty Then
					SQL &= "," & Champ05
				End If
				If Champ06 IsNot String.Empty Then
					SQL &= "," & Champ06
				End If
				If Champ07 IsNot String.Empty Then
					SQL &= "," & Champ07
				End If
				If Champ08 IsNot String.Empty Then
					SQL &= "," & Champ08
				End If
				If Champ09 IsNot String.Empty Then
					SQL &= "," & Champ09
				End If
				If Champ10 IsNot String.Empty Then
					SQL &= "," & Champ10
				End If
				If Champ11 IsNot String.Empty Then
					SQL &= "," & Champ11
				End If
				If Champ12 IsNot String.Empty Then
					SQL &= "," & Champ12
				End If
				If Champ13 IsNot String.Empty Then
					SQL &= "," & Champ13
				End If
				If Champ14 IsNot String.Empty Then
					SQL &= "," & Champ14
				End If
				If Champ15 IsNot String.Empty Then
					SQL &= "," & Champ15
				End If
				If Champ16 IsNot String.Empty Then
					SQL &= "," & Champ16
				End If
				If Champ17 IsNot String.Empty Then
					SQL &= "," & Champ17
				End If
				If Champ18 IsNot String.Empty Then
					SQL &= "," & Champ18
				End If
				If Champ19 IsNot String.Empty Then
					SQL &= "," & Champ19
				End If
				If Champ20 IsNot String.Empty Then
					SQL &= "," & Champ20
				End If
				' Columns that are not listed get NULL, and ID is filled in by AUTOINCREMENT.
				SQL &= ") VALUES (@V01"
				If Champ02 IsNot String.Empty Then
					SQL &= ",@V02"
				End If
				If Champ03 IsNot String.Empty Then
					SQL &= ",@V03"
				End If
				If Champ04 IsNot String.Empty Then
					SQL &= ",@V04"
				End If
				If Champ05 IsNot String.Empty Then
					SQL &= ",@V05"
				End If
				If Champ06 IsNot String.Empty Then
					SQL &= ",@V06"
				End If
				If Champ07 IsNot String.Empty Then
					SQL &= ",@V07"
				End If
				If Champ08 IsNot String.Empty Then
					SQL &= ",@V08"
				End If
				If Champ09 IsNot String.Empty Then
					SQL &= ",@V09"
				End If
				If Champ10 IsNot String.Empty Then
					SQL &= ",@V10"
				End If
				If Champ11 IsNot String.Empty Then
					SQL &= ",@V11"
				End If
				If Champ12 IsNot String.Empty Then
					SQL &= ",@V12"
				End If
				If Champ13 IsNot String.Empty Then
					SQL &= ",@V13"
				End If
				If Champ14 IsNot String.Empty Then
					SQL &= ",@V14"
				End If
				If Champ15 IsNot String.Empty Then
					SQL &= ",@V15"
				End If
				If Champ16 IsNot String.Empty Then
					SQL &= ",@V16"
				End If
				If Champ17 IsNot String.Empty Then
					SQL &= ",@V17"
				End If
				If Champ18 IsNot String.Empty Then
					SQL &= ",@V18"
				End If
				If Champ19 IsNot String.Empty Then
					SQL &= ",@V19"
				End If
				If Champ20 IsNot String.Empty Then
					SQL &= ",@V20"
				End If
				SQL &= ")"
				Using command As New SQLite.SQLiteCommand
					command.Connection = connexion
					command.CommandText = SQL
					command.CommandType = CommandType.Text
					' Values are bound as text and stored by each column's affinity, so "3" in an
					' INTEGER column is kept as the integer 3.
					command.Parameters.AddWithValue("@V01", Value01)
					If Champ02 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V02", Value02)
					End If
					If Champ03 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V03", Value03)
					End If
					If Champ04 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V04", Value04)
					End If
					If Champ05 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V05", Value05)
					End If
					If Champ06 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V06", Value06)
					End If
					If Champ07 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V07", Value07)
					End If
					If Champ08 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V08", Value08)
					End If
					If Champ09 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V09", Value09)
					End If
					If Champ10 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V10", Value10)
					End If
					If Champ11 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V11", Value11)
					End If
					If Champ12 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V12", Value12)
					End If
					If Champ13 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V13", Value13)
					End If
					If Champ14 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V14", Value14)
					End If
					If Champ15 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V15", Value15)
					End If
					If Champ16 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V16", Value16)
					End If
					If Champ17 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V17", Value17)
					End If
					If Champ18 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V18", Value18)
					End If
					If Champ19 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V19", Value19)
					End If
					If Champ20 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V20", Value20)
					End If
					command.ExecuteNonQuery()
				End Using
			End Using
			' Lets pending window messages run after the insert.
			Application.DoEvents()
		Catch ex As Exception
			' Errors, such as an unknown column or a NOT NULL column left out, are logged and not
			' rethrown.
			Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
		End Try
	End Sub

	''' <summary>Insérer dans la Table et Retourne ID</summary>
	''' <param name="Name_Table">Nom de la Table</param>
	''' <param name="Champ01">Champ à Insérer</param>
	''' <param name="Value01">Valeur à Insérer</param>
	''' <returns>-1 ou ID</returns>
	Function InsertRecordID(Name_Table As String, Champ01 As String, Value01 As String, Optional Champ02 As String = "", Optional Value02 As String = "", Optional Champ03 As String = "", Optional Value03 As String = "", Optional Champ04 As String = "", Optional Value04 As String = "", Optional Champ05 As String = "", Optional Value05 As String = "", Optional Champ06 As String = "", Optional Value06 As String = "", Optional Champ07 As String = "", Optional Value07 As String = "", Optional Champ08 As String = "", Optional Value08 As String = "", Optional Champ09 As String = "", Optional Value09 As String = "", Optional Champ10 As String = "", Optional Value10 As String = "", Optional Champ11 As String = "", Optional Value11 As String = "", Optional Champ12 As String = "", Optional Value12 As String = "", Optional Champ13 As String = "", Optional Value13 As String = "", Optional Champ14 As String = "", Optional Value14 As String = "", Optional Champ15 As String = "", Optional Value15 As String = "", Optional Champ16 As String = "", Optional Value16 As String = "", Optional Champ17 As String = "", Optional Value17 As String = "", Optional Champ18 As String = "", Optional Value18 As String = "", Optional Champ19 As String = "", Optional Value19 As String = "", Optional Champ20 As String = "", Optional Value20 As String = "") As Integer
		Try
			Using connexion As New SQLite.SQLiteConnection
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				' Builds the same INSERT as InsertRecord. The difference is the follow-up query
				' that reads back the new row's ID.
				Dim SQL As String = "INSERT INTO " & Name_Table & " (" & Champ01
				If Champ02 IsNot String.Empty Then
					SQL &= "," & Champ02
				End If
				If Champ03 IsNot String.Empty Then
					SQL &= "," & Champ03
				End If
				If Champ04 IsNot String.Empty Then
					SQL &= "," & Champ04
				End If
				If Champ05 IsNot String.Empty Then
					SQL &= "," & Champ05
				End If
				If Champ06 IsNot String.Empty Then
					SQL &= "," & Champ06
				End If
				If Champ07 IsNot String.Empty Then
					SQL &= "," & Champ07
				End If
				If Champ08 IsNot String.Empty Then
					SQL &= "," & Champ08
				End If
				If Champ09 IsNot String.Empty Then
					SQL &= "," & Champ09
				End If
				If Champ10 IsNot String.Empty Then
					SQL &= "," & Champ10
				End If
				If Champ11 IsNot String.Empty Then
					SQL &= "," & Champ11
				End If
				If Champ12 IsNot String.Empty Then
					SQL &= "," & Champ12
				End If
				If Champ13 IsNot String.Empty Then
					SQL &= "," & Champ13
				End If
				If Champ14 IsNot String.Empty Then
					SQL &= "," & Champ14
				End If
				If Champ15 IsNot String.Empty Then
					SQL &= "," & Champ15
				End If
				If Champ16 IsNot String.Empty Then
					SQL &= "," & Champ16
				End If
				If Champ17 IsNot String.Empty Then
					SQL &= "," & Champ17
				End If
				If Champ18 IsNot String.Empty Then
					SQL &= "," & Champ18
				End If
				If Champ19 IsNot String.Empty Then
					SQL &= "," & Champ19
				End If
				If Champ20 IsNot String.Empty Then
					SQL &= "," & Champ20
				End If
				' Placeholders keep the numbers of their fields, so skipped pairs leave gaps in
				' the numbering but never shift a value onto the wrong column.
				SQL &= ") VALUES (@V01"
				If Champ02 IsNot String.Empty Then
					SQL &= ",@V02"
				End If
				If Champ03 IsNot String.Empty Then
					SQL &= ",@V03"
				End If
				If Champ04 IsNot String.Empty Then
					SQL &= ",@V04"
				End If
				If Champ05 IsNot String.Empty Then
					SQL &= ",@V05"
				End If
				If Champ06 IsNot String.Empty Then
					SQL &= ",@V06"
				End If
				If Champ07 IsNot String.Empty Then
					SQL &= ",@V07"
				End If
				If Champ08 IsNot String.Empty Then
					SQL &= ",@V08"
				End If
				If Champ09 IsNot String.Empty Then
					SQL &= ",@V09"
				End If
				If Champ10 IsNot String.Empty Then
					SQL &= ",@V10"
				End If
				If Champ11 IsNot String.Empty Then
					SQL &= ",@V11"
				End If
				If Champ12 IsNot String.Empty Then
					SQL &= ",@V12"
				End If
				If Champ13 IsNot String.Empty Then
					SQL &= ",@V13"
				End If
				If Champ14 IsNot String.Empty Then
					SQL &= ",@V14"
				End If
				If Champ15 IsNot String.Empty Then
					SQL &= ",@V15"
				End If
				If Champ16 IsNot String.Empty Then
					SQL &= ",@V16"
				End If
				If Champ17 IsNot String.Empty Then
					SQL &= ",@V17"
				End If
				If Champ18 IsNot String.Empty Then
					SQL &= ",@V18"
				End If
				If Champ19 IsNot String.Empty Then
					SQL &= ",@V19"
				End If
				If Champ20 IsNot String.Empty Then
					SQL &= ",@V20"
				End If
				SQL &= ")"
				Using command As New SQLite.SQLiteCommand
					command.Connection = connexion
					command.CommandType = CommandType.Text
					command.CommandText = SQL
					' Parameters are added under the same tests as the column list, so the count
					' of bound values matches the count of placeholders.
					command.Parameters.AddWithValue("@V01", Value01)
					If Champ02 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V02", Value02)
					End If
					If Champ03 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V03", Value03)
					End If
					If Champ04 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V04", Value04)
					End If
					If Champ05 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V05", Value05)
					End If
					If Champ06 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V06", Value06)
					End If
					If Champ07 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V07", Value07)
					End If
					If Champ08 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V08", Value08)
					End If
					If Champ09 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V09", Value09)
					End If
					If Champ10 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V10", Value10)
					End If
					If Champ11 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V11", Value11)
					End If
					If Champ12 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V12", Value12)
					End If
					If Champ13 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V13", Value13)
					End If
					If Champ14 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V14", Value14)
					End If
					If Champ15 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V15", Value15)
					End If
					If Champ16 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V16", Value16)
					End If
					If Champ17 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V17", Value17)
					End If
					If Champ18 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V18", Value18)
					End If
					If Champ19 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V19", Value19)
					End If
					If Champ20 IsNot String.Empty Then
						command.Parameters.AddWithValue("@V20", Value20)
					End If

					command.ExecuteNonQuery()
					' The bound values are removed because the follow-up query takes none.
					command.Parameters.Clear()
					' last_insert_rowid is kept per connection. It must run on this same
					' connection, straight after the insert, to return this row's ID.
					command.CommandText = "SELECT last_insert_rowid()"
					' The 64-bit row ID is converted to the Integer return type.
					Return command.ExecuteScalar
				End Using
			End Using
		Catch
			' Any failure, including a rejected INSERT, returns -1 and nothing is logged.
			Return -1
		End Try
	End Function

	''' <summary>Renvoie la Somme d'un Champ</summary>
	''' <param name="Name_Table">Nom de la Table</param>
	''' <param name="Champ_Table">Champ à comparer</param>
	''' <param name="Valeur">Valeur à Comparer</param>
	''' <param name="Champ_Sum">Champ à Additionner</param>
	''' <returns>Somme ou 0</returns>
	Function GetSum(Name_Table As String, Champ_Table As String, Valeur As String, Champ_Sum As String) As Decimal
		' Returns the total of one field over the rows where Champ_Table equals Valeur.
		Try
			Using connexion As New SQLite.SQLiteConnection
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				Try
					' Champ_Sum is pasted inside SUM, so it may be any column or expression. Rows
					' holding 10, 20 and 5 give 35.
					Using command As New SQLite.SQLiteCommand("SELECT SUM(" & Champ_Sum & ") As TTotal FROM " & Name_Table & " WHERE " & Champ_Table & "=@Valeur", connexion)
						command.Parameters.AddWithValue("@Valeur", Valeur)
						' With no matching rows SUM gives NULL, which cannot be converted to
						' Decimal. The inner Catch then logs the error and returns 0.
						Return command.ExecuteScalar
					End Using
				Catch ex As Exception
					Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
					' The inner Catch covers the query and the conversion of its result. Both are
					' logged and reported as 0.
					Return 0
				End Try
			End Using
		Catch
			' The outer Catch covers errors outside the inner Try. Nothing converted to Decimal is
			' 0, so the caller sees 0 in both cases, but only the inner case is logged.
			Return Nothing
		End Try
	End Function

	''' <summary>Renvoie ID MAX Table </summary>
	''' <param name="Name_Table">Nom de la Table</param>
	''' <returns>ID</returns>
	Function GetLastID(Name_Table As String) As Integer
		Try
			Using connexion As New SQLite.SQLiteConnection
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				' MAX(ID) is the highest ID now present, not the last one handed out.
				' AUTOINCREMENT never reuses deleted IDs, so with rows 1, 2 and 3 and row 3
				' deleted this gives 2, while the next insert gets 4.
				Using command As New SQLite.SQLiteCommand("SELECT MAX(ID) FROM " & Name_Table, connexion)
					' On an empty table MAX returns NULL, and converting it to Integer throws, so
					' an empty table returns -1, the same as an error.
					Return command.ExecuteScalar
				End Using
			End Using
		Catch
			Return -1
		End Try
	End Function

	''' <summary>Supprimer Enregistrement dans la Table</summary>
	''' <param name="Name_Table">Nom de la Table</param>
	''' <param name="ID">ID</param>
	Sub DeleteRecord(Name_Table As String, ID As String)
		' Errors are logged and swallowed. An ID with no row deletes nothing and raises no error.
		Try
			Using connexion As New SQLite.SQLiteConnection
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				Using command As New SQLite.SQLiteCommand
					command.Connection = connexion
					command.CommandType = CommandType.Text
					' ID is bound as text, and the INTEGER affinity of the ID column turns "5"
					' into 5 for the comparison.
					command.CommandText = "DELETE FROM " & Name_Table & " WHERE ID = @ID"
					command.Parameters.AddWithValue("@ID", ID)
					command.ExecuteNonQuery()
				End Using
			End Using
			' Lets pending window messages run after the delete.
			Application.DoEvents()
		Catch ex As Exception
			Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
		End Try
	End Sub

	''' <summary>Supprimer Enregistrement dans la Table Where</summary>
	''' <param name="Name_Table">Nom de la Table</param>
	''' <param name="Champs">Nom du Champ</param>
	''' <param name="Value">Valeur</param>
	Sub DeleteRecordWhere(Name_Table As String, Champs As String, Value As String)
		' Removes every row whose field equals the value, not just one.
		Try
			Using connexion As New SQLite.SQLiteConnection
				connexion.ConnectionString = "Data Source=" & DataDB
				connexion.Open()
				Using command As New SQLite.SQLiteCommand
					command.Connection = connexion
					command.CommandType = CommandType.Text
					' Champs is pasted into the SQL and Value is bound to @ID.
					' DeleteRecordWhere("Agenda","IDUtilisateur","3") removes all Agenda rows with
					' IDUtilisateur 3.
					command.CommandText = "DELETE FROM " & Name_Table & " WHERE " & Champs & " = @ID"
					command.Parameters.AddWithValue("@ID", Value)
					command.ExecuteNonQuery()
				End Using
			End Using
			Application.DoEvents()
		Catch ex As Exception
			' Errors, such as an unknown field name, are logged and not rethrown.
			Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
		End Try
	End Sub

#End Region


	''' <summary>Convertion Date pour Database</summary>
	''' <param name="TDate">Date</param>
	''' <param name="Heure">Optionnal si Heure</param>
	''' <returns>Date String</returns>
	Function DateToDB(TDate As Date, Optional Heure As Boolean = True) As String
		' Builds the text from the date's own parts, so it does not depend on the current culture.
		' Month, day, hour, minute and second are padded to two digits, and Hour is 0 to 23. Month
		' 3, day 5, 9 hours, 7 minutes and 2 seconds give "-03-05 09:07:02" after the year. With
		' four-digit years the padded text sorts in time order.
		If Heure Then
			Return TDate.Year.ToString & "-" & TDate.Month.ToString.PadLeft(2, "0"c) & "-" & TDate.Day.ToString.PadLeft(2, "0"c) & " " & TDate.Hour.ToString.PadLeft(2, "0"c) & ":" & TDate.Minute.ToString.PadLeft(2, "0"c) & ":" & TDate.Second.ToString.PadLeft(2, "0"c)
		Else
			' The date-only form is a prefix of every full timestamp of the same day, so as text
			' it sorts before all of them.
			Return TDate.Year.ToString & "-" & TDate.Month.ToString.PadLeft(2, "0"c) & "-" & TDate.Day.ToString.PadLeft(2, "0"c)
		End If

	End Function


End Module
End Namespace
