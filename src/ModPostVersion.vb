Namespace BelbeFen
''' <summary>
''' Client of the vendor's licence server, web portal, mail relay and FTP (Visual Basic form of
''' ModPostVersion.cs). Addresses, logins and keys are encrypted constants; the calls post to the
''' decrypted addresses, and every failure is logged.
''' </summary>
Public Module ModPostVersion
    ''' <summary>
    ''' Each of these string constants is passed through Decrypt before use, with no second
    ''' argument, to give a server name, folder, login or page address. The two mail constants are
    ''' plain text and are used as they stand.
    ''' </summary>
    Public Const Serveur_FTP As String = "XobYzSkGA+06ghTJLDLabw=="
    Public Const Adresse_FTP_Mail As String = "o35hwCx1KH9Quw9I3EoSxA=="
    Public Const Adresse_FTPBackup As String = "xM+iZJPMMZBODMqyO0Vjg9ZoOL3I//Tc"
    Public Const Clef As String = "CuxUZt+x1LnKcJ+qZu3acQ=="
    Public Const Email_support As String = "contact@vendor.example"
    Public Const Email_From As String = "sender@vendor.example"
    Public Const Login_FTP As String = "z9yBgq9O7F0="
    Public Const Pass_FTP As String = "0niAlgYfVVZWQ7T2R163Dg=="
    Public Const Password_Super_Admin As String = "lmgYrUbYw0E="
    Public Const Rep_FTP As String = "zIU2EXTSGmmAn3KtQjAV9MY/uGY7NM6W"
    Public Const ServeurWeb As String = "aY00ssf1RUvMcxORqdpBn0iViAMXeTTf1mg4vcj/9Nw="
    Public Const SendMailPost As String = "aY00ssf1RUvMcxORqdpBn0iViAMXeTTfZSg7TvY3x+WzLBZmW9t9U6sxYxgMFzUF"
    Public Const AddParraint As String = "aY00ssf1RUvMcxORqdpBn0iViAMXeTTf9EIZfFL9JbbbMSJmyt8A6MzAps41GIvV"
    Public Const AddDtWeb As String = "aY00ssf1RUvMcxORqdpBn0iViAMXeTTfiDNnv7Fh1tUD1YxjoES0+Kzvd29/Uzx3"
    Public Const AddUserWeb As String = "aY00ssf1RUvMcxORqdpBn0iViAMXeTTfiDNnv7Fh1tXyz1pM/nRB93nulZxol6Xo"
    Public Const DelDtWeb As String = "aY00ssf1RUvMcxORqdpBn0iViAMXeTTfiDNnv7Fh1tUjBBrJcL9gyKzvd29/Uzx3"
    Public Const DelOneWeb As String = "aY00ssf1RUvMcxORqdpBn0iViAMXeTTfiDNnv7Fh1tUx8reOxDZUxzjDB/LhP3KUBnHTClEfc7Y="
    Public Const AdresseShowWeb As String = "aY00ssf1RUvMcxORqdpBn0iViAMXeTTfiDNnv7Fh1tXm527FQBa8GiuFtDj86h+G"
    ' The pages of GetData and GetUserWeb are not in the sources.
    Public Const GetDtWeb As String = "GET_DATA_WEB_PLACEHOLDER"
    Public Const GetUserDtWeb As String = "GET_USER_WEB_PLACEHOLDER"

    ' Registry key of the vendor (HKCU\<key>, HKCU\<key>\<software>), also the key of the dates kept there.
    Private Const RegKey As String = "VENDOR_KEY_PLACEHOLDER"

    ' ************ 16/08/2018 : version + 1 mois a l'enregistrement ***********
    Public Const NbMonthFree As Integer = 1

    ''' <summary>
    ''' Dialog kinds that callers pick from. No member of this module reads this enum.
    ''' </summary>
    Public Enum EcDialog
        Question
        Information
        Erreur
        Arret
        RedemarrerTemp
        ValiderTemp
        AnnulerTemp
        Redemarrer
        FermerTemp
    End Enum

    ''' <summary>
    ''' Licence codes as the server returns them in field 9 of GetLicence's reply and as they are
    ''' stored, as text, under the registry value "Licence". The numbers are not in declaration
    ''' order: Full is 3, Testeur is 4 and DemoEnregistrer is 10. The module also uses -1, which has
    ''' no member here, to mean that no licence could be obtained.
    ''' </summary>
    Public Enum EcLicence
        Demo = 0
        DemoEnregistrer = 10
        Mois = 1
        Annee = 2
        Testeur = 4
        Full = 3
        Close = 5
    End Enum

    ''' <summary>
    ''' Given as the starting value of the flags argument. lpdwFlags is an output parameter, so
    ''' wininet overwrites it, and the value read back is never inspected.
    ''' </summary>
    Private Const InternetConnectionIsConfigured As Integer = &H40

    ''' <summary>
    ''' P/Invoke declaration: the body stays empty and the call goes to wininet. A missing DLL or
    ''' entry point throws when the call is made, not when the module loads.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("wininet.dll", SetLastError:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi)>
    Private Function InternetGetConnectedState(ByRef lpdwFlags As Integer, dwReserved As Integer) As Integer
    End Function

    ''' <summary>
    ''' Registers this computer for the given software and returns the number the server sends back.
    ''' It returns -1 when the reply contains "error" or "refused", or when any exception is thrown,
    ''' including a reply that CInt cannot turn into a number. AddLicenceLocal treats -1 as "no
    ''' server licence" and falls back to a demo.
    ''' </summary>
    Public Function AddLicence(Soft As String) As Integer
        Dim AddLicenceRet As Integer
        Try
            Using webClient As New WebClient()
                Dim nameValueCollection As New NameValueCollection() From {
                    {"Token", MakeToken()},
                    {"Soft", Soft},
                    {"IDComputer", GetID()},
                    {"Version", "Version 1.84"},
                    {"Langue", Params.Langage}
                }
                ' UploadValues sends the collection as a form-encoded POST and blocks until the
                ' reply arrives. An HTTP error status or a network failure throws a WebException,
                ' which the Catch below turns into -1.
                Dim responseBytes As Byte() = webClient.UploadValues(Decrypt(ServeurWeb) & "/api/add_licence.php", "POST", nameValueCollection)

                Dim responsefromserver As String = (New System.Text.UTF8Encoding()).GetString(responseBytes)
                ' Lets pending window messages run after the blocking call, so the UI can repaint
                ' before logging and parsing continue.
                Application.DoEvents()
                Log_Write("AddLicence : " & vbCrLf & responsefromserver)
                ' String.Contains is case-sensitive, so only the lower-case words mark a refusal.
                ' Any other text goes on to CInt.
                If responsefromserver.Contains("error") OrElse responsefromserver.Contains("refused") Then
                    AddLicenceRet = -1
                Else
                    ' A reply such as "3" becomes 3. Text with letters, such as "ok", makes CInt
                    ' throw, and the Catch then returns -1.
                    AddLicenceRet = CInt(responsefromserver)
                End If
            End Using
        Catch ex As Exception
            Log_Write("AddLicence : Error !!!" & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            AddLicenceRet = -1
        End Try

        Return AddLicenceRet
    End Function

    ''' <summary>
    ''' Works out the licence state at start-up and stores it in the shared Licence and
    ''' DateFinRegist values and in the registry. First it makes sure the vendor key exists with
    ''' empty contact fields. Then it always asks the server through AddLicence. Finally it writes
    ''' or refreshes the per-software subkey from the server's details, or from a one-month-style
    ''' demo when there are none. Each path ends with the expiry test that may set NotRegist.
    ''' </summary>
    Public Sub AddLicenceLocal(Logiciel As String)
        ' OpenSubKey returns Nothing when the key is absent; it does not create it. The contact
        ' values below are therefore seeded only on the first run.
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(RegKey, False)
            If key Is Nothing Then
                Using rkCompany As RegistryKey = Registry.CurrentUser.CreateSubKey(RegKey)
                    rkCompany.SetValue("Company", "", RegistryValueKind.String)
                    rkCompany.SetValue("Adresse", "", RegistryValueKind.String)
                    rkCompany.SetValue("CPTown", "", RegistryValueKind.String)
                    rkCompany.SetValue("Contact", "", RegistryValueKind.String)
                    rkCompany.SetValue("Email", "", RegistryValueKind.String)
                End Using
            End If
        End Using
        ' The server is contacted on every call, whether or not a local key already exists. The
        ' result is kept in Licence before the branches below override it.
        Licence = AddLicence(Logiciel)
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(RegKey & "\" & Logiciel, False)
            If key Is Nothing Then
                ' With no software key and no server licence (-1), a demo starts now and ends
                ' NbMonthFree months later. AddMonths clamps the day: with NbMonthFree = 1, a
                ' start on 31 January gives an end on the last day of February.
                If Licence = -1 Then
                    Using rkCompany As RegistryKey = Registry.CurrentUser.CreateSubKey(RegKey)
                        Using rkSoftware As RegistryKey = rkCompany.CreateSubKey(Logiciel)
                            rkSoftware.SetValue("Version", Params.VersionLogiciel.ToString(), RegistryValueKind.String)
                            ' ID01 holds the time of this run and ID02 the expiry date. Both are
                            ' converted with CStr and passed through Encrypt with RegKey.
                            ' GetRegValue and the branch further down read ID02 back through
                            ' Decrypt with the same key.
                            rkSoftware.SetValue("ID01", Encrypt(CStr(Now), RegKey), RegistryValueKind.String)
                            rkSoftware.SetValue("ID02", Encrypt(CStr(Now.AddMonths(NbMonthFree)), RegKey), RegistryValueKind.String)
                            rkSoftware.SetValue("Licence", CStr(EcLicence.Demo), RegistryValueKind.String)
                            rkSoftware.SetValue("Licence Text", "Demo", RegistryValueKind.String)
                            rkSoftware.Close()
                        End Using
                    End Using
                    ' The -1 from AddLicence is replaced by 0 (Demo), so the rest of the program
                    ' sees a real licence code.
                    Licence = 0
                    DateFinRegist = Now.AddMonths(NbMonthFree)
                Else
                    ' The server's details come back as one semicolon-separated text. Index 1 is
                    ' the company, 2 the address, 3 the postcode and town, 4 the contact, 5 the
                    ' email, 7 the end date and 9 the licence code.
                    Dim strLicence As String() = Strings.Split(GetLicence(Logiciel), ";")

                    ' GetLicence returns an empty string on failure. Strings.Split of an empty
                    ' string gives a single empty element, so this test keeps indexes 1 to 9 from
                    ' being read when there are no details.
                    If strLicence(0) <> String.Empty Then
                        ' A server value only fills a registration field that is still empty, so
                        ' anything already entered on this computer is kept.
                        If strLicence(1).Trim() <> String.Empty AndAlso Params.RegEntreprise = String.Empty Then Params.RegEntreprise = strLicence(1)
                        If strLicence(2).Trim() <> String.Empty AndAlso Params.RegAdresse = String.Empty Then Params.RegAdresse = strLicence(2)
                        ' The postcode and town travel as one text. SetRegCPVille splits it back
                        ' into Params.RegCP and Params.RegVille.
                        If strLicence(3).Trim() <> String.Empty AndAlso RegCPVille() = String.Empty Then SetRegCPVille(strLicence(3))
                        If strLicence(4).Trim() <> String.Empty AndAlso Params.RegContact = String.Empty Then Params.RegContact = strLicence(4)
                        If strLicence(5).Trim() <> String.Empty AndAlso Params.RegEmail = String.Empty Then Params.RegEmail = strLicence(5)

                        Using rkCompany As RegistryKey = Registry.CurrentUser.CreateSubKey(RegKey)
                            If strLicence(1).Trim() <> String.Empty AndAlso Params.RegEntreprise = String.Empty Then rkCompany.SetValue("Company", strLicence(1), RegistryValueKind.String)
                            If strLicence(2).Trim() <> String.Empty AndAlso Params.RegAdresse = String.Empty Then rkCompany.SetValue("Adresse", strLicence(2), RegistryValueKind.String)
                            If strLicence(3).Trim() <> String.Empty AndAlso RegCPVille() = String.Empty Then rkCompany.SetValue("CPTown", strLicence(3), RegistryValueKind.String)
                            If strLicence(4).Trim() <> String.Empty AndAlso Params.RegContact = String.Empty Then rkCompany.SetValue("Contact", strLicence(4), RegistryValueKind.String)
                            If strLicence(5).Trim() <> String.Empty AndAlso Params.RegEmail = String.Empty Then rkCompany.SetValue("Email", strLicence(5), RegistryValueKind.String)

                            Using rkSoftware As RegistryKey = rkCompany.CreateSubKey(Logiciel)
                                rkSoftware.SetValue("Version", Params.VersionLogiciel.ToString(), RegistryValueKind.String)
                                rkSoftware.SetValue("ID01", Encrypt(CStr(Now), RegKey), RegistryValueKind.String)
                                ' CDate parses field 7 with the current culture's date rules. CStr
                                ' then writes it back in that same culture's format before it is
                                ' passed through Encrypt.
                                rkSoftware.SetValue("ID02", Encrypt(CStr(CDate(strLicence(7))), RegKey), RegistryValueKind.String)
                                ' Round-tripping through CInt normalises the stored text; for
                                ' example, " 3" is stored as "3". A non-numeric field throws here,
                                ' and this method has no Catch.
                                rkSoftware.SetValue("Licence", CInt(strLicence(9)).ToString(), RegistryValueKind.String)
                                DateFinRegist = CDate(strLicence(7))
                                Licence = CInt(strLicence(9))
                                ' This must come after Licence is assigned, because SetLicenceText
                                ' chooses the text from the shared Licence value, not from the
                                ' registry.
                                SetLicenceText(rkSoftware)
                                rkSoftware.Close()
                            End Using
                        End Using
                    Else
                        '************ 16/08/2018 : version + 1 mois a l'enregistrement ***********
                        Using rkCompany As RegistryKey = Registry.CurrentUser.CreateSubKey(RegKey)
                            ' The server returned a licence number but no details, so a fresh demo
                            ' period is written from now, the same way as the first branch.
                            Using rkSoftware As RegistryKey = rkCompany.CreateSubKey(Logiciel)
                                rkSoftware.SetValue("Version", Params.VersionLogiciel.ToString(), RegistryValueKind.String)
                                rkSoftware.SetValue("ID01", Encrypt(CStr(Now), RegKey), RegistryValueKind.String)
                                rkSoftware.SetValue("ID02", Encrypt(CStr(Now.AddMonths(NbMonthFree)), RegKey), RegistryValueKind.String)
                                rkSoftware.SetValue("Licence", CStr(EcLicence.Demo), RegistryValueKind.String)
                                rkSoftware.SetValue("Licence Text", "Demo", RegistryValueKind.String)
                                rkSoftware.Close()
                            End Using
                        End Using
                        Licence = 0
                        DateFinRegist = Now.AddMonths(NbMonthFree)
                    End If
                End If
            Else
                ' The software key already exists, so its values are refreshed from the server
                ' when details are available.
                Dim strLicence As String() = Strings.Split(GetLicence(Logiciel), ";")

                If strLicence(0) <> String.Empty Then
                    If strLicence(1).Trim() <> String.Empty AndAlso Params.RegEntreprise = String.Empty Then Params.RegEntreprise = strLicence(1)
                    If strLicence(2).Trim() <> String.Empty AndAlso Params.RegAdresse = String.Empty Then Params.RegAdresse = strLicence(2)
                    If strLicence(3).Trim() <> String.Empty AndAlso RegCPVille() = String.Empty Then SetRegCPVille(strLicence(3))
                    If strLicence(4).Trim() <> String.Empty AndAlso Params.RegContact = String.Empty Then Params.RegContact = strLicence(4)
                    If strLicence(5).Trim() <> String.Empty AndAlso Params.RegEmail = String.Empty Then Params.RegEmail = strLicence(5)

                    ' The key is opened writable because SetValue needs write access. In this
                    ' branch ID01 is left as it was, and only the expiry date, the code and the
                    ' version are refreshed.
                    Using rkSoftware As RegistryKey = Registry.CurrentUser.OpenSubKey(RegKey & "\" & Logiciel, True)
                        rkSoftware.SetValue("ID02", Encrypt(CStr(CDate(strLicence(7))), RegKey), RegistryValueKind.String)
                        rkSoftware.SetValue("Licence", CInt(strLicence(9)).ToString(), RegistryValueKind.String)
                        rkSoftware.SetValue("Version", Params.VersionLogiciel.ToString(), RegistryValueKind.String)
                        DateFinRegist = CDate(strLicence(7))
                        Licence = CInt(strLicence(9))
                        SetLicenceText(rkSoftware)
                        rkSoftware.Close()
                    End Using
                Else
                    Using rkSoftware As RegistryKey = Registry.CurrentUser.OpenSubKey(RegKey & "\" & Logiciel, True)
                        rkSoftware.SetValue("Version", Params.VersionLogiciel.ToString(), RegistryValueKind.String)
                        rkSoftware.SetValue("ID01", Encrypt(CStr(Now), RegKey), RegistryValueKind.String)
                        ' With no server details, the licence keeps the expiry date and code
                        ' stored earlier, and only the version and the ID01 run time are updated.
                        DateFinRegist = CDate(Decrypt(CStr(rkSoftware.GetValue("ID02")), RegKey))
                        Licence = CInt(CStr(rkSoftware.GetValue("Licence")))
                        rkSoftware.Close()
                    End Using
                End If
            End If
        End Using
        ' Date.Compare is negative when the expiry is before now. For example, an expiry of
        ' yesterday gives -1 and sets NotRegist. NotRegist is never reset to False here, so a flag
        ' set earlier stays set.
        If Date.Compare(DateFinRegist, Now) < 0 Then
            NotRegist = True
        End If
    End Sub

    ' "Licence Text" of the registry after the server gave the licence type.
    Private Sub SetLicenceText(rkSoftware As RegistryKey)
        ' Licence holds an Integer, and each Case compares it with an EcLicence value. Close (5),
        ' -1 and any other code match no Case, so no value is written and any earlier "Licence
        ' Text" stays in place.
        Select Case Licence
            Case EcLicence.Demo
                rkSoftware.SetValue("Licence Text", Lang.DemoNotRegister, RegistryValueKind.String)
            Case EcLicence.DemoEnregistrer
                rkSoftware.SetValue("Licence Text", Lang.DemoRegister, RegistryValueKind.String)
            Case EcLicence.Annee
                rkSoftware.SetValue("Licence Text", Lang.RegisterYear, RegistryValueKind.String)
            Case EcLicence.Mois
                rkSoftware.SetValue("Licence Text", Lang.RegisterMonth, RegistryValueKind.String)
            Case EcLicence.Testeur
                rkSoftware.SetValue("Licence Text", "Test", RegistryValueKind.String)
            Case EcLicence.Full
                rkSoftware.SetValue("Licence Text", Lang.RegisterAll, RegistryValueKind.String)
        End Select
    End Sub

    ''' <summary>Name of a licence state as the licence button and About show it ("???" for an unknown state).</summary>
    Public Function LicenceName(Etat As Integer) As String
        ' Uses the same mapping as SetLicenceText, but returns "???" where SetLicenceText writes
        ' nothing, including for Close.
        Select Case Etat
            Case EcLicence.Demo
                Return Lang.DemoNotRegister
            Case EcLicence.DemoEnregistrer
                Return Lang.DemoRegister
            Case EcLicence.Annee
                Return Lang.RegisterYear
            Case EcLicence.Mois
                Return Lang.RegisterMonth
            Case EcLicence.Testeur
                Return "Test"
            Case EcLicence.Full
                Return Lang.RegisterAll
            Case Else
                Return "???"
        End Select
    End Function

    ' Postcode and town of the registration, one text as the server and the registry keep them.
    Private Function RegCPVille() As String
        ' Trim removes the joining space when one part is empty. For example, an empty town gives
        ' "12345", and two empty parts give "". AddLicenceLocal relies on that "" to treat the
        ' field as unset.
        Return (Params.RegCP & " " & Params.RegVille).Trim()
    End Function

    Private Sub SetRegCPVille(CPVille As String)
        ' The text is split at the first space only, into at most two parts. "12345 Some Town"
        ' gives a postcode of "12345" and a town of "Some Town". A text without a space gives a
        ' postcode only and an empty town.
        Dim Parts As String() = Strings.Split(CPVille.Trim(), " ", 2)
        Params.RegCP = Parts(0)
        Params.RegVille = If(Parts.Length > 1, Parts(1), String.Empty)
    End Sub

    ''' <summary>
    ''' Builds this computer's identifier from the processor ID, the serial number of volume C, the
    ''' motherboard ID and the MAC address. The four are joined in that order, hashed through
    ''' GetMD5Hash and upper-cased. The result is sent with every server call and names the
    ''' per-computer FTP mail folder, so a change to any of the four values gives the computer a
    ''' different identity.
    ''' </summary>
    Public Function GetID() As String
        Dim GetIDRet As String
        Dim strID As String
        Dim clsInformation As New ModComputerInfo()
        Dim ProcessorID As String = clsInformation.GetProcessorId()
        strID = clsInformation.GetVolumeSerial("C")
        Dim MotherBoardID As String = clsInformation.GetMotherBoardID()
        Dim MACAddress As String = clsInformation.MACAddress
        GetIDRet = UCase(clsInformation.GetMD5Hash(ProcessorID & strID & MotherBoardID & MACAddress))

        Return GetIDRet
    End Function

    ''' <summary>
    ''' Fetches the semicolon-separated licence details for this computer and software. It returns
    ''' an empty string on a refusal, an error or an exception, and AddLicenceLocal checks for that
    ''' empty string before indexing into the reply.
    ''' </summary>
    Public Function GetLicence(Soft As String) As String
        Dim GetLicenceRet As String
        Try
            Using webClient As New WebClient()
                Dim nameValueCollection As New NameValueCollection() From {
                    {"Token", MakeToken()},
                    {"Soft", Soft},
                    {"IDComputer", GetID()}
                }
                Dim responseBytes As Byte() = webClient.UploadValues(Decrypt(ServeurWeb) & "/api/get_licence.php", "POST", nameValueCollection)

                Dim responsefromserver As String = (New System.Text.UTF8Encoding()).GetString(responseBytes)
                Application.DoEvents()

                Log_Write("GetLicence : " & vbCrLf & responsefromserver)
                If responsefromserver.Contains("error") OrElse responsefromserver.Contains("refused") Then
                    GetLicenceRet = String.Empty
                Else
                    GetLicenceRet = responsefromserver
                End If
            End Using
        Catch ex As Exception
            Log_Write("GetLicence : Error !!!" & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            GetLicenceRet = String.Empty
        End Try

        Return GetLicenceRet
    End Function

    ''' <summary>
    ''' Reads the licence from the registry only, without contacting the server. A missing key
    ''' leaves rkSoftware as Nothing, so the first GetValue throws. That failure, or a bad stored
    ''' date or code, is logged and sets Licence to -1. DateFinRegist keeps whatever was assigned
    ''' before the step that failed.
    ''' </summary>
    Public Sub GetRegValue(Logiciel As String)
        Try
            Using rkSoftware As RegistryKey = Registry.CurrentUser.OpenSubKey(RegKey & "\" & Logiciel, True)
                DateFinRegist = CDate(Decrypt(CStr(rkSoftware.GetValue("ID02")), RegKey))
                Licence = CInt(CStr(rkSoftware.GetValue("Licence")))
            End Using
            ' Uses the same expiry test as the end of AddLicenceLocal. It only ever sets NotRegist
            ' to True.
            If Date.Compare(DateFinRegist, Now) < 0 Then
                NotRegist = True
            End If
        Catch ex As Exception
            Log_Write(System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Licence = -1
        End Try
    End Sub

    ''' <summary>
    ''' The token is the decrypted key followed by the current local time to the hour, formatted as
    ''' year, then "-" and the month, then "-" and the day, then a space and the hour, each padded
    ''' to two digits. For example, month 3, day 5, hour 9 gives "-03-05 09". The text is passed
    ''' through ConvMD5, so the token changes every hour and every request made within the same hour
    ''' gets the same one.
    ''' </summary>
    Public Function MakeToken() As String
        Return ConvMD5(Decrypt(Clef) & Now.Year.ToString() & "-" & Now.Month.ToString().PadLeft(2, "0"c) & "-" & Now.Day.ToString().PadLeft(2, "0"c) & " " & Now.Hour.ToString().PadLeft(2, "0"c))
    End Function

    ''' <summary>
    ''' Opens the payment page by handing a GET URL to Process.Start. The details are sent as query
    ''' parameters, and each text is escaped with Uri.EscapeDataString, with Nothing turned into an
    ''' empty string first. True only means the start request did not throw; nothing about the
    ''' payment itself comes back here.
    ''' </summary>
    Public Function PayLicence(Soft As Integer, TypePay As Integer, Nom As String, Adresse As String, CPVille As String, Contact As String, eMail As String, Pays As String) As Boolean
        Dim PayLicenceRet As Boolean
        Try
            Log_Write("Pay Licence...")
            Process.Start(Decrypt(ServeurWeb) & "/api2/pay.php?Token=" & MakeToken() & "&Soft=" & Soft.ToString() & "&IDComputer=" & GetID() & "&TypePay=" & TypePay.ToString() & "&Nom=" & Uri.EscapeDataString(If(Nom, String.Empty)) & "&Adresse=" & Uri.EscapeDataString(If(Adresse, String.Empty)) & "&CPVille=" & Uri.EscapeDataString(If(CPVille, String.Empty)) & "&Contact=" & Uri.EscapeDataString(If(Contact, String.Empty)) & "&eMail=" & Uri.EscapeDataString(If(eMail, String.Empty)) & "&Pays=" & Uri.EscapeDataString(If(Pays, String.Empty)))
            PayLicenceRet = True
        Catch ex As Exception
            Log_Write(System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            PayLicenceRet = False
        End Try
        Return PayLicenceRet
    End Function

    ''' <summary>
    ''' Sends the registration details, the end date (through DateToDB) and the licence code to the
    ''' server. Only a reply containing "error" counts as failure here; unlike the other calls, a
    ''' reply with "refused" returns True.
    ''' </summary>
    Public Function UpdateLicence(Soft As String, Nom As String, Adresse As String, CPVille As String, Contact As String, eMail As String, DateEnd As Date, TypeLicence As Integer) As Boolean
        Dim UpdateLicenceRet As Boolean
        Try
            Using webClient As New WebClient()
                Dim nameValueCollection As New NameValueCollection() From {
                    {"Token", MakeToken()},
                    {"Soft", Soft},
                    {"IDComputer", GetID()}
                }
                nameValueCollection.Add("Version", "Version 1.84")
                nameValueCollection.Add("Nom", Nom)
                nameValueCollection.Add("Adresse", Adresse)
                nameValueCollection.Add("CPVille", CPVille)
                nameValueCollection.Add("Contact", Contact)
                nameValueCollection.Add("eMail", eMail)
                nameValueCollection.Add("DateEnd", DateToDB(DateEnd, False))
                nameValueCollection.Add("TypeLicence", CStr(TypeLicence))
                nameValueCollection.Add("Langue", Params.Langage)
                Dim responseBytes As Byte() = webClient.UploadValues(Decrypt(ServeurWeb) & "/api/mod_licence.php", "POST", nameValueCollection)

                Dim responsefromserver As String = (New System.Text.UTF8Encoding()).GetString(responseBytes)
                Application.DoEvents()

                Log_Write("UpdateLicence : " & vbCrLf & responsefromserver & vbCrLf & "Licence : " & CStr(TypeLicence))
                If responsefromserver.Contains("error") Then
                    UpdateLicenceRet = False
                Else
                    UpdateLicenceRet = True
                End If
            End Using
        Catch ex As Exception
            Log_Write("UpdateLicence : Error !!!" & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            UpdateLicenceRet = False
        End Try
        Return UpdateLicenceRet
    End Function

    ''' <summary>Clock records entered on the web portal: rows "&lt;br&gt;", fields "&lt;Champ&gt;"; "" on failure.</summary>
    Public Function GetData() As String
        ' The address constant is passed still encrypted, because GetWeb decrypts it. The last two
        ' arguments only label the log lines.
        Return GetWeb(GetDtWeb, "Get Data Web", "GetData")
    End Function

    ''' <summary>Web accounts of the staff: rows "&lt;br&gt;", fields "&lt;Champ&gt;"; "" on failure.</summary>
    Public Function GetUserWeb() As String
        Return GetWeb(GetUserDtWeb, "Get User Web", "GetUserWeb")
    End Function

    ''' <summary>Posts the token and this computer's ID to the (encrypted) address and returns the reply; "" on failure.</summary>
    Private Function GetWeb(Adresse As String, Titre As String, Nom As String) As String
        Dim GetWebRet As String
        Try
            Using webClient As New WebClient()
                Dim nameValueCollection As New NameValueCollection() From {
                    {"Token", MakeToken()},
                    {"IDComputer", GetID()}
                }
                Dim responseBytes As Byte() = webClient.UploadValues(Decrypt(Adresse), "POST", nameValueCollection)

                Dim responsefromserver As String = (New System.Text.UTF8Encoding()).GetString(responseBytes)
                Application.DoEvents()
                Log_Write(Titre & " :  " & responsefromserver)
                If responsefromserver.Contains("error") OrElse responsefromserver.Contains("refused") Then
                    GetWebRet = String.Empty
                Else
                    GetWebRet = responsefromserver
                End If
            End Using
        Catch ex As Exception
            Log_Write(Titre & " : Error !!!" & vbCrLf & Nom & " : " & ex.Message)
            GetWebRet = String.Empty
        End Try
        Return GetWebRet
    End Function

    ''' <summary>
    ''' Posts one clock record, keyed by IDData and by the computer ID, to the portal. Both dates go
    ''' through DateToDB with True, unlike the False used for UpdateLicence's end date. True means
    ''' the reply contained neither "error" nor "refused" and no exception was thrown.
    ''' </summary>
    Public Function SendDataWeb(IDData As Integer, User As Integer, Debut As Date, Fin As Date, TypeValue As String, Type As Integer, Designation As String) As Boolean
        Dim SendDataWebRet As Boolean
        Try
            Using webClient As New WebClient()
                Dim nameValueCollection As New NameValueCollection() From {
                    {"Token", MakeToken()},
                    {"IDData", CStr(IDData)},
                    {"User", CStr(User)},
                    {"Debut", DateToDB(Debut, True)},
                    {"Fin", DateToDB(Fin, True)},
                    {"Type", CStr(Type)},
                    {"TypeValue", TypeValue},
                    {"Designation", Designation},
                    {"IDComputer", GetID()}
                }
                Dim responseBytes As Byte() = webClient.UploadValues(Decrypt(AddDtWeb), "POST", nameValueCollection)

                Dim responsefromserver As String = (New System.Text.UTF8Encoding()).GetString(responseBytes)
                Application.DoEvents()
                Log_Write("Add Data Web :  " & responsefromserver & vbCrLf & "User : " & CStr(User) & vbCrLf & "Date : " & Debut.ToShortDateString() & " " & Debut.ToShortTimeString())
                If responsefromserver.Contains("error") OrElse responsefromserver.Contains("refused") Then
                    SendDataWebRet = False
                Else
                    SendDataWebRet = True
                End If
            End Using
        Catch ex As Exception
            Log_Write("Add Data Web : Error !!!" & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            SendDataWebRet = False
        End Try
        Return SendDataWebRet
    End Function

    ''' <summary>
    ''' Posts one staff account to the portal. Picture is sent as given, as an ordinary form field.
    ''' The success rule is the same as in SendDataWeb. Failures are logged under the "Add Data Web"
    ''' label.
    ''' </summary>
    Public Function SendUserWeb(IDUser As Integer, Name As String, Service As String, Mail As String, Statut As Integer, Picture As String, UserType As Integer) As Boolean
        Dim SendUserWebRet As Boolean
        Try
            Using webClient As New WebClient()
                Dim nameValueCollection As New NameValueCollection() From {
                    {"Token", MakeToken()},
                    {"IDUser", CStr(IDUser)},
                    {"Name", Name},
                    {"Service", Service},
                    {"Mail", Mail},
                    {"Statut", CStr(Statut)},
                    {"Picture", Picture},
                    {"UserType", CStr(UserType)},
                    {"IDComputer", GetID()}
                }
                Dim responseBytes As Byte() = webClient.UploadValues(Decrypt(AddUserWeb), "POST", nameValueCollection)

                Dim responsefromserver As String = (New System.Text.UTF8Encoding()).GetString(responseBytes)
                Application.DoEvents()
                Log_Write("Add User Web :  " & responsefromserver & vbCrLf & "User : " & Name)
                If responsefromserver.Contains("error") OrElse responsefromserver.Contains("refused") Then
                    SendUserWebRet = False
                Else
                    SendUserWebRet = True
                End If
            End Using
        Catch ex As Exception
            Log_Write("Add Data Web : Error !!!" & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            SendUserWebRet = False
        End Try
        Return SendUserWebRet
    End Function

    ''' <summary>
    ''' Asks the portal to delete one record, identified by IDData together with this computer's ID.
    ''' GetID is called again for the log line, which recomputes the hardware identifier.
    ''' </summary>
    Public Function DelOneDataWeb(IDData As Integer) As Boolean
        Dim DelOneDataWebRet As Boolean
        Try
            Using webClient As New WebClient()
                Dim nameValueCollection As New NameValueCollection() From {
                    {"Token", MakeToken()},
                    {"IDData", CStr(IDData)},
                    {"IDComputer", GetID()}
                }
                Dim responseBytes As Byte() = webClient.UploadValues(Decrypt(DelOneWeb), "POST", nameValueCollection)

                Dim responsefromserver As String = (New System.Text.UTF8Encoding()).GetString(responseBytes)
                Application.DoEvents()
                Log_Write("Del One Data Web :  " & responsefromserver & vbCrLf & "ID Computer : " & GetID() & vbCrLf & "ID : " & CStr(IDData))
                If responsefromserver.Contains("error") OrElse responsefromserver.Contains("refused") Then
                    DelOneDataWebRet = False
                Else
                    DelOneDataWebRet = True
                End If
            End Using
        Catch ex As Exception
            Log_Write("Del One Data Web : Error !!!" & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            DelOneDataWebRet = False
        End Try
        Return DelOneDataWebRet
    End Function

    ''' <summary>
    ''' Asks the portal to delete the records tied to this computer's ID. Only the token and the ID
    ''' are sent, so nothing here limits the deletion to particular records.
    ''' </summary>
    Public Function DelDataWeb() As Boolean
        Dim DelDataWebRet As Boolean
        Try
            Using webClient As New WebClient()
                Dim nameValueCollection As New NameValueCollection() From {
                    {"Token", MakeToken()},
                    {"IDComputer", GetID()}
                }
                Dim responseBytes As Byte() = webClient.UploadValues(Decrypt(DelDtWeb), "POST", nameValueCollection)

                Dim responsefromserver As String = (New System.Text.UTF8Encoding()).GetString(responseBytes)
                Application.DoEvents()
                Log_Write("Del Data Web :  " & responsefromserver & vbCrLf & "ID : " & GetID())
                If responsefromserver.Contains("error") OrElse responsefromserver.Contains("refused") Then
                    DelDataWebRet = False
                Else
                    DelDataWebRet = True
                End If
            End Using
        Catch ex As Exception
            Log_Write("Del Data Web : Error !!!" & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            DelDataWebRet = False
        End Try
        Return DelDataWebRet
    End Function

    ''' <summary>
    ''' Sends a mail through the server's mail page. Attachments are not posted with the request.
    ''' Each file in Pieces is first uploaded to a per-computer FTP folder, and only the file names
    ''' are sent, joined by "|". DeleteFTPMails removes that folder afterwards. Passing Nothing for
    ''' ToMail or Pieces throws on Count, and the Catch returns False.
    ''' </summary>
    Public Function SendEmail(Soft As String, DeMail As String, ToMail As Collection(Of String), ObjetMail As String, Message As String, Pieces As Collection(Of String)) As Boolean
        Dim SendEmailRet As Boolean
        Try
            Dim strDest As String = String.Empty

            ' Joins the recipients with "|". For example, "a" and "b" give "a|b|", and the next
            ' line trims the result to "a|b". An empty collection leaves the text empty.
            For intI As Integer = 0 To ToMail.Count - 1
                strDest = strDest & ToMail(intI) & "|"
            Next
            If Len(strDest) > 0 Then strDest = strDest.Substring(0, Len(strDest) - 1)

            Dim strFichier As String = String.Empty
            If Pieces.Count > 0 Then
                Using mFTP As New FtpClient(Decrypt(Serveur_FTP))
                    mFTP.Credentials = New NetworkCredential(Decrypt(Login_FTP), Decrypt(Pass_FTP))
                    mFTP.Connect()
                    ' The folder name is the decrypted mail folder followed by GetID and "/", so
                    ' each computer's attachments stay apart. Two files with the same name
                    ' overwrite each other because of FtpRemoteExists.Overwrite.
                    Dim strRepFTPIDEmail As String = Decrypt(Adresse_FTP_Mail) & GetID() & "/"
                    If Not mFTP.DirectoryExists(strRepFTPIDEmail) Then
                        mFTP.CreateDirectory(strRepFTPIDEmail)
                        mFTP.SetFilePermissions(strRepFTPIDEmail, 777)
                    End If
                    For intFiles As Integer = 0 To Pieces.Count - 1
                        Dim clsFile As New FileInfo(Pieces(intFiles))
                        strFichier = strFichier & clsFile.Name & "|"
                        ' The upload runs as a task. The loop below pumps window messages until it
                        ' completes, keeping the form responsive. The task's result is not read,
                        ' and with FtpVerify.None no verification of the upload is requested.
                        Dim Upload = mFTP.UploadFileAsync(Pieces(intFiles), strRepFTPIDEmail & clsFile.Name, FtpRemoteExists.Overwrite, False, FtpVerify.None)
                        While Not Upload.IsCompleted
                            Application.DoEvents()
                        End While
                        ' Permissions are set after the upload has finished, because the remote
                        ' file exists only from then on.
                        mFTP.SetFilePermissions(strRepFTPIDEmail & clsFile.Name, 777)
                    Next

                    If Len(strFichier) > 0 Then strFichier = strFichier.Substring(0, Len(strFichier) - 1)
                End Using
            End If

            ' Replaces the apostrophe and nine accented lower-case letters with HTML entities, so
            ' both message fields sent below carry those entities. Upper-case accented letters are
            ' left as they are.
            Message = Message.Replace("'", "&rsquo;").Replace("à", "&agrave;").Replace("é", "&eacute;").Replace("è", "&egrave;").Replace("ê", "&ecirc;").Replace("ç", "&ccedil;").Replace("æ", "&aelig;").Replace("î", "&icirc;").Replace("ô", "&ocirc;").Replace("ù", "&ugrave;")
            ' The plain-text version is derived after the entity replacement, so it keeps those
            ' entities. Only "<br>" becomes a line break.
            Dim MessageTextOnly As String = Message.Replace("<br>", vbCrLf)
            Using webClient As New WebClient()
                Dim nameValueCollection As New NameValueCollection() From {
                    {"Token", MakeToken()},
                    {"Soft", Soft},
                    {"IDComputer", GetID()},
                    {"emailfrom", DeMail},
                    {"emailto", strDest},
                    {"objet", ObjetMail},
                    {"messagehtml", Message},
                    {"messagenohtml", MessageTextOnly},
                    {"fichier", strFichier}
                }
                Dim responseBytes As Byte() = webClient.UploadValues(Decrypt(SendMailPost), "POST", nameValueCollection)
                Dim responsefromserver As String = (New System.Text.UTF8Encoding()).GetString(responseBytes)
                Application.DoEvents()
                Log_Write("Send Mail : " & vbCrLf & responsefromserver)
                ' Unlike the other calls, success here needs the word "ok" somewhere in the reply,
                ' rather than the absence of "error". The second log line below repeats the reply
                ' already logged above.
                If responsefromserver.Contains("ok") Then
                    SendEmailRet = True
                Else
                    Log_Write("Send Mail : " & vbCrLf & responsefromserver)
                    SendEmailRet = False
                End If
            End Using

        Catch ex As Exception
            Log_Write("Send Mail : Error !!!" & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            SendEmailRet = False
        End Try
        Return SendEmailRet
    End Function

    ''' <summary>
    ''' Removes this computer's FTP attachment folder and everything in it when the folder exists.
    ''' There is no Try here, so a connection or delete failure reaches the caller.
    ''' </summary>
    Public Sub DeleteFTPMails()
        Using mFTP As New FtpClient(Decrypt(Serveur_FTP))
            mFTP.Credentials = New NetworkCredential(Decrypt(Login_FTP), Decrypt(Pass_FTP))
            mFTP.Connect()
            ' GetID and Decrypt are recomputed for each use; the same path is built for the
            ' existence test and for the delete.
            If mFTP.DirectoryExists(Decrypt(Adresse_FTP_Mail) & GetID() & "/") Then
                mFTP.DeleteDirectory(Decrypt(Adresse_FTP_Mail) & GetID() & "/")
                Log_Write("Delete Files Temp FTP Mail.")
            Else
                Log_Write("Nothing to Delete Temp FTP Mail.")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Asks wininet whether the machine is online. Where wininet does not exist (Mono off Windows)
    ''' the call throws, and the answer is False.
    ''' </summary>
    Public Function CheckForInternetConnection() As Boolean
        Dim CheckForInternetConnectionRet As Boolean
        Dim Flags As Integer = InternetConnectionIsConfigured

        Try
            ' A return of 1 counts as online. Any other value, or a thrown exception, gives False.
            ' The flags written back by wininet are not read.
            If InternetGetConnectedState(Flags, 0) = 1 Then
                CheckForInternetConnectionRet = True
            Else
                CheckForInternetConnectionRet = False
            End If
        Catch ex As Exception
            CheckForInternetConnectionRet = False
        End Try

        Return CheckForInternetConnectionRet
    End Function

    ''' <summary>
    ''' Returns True when System.Net.Mail.MailAddress accepts the text. Null, empty or malformed
    ''' text makes the constructor throw; the error is logged and False is returned. Forms with a
    ''' display name, such as "Name &lt;user@host&gt;", are also accepted, because MailAddress
    ''' parses them.
    ''' </summary>
    Public Function ValidateEmail(strCheck As String) As Boolean
        Try
            Dim Adresse As New System.Net.Mail.MailAddress(strCheck)
        Catch ex As Exception
            Log_Write(System.Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Return False
        End Try
        Return True
    End Function

End Module
End Namespace
