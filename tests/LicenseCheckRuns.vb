<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts LicenseCheck.exe with its one argument, as the program that uses it does, and answers
''' its windows with xdotool.
''' </summary>
Public Class LicenseCheckRuns
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own folder; the trailing "/"
    ''' lets the tests append file names by plain concatenation.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "/"
    Private MeasuringProgram As Process

    Private Sub StartMeasuringProgram()
        Dim root = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the test binaries until a folder holding "stubs" appears; the PCDLRN stub
        ' must run for LicenseCheck to go past its running-check.
        Do Until Directory.Exists(Path.Combine(root, "stubs"))
            root = Path.GetDirectoryName(root.TrimEnd("/"c))
        Loop
        MeasuringProgram = Process.Start(Path.Combine(root, "stubs", "PCDLRN", "bin", "PCDLRN"))
    End Sub

    ''' <summary>
    ''' Runs LicenseCheck, waits for the window of that name, types the text, presses Return and
    ''' waits until the program ends.
    ''' </summary>
    Private Sub Run(argument As String, window As String, Optional typed As String = Nothing)
        Dim exe = GetType(MdlProductLicense).Assembly.Location
        Using program = Process.Start(New ProcessStartInfo("mono", $"""{exe}"" ""{argument}""") With {.UseShellExecute = False})
            Dim deadline = Date.Now.AddSeconds(30)
            Dim shown As Boolean
            ' Polls every 200 ms for up to 30 s; the pattern is anchored, so only a window titled
            ' exactly with that name counts, and xdotool exits with 0 only when it finds one.
            Do Until shown OrElse Date.Now > deadline
                Threading.Thread.Sleep(200)
                shown = Xdotool($"search --name ^{window}$")
            Loop
            Threading.Thread.Sleep(500)
            If typed IsNot Nothing Then Xdotool($"type ""{typed}""")
            Xdotool("key Return")
            ' A LicenseCheck still running after 20 s is killed before the asserts, so a failing
            ' test leaves no process behind.
            Dim ended = program.WaitForExit(20000)
            If Not ended Then program.Kill()
            Assert.True(shown, $"no window {window}")
            Assert.True(ended, "LicenseCheck did not end")
        End Using
    End Sub

    Private Shared Function Xdotool(arguments As String) As Boolean
        Using xdo = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' Output is read to its end before waiting, so a full pipe can't hold xdotool back.
            xdo.StandardOutput.ReadToEnd()
            xdo.WaitForExit()
            Return xdo.ExitCode = 0
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The null-conditional calls cover tests that never start the stub.
        MeasuringProgram?.Kill()
        MeasuringProgram?.WaitForExit()
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
    End Sub

    <Fact>
    Public Sub CheckWritesTenFalseLinesIntoTheSettingsFolderItMade()
        StartMeasuringProgram()
        ' The fields are split by "|": the version, the mode (C, i or R in these tests), the
        ' window title, then the file name, the settings folder and the language.
        Run($"5|C|Title|25|PCDKP_NET_license.dat|{Folder}|de|False", "Title")
        ' The Engine stub refuses every licence, so all ten lines read False.
        Assert.Equal(Enumerable.Repeat("False", 10), File.ReadAllLines(Folder & "AusgangParameter.liz"))
    End Sub

    <Fact>
    Public Sub ShowInformationOfARefusedLicenceWritesNothing()
        StartMeasuringProgram()
        Run($"5|i|Title|25|PCDKP_NET_license.dat|{Folder}|en|False", "Title")
        Assert.Empty(Directory.GetFiles(Folder))
    End Sub

    <Fact>
    Public Sub RequestWritesWhatTheUserTyped()
        StartMeasuringProgram()
        ' The German request dialog is titled Lizenzanfrage; the text goes into the company box,
        ' which has focus, and Return presses the create button.
        Run($"5|R|Title|25|request.dat|{Folder}|de|False", "Lizenzanfrage", "Contoso GmbH")
        Assert.Contains("CompanyName=Contoso GmbH", File.ReadAllLines(Folder & "request.dat"))
    End Sub

    <Fact>
    Public Sub AnEmptySettingsFolderWritesIntoTheDefaultFolder()
        Dim defaultFile = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Contoso", "AusgangParameter.liz")
        If File.Exists(defaultFile) Then File.Delete(defaultFile)
        StartMeasuringProgram()
        Run("5|C|Title|25|PCDKP_NET_license.dat||en|False", "Title")
        Assert.Equal(Enumerable.Repeat("False", 10), File.ReadAllLines(defaultFile))
    End Sub

    <Fact>
    Public Sub WithoutTheMeasuringProgramOnlyTheMessageComes()
        ' Without PCDLRN running, only a message box titled LicenseCheck appears.
        Run($"5|C|Title|25|x.dat|{Folder}|de|False", "LicenseCheck")
        Assert.Empty(Directory.GetFiles(Folder))
    End Sub

    <Fact>
    Public Sub AVersionThatIsNoNumberShowsTheErrorAndDoesNothingElse()
        StartMeasuringProgram()
        Run($"x|C|Title|25|x.dat|{Folder}|en|False", "LicenseCheck")
        ' An invalid version stops the program before it even creates the folder.
        Assert.False(Directory.Exists(Folder))
    End Sub

End Class
