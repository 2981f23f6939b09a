' Runs the form's jobs against the stand-ins in stubs/: in this process through Form1 where a job
' does not end the program, else through the program's exe under the X display of xvfb-run.
Public Class FormTests
    Implements IDisposable

    Const Title As String = "VPN-Anmeldung ZENRITIX"
    Const BadInput As String = "Fehlerhafte Eingabe oder Verbindungsproblem --> nochmals versuchen"
    ''' <summary>
    ''' Resolved four directories above the test binaries and shared by every instance, so each test
    ''' sees the same scripts directory.
    ''' </summary>
    Shared ReadOnly Stubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs"))
    ''' <summary>
    ''' A fresh random directory for each test instance; Dispose deletes it, so files left by one
    ''' test never reach the next.
    ''' </summary>
    ReadOnly Home As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ReadOnly Run As String = Path.Combine(Home, "run")
    ''' <summary>
    ''' Captured before any test changes it, because LogIn sets the process-wide current directory
    ''' to Run and Dispose must restore it.
    ''' </summary>
    ReadOnly StartDirectory As String = Environment.CurrentDirectory

    Public Sub New()
        Directory.CreateDirectory(Run)
        ' The scripts under stubs read STUBS_HOME (as commands.sh does) to find where to write
        ' state such as net, ras and registry.
        Environment.SetEnvironmentVariable("STUBS_HOME", Home)
        ' PATH is process-wide and this constructor runs again for every test, so the check keeps
        ' Stubs from being prepended more than once.
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(Stubs & ":") Then
            Environment.SetEnvironmentVariable("PATH", Stubs & ":" & Environment.GetEnvironmentVariable("PATH"))
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = StartDirectory
        Process.Start("rm", "-rf " & Home).WaitForExit()
    End Sub

    ' The school's file server with every share that a login of this unit and user maps, but those
    ' left out.
    Private Sub Serve(unit As String, user As String, ParamArray leftOut As String())
        ' The classes share takes the unit's first two letters, with "di" changed to "eh":
        ' "diverse" gives classes_eh$, while "mh_teachers" gives classes_mh$.
        For Each share In {"teachers_eh$", "teachers_mh$", "teachers_pr$", "teachers_all$", "home_" & unit & "$/" & user & "/documents", "all", "classes_" & Left(unit, 2).Replace("di", "eh") & "$", "groups$", "software", "support$"}
            If Array.IndexOf(leftOut, share) < 0 Then Directory.CreateDirectory(Path.Combine(Home, "server/127.0.0.1", share))
        Next
    End Sub

    Private Function State(name As String) As String
        Dim file = Path.Combine(Home, name)
        ' A missing file reads as "", so a test can expect "" before any script has written that
        ' state.
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "")
    End Function

    ' The drive mappings, a line "x: \\server\share user" each.
    Private Function Mappings() As String
        Return String.Join("", State("net").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(line) String.Join(" ", line.Split(" "c).Take(3)) & vbLf))
    End Function

    ' Fills the form and clicks Login, as a user does.
    Private Function LogIn(user As String, password As String, unit As String) As Form1
        Dim form As New Form1()
        form.Controls("TextBox1").Text = user
        form.Controls("TextBox2").Text = password
        ' Checks the first control whose text equals the unit, and the cast requires it to be a
        ' RadioButton. An empty unit leaves every option as the form built it.
        If unit <> "" Then CType(form.Controls.Cast(Of Control).First(Function(c) c.Text = unit), RadioButton).Checked = True
        ' The click runs with Run as its current directory, the same working directory that Start
        ' gives the exe.
        Environment.CurrentDirectory = Run
        ' Invoking the protected OnClick raises Click on this thread, so the handlers finish
        ' before LogIn returns, without the form ever being shown.
        GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.Controls("Button1"), {EventArgs.Empty})
        Return form
    End Function

    Private Function Start(arguments As String) As Process
        Return Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WindowsApplication1.exe") & """ " & arguments) With {.UseShellExecute = False, .WorkingDirectory = Run})
    End Function

    ' Waits until the form's window shows, then presses the key in it, if one is given.
    Private Sub InWindow(Optional key As String = Nothing)
        ' With --sync, xdotool blocks until a visible window titled Title exists, then prints its
        ' id on the first line.
        Dim search = Process.Start(New ProcessStartInfo("xdotool", "search --sync --onlyvisible --name """ & Title & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' The search is killed after 60 s so a missing window fails the assert instead of hanging
        ' the test.
        If Not search.WaitForExit(60000) Then search.Kill()
        Assert.True(search.HasExited AndAlso search.ExitCode = 0, "the window did not show")
        Dim window = search.StandardOutput.ReadLine()
        ' Focusing with --sync first sends the key to that window rather than to whichever one has
        ' focus.
        If key IsNot Nothing Then Process.Start("xdotool", "windowfocus --sync " & window & " key " & key).WaitForExit()
    End Sub

    Private Sub Until(condition As Func(Of Boolean))
        Dim deadline = DateTime.Now.AddSeconds(30)
        ' Polls every 100 ms for up to 30 s. It does not fail on timeout; the caller's next assert
        ' does.
        While Not condition() And DateTime.Now < deadline
            Threading.Thread.Sleep(100)
        End While
    End Sub

    <Fact>
    Public Sub StartOpensTheFormWithItsPictureAndIconAndDropsAllMappings()
        ' A form that is built but never shown is enough to check its picture and 16-pixel icon.
        Using form As New Form1()
            Assert.NotNull(form.PictureBox1.Image)
            Assert.Equal(16, form.Icon.Width)
        End Using
        Serve("eh_teachers", "abc")
        ' Seeds one existing mapping, so starting the program must drop it.
        IO.File.WriteAllText(Path.Combine(Home, "net"), "q: \\127.0.0.1\all - " & Home & "/server/127.0.0.1/all" & vbLf)
        Dim program = Start("")
        InWindow()
        Until(Function() Mappings() = "")
        program.Kill()
        Assert.Equal("", Mappings())
    End Sub

    <Fact>
    Public Sub LoginMapsTheSharesWithLabelsDialsAndTurnsTheButtonToLogout()
        Serve("eh_teachers", "abc")
        ' Each stand-in, being a bash script, writes its command line, which other processes can read.
        IO.File.WriteAllText(Path.Combine(Home, "commands.sh"), "echo ""$0 $*"" >> ""$STUBS_HOME/commands""" & vbLf)
        ' Non-interactive bash sources BASH_ENV before each script, so every script called during
        ' the login appends "$0 $*" to commands. It is cleared afterwards so later runs log
        ' nothing.
        Environment.SetEnvironmentVariable("BASH_ENV", Path.Combine(Home, "commands.sh"))
        Dim form = LogIn("abc", "secret", "EH")
        Environment.SetEnvironmentVariable("BASH_ENV", Nothing)
        Assert.Contains("rasdial JallaRel abc", State("commands"))
        ' The password must not appear on any logged command line.
        Assert.DoesNotContain("secret", State("commands"))
        ' Letters q through z follow the share order, and only the first mapping carries the user,
        ' the rest "-".
        Assert.Equal("q: \\127.0.0.1\teachers_eh$ abc" & vbLf & "r: \\127.0.0.1\teachers_mh$ -" & vbLf & "s: \\127.0.0.1\teachers_pr$ -" & vbLf & "t: \\127.0.0.1\teachers_all$ -" & vbLf &
                     "u: \\127.0.0.1\home_eh_teachers$\abc\documents -" & vbLf & "v: \\127.0.0.1\all -" & vbLf & "w: \\127.0.0.1\classes_eh$ -" & vbLf &
                     "x: \\127.0.0.1\groups$ -" & vbLf & "y: \\127.0.0.1\software -" & vbLf & "z: \\127.0.0.1\support$ -" & vbLf, Mappings())
        Assert.Equal("JallaRel abc" & vbLf, State("ras"))
        ' Eleven labels: besides the ten served shares there is a home_eh_teachers20$ entry. "#"
        ' stands where the share paths have separators.
        Dim labels = {"teachers_eh$=Teachers EH", "teachers_mh$=Teachers MH", "teachers_pr$=Teachers PR", "teachers_all$=Teachers All", "home_eh_teachers$#abc#documents=abc",
                      "home_eh_teachers20$#abc#documents=abc", "all=Alle", "classes_eh$=Klassen", "groups$=Gruppen", "software=Software", "support$=Support"}
        ' Waits for exactly as many registry lines as labels before checking each one.
        Until(Function() State("registry").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length = labels.Length)
        For Each label In labels
            Assert.Contains("MountPoints2\##127.0.0.1#" & label.Replace("=", "\_LabelFromReg="), State("registry"))
        Next
        Assert.Equal("Logout", form.Controls("Button1").Text)
        Assert.Equal(Drawing.Color.LightSalmon.ToArgb(), form.Controls("Button1").BackColor.ToArgb())
        Assert.Equal("", form.Controls("Label3").Text)
    End Sub

    <Fact>
    Public Sub LogoutDropsTheMappingsHangsUpAndEnds()
        Serve("pr_teachers", "abc")
        ' Arguments are user, password and unit. After Return the program must exit within 30 s
        ' with no mappings and no ras entry left.
        Dim program = Start("abc secret pr")
        InWindow("Return")
        Assert.True(program.WaitForExit(30000))
        Assert.Equal("", Mappings())
        Assert.Equal("", State("ras"))
    End Sub

    <Fact>
    Public Sub CommandLineLogsInWithTheUnitChosen()
        Serve("mh_teachers", "abc")
        ' The unit comes in lower case as "mh" yet must still select the mh home and classes
        ' shares.
        Dim program = Start("abc secret mh")
        InWindow()
        ' The program is killed once its window shows, so the mappings checked below must already
        ' be in place by then.
        program.Kill()
        Assert.Contains("u: \\127.0.0.1\home_mh_teachers$\abc\documents -" & vbLf, Mappings())
        Assert.Contains("w: \\127.0.0.1\classes_mh$ -" & vbLf, Mappings())
        Assert.Equal("JallaRel abc" & vbLf, State("ras"))
    End Sub

    <Fact>
    Public Sub CancelEndsAndLeavesTheConnection()
        ' Seeds an open connection that Escape must leave in place.
        IO.File.WriteAllText(Path.Combine(Home, "ras"), "JallaRel abc" & vbLf)
        Dim program = Start("")
        InWindow("Escape")
        Assert.True(program.WaitForExit(30000))
        Assert.Equal("JallaRel abc" & vbLf, State("ras"))
    End Sub

    <Fact>
    Public Sub BadInputShowsTheMessageAndDialsNothing()
        Serve("eh_teachers", "abc")
        ' Each entry is user, password and unit: empty user, empty password, a hyphen, spaces,
        ' quotes, and no unit. Each entry gets a fresh form.
        For Each entry In {({"", "secret", "EH"}), ({"abc", "", "EH"}), ({"ab-c", "secret", "EH"}), ({"a bc", "secret", "EH"}), ({"abc", "sec ret", "EH"}),
                           ({"a""bc", "secret", "EH"}), ({"abc", "sec""ret", "EH"}), ({"abc", "secret", ""})}
            Dim form = LogIn(entry(0), entry(1), entry(2))
            Assert.Equal(BadInput, form.Controls("Label3").Text)
            Assert.Equal(Drawing.Color.Red, form.Controls("Label3").ForeColor)
            Assert.Equal("Login", form.Controls("Button1").Text)
        Next
        ' After all eight attempts nothing was dialed or mapped.
        Assert.Equal("", State("ras"))
        Assert.Equal("", State("net"))
    End Sub

    <Fact>
    Public Sub SonstigeTakesClassesEhAndAMissingShareLeavesOnlyItsLetterUnmapped()
        ' The unit "diverse" maps to classes_eh$, and teachers_mh$ is left missing.
        Serve("diverse", "abc", "teachers_mh$")
        LogIn("abc", "secret", "Sonstige")
        ' Only r: is absent, and every other share keeps its letter.
        Assert.Equal("q: \\127.0.0.1\teachers_eh$ abc" & vbLf & "s: \\127.0.0.1\teachers_pr$ -" & vbLf & "t: \\127.0.0.1\teachers_all$ -" & vbLf &
                     "u: \\127.0.0.1\home_diverse$\abc\documents -" & vbLf & "v: \\127.0.0.1\all -" & vbLf & "w: \\127.0.0.1\classes_eh$ -" & vbLf &
                     "x: \\127.0.0.1\groups$ -" & vbLf & "y: \\127.0.0.1\software -" & vbLf & "z: \\127.0.0.1\support$ -" & vbLf, Mappings())
    End Sub
End Class
