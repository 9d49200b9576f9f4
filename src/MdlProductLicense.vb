' Acts as a command-line launcher for license tasks. Main reads a pipe-separated argument string
' and fills one shared MsgAppInfo settings object with the version, key, file, folder and
' localized texts. It then hands the license work to a background thread. That thread makes sure
' the settings folder exists and checks that a PCDLRN process is running; depending on the second
' argument it reads the license and writes a ten-line result file, shows the license details, or
' writes a license request file through the License class. GetLangList supplies 55 texts per
' language in a fixed order, and Main copies them into MsgAppInfo by index, so the two must stay
' aligned. All state passes through module-level fields, which Main must finish setting before the
' thread starts.
Imports System.Threading
Imports System.Runtime.CompilerServices
Imports System.IO
Imports System.IO.Directory
Imports System.IO.Path
Imports System.IO.File
Imports Engine_PCDLRN

Module MdlProductLicense

    ''' <summary>
    ''' Holds the PCDLRN application COM reference in the module field Pcd; only ShowPcd assigns it.
    ''' </summary>
    Structure PCD_
        Public App As PCDLRN.Application
    End Structure

    Public Pcd As PCD_

    Public sCase As String = String.Empty
    ''' <summary>
    ''' Raw argument text from Command(); when it is blank or only spaces, Main configures nothing
    ''' and starts no thread, so the program just ends.
    ''' </summary>
    Public Arguments As String = String.Empty
    ''' <summary>
    ''' Starts as the executable folder; Main replaces it with the settings folder plus a trailing
    ''' backslash before CheckLicense writes its result file there.
    ''' </summary>
    Public OutPath As String = Application.StartupPath

    Public LicenseValid As License.LicenseInfos
    ''' <summary>
    ''' Shared License instance used for reading, showing and requesting, so all three work on the
    ''' same object across the worker thread's calls.
    ''' </summary>
    Public MyLicense As New License
    ''' <summary>
    ''' Two-letter code passed to GetLangList, where only DE (or its alias GE) selects German and
    ''' anything else selects English; argument seven overrides it.
    ''' </summary>
    Public UsedLanguage As String = "EN" 'use the language which uses the user

    ''' <summary>
    ''' The WinAMS installation could run under an Administrator account. With this bool we can check this later.
    ''' </summary>
    Public IsAppAdmin As Boolean
    Public PcdTitleNotDetected As Boolean
    ''' <summary>
    ''' Every call into License receives this same object, so the values Main assigns here are
    ''' exactly what the library sees on the worker thread.
    ''' </summary>
    Public MsgAppInfo As New License.MSGBoxComments_ApplicationInformations
    ''' <summary>
    ''' Pipe-split arguments kept for the worker thread, where index 1 selects the command. It stays
    ''' Nothing on a blank command line, but the thread is never started in that case.
    ''' </summary>
    Private sArgumente As System.Array
    ''' <summary>
    ''' Receives the localized texts in the fixed order produced by GetLangList; Main reads indexes
    ''' 0 through 54 from it.
    ''' </summary>
    Private usedLang As New List(Of String)
    ''' <summary>
    ''' Created and started by Main. Threads are foreground by default, so the process stays alive
    ''' after Main returns until ReadAndShowSettings finishes.
    ''' </summary>
    Private ReadAndShowSettingsThread As Thread

    ''' <summary>
    ''' Entry point. It fills MsgAppInfo in a fixed order (argument values, folders, texts, layout)
    ''' and only then starts ReadAndShowSettings on a new thread. Any exception while parsing, such
    ''' as a non-numeric version, shows an error box, and no thread is started.
    ''' </summary>
    Sub Main()
        Try
            ' Ends the process without any message when either library file is missing from the
            ' executable's folder, before any argument is read.
            If Not System.IO.File.Exists(Application.StartupPath & "\Engine.dll") Then End
            If Not System.IO.File.Exists(Application.StartupPath & "\Engine_PCDLRN.dll") Then End

            ' Command() returns everything after the executable name as one string. Fields are
            ' separated by "|", e.g. "5|C|Title|25|lic.dat|C:\Settings|DE|True" for version,
            ' command, title, key, file, folder, language and admin flag.
            Arguments = Command()
            If Arguments.Trim <> "" Then
                ' Split keeps empty fields, so "5||Title" yields three entries with an empty
                ' command at index 1, which later matches no command.
                Dim args As String() = Arguments.Split("|"c)
                sArgumente = args
                With MsgAppInfo
                    ' A single field means the whole command line is the major version, and the
                    ' other values take the built-in defaults. With one field the worker thread
                    ' later finds no command at index 1 and does nothing beyond the process check.
                    Select Case args.Length
                        Case 1
                            ' CInt throws on non-numeric text such as "abc", which lands in the
                            ' Catch at the end of Main; "5" gives version 5.
                            .ApplicationMajorVersion = CInt(Command())
                            .LicenseOrLicenseRequestFile = "PCDKP_NET_license.dat"
                            .SoftwareCodeKey = 25
                            .CommentTitle = "Kugelplatten Programm"
                            ' Default settings folder under the common application data folder,
                            ' already ending with a backslash.
                            .FolderAlleUserSettings = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Contoso\"
                        ' Two or more fields are read by position, and any trailing field left out
                        ' keeps its current value. For example, "5|R" sets only the version and
                        ' the command, leaving title, key, file and folder untouched.
                        Case Else
                            .ApplicationMajorVersion = CInt(args(0))
                            If args.Length > 1 Then sCase = args(1)                             'Command to read the license or request a license file
                            If args.Length > 2 Then .CommentTitle = args(2)                     'Title of the message boxes
                            If args.Length > 3 Then .SoftwareCodeKey = CInt(args(3))            'SoftwareCodeKey
                            If args.Length > 4 Then .LicenseOrLicenseRequestFile = args(4)      'License or license request file
                            If args.Length > 5 Then .FolderAlleUserSettings = args(5)
                            If args.Length > 6 Then UsedLanguage = args(6)
                            ' CBool accepts "True" or "False" and numeric text (where "0" is
                            ' False); any other text throws and reaches the Catch.
                            If args.Length > 7 Then IsAppAdmin = CBool(args(7))
                    End Select

                    'More settings are done in the library
                    'Not visible on user interface
                    If .FolderAlleUserSettings = String.Empty Then .FolderAlleUserSettings = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Contoso\"
                    ' VB's = treats Nothing like an empty string, so the default on the previous
                    ' line also covers a folder that was never set. OutPath copies the folder and
                    ' gets a trailing backslash here, while the folder field itself is normalized
                    ' later on the worker thread.
                    OutPath = .FolderAlleUserSettings
                    If Not OutPath.EndsWith("\") Then OutPath += "\"
                    .CodeKeyForReadLicenseOrLicenseRequest = 100
                    ' Application folder, normalized below to end with a backslash like OutPath.
                    .ApplicationPath = Application.StartupPath
                    If Not .ApplicationPath.EndsWith("\") Then .ApplicationPath += "\"

                    'Get all texts from the function below -> GetLangList
                    'Necessary to set all texts in English or German
                    usedLang = GetLangList(UsedLanguage, usedLang)
                    ' GetLangList appends to the list it is given; usedLang starts empty and this
                    ' is its only call, so the texts sit at indexes 0 to 54. Each index used below
                    ' must match the position of its text in GetLangList, and inserting a text
                    ' there shifts every later index.
                    .CommentApplicationMajorVersionIsHigherThanInLicense = usedLang(0) 'from function
                    .CommentExpiryDateExceeded = usedLang(1)                           'from function
                    .CommentExpiryDateWillBeExceeded1 = usedLang(2)                    'from function
                    .CommentExpiryDateExceeded = usedLang(3)                           'from function
                    .CommentExpiryDateWillBeExceeded2 = usedLang(4)                    'from function
                    .CommentFalsePortlockID = usedLang(5)                              'from function
                    .CommentFalseSoftwareCodeKey = usedLang(6)                         'from function
                    .CommentItIsNotALicenseFile = usedLang(7)                          'from function
                    ' Index 8 is the text of the warning shown by ReadAndShowSettings when no
                    ' PCDLRN process is found.
                    .MSGBOXInfoPCDMISHasToBeStarted = usedLang(8)                      'from function

                    'Set all strings needed for the dialog to create a license or license request
                    With .LanguageStrings
                        ' Indexes 9 to 11 feed the license-information texts and 12 to 28 the
                        ' seventeen request-dialog texts, in the same order they are added in
                        ' GetLangList.
                        .Lizenz1 = usedLang(9)                                         'from function
                        .Lizenz2 = usedLang(10)                                        'from function
                        .Lizenz3 = usedLang(11)                                        'from function
                        .LicenseRequest1 = usedLang(12)                                'from function
                        .LicenseRequest2 = usedLang(13)                                'from function
                        .LicenseRequest3 = usedLang(14)                                'from function
                        .LicenseRequest4 = usedLang(15)                                'from function
                        .LicenseRequest5 = usedLang(16)                                'from function
                        .LicenseRequest6 = usedLang(17)                                'from function
                        .LicenseRequest7 = usedLang(18)                                'from function
                        .LicenseRequest8 = usedLang(19)                                'from function
                        .LicenseRequest9 = usedLang(20)                                'from function
                        .LicenseRequest10 = usedLang(21)                               'from function
                        .LicenseRequest11 = usedLang(22)                               'from function
                        .LicenseRequest12 = usedLang(23)                               'from function
                        .LicenseRequest13 = usedLang(24)                               'from function
                        .LicenseRequest14 = usedLang(25)                               'from function
                        .LicenseRequest15 = usedLang(26)                               'from function
                        .LicenseRequest16 = usedLang(27)                               'from function
                        .LicenseRequest17 = usedLang(28)                               'from function
                        ' Starts a new, empty options list on every run.
                        .AdditionalOptions = New List(Of String)

                        'Dialog which will show the information about this application 
                        'Strings which will be shown in the dialog
                        .InfoUeber0 = usedLang(29)                                     'from function
                        ' With InfoUeber0 taking index 29, InfoUeber1 to InfoUeber25 take 30 to
                        ' 54, the last index GetLangList provides. A higher index would throw
                        ' ArgumentOutOfRangeException into the Catch, and then no thread would
                        ' start.
                        .InfoUeber1 = usedLang(30)                                     'from function
                        .InfoUeber2 = usedLang(31)                                     'from function
                        .InfoUeber3 = usedLang(32)                                     'from function
                        .InfoUeber4 = usedLang(33)                                     'from function
                        .InfoUeber5 = usedLang(34)                                     'from function
                        .InfoUeber6 = usedLang(35)                                     'from function
                        .InfoUeber7 = usedLang(36)                                     'from function
                        .InfoUeber8 = usedLang(37)                                     'from function
                        .InfoUeber9 = usedLang(38)                                     'from function
                        .InfoUeber10 = usedLang(39)                                    'from function
                        .InfoUeber11 = usedLang(40)                                    'from function
                        .InfoUeber12 = usedLang(41)                                    'from function
                        .InfoUeber13 = usedLang(42)                                    'from function
                        .InfoUeber14 = usedLang(43)                                    'from function
                        .InfoUeber15 = usedLang(44)                                    'from function
                        .InfoUeber16 = usedLang(45)                                    'from function
                        .InfoUeber17 = usedLang(46)                                    'from function
                        .InfoUeber18 = usedLang(47)                                    'from function
                        .InfoUeber19 = usedLang(48)                                    'from function
                        .InfoUeber20 = usedLang(49)                                    'from function
                        .InfoUeber21 = usedLang(50)                                    'from function
                        .InfoUeber22 = usedLang(51)                                    'from function
                        .InfoUeber23 = usedLang(52)                                    'from function
                        .InfoUeber24 = usedLang(53)                                    'from function
                        .InfoUeber25 = usedLang(54)                                    'from function
                        ' CStr(False) yields the text "False".
                        .InfoUeberIsBETAVersion = CStr(False)
                        .InfoUeberUsedCPU = "x86"
                    End With
                    ' No owner form is passed to the library dialogs.
                    .MainForm = Nothing
                    .PictureLogo = My.Resources.Hexagon_MI_RGB_hires_VB6
                    .PictureAdditional = Nothing
                    .Window.Top = 0                                            'Window it is visible on screen
                    .Window.Left = 0                                           'Window it is visible on screen
                    .LayoutOptionLight = True                                   'use the light version?
                    ' Started only after every MsgAppInfo field is set, because the thread reads
                    ' them immediately. Main then returns without waiting for the thread.
                    ReadAndShowSettingsThread = New System.Threading.Thread(AddressOf ReadAndShowSettings)
                    ReadAndShowSettingsThread.Start()
                End With

            End If

        Catch ex As Exception
            ' Error box for any parsing or setup failure. A new TopMost form is passed as owner so
            ' the box opens above other windows, since this program has no main form of its own.
            MessageBox.Show(New Form With {.TopMost = True}, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It ensures the settings folder exists, then acts only if a PCDLRN
    ''' process exists, dispatching on the upper-cased second argument. Results go to a file or to a
    ''' library dialog, and errors go to a message box.
    ''' </summary>
    Sub ReadAndShowSettings()
        Try
            Try
                ' CreateDirectory also creates any missing parent folders along the path.
                If Not System.IO.Directory.Exists(MsgAppInfo.FolderAlleUserSettings) Then System.IO.Directory.CreateDirectory(MsgAppInfo.FolderAlleUserSettings)
            Catch ex As UnauthorizedAccessException
                ' Lacking the rights to create the folder ends the whole process right after the
                ' message, so no license step runs.
                MessageBox.Show(New Form With {.TopMost = True}, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End Try
            ' Adds the trailing backslash an argument-supplied folder may lack; the default set in
            ' Main already ends with one.
            If Not MsgAppInfo.FolderAlleUserSettings.EndsWith("\") Then MsgAppInfo.FolderAlleUserSettings += "\"

            ' Every command depends on PCDLRN running; otherwise only the localized warning is
            ' shown and nothing is read or written.
            Select Case AppIsRunning("PCDLRN")
                Case True
                    ' With only one argument there is no command, so nothing further happens.
                    If sArgumente.Length > 1 Then
                        Select Case sArgumente(1).ToUpper
                            Case "C", "I" 'Controll the license
                                LicenseValid = MyLicense.ReadLicenseOrLicenseRequestFile(MsgAppInfo)
                        End Select

                        ' Second dispatch, run after the read. Upper-casing lets "c", "i" and "r"
                        ' work too, and any other value does nothing.
                        Select Case sArgumente(1).ToUpper
                            Case "C" 'Write file which tells MSC migration if the license is valid or not
                                CheckLicense()
                            Case "I" 'Show license information which are encrypted in license file
                                ' An invalid license shows nothing from this branch.
                                If LicenseValid.Valid Then InfoLicense()
                            Case "R" 'Write a license request file
                                RequestLicense()
                        End Select
                    End If
                Case Else
                    MessageBox.Show(New Form With {.TopMost = True}, MsgAppInfo.MSGBOXInfoPCDMISHasToBeStarted, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Select
        Catch ex As Exception
            ' Catches failures from the license read or the dispatch that the helper methods do
            ' not handle themselves.
            MessageBox.Show(New Form With {.TopMost = True}, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Writes AusgangParameter.liz as ten lines in a fixed order so a reader can take values by
    ''' line position. An invalid license still writes ten lines, all "False", so the file always
    ''' has the same shape.
    ''' </summary>
    Private Sub CheckLicense()
        Try
            With LicenseValid
                Dim str() As String
                Select Case .Valid
                    Case True
                        ' The license counts as a demo only when the order number equals "Demo
                        ' license" exactly, since Equals is case-sensitive.
                        Dim IsDemoLic As String = "False"
                        If .OrderNumber.Equals("Demo license") Then
                            IsDemoLic = "True"
                        End If
                        ' Line order: valid flag, demo flag, dongle ID, order number, version,
                        ' type, volume, expiry date, customer name, plant. A demo license, for
                        ' example, starts with "True" and "True". A Nothing field makes ToString
                        ' throw into the Catch, and then no file is written.
                        str = {.Valid.ToString, IsDemoLic, .DongleID.ToString, .OrderNumber.ToString, .Version.ToString, .Type.ToString, .Volume.ToString, .ExpiryDate.ToString, .CustomerName.ToString, .Plant.ToString}
                    Case Else
                        str = {"False", "False", "False", "False", "False", "False", "False", "False", "False", "False"}
                End Select
                ' WriteAllLines creates the file or overwrites it, so a result from a previous run
                ' never remains mixed in.
                System.IO.File.WriteAllLines(OutPath & "\AusgangParameter.liz", str)

            End With
        Catch ex As Exception
            ' Shows a fixed text, without the exception detail and without the TopMost owner used
            ' elsewhere.
            MessageBox.Show("Error CheckLicense Sub", Application.ProductName, MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the license details dialog through MyLicense using MsgAppInfo. It is called only after
    ''' a valid read, and any exception ends the call without a message.
    ''' </summary>
    Private Sub InfoLicense()
        Try
            MyLicense.ShowLicenseInformations(MsgAppInfo)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes a request file through MyLicense using MsgAppInfo's file name, folder and texts; any
    ''' exception ends the call without a message.
    ''' </summary>
    Private Sub RequestLicense()
        Try
            With MyLicense
                .WriteLicenseRequestFile(MsgAppInfo)
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows the about dialog, built from the InfoUeber texts, through a fresh License instance
    ''' rather than MyLicense.
    ''' </summary>
    Private Sub InfoAbout()
        Try
            Dim NewLicense As New License
            With NewLicense
                .ShowApplicationInfos(MsgAppInfo)
            End With
        Catch ex As Exception


        End Try
    End Sub

    ''' <summary>
    ''' Returns True when GetProcessesByName finds at least one process with that name, given
    ''' without ".exe". On an exception it shows the message and falls through to False, so the
    ''' caller then reports that PCDLRN has to be started.
    ''' </summary>
    Private Function AppIsRunning(ProcessName As String) As Boolean
        Try
            Dim Processes As Process() = System.Diagnostics.Process.GetProcessesByName(ProcessName)
            Return Processes?.Length > 0
        Catch ex As Exception
            MessageBox.Show(New Form With {.TopMost = True}, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Reached only after an exception.
        Return False
    End Function

    ''' <summary>
    ''' Binds Pcd.App to a PCDLRN.Application COM object through GetObject, then waits for it to be
    ''' ready; any error is shown in a TopMost message box.
    ''' </summary>
    Private Function ShowPcd() As Boolean
        Try
            Pcd.App = GetObject("", "PCDLRN.Application")
            If Pcd.App IsNot Nothing Then
                ' Called only when the binding returned an object.
                Pcd.App.WaitUntilReady(100)
            End If
        Catch ex As Exception
            MessageBox.Show(New Form With {.TopMost = True}, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Builds the 55 texts for one language, appending them to LangList and returning that same
    ''' list. The code is normalized first: "German" becomes "Ge" and then German, "de-AT" becomes
    ''' "de" and German, and "fr" gives English. Both branches must add the same number of texts in
    ''' the same order, because Main reads them by index.
    ''' </summary>
    Private Function GetLangList(ByVal MyLang As String, ByVal LangList As List(Of String)) As List(Of String)
        Try
            'Provide all texts for all languages -> one language for this function actually "in use"
            If MyLang.Length < 2 Then MyLang = "en"
            ' Keeps the first two characters. A Nothing MyLang already fails on .Length in the
            ' previous line, reaches the Catch and returns the list unfilled, so Main's first
            ' index read then throws.
            MyLang = Left(MyLang, 2)
            ' "GE" is accepted as an alias for German.
            If MyLang.ToUpper = "GE" Then MyLang = "de"
            With LangList
                ' Upper-casing lets "de", "De" and "DE" all select German.
                Select Case MyLang.ToUpper
                    Case "DE"
                        ' German texts: indexes 0 to 8 are messages, 9 to 28 the license and
                        ' request dialogs, and 29 to 54 the about dialog.
                        .Add("Die von Ihnen verwendete Lizenz passt nicht zum Produkt")                                                                                                                                                                         'usedLang(0)
                        .Add("Gültigkeitsdatum ist überschritten")                                                                                                                                                                                              'usedLang(1)
                        .Add("Die Lizenz läuft ab In ")                                                                                                                                                                                                         'usedLang(2)
                        .Add("Die Lizenz ist abgelaufen seit ")                                                                                                                                                                                                 'usedLang(3)
                        .Add(" Tag(e).")                                                                                                                                                                                                                        'usedLang(4)
                        .Add("Portlock ID stimmt nicht mit der Lizenz überein")                                                                                                                                                                                 'usedLang(5)
                        .Add("Falscher Software-Code-Schlüssel")                                                                                                                                                                                                'usedLang(6)
                        .Add("Es ist keine gültige Lizenzdatei")                                                                                                                                                                                                'usedLang(7)
                        .Add("PC-DMIS muss gestartet sein!")                                                                                                                                                                                                    'usedLang(8)
                        ' Index 9, the first of the dialog texts Main assigns to the
                        ' LanguageStrings fields.
                        .Add("Lizenzinformationen für:")
                        .Add("OK")
                        .Add("Lizenzanfrage erzeugen")
                        .Add("Lizenzanfrage")
                        .Add("Kundendaten")
                        .Add("Firmenname")
                        .Add("Ort")
                        .Add("Lizenztyp")
                        .Add("Zeitlich begrenzte Lizenz (Demo)")
                        .Add("Zeitlich unbegrenzte Lizenz")
                        .Add("Auftragsnummer")
                        .Add("Bitte senden Sie Ihre Lizenzanfrage an die E-Mail Adresse software.license@contoso.example")
                        .Add("Datei erstellen")
                        .Add("Beenden")
                        .Add("Zusätzliche Angaben")
                        .Add("Einzelplatz")
                        .Add("Floating")
                        .Add("Zeitlich begrenzte Lizenz (Abo)")
                        .Add("Straße")
                        .Add("PLZ")
                        .Add("Info über ...")                                                                                                                                                                                                               'usedLang(29)
                        .Add("OK")                                                                                                                                                                                                                          'usedLang(30)
                        .Add("Allgemeineine Informationen")                                                                                                                                                                                                 'usedLang(31)
                        .Add("Lizenzinformationen")                                                                                                                                                                                                         'usedLang(32)
                        .Add("Lizenz für")                                                                                                                                                                                                                  'usedLang(33)
                        .Add("Ort")                                                                                                                                                                                                                         'usedLang(34)
                        .Add("Lizenzart")                                                                                                                                                                                                                   'usedLang(35)
                        .Add("Ablaufdatum")                                                                                                                                                                                                                 'usedLang(36)
                        .Add("Lizenz")                                                                                                                                                                                                                      'usedLang(37)
                        .Add("Auftragsnummer")                                                                                                                                                                                                              'usedLang(38)
                        .Add("Lizenzversion")                                                                                                                                                                                                               'usedLang(39)
                        .Add("Lizenzumfang")                                                                                                                                                                                                                'usedLang(40)
                        .Add("Einzelplatzlizenz")                                                                                                                                                                                                           'usedLang(41)
                        .Add("Werkslizenz")                                                                                                                                                                                                                 'usedLang(42)
                        .Add("Konzernlizenz")                                                                                                                                                                                                               'usedLang(43)
                        .Add("Zeitlich begrenzte Lizenz (Demo)")                                                                                                                                                                                            'usedLang(44)
                        .Add("Zeitlich unbegrenzte Lizenz")                                                                                                                                                                                                 'usedLang(45)
                        .Add("unbegrenzt")                                                                                                                                                                                                                  'usedLang(46)
                        ' Indexes 47 to 54 fill the remaining about-dialog texts InfoUeber18 to
                        ' InfoUeber25.
                        .Add("Entwickelt von Customer Solution Team (Deutschland)")
                        .Add("Contoso")
                        .Add("Musterstraße 1 12345 Musterstadt.")
                        .Add("Dieses Produkt wurde für PC-DMIS entwickelt.")
                        .Add("Contoso schließt jegliche Gewährleistung und Support der Anwendung aus.")
                        .Add("Bei der Verwendung dieses Produktes mit einer aktuelleren PC-DMIS Version kann eine Aktualisierung dieses Produktes notwendig werden. Hierfür besteht kein Anspruch gegenüber dem Lieferanten oder Hersteller.")
                        .Add("Erstelldatum")
                        .Add("Zeitlich begrenzte Lizenz (Abo)")
                    ' Any other code, including "EN", empty-after-trim or unknown ones, gets
                    ' English.
                    Case Else

                        ' The English block mirrors the German one entry for entry, so the same
                        ' index gives the same meaning in both languages.
                        .Add("The license you are using is not matching to the product")                                                                                                                                                                         'usedLang(0)
                        .Add("Expiry date exceeded")                                                                                                                                                                                                            'usedLang(1)
                        .Add("The license will expire in ")                                                                                                                                                                                                     'usedLang(2)
                        .Add("The license is expire since ")                                                                                                                                                                                                    'usedLang(3)
                        .Add(" day(s).")                                                                                                                                                                                                                        'usedLang(4)
                        .Add("Portlock ID doesn't match to the license")                                                                                                                                                                                        'usedLang(5)
                        .Add("Wrong software code Key")                                                                                                                                                                                                         'usedLang(6)
                        .Add("It is not a valid license file")                                                                                                                                                                                                  'usedLang(7)
                        .Add("PC-DMIS has to be started!")                                                                                                                                                                                                      'usedLang(8)
                        ' Index 9, matching the German entry at the same position.
                        .Add("License information for:")
                        .Add("OK")
                        .Add("Create a new license request")
                        .Add("License request")
                        .Add("Customer data")
                        .Add("Company name")
                        .Add("City")
                        .Add("Type of License")
                        .Add("License with time limit (demo)")
                        .Add("License without time limit")
                        .Add("Order Number")
                        .Add("Please send your license request to the e-mail address software.license@contoso.example")
                        .Add("Create file")
                        .Add("Exit")
                        .Add("Additional parameters")
                        .Add("Single")
                        .Add("Floating")
                        .Add("License with time limit (subscription)")
                        .Add("Street")
                        .Add("Zip code")
                        ' Index 29, the first about-dialog text (InfoUeber0).
                        .Add("Info about …")                                                                                                                                                                                                                'usedLang(29)
                        .Add("OK")                                                                                                                                                                                                                          'usedLang(30)
                        .Add("General informations")                                                                                                                                                                                                        'usedLang(31)
                        .Add("License informations")                                                                                                                                                                                                        'usedLang(32)
                        .Add("License for")                                                                                                                                                                                                                 'usedLang(33)
                        .Add("City")                                                                                                                                                                                                                        'usedLang(34)
                        .Add("License type")                                                                                                                                                                                                                'usedLang(35)
                        .Add("Expiry date")                                                                                                                                                                                                                 'usedLang(36)
                        .Add("License")                                                                                                                                                                                                                     'usedLang(37)
                        .Add("Order number")                                                                                                                                                                                                                'usedLang(38)
                        .Add("License version")                                                                                                                                                                                                             'usedLang(39)
                        .Add("License extent")                                                                                                                                                                                                              'usedLang(40)
                        .Add("Single user license")                                                                                                                                                                                                         'usedLang(41)
                        .Add("Work license")                                                                                                                                                                                                                'usedLang(42)
                        .Add("Group license")                                                                                                                                                                                                               'usedLang(43)
                        .Add("License with time limit (demo)")                                                                                                                                                                                              'usedLang(44)
                        .Add("License without time limit")                                                                                                                                                                                                  'usedLang(45)
                        .Add("unlimited")                                                                                                                                                                                                                   'usedLang(46)
                        ' Indexes 47 to 54, the same as the German block.
                        .Add("Developed by Customer Solution Team (Germany)")
                        .Add("Contoso")
                        .Add("Musterstraße 1 12345 Musterstadt.")
                        .Add("This product was developed for PC-DMIS.")
                        .Add("Contoso excludes any guarantee and support of the application.")
                        .Add("At the use of this product with a current PC-DMIS version an update of this product can become necessary. For this there is no claim opposite the supplier or manufacturer.")
                        .Add("Creation date")
                        .Add("License with time limit (subscription)")
                End Select
            End With
        Catch ex As Exception
            ' Shows a fixed text without the exception detail; the list is returned with whatever
            ' was added before the failure.
            MessageBox.Show("Error get language list", Application.ProductName, MessageBoxButtons.OK)
        End Try

        ' Returns the same list object that was passed in, now holding the added texts.
        Return LangList

    End Function

End Module
