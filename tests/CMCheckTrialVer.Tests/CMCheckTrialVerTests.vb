Imports System.IO
Imports Xunit

' Each test runs the program, through the probe, as a child process in a copy of its folder, with a
' home folder of its own for the registry. Needs a display (Xvfb).
Public Class CMCheckTrialVerTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a new instance, so each run has its own temporary folder; it holds the copied
    ''' program in AppFolder and is also the HOME folder that Run hands to the child. Dispose
    ''' removes all of it.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "cmtest-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly AppFolder As String = Path.Combine(Folder, "app")
    ''' <summary>
    ''' The constructor writes each of these names as a small file in the program copy, overwriting
    ''' any copied file of that name. The expiry-argument test expects every one of them to be gone
    ''' afterwards, and the no-comma test expects every one to remain.
    ''' </summary>
    Private ReadOnly Listed As String() = {"ObvavanDataLayer.dll", "FormulatorMathControlLibrary.dll", "FormulatorControlLibrary.dll", "ExamGenerar.dll", "CM.exe.config", "Croupier.dll", "View2.exe"}

    Public Sub New()
        Directory.CreateDirectory(AppFolder)
        ' Every file of the test's output folder is copied, the probe and CMCheckTrialVer.exe
        ' included, because the probe loads the program from its own base directory.
        For Each file As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            System.IO.File.Copy(file, Path.Combine(AppFolder, Path.GetFileName(file)))
        Next
        Dim config As String = Path.Combine(AppFolder, "configCM.xml")
        ' The language in configCM.xml goes from 1 to 2, so the program's texts come out in
        ' English, which the dialog assertions expect. If the tag text differs, Replace leaves the
        ' file unchanged.
        System.IO.File.WriteAllText(config, System.IO.File.ReadAllText(config).Replace("<Idioma>1</Idioma>", "<Idioma>2</Idioma>"))
        For Each name As String In Listed
            System.IO.File.WriteAllText(Path.Combine(AppFolder, name), name)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>
    ''' Runs the program with the argument, its trial started that many days ago, and returns what the
    ''' probe printed of the windows it opened (IDLE: left running with none).
    ''' </summary>
    Private Function Run(ByVal argument As String, Optional ByVal trialDaysBack As Integer = 0) As String
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppFolder, "CMCheckTrialVer.Probe.exe") & """ " & argument)
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        start.EnvironmentVariables("HOME") = Folder
        ' With MONO_IOMAP=all, Mono matches paths without regard to case and accepts "\"
        ' separators, so the program's Windows-style paths resolve.
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        ' The value is the day count from the code's fixed base day to the chosen start day, less
        ' 40000. The probe stores it as an integer. trialDaysBack 30 gives a number 30 smaller
        ' than trialDaysBack 0.
        start.EnvironmentVariables("CM_TRIAL_START") = (DateDiff(DateInterval.Day, #1/1/1900#, Today.AddDays(-trialDaysBack)) - 40000).ToString()
        Using child As Process = Process.Start(start)
            ' Output is read asynchronously before waiting, so a full output pipe cannot block the
            ' child while WaitForExit runs.
            Dim output = child.StandardOutput.ReadToEndAsync()
            If Not child.WaitForExit(60000) Then
                child.Kill()
                Assert.True(False, "The program did not end: " & output.Result)
            End If
            ' An exit code of 0 comes either from the probe's IDLE path, which calls
            ' Environment.Exit(0), or from the program's entry point returning normally.
            Assert.Equal(0, child.ExitCode)
            Return output.Result
        End Using
    End Function

    <Fact>
    Public Sub ExpiredTrialOpensTheLicenceDialogInTheConfiguredLanguage()
        ' A trial started 30 days back must bring up the licence dialog. The probe prints the
        ' dialog's title and each control's text, and these are the language-2 texts of form 38,
        ' messages 50555 to 50557.
        Dim output As String = Run("", 30)

        Assert.Contains("FORM JalteRel Exam Writer 2010 Trial Version", output)
        Assert.Contains("TEXT Your JalteRel Exam Writer 2010 trial version has expired" & vbCrLf & "Do you like to buy the complete version?", output)
        Assert.Contains("TEXT Buy", output)
        Assert.Contains("TEXT Cancel", output)
    End Sub

    <Theory>
    <InlineData(0, True)>
    <InlineData(30, False)>
    Public Sub ProgramEndsByItselfInTrialOrWithoutItsConfiguration(ByVal trialDaysBack As Integer, ByVal keepConfig As Boolean)
        If Not keepConfig Then System.IO.File.Delete(Path.Combine(AppFolder, "configCM.xml"))

        ' Neither case may print anything: the program must end by itself before the probe's timer
        ' finds a window or reports IDLE. Trim drops the stray line ends.
        Assert.Equal("", Run("", trialDaysBack).Trim())
    End Sub

    <Fact>
    Public Sub ExpiryArgumentDeletesTheFileAndTheListedFilesAndShowsTheMessage()
        Dim named As String = Path.Combine(Folder, "examen.cm")
        System.IO.File.WriteAllText(named, "x")

        ' The comma-separated argument names a file outside the program copy. That file and all
        ' listed files must be deleted, and a window titled "JalteRel message" must be shown.
        Dim output As String = Run("2," & named)

        Assert.Contains("FORM JalteRel message", output)
        Assert.False(System.IO.File.Exists(named))
        Assert.All(Listed, Sub(name) Assert.False(System.IO.File.Exists(Path.Combine(AppFolder, name)), name))
    End Sub

    <Fact>
    Public Sub ArgumentWithoutCommaDeletesNothing()
        Dim output As String = Run(Path.Combine(Folder, "examen.cm"))

        ' With no comma, the program stays running with no visible window, and the probe reports
        ' IDLE and ends it.
        Assert.Equal("IDLE", output.Trim())
        Assert.All(Listed, Sub(name) Assert.True(System.IO.File.Exists(Path.Combine(AppFolder, name)), name))
    End Sub

End Class
