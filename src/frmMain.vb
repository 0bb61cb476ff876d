''' <summary>
''' Checks the machine's external IP address by downloading a web page and cutting the address out
''' of its HTML, compares it with the last address kept in the settings file, and emails a notice
''' through SendMyEmail when it changes. A timer counts the iSeconds field down on each tick; at
''' zero it resets the count from the interval box and runs the same check as the Get Current IP
''' button. Site name, interval and mail settings pass through ReadIni/WriteIni in the "Settings"
''' section, with the SMTP password passed through EncryptString on save and DecryptString on load.
''' Each method catches its own exceptions and logs them with WriteToErrorLog, so callers get an
''' empty string or False instead of an error.
''' </summary>
Public Class frmMain
    Dim msModuleName As String = "frmMain"

    Dim mbEnableEmailDefaults As Boolean = False
    ''' <summary>
    ''' Seconds left before the next automatic check; reset on load, by the Set Interval button and
    ''' each time the countdown reaches zero.
    ''' </summary>
    Dim iSeconds As Integer = 300 ' five minutes

    ''' <summary>
    ''' Omitting cBackColor leaves it as Nothing (Color.Empty), which selects the button-face color.
    ''' Refresh repaints at once, so the message shows even while a blocking download or send holds
    ''' the UI thread. Returns True unless updating the label threw.
    ''' </summary>
    Public Function SetStatus(sText As String, Optional cBackColor As System.Drawing.Color = Nothing) As Boolean
        Dim bReturn As Boolean = False
        Try

            lblStatus.Text = sText
            If cBackColor = Nothing Then
                lblStatus.BackColor = SystemColors.ButtonFace
            Else
                lblStatus.BackColor = cBackColor
            End If
            lblStatus.Invalidate()
            Me.Refresh()

            bReturn = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SetStatus", ex.Message, Erl)
        End Try
        Return bReturn
    End Function
    ''' <summary>
    ''' Only the site name is checked: a blank or whitespace-only value turns the box pink and
    ''' counts as a blank, and the result is True only when there are no blanks.
    ''' </summary>
    Private Function ValidateControls() As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim iBlanks As Integer = 0

            If txtSiteName.Text.Trim = "" Then
                iBlanks += 1
                txtSiteName.BackColor = Color.LightPink
            Else
                txtSiteName.BackColor = System.Drawing.SystemColors.Window
            End If

            bReturn = (iBlanks = 0)
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ValidateControls", ex.Message, Erl)
        End Try
        Return bReturn
    End Function
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.Text = My.Application.Info.AssemblyName & ", v." & My.Application.Info.Version.ToString

            LoadProgramSettings()

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "frmMain_Load", ex.Message, Erl)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the mail boxes with fixed sample values, but only once mbEnableEmailDefaults has been
    ''' set by a right-click on Label29.
    ''' </summary>
    Private Sub SetupDefaultEmailParameters()
        If mbEnableEmailDefaults = True Then
            txtSmtpPassword.Text = "YOUR_SMTP_PASSWORD"
            txtSmtpPort.Text = "587"
            txtSmtpServer.Text = "smtp.gmail.com"
            txtSmtpUser.Text = "ipmonitor@mailhost.example"

            txtFromAddress.Text = "ipmonitor@mailhost.example"
            txtToAddresses.Text = "admin@site.example"
        End If
    End Sub
    Public Function GetExternalIP() As String
        Dim sReturn As String = ""
        Try
            Using wc As New System.Net.WebClient
                ' Allow TLS 1.2
                System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
                Dim webData As String = wc.DownloadString(ReadIni("Settings", "IpLookupUrl", "https://www.ip-adress.com/", ""))
                Dim sphrase As String = "Your IP address is:"
                Dim iStart As Integer = InStr(webData, sphrase) + sphrase.Length
                iStart = InStr(iStart + 1, webData, ">")
                Dim iEnd As Integer = InStr(iStart + 1, webData, "<") - 1
                sReturn = webData.Substring(iStart, iEnd - iStart)
            End Using
        Catch ex As Exception
            ' A failed download or a Substring exception lands here and the caller receives the
            ' empty string.
            WriteToErrorLog(msModuleName, "GetExternalIP", ex.Message, Erl)
        End Try
        Return sReturn
    End Function
    Private Sub GetCurrentIP()
        Try
            ' The previous address is reread from the settings file on every check rather than
            ' taken from the text box.
            txtLastIP.Text = ReadIni("Settings", "LastIP", "", "")
            txtCurrentIP.Text = GetExternalIP()
            ' An empty address means the page could not be read. It is not a change.
            If txtCurrentIP.Text = "" Then
                SetStatus("Failed to read the external IP @ " & Format(Now, "yyyy-MM-dd HH:mm:ss"))
            ElseIf txtCurrentIP.Text = txtLastIP.Text Then
                SetStatus("No Change @ " & Format(Now, "yyyy-MM-dd HH:mm:ss"))
            Else
                ' A non-empty address that differs from the stored one is treated as a change.
                IpChanged()
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdGetCurrentIP_Click", ex.Message, Erl)
        End Try
    End Sub
    Private Sub IpChanged()
        Try
            ' The new address is stored before mailing, so the next check compares against it even
            ' if this email fails.
            WriteIni("Settings", "LastIP", txtCurrentIP.Text, "")
            SetStatus("IP Changed, sending warning via Email.")
            ' A blank previous address, as on the first run, records the new address without
            ' sending mail.
            If txtLastIP.Text <> "" Then
                If SendMessage() = True Then
                    txtLastIP.Text = txtCurrentIP.Text
                End If
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "IpChanged", ex.Message, Erl)
        End Try
    End Sub
    Private Function SendMessage() As Boolean
        Dim bReturn As Boolean = False
        Try

            ' Recipients are split on semicolons; a non-numeric port makes CInt throw, which is
            ' caught and returns False.
            Dim sSubject As String = txtSiteName.Text & ", External IP changed to : " & txtCurrentIP.Text
            Dim sBody As String = ""
            sBody &= "   " & vbCrLf
            sBody &= " This email is to advise that the external ip changed.  " & vbCrLf
            sBody &= "   " & vbCrLf
            sBody &= " Site Name: " & vbTab & txtSiteName.Text & vbCrLf
            sBody &= " " & vbCrLf
            sBody &= " From PC:   " & vbTab & My.Computer.Name & vbCrLf
            sBody &= " " & vbCrLf
            sBody &= " From User: " & vbTab & My.User.Name & vbCrLf
            sBody &= " " & vbCrLf
            sBody &= " Old IP:    " & vbTab & txtLastIP.Text & vbCrLf
            sBody &= " " & vbCrLf
            sBody &= " New IP:    " & vbTab & txtCurrentIP.Text & vbCrLf

            If SendMyEmail(txtSmtpServer.Text, CInt(txtSmtpPort.Text), txtSmtpUser.Text, txtSmtpPassword.Text, txtFromAddress.Text, txtToAddresses.Text.Split({";"c}), sSubject, sBody) = True Then
                SetStatus("Email Sent")
                bReturn = True
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SendMessage", ex.Message, Erl)
        End Try
        Return bReturn
    End Function
    Private Sub Label29_DoubleClick(sender As Object, e As EventArgs) Handles Label29.DoubleClick
        If mbEnableEmailDefaults = True Then
            txtSmtpPassword.Text = "YOUR_SMTP_PASSWORD"
            txtSmtpPort.Text = "587"
            txtSmtpServer.Text = "smtp.gmail.com"
            txtSmtpUser.Text = "ipmonitor@mailhost.example"

            txtFromAddress.Text = "ipmonitor@mailhost.example"
            txtToAddresses.Text = "admin@site.example"
        End If
    End Sub
    Private Sub Label29_MouseDown(sender As Object, e As MouseEventArgs) Handles Label29.MouseDown
        ' Only a right-button press sets the flag, which nothing in this form clears; after that a
        ' double-click fills in the sample mail values.
        If e.Button = MouseButtons.Right Then mbEnableEmailDefaults = True
    End Sub
    Private Sub cmdSendEmail_Click(sender As Object, e As EventArgs) Handles cmdSendEmail.Click
        ' Sends whatever the IP boxes currently show; no new lookup is made first.
        If ValidateControls() = True Then SendLogViaEmail()
    End Sub
    Private Function SendLogViaEmail() As Boolean
        Dim bReturn As Boolean = False
        Try
            ' The label is written directly, not through SetStatus, so its back color is left
            ' unchanged.
            lblStatus.Text = "Sending Email to " & txtToAddresses.Text

            Dim saTo As String() = txtToAddresses.Text.Split({";"c})

            Dim sSubject As String = txtSiteName.Text & " IP Address Changed to " & txtCurrentIP.Text


            Dim sBody As String = ""
            sBody &= "Site Name:  " & vbTab & txtSiteName.Text & vbCrLf
            sBody &= "Previous IP:" & vbTab & txtLastIP.Text & vbCrLf
            sBody &= "New IP Addr:" & vbTab & txtCurrentIP.Text & vbCrLf
            sBody &= "Date & Time:" & vbTab & Format(Now, "yyyy-MM-dd HH:mm:ss") & vbCrLf
            sBody &= vbCrLf
            sBody &= "From Computer:" & vbTab & My.Computer.Name & vbCrLf
            sBody &= "From User:  " & vbTab & My.User.Name & vbCrLf


            ' Returns True only when SendMyEmail reports success; the label shows the outcome
            ' either way.
            If SendMyEmail(txtSmtpServer.Text, CInt(txtSmtpPort.Text), txtSmtpUser.Text, txtSmtpPassword.Text, txtFromAddress.Text, saTo, sSubject, sBody) = True Then
                bReturn = True
                lblStatus.Text = "Email sent to " & txtToAddresses.Text
            Else
                lblStatus.Text = "Failed to send Email to " & txtToAddresses.Text
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SendLogViaEmail", ex.Message, Erl)
        End Try

        Return bReturn
    End Function
    Private Sub cmdGetCurrentIP_Click(sender As Object, e As EventArgs) Handles cmdGetCurrentIP.Click
        GetCurrentIP()
    End Sub
    Private Sub cmdSaveSettings_Click(sender As Object, e As EventArgs) Handles cmdSaveSettings.Click
        SaveProgramSettings()
    End Sub
    Private Function LoadProgramSettings() As Boolean

        Dim bReturn As Boolean = False

        Try

            txtSiteName.Text = ReadIni("Settings", "SiteName", "ENTER Name HERE", "")
            txtLastIP.Text = ReadIni("Settings", "LastIP", "", "")
            ' The default is "300" when the key is missing, blank or not a number.
            Dim iInterval As Integer = CInt(MakeZeroIfNull(ReadIni("Settings", "Interval", "300", ""), "300"))
            txtInterval.Text = CStr(iInterval)
            iSeconds = iInterval

            txtSmtpPassword.Text = DecryptString(ReadIni("Settings", "txtSmtpPassword", "", ""))
            txtSmtpPort.Text = ReadIni("Settings", "txtSmtpPort", "", "")
            txtSmtpServer.Text = ReadIni("Settings", "txtSmtpServer", "", "")
            txtSmtpUser.Text = ReadIni("Settings", "txtSmtpUser", "", "")

            txtFromAddress.Text = ReadIni("Settings", "txtFromAddress", "", "")
            txtToAddresses.Text = ReadIni("Settings", "txtToAddresses", "", "")

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadProgramSettings", ex.Message, Erl)
        End Try

        Return bReturn

    End Function
    Private Function SaveProgramSettings() As Boolean

        Dim bReturn As Boolean = False

        Try

            WriteIni("Settings", "SiteName", txtSiteName.Text, "")
            ' The interval text is saved as typed, without the positive-number check that the Set
            ' Interval button applies.
            WriteIni("Settings", "Interval", txtInterval.Text, "")

            ' LastIP is not written here; only IpChanged stores it.
            WriteIni("Settings", "txtSmtpPassword", EncryptString(txtSmtpPassword.Text), "")
            WriteIni("Settings", "txtSmtpPort", txtSmtpPort.Text, "")
            WriteIni("Settings", "txtSmtpServer", txtSmtpServer.Text, "")
            WriteIni("Settings", "txtSmtpUser", txtSmtpUser.Text, "")

            WriteIni("Settings", "txtFromAddress", txtFromAddress.Text, "")
            WriteIni("Settings", "txtToAddresses", txtToAddresses.Text, "")

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SaveProgramSettings", ex.Message, Erl)
        End Try

        Return bReturn

    End Function
    Private Sub cmdLoadProgramSettings_Click(sender As Object, e As EventArgs) Handles cmdLoadProgramSettings.Click
        LoadProgramSettings()
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            iSeconds -= 1
            lblInterval.Text = CStr(iSeconds)
            If iSeconds <= 0 Then
                ' The timer is stopped while the blocking check runs so ticks cannot pile up or
                ' re-enter, then restarted afterwards.
                Timer1.Enabled = False
                ' Blank or non-numeric interval text gives the default of 300 here.
                iSeconds = CInt(MakeZeroIfNull(txtInterval.Text, "300"))

                GetCurrentIP()

                Timer1.Enabled = True

            End If
        Catch ex As Exception
            ' Restarting the timer here keeps monitoring alive after an exception in the check.
            Timer1.Enabled = True
            WriteToErrorLog(msModuleName, "Timer1_Tick", ex.Message, Erl)
        End Try
    End Sub
    ''' <summary>
    ''' Nothing gives 0. Otherwise commas and spaces are removed before IsNumeric, so " 1,500 "
    ''' gives 1500; a non-numeric value gives the fallback when it is not empty, or 0 when it is. A
    ''' fallback that CDbl cannot convert is caught and gives 0. Callers round with CInt, which
    ''' rounds halves to even, so "2.5" becomes 2.
    ''' </summary>
    Public Function MakeZeroIfNull(oValue As Object, Optional ValueIfNull As Object = "") As Double

        Dim nReturn As Double = 0
        Try

            If oValue Is Nothing Then

            Else
                oValue = oValue.ToString.Replace(",", "").Replace(" ", "")

                If IsNumeric(oValue) Then
                    nReturn = CDbl(oValue)
                Else
                    If ValueIfNull <> "" Then
                        nReturn = CDbl(ValueIfNull)
                    End If
                End If

            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "MakeZeroIfNull", ex.Message, Erl)
        End Try

        Return nReturn

    End Function

    Private Sub cmdSetInterval_Click(sender As Object, e As EventArgs) Handles cmdSetInterval.Click
        Try
            ' With an empty fallback, blank or non-numeric text gives 0, which the check below
            ' rejects.
            Dim iInterval As Integer = CInt(MakeZeroIfNull(txtInterval.Text, ""))
            ' Zero and negative values leave both the stored interval and the running countdown
            ' unchanged.
            If iInterval > 0 Then
                WriteIni("Settings", "Interval", CStr(iInterval), "")
                ' The countdown restarts at once from the new value instead of finishing the
                ' current cycle.
                iSeconds = iInterval

            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdSetInterval_Click", ex.Message, Erl)
        End Try

    End Sub
End Class
