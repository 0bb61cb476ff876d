''' <summary>
''' Drives the real frmMain as a user does: its buttons' own click handlers, the Label29 mouse
''' events and the countdown timer, with the settings file and error log beside the program.
''' The network tests need the stand-ins that stubs/run.sh starts.
''' </summary>
Public Class FrmMainTests
    Implements IDisposable

    ''' <summary>
    ''' These paths must equal what GetProgramFile builds, because the form reads and writes its
    ''' settings and log there.
    ''' </summary>
    Private ReadOnly msIniFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ExtIpCheck.ini")
    Private ReadOnly msLogFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ExtIpCheck.log")
    Private ReadOnly msMailDir As String = Environment.GetEnvironmentVariable("STUB_MAIL_DIR")
    Private mfrmMain As frmMain

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this constructor deletes the settings file,
    ''' the log and any delivered mail. Each test therefore starts with no settings file.
    ''' File.Delete does not throw for a missing file.
    ''' </summary>
    Public Sub New()
        IO.File.Delete(msIniFile)
        IO.File.Delete(msLogFile)
        ' The mail folder is cleared only when STUB_MAIL_DIR is set; the tests that read mail need
        ' it.
        If msMailDir <> "" Then
            For Each sFile As String In IO.Directory.GetFiles(msMailDir)
                IO.File.Delete(sFile)
            Next
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposes the form opened by OpenMain after each test.
        If mfrmMain IsNot Nothing Then mfrmMain.Dispose()
    End Sub

    Private Function OpenMain() As frmMain
        mfrmMain = New frmMain
        mfrmMain.Show()
        ' DoEvents lets the form handle its pending messages, so its load-time work is done before
        ' the asserts.
        Application.DoEvents()
        Return mfrmMain
    End Function

    ''' <summary>Writes a settings file that points the program at the stand-ins.</summary>
    Private Sub WriteStubSettings(sLastIP As String, Optional sPassword As String = Nothing)
        Dim sPort As String = Environment.GetEnvironmentVariable("STUB_SMTP_PORT")
        Dim sUser As String = Environment.GetEnvironmentVariable("STUB_SMTP_USER")
        ' Nothing means the password comes from STUB_SMTP_PASSWORD. A given value, as in the
        ' wrong-password test, stores a different one.
        If sPassword Is Nothing Then sPassword = Environment.GetEnvironmentVariable("STUB_SMTP_PASSWORD")
        ' The lines are written directly, and the password goes through the same EncryptString the
        ' form decrypts with. The stored interval is 300.
        IO.File.WriteAllLines(msIniFile, {"[Settings]", "SiteName=Branch Office", "LastIP=" & sLastIP, "Interval=300",
            "IpLookupUrl=" & Environment.GetEnvironmentVariable("STUB_IP_URL"),
            "txtSmtpServer=localhost", "txtSmtpPort=" & sPort, "txtSmtpUser=" & sUser,
            "txtSmtpPassword=" & EncryptString(sPassword),
            "txtFromAddress=monitor@branch.example", "txtToAddresses=one@site.example;two@site.example"})
    End Sub

    Private Function ReadMails() As String()
        ' Each file in the mail folder is one delivered message, and its text is returned for
        ' matching.
        Return IO.Directory.GetFiles(msMailDir).Select(Function(s) IO.File.ReadAllText(s)).ToArray
    End Function

    Private Sub WaitUntil(fDone As Func(Of Boolean), iMilliseconds As Integer)
        Dim dEnd As Date = Now.AddMilliseconds(iMilliseconds)
        ' Polling with DoEvents lets the form's timer run on this thread. The loop ends on success
        ' or at the deadline, and callers assert afterwards, so a timeout shows up as a failed
        ' assert.
        Do Until fDone() OrElse Now > dEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Sub RaiseLabelEvent(sMethod As String, oArgs As EventArgs)
        ' Control's non-public On... methods are called by reflection on Label29. This raises its
        ' events as real mouse input would, so the form's handlers run.
        GetType(Control).GetMethod(sMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(mfrmMain.Label29, {oArgs})
    End Sub

    Private Sub FillAndSaveSettings(f As frmMain)
        f.txtSiteName.Text = "Head Office"
        f.txtSmtpServer.Text = "mail.site.example"
        f.txtSmtpPort.Text = "2525"
        f.txtSmtpUser.Text = "mailer"
        f.txtSmtpPassword.Text = "Sw0rdfish!"
        f.txtFromAddress.Text = "from@site.example"
        f.txtToAddresses.Text = "a@site.example;b@site.example"
        ' PerformClick runs the button's own click handler, just as a user click does.
        f.cmdSaveSettings.PerformClick()
    End Sub

    <Fact>
    Public Sub Start_WithoutSettingsFile_ShowsDefaultsAndCountsDown()
        Dim f As frmMain = OpenMain()
        Assert.Equal("ENTER Name HERE", f.txtSiteName.Text)
        Assert.Equal("300", f.txtInterval.Text)
        Assert.Equal("", f.txtSmtpServer.Text & f.txtSmtpPort.Text & f.txtSmtpUser.Text & f.txtSmtpPassword.Text & f.txtFromAddress.Text & f.txtToAddresses.Text & f.txtLastIP.Text)
        ' From the default of 300, two decrements give 298. The wait allows 3500 ms for them.
        WaitUntil(Function() f.lblInterval.Text = "298", 3500)
        Assert.Equal("298", f.lblInterval.Text)
    End Sub

    <Fact>
    Public Sub SaveSettings_WritesEachKeyAndNeverThePlainPassword()
        Dim f As frmMain = OpenMain()
        FillAndSaveSettings(f)
        Dim sIni As String = IO.File.ReadAllText(msIniFile)
        Assert.StartsWith("[Settings]", sIni)
        For Each sLine As String In {"SiteName=Head Office", "Interval=300", "txtSmtpServer=mail.site.example", "txtSmtpPort=2525",
                                     "txtSmtpUser=mailer", "txtFromAddress=from@site.example", "txtToAddresses=a@site.example;b@site.example"}
            Assert.Contains(sLine, sIni)
        Next
        Assert.Contains("txtSmtpPassword=", sIni)
        ' The password key must exist, but its stored value must not contain the typed text.
        Assert.DoesNotContain("Sw0rdfish!", sIni)
    End Sub

    <Fact>
    Public Sub LoadSettings_ReadsBackEveryFieldAndDecryptsThePassword()
        Dim f As frmMain = OpenMain()
        f.txtInterval.Text = "60"
        FillAndSaveSettings(f)
        For Each oBox As TextBox In {f.txtSiteName, f.txtInterval, f.txtSmtpServer, f.txtSmtpPort, f.txtSmtpUser, f.txtSmtpPassword, f.txtFromAddress, f.txtToAddresses}
            oBox.Text = "changed"
        Next
        f.cmdLoadProgramSettings.PerformClick()
        ' The load restores every typed value, including the password after decryption, over the
        ' "changed" text.
        Assert.Equal({"Head Office", "60", "mail.site.example", "2525", "mailer", "Sw0rdfish!", "from@site.example", "a@site.example;b@site.example"},
                     {f.txtSiteName.Text, f.txtInterval.Text, f.txtSmtpServer.Text, f.txtSmtpPort.Text, f.txtSmtpUser.Text, f.txtSmtpPassword.Text, f.txtFromAddress.Text, f.txtToAddresses.Text})
    End Sub

    <Fact>
    Public Sub SetInterval_SavesItLeavingTheOtherKeysAndRestartsTheCountdown()
        Dim f As frmMain = OpenMain()
        ' Saving the defaults first gives a file that contains Interval=300.
        f.cmdSaveSettings.PerformClick()
        Dim lsBefore As New List(Of String)(IO.File.ReadAllLines(msIniFile))
        f.txtInterval.Text = "120"
        f.cmdSetInterval.PerformClick()
        ' The expected file is the earlier one with only the interval line replaced. SetInterval
        ' must therefore rewrite that line in place and keep every other line and its order.
        lsBefore(lsBefore.IndexOf("Interval=300")) = "Interval=120"
        Assert.Equal(lsBefore, IO.File.ReadAllLines(msIniFile))
        ' The countdown restarts from 120, so one decrement gives 119.
        WaitUntil(Function() f.lblInterval.Text = "119", 2500)
        Assert.Equal("119", f.lblInterval.Text)
    End Sub

    <Fact>
    Public Sub SetInterval_NonNumericOrNegative_ChangesNothing()
        Dim f As frmMain = OpenMain()
        f.cmdSaveSettings.PerformClick()
        ' Both a non-number and a negative number are rejected, and the stored value stays 300
        ' after each.
        For Each sInterval As String In {"abc", "-5"}
            f.txtInterval.Text = sInterval
            f.cmdSetInterval.PerformClick()
            Assert.Contains("Interval=300", IO.File.ReadAllLines(msIniFile))
        Next
        ' The countdown keeps running from the original 300, so it is expected to reach 299.
        WaitUntil(Function() f.lblInterval.Text = "299", 2500)
        Assert.Equal("299", f.lblInterval.Text)
    End Sub

    <Fact>
    Public Sub SendEmail_BlankSiteName_TurnsPinkAndSendsNothing()
        Dim f As frmMain = OpenMain()
        f.txtSiteName.Text = " "
        f.cmdSendEmail.PerformClick()
        ' A site name of only whitespace counts as blank. The box turns pink, the status shows
        ' N/A, and no send is tried, so no log file appears.
        Assert.Equal(Color.LightPink, f.txtSiteName.BackColor)
        Assert.Equal("N/A", f.lblStatus.Text)
        Assert.False(IO.File.Exists(msLogFile))
    End Sub

    <Fact>
    Public Sub SmtpDefaults_FillOnlyAfterARightButtonPress()
        Dim f As frmMain = OpenMain()
        ' A double-click before any right-button press leaves the SMTP fields empty. After the
        ' right-button mouse-down, the same double-click fills them.
        RaiseLabelEvent("OnDoubleClick", EventArgs.Empty)
        Assert.Equal("", f.txtSmtpServer.Text)
        RaiseLabelEvent("OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        RaiseLabelEvent("OnDoubleClick", EventArgs.Empty)
        Assert.Equal({"smtp.gmail.com", "587", "ipmonitor@mailhost.example", "YOUR_SMTP_PASSWORD", "ipmonitor@mailhost.example", "admin@site.example"},
                     {f.txtSmtpServer.Text, f.txtSmtpPort.Text, f.txtSmtpUser.Text, f.txtSmtpPassword.Text, f.txtFromAddress.Text, f.txtToAddresses.Text})
    End Sub

    <Fact>
    Public Sub SendEmail_NonNumericPort_IsLoggedAndTheProgramGoesOn()
        Dim f As frmMain = OpenMain()
        f.txtSmtpPort.Text = "smtp"
        f.cmdSendEmail.PerformClick()
        Dim sLog As String = IO.File.ReadAllText(msLogFile)
        ' A non-numeric port is logged under frmMain and SendLogViaEmail, the message includes the
        ' bad text, and the form stays open.
        Assert.Contains(vbTab & "frmMain" & vbTab & "SendLogViaEmail" & vbTab, sLog)
        Assert.Contains("smtp", sLog)
        Assert.True(f.Visible)
    End Sub

    <Fact>
    Public Sub Get_SameAddressStored_ReportsNoChange()
        ' The stored LastIP equals what the lookup page returns, so the status reports no change
        ' and no mail is sent.
        WriteStubSettings("127.0.0.1")
        Dim f As frmMain = OpenMain()
        f.cmdGetCurrentIP.PerformClick()
        Assert.Equal("127.0.0.1", f.txtCurrentIP.Text)
        Assert.StartsWith("No Change @ ", f.lblStatus.Text)
        Assert.Empty(ReadMails())
    End Sub

    <Fact>
    Public Sub Get_NoAddressStored_RecordsItWithoutEmail()
        ' With no stored address, the first address read is saved and no mail is sent.
        WriteStubSettings("")
        Dim f As frmMain = OpenMain()
        f.cmdGetCurrentIP.PerformClick()
        Assert.Equal("127.0.0.1", ReadIni("Settings", "LastIP", "", msIniFile))
        Assert.Empty(ReadMails())
    End Sub

    <Fact>
    Public Sub Get_OtherAddressStored_RecordsItAndEmailsEveryRecipient()
        ' A different stored address is replaced by the new one, and exactly one message is sent
        ' to both recipients. Its subject and body carry the site name and both addresses.
        WriteStubSettings("192.0.2.7")
        Dim f As frmMain = OpenMain()
        f.cmdGetCurrentIP.PerformClick()
        Assert.Equal("127.0.0.1", ReadIni("Settings", "LastIP", "", msIniFile))
        Assert.Equal("Email Sent", f.lblStatus.Text)
        Assert.Equal("127.0.0.1", f.txtLastIP.Text)
        Dim saMails As String() = ReadMails()
        Assert.Single(saMails)
        Assert.Contains("X-Rcpt-To: one@site.example, two@site.example", saMails(0))
        Assert.Contains("Subject: Branch Office, External IP changed to : 127.0.0.1", saMails(0))
        For Each sText As String In {"Site Name: " & vbTab & "Branch Office", "Old IP:    " & vbTab & "192.0.2.7", "New IP:    " & vbTab & "127.0.0.1"}
            Assert.Contains(sText, saMails(0))
        Next
    End Sub

    <Fact>
    Public Sub Get_AddressPageUnreachable_KeepsTheStoredAddressAndSendsNothing()
        WriteStubSettings("192.0.2.7")
        ' WriteIni replaces only the lookup URL. Port 1 on localhost makes the page unreachable,
        ' so LastIP must keep its stored value.
        WriteIni("Settings", "IpLookupUrl", "http://localhost:1/", msIniFile)
        Dim f As frmMain = OpenMain()
        f.cmdGetCurrentIP.PerformClick()
        Assert.Equal("192.0.2.7", ReadIni("Settings", "LastIP", "", msIniFile))
        Assert.StartsWith("Failed to read the external IP @ ", f.lblStatus.Text)
        Assert.Empty(ReadMails())
    End Sub

    <Fact>
    Public Sub Countdown_ReachingZero_RunsTheCheck()
        WriteStubSettings("127.0.0.1")
        Dim f As frmMain = OpenMain()
        ' An interval of 1 makes the countdown reach zero within the wait, which runs the same
        ' check as the Get button.
        f.txtInterval.Text = "1"
        f.cmdSetInterval.PerformClick()
        WaitUntil(Function() f.lblStatus.Text.StartsWith("No Change @ "), 3000)
        Assert.StartsWith("No Change @ ", f.lblStatus.Text)
        Assert.Equal("127.0.0.1", f.txtCurrentIP.Text)
    End Sub

    <Fact>
    Public Sub SendEmail_DeliversToEveryRecipient()
        WriteStubSettings("192.0.2.7")
        Dim f As frmMain = OpenMain()
        ' The current address is typed in by hand. The message reports it as the new address and
        ' the stored LastIP as the previous one.
        f.txtCurrentIP.Text = "127.0.0.1"
        f.cmdSendEmail.PerformClick()
        Assert.Equal("Email sent to one@site.example;two@site.example", f.lblStatus.Text)
        Dim saMails As String() = ReadMails()
        Assert.Single(saMails)
        Assert.Contains("X-Rcpt-To: one@site.example, two@site.example", saMails(0))
        Assert.Contains("Subject: Branch Office IP Address Changed to 127.0.0.1", saMails(0))
        Assert.Contains("Previous IP:" & vbTab & "192.0.2.7", saMails(0))
    End Sub

    <Fact>
    Public Sub SendEmail_WrongPassword_ReportsFailureAndLogsIt()
        ' The wrong password is encrypted into the settings, so the login is refused. The status
        ' shows the failure, modCommon logs it under SendMyEmail, and no mail arrives.
        WriteStubSettings("192.0.2.7", "wrong-password")
        Dim f As frmMain = OpenMain()
        f.cmdSendEmail.PerformClick()
        Assert.Equal("Failed to send Email to one@site.example;two@site.example", f.lblStatus.Text)
        Assert.Contains(vbTab & "modCommon" & vbTab & "SendMyEmail" & vbTab, IO.File.ReadAllText(msLogFile))
        Assert.Empty(ReadMails())
    End Sub
End Class
