' Logs a teacher into the school network from one form. Button1_Click checks the user name,
' password and unit, then dials the VPN entry with rasdial and pings the server. It then maps a
' fixed set of drive letters and writes an Explorer label for each one. Form1_Load first clears
' all drive mappings; when the program gets command-line arguments, it fills the fields and the
' shared unit value from them and runs the same click handler at once. After a login, Button1 reads
' "Logout", and its next click removes the mappings, hangs up the entry and ends the process.
Public Class Form1
    ''' <summary>
    ''' Unit code from the third command-line argument. "eh", "mh", "pr" or "diverse" preselects the
    ''' matching radio button in Button1_Click; any other value leaves the user's choice alone.
    ''' </summary>
    Dim unit As String
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim t As String

        ' "Logout" is only set at the end of a login, so this branch undoes that login and then
        ' ends the process at once.
        If Button1.Text = "Logout" Then
            Shell("net use * /d /y", AppWinStyle.MinimizedFocus, True)
            Shell("rasphone -h JallaRel", AppWinStyle.MinimizedFocus, True)
            End
        End If

        ' Empty fields are rejected, and so is a user name whose third character is "-".
        If TextBox1.Text = "" Or TextBox2.Text = "" Or Mid(TextBox1.Text, 3, 1) = "-" Then GoTo Out
        ' Both values are pasted into space-separated command lines or prompts, and Form1_Load splits
        ' its arguments on spaces, so spaces and double quotes are refused.
        If InStr(TextBox1.Text, " ") > 0 Or InStr(TextBox2.Text, " ") > 0 Or InStr(TextBox1.Text, Chr(34)) > 0 Or InStr(TextBox2.Text, Chr(34)) > 0 Then GoTo Out
        If unit = "eh" Then RadioButton1.Checked = True
        If unit = "mh" Then RadioButton2.Checked = True
        If unit = "pr" Then RadioButton3.Checked = True
        If unit = "diverse" Then RadioButton4.Checked = True
        If RadioButton1.Checked = False And RadioButton2.Checked = False And RadioButton3.Checked = False And RadioButton4.Checked = False Then GoTo Out

        ' t names the home share group and c, its first two letters, names the classes share. For
        ' example, RadioButton4 gives t "diverse" and c "di", which becomes "eh", so classes_eh$
        ' is used.
        If RadioButton1.Checked = True Then t = "eh_teachers"
        If RadioButton2.Checked = True Then t = "mh_teachers"
        If RadioButton3.Checked = True Then t = "pr_teachers"
        If RadioButton4.Checked = True Then t = "diverse"

        Dim c As String

        c = Mid(t, 1, 2)

        If c = "di" Then c = "eh"


        ' Refresh is needed because the handler blocks the UI thread while it waits on the shell
        ' commands below.
        Label3.ForeColor = Color.Green
        Label3.Text = "Bitte warten..."
        Me.Refresh()

        ' Clearing old mappings first keeps the letters q to z free.
        Shell("net use * /d /y", AppWinStyle.MinimizedFocus, True)
        On Error GoTo Out  ' Configures error handler.
        ' rasdial runs without waiting, so the fixed five-second sleep gives it time before the
        ' server is pinged.
        StartWithPassword("rasdial", "JallaRel " & TextBox1.Text & " *")
        System.Threading.Thread.Sleep(5000) 'Wait 5 sec
        If My.Computer.Network.Ping(My.Settings.Server) = False Then GoTo Out
        ' Used as alternative variable, because on error 'net use' is not possible
        Dim letter As String

        ' From here, any error, such as ChDir failing on a drive that did not map, jumps to Out1.
        ' Out1 removes that letter and resumes at the next statement, so the remaining drives are
        ' still tried.
        On Error GoTo Out1  ' Configures error handler.

        letter = "q"
        ' Only this mapping passes the credentials; the later ones name none and reuse the session
        ' this one opens to the same server.
        StartWithPassword("Net", "use " & letter & ": \\" & My.Settings.Server & "\teachers_eh$ /user:" & TextBox1.Text & " *").WaitForExit()
        ChDir(letter & ":")
        Shell("reg.exe ADD HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\MountPoints2\##" & My.Settings.Server & "#teachers_eh$ /V _LabelFromReg /D " & Chr(34) & "Teachers EH" & Chr(34) & " /F", AppWinStyle.MinimizedFocus, False)
        letter = "r"
        Shell("Net use " & letter & ":  \\" & My.Settings.Server & "\teachers_mh$", AppWinStyle.MinimizedFocus, True)
        ChDir(letter & ":")
        Shell("reg.exe ADD HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\MountPoints2\##" & My.Settings.Server & "#teachers_mh$ /V _LabelFromReg /D " & Chr(34) & "Teachers MH" & Chr(34) & " /F", AppWinStyle.MinimizedFocus, False)

        letter = "s"
        Shell("Net use " & letter & ": \\" & My.Settings.Server & "\teachers_pr$", AppWinStyle.MinimizedFocus, True)
        ChDir(letter & ":")
        Shell("reg.exe ADD HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\MountPoints2\##" & My.Settings.Server & "#teachers_pr$ /V _LabelFromReg /D " & Chr(34) & "Teachers PR" & Chr(34) & " /F", AppWinStyle.MinimizedFocus, False)

        letter = "t"
        Shell("Net use " & letter & ":  \\" & My.Settings.Server & "\teachers_all$", AppWinStyle.MinimizedFocus, True)
        ChDir(letter & ":")
        Shell("reg.exe ADD HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\MountPoints2\##" & My.Settings.Server & "#teachers_all$ /V _LabelFromReg /D " & Chr(34) & "Teachers All" & Chr(34) & " /F", AppWinStyle.MinimizedFocus, False)

        letter = "u"
        Shell("Net use " & letter & ": \\" & My.Settings.Server & "\home_" & t & "$\" & TextBox1.Text & "\documents", AppWinStyle.MinimizedFocus, True)
        ChDir(letter & ":")
        Shell("reg.exe ADD HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\MountPoints2\##" & My.Settings.Server & "#home_" & t & "$#" & TextBox1.Text & "#documents /V _LabelFromReg /D " & TextBox1.Text & " /F", AppWinStyle.MinimizedFocus, False)

        letter = "u"
        ' Letter u is tried again on the share with "20" appended to the group name, e.g.
        ' home_eh_teachers20$.
        Shell("Net use " & letter & ": \\" & My.Settings.Server & "\home_" & t & "20$\" & TextBox1.Text & "\documents", AppWinStyle.MinimizedFocus, True)
        ChDir(letter & ":")
        Shell("reg.exe ADD HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\MountPoints2\##" & My.Settings.Server & "#home_" & t & "20$#" & TextBox1.Text & "#documents /V _LabelFromReg /D " & TextBox1.Text & " /F", AppWinStyle.MinimizedFocus, False)

        letter = "v"
        Shell("Net use " & letter & ":  \\" & My.Settings.Server & "\all", AppWinStyle.MinimizedFocus, True)
        ChDir(letter & ":")
        Shell("reg.exe ADD HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\MountPoints2\##" & My.Settings.Server & "#all /V _LabelFromReg /D Alle /F", AppWinStyle.MinimizedFocus, False)

        letter = "w"
        Shell("Net use " & letter & ": \\" & My.Settings.Server & "\classes_" & c & "$", AppWinStyle.MinimizedFocus, True)
        ChDir(letter & ":")
        Shell("reg.exe ADD HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\MountPoints2\##" & My.Settings.Server & "#classes_" & c & "$ /V _LabelFromReg /D Klassen /F", AppWinStyle.MinimizedFocus, False)

        letter = "x"
        Shell("Net use " & letter & ":  \\" & My.Settings.Server & "\groups$", AppWinStyle.MinimizedFocus, True)
        ChDir(letter & ":")
        Shell("reg.exe ADD HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\MountPoints2\##" & My.Settings.Server & "#groups$ /V _LabelFromReg /D Gruppen /F", AppWinStyle.MinimizedFocus, False)

        letter = "y"
        Shell("Net use " & letter & ": \\" & My.Settings.Server & "\software", AppWinStyle.MinimizedFocus, True)
        ChDir(letter & ":")
        Shell("reg.exe ADD HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\MountPoints2\##" & My.Settings.Server & "#software /V _LabelFromReg /D Software /F", AppWinStyle.MinimizedFocus, False)


        letter = "z"
        Shell("Net use " & letter & ":  \\" & My.Settings.Server & "\support$", AppWinStyle.MinimizedFocus, True)
        ChDir(letter & ":")
        Shell("reg.exe ADD HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\MountPoints2\##" & My.Settings.Server & "#support$ /V _LabelFromReg /D Support /F", AppWinStyle.MinimizedFocus, False)


        ' Switches the button so that its next click takes the logout branch.
        Button1.Text = "Logout"
        Button1.BackColor = Color.FromName("LightSalmon")


        Label3.Text = ""
        Me.Refresh()
        On Error GoTo 0   ' Turns off error trapping.
        Exit Sub
' Reached on bad input, a failed ping or an error while dialing; the form stays open for another
' try.
Out:
        Label3.ForeColor = Color.Red
        Label3.Text = "Fehlerhafte Eingabe oder Verbindungsproblem --> nochmals versuchen"
        Me.Refresh()
        Exit Sub
Out1:
        ' letter still holds the drive that was being mapped when the error occurred.
        Shell("net use " & letter & ": /d /y", AppWinStyle.MinimizedFocus, True)
        Resume Next
    End Sub

    ''' <summary>
    ''' Starts a command whose password argument is "*" and types the password at its prompt, so
    ''' that the password stands on no command line, where other processes could read it.
    ''' </summary>
    Private Function StartWithPassword(ByVal file As String, ByVal arguments As String) As Process
        ' Mono splits the arguments as a Unix shell does, where a backslash or a quote is special.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then arguments = arguments.Replace("\", "\\").Replace("'", "\'")
        StartWithPassword = Process.Start(New ProcessStartInfo(file, arguments) With {.UseShellExecute = False, .RedirectStandardInput = True, .WindowStyle = ProcessWindowStyle.Minimized})
        StartWithPassword.StandardInput.WriteLine(TextBox2.Text)
        StartWithPassword.StandardInput.Close()
    End Function
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs without waiting, unlike the removal in Button1_Click.
        Shell("Net use /d * /y", AppWinStyle.MinimizedFocus, False)
        Label3.Text = ""
        Me.Refresh()
        ' Arguments are user name, password and unit, separated by single spaces: "abc secret pr"
        ' gives TextBox1 "abc", TextBox2 "secret" and unit "pr". With only one space, the password
        ' stays empty and the login below fails validation.
        If Command() <> "" Then
            Dim c As String
            Dim passwordAndUnit As String
            c = Command()
            For i = 1 To Len(c)
                If (Mid(c, i, 1) = " ") Then
                    TextBox1.Text = Mid(c, 1, i - 1)
                    passwordAndUnit = Mid(c, i + 1, Len(c) - i)
                    For j = 1 To Len(passwordAndUnit)
                        If (Mid(passwordAndUnit, j, 1) = " ") Then
                            TextBox2.Text = Mid(passwordAndUnit, 1, j - 1)
                            unit = Mid(passwordAndUnit, j + 1, Len(passwordAndUnit) - j)
                            Exit For
                        End If
                    Next j
                    Exit For
                End If
            Next i
            ' Load runs before the form is shown, so the login starts before the window appears.
            Button1_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Also reached by pressing Esc, because CancelButton is Button2; it ends the process without
    ''' removing mappings or hanging up.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        End
    End Sub
End Class
