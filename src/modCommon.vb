''' <summary>
''' The error log, the settings file, the password encryption and the email sending that
''' frmMain calls.
''' </summary>
Public Module modCommon
    ''' <summary>
    ''' Passed as the module argument to WriteToErrorLog, so each log line raised here names this
    ''' module.
    ''' </summary>
    Dim msModuleName As String = "modCommon"

    ''' <summary>
    ''' The settings file and the error log lie beside the program and are named after it.
    ''' </summary>
    Private Function GetProgramFile(sExtension As String) As String
        ' The file sits in the program's base folder and is named after the assembly, so for an
        ' assembly named ExtIpCheck, ".log" gives ExtIpCheck.log; the tests rely on this path.
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, GetType(modCommon).Assembly.GetName().Name & sExtension)
    End Function
    Public Sub WriteToErrorLog(sModule As String, sProcedure As String, sMessage As String, iLine As Integer)
        Try
            ' Each call appends one line with tab-separated fields in this order: time stamp,
            ' module, procedure, "Line n" and message. The first call creates the file.
            IO.File.AppendAllText(GetProgramFile(".log"), Format(Now, "yyyy-MM-dd HH:mm:ss") & vbTab & sModule & vbTab & sProcedure & vbTab & "Line " & iLine & vbTab & sMessage & vbCrLf)
        Catch ex As Exception
            ' The error log is the last resort, so a failure to write it is ignored.
        End Try
    End Sub
    ''' <summary>
    ''' Gives the index of the key's line, or -1. iSectionEnd is the index after the section's
    ''' last line, or -1 when the section is missing.
    ''' </summary>
    Private Function FindIniKey(lsLines As List(Of String), sSection As String, sKey As String, ByRef iSectionEnd As Integer) As Integer
        ' A header line turns bInSection on or off, so a key of the same name under another
        ' section is skipped. Section and key names are trimmed and compared without regard to
        ' case.
        Dim bInSection As Boolean = False
        iSectionEnd = -1
        For i As Integer = 0 To lsLines.Count - 1
            Dim sLine As String = lsLines(i).Trim
            If sLine.StartsWith("[") AndAlso sLine.EndsWith("]") Then
                bInSection = String.Equals(sLine.Substring(1, sLine.Length - 2).Trim, sSection, StringComparison.OrdinalIgnoreCase)
                ' Setting the end just after the header gives an empty section an insert point. If
                ' the section appears twice, the later header resets the end, but the first
                ' matching key is still the one returned.
                If bInSection Then iSectionEnd = i + 1
            ElseIf bInSection Then
                ' Only non-blank lines move the end, so a new key goes before trailing blank
                ' lines. For example, with "[A]", "x=1", "", "[B]", the end moves 1 then 2 and
                ' stays 2 at the blank line.
                If sLine <> "" Then iSectionEnd = i + 1
                Dim iEquals As Integer = sLine.IndexOf("="c)
                ' iEquals > 0 needs some key text before the '='. A line with no '=', or one that
                ' starts with '=', never matches.
                If iEquals > 0 AndAlso String.Equals(sLine.Substring(0, iEquals).Trim, sKey, StringComparison.OrdinalIgnoreCase) Then Return i
            End If
        Next
        Return -1
    End Function
    Private Function GetIniFile(sFile As String) As String
        ' An empty file name selects the program's own settings file.
        If sFile = "" Then Return GetProgramFile(".ini")
        Return sFile
    End Function
    Public Function ReadIni(sSection As String, sKey As String, sDefault As String, sFile As String) As String
        Dim sReturn As String = sDefault
        Try
            Dim sIniFile As String = GetIniFile(sFile)
            If IO.File.Exists(sIniFile) Then
                Dim lsLines As New List(Of String)(IO.File.ReadAllLines(sIniFile))
                Dim iIndex As Integer = FindIniKey(lsLines, sSection, sKey, 0)
                If iIndex >= 0 Then
                    Dim sLine As String = lsLines(iIndex)
                    ' The value is everything after the first '=', trimmed, so a value may itself
                    ' contain '='. A key with nothing after '=' gives "" and not sDefault.
                    sReturn = sLine.Substring(sLine.IndexOf("="c) + 1).Trim
                End If
            End If
        Catch ex As Exception
            ' Any read failure is logged and sDefault is returned.
            WriteToErrorLog(msModuleName, "ReadIni", ex.Message, Erl)
        End Try
        Return sReturn
    End Function
    Public Function WriteIni(sSection As String, sKey As String, sValue As String, sFile As String) As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim sIniFile As String = GetIniFile(sFile)
            Dim lsLines As New List(Of String)
            ' If the file does not exist, the list starts empty, so the first write creates a file
            ' holding just this section and key.
            If IO.File.Exists(sIniFile) Then lsLines.AddRange(IO.File.ReadAllLines(sIniFile))
            Dim iSectionEnd As Integer
            Dim iIndex As Integer = FindIniKey(lsLines, sSection, sKey, iSectionEnd)
            Dim sLine As String = sKey & "=" & sValue
            ' There are three cases. An existing line is replaced by sKey=sValue as passed, which
            ' drops its old spacing and case. Otherwise the key is inserted at the section's end.
            ' If the section is missing, a new section is appended at the end of the file.
            If iIndex >= 0 Then
                lsLines(iIndex) = sLine
            ElseIf iSectionEnd >= 0 Then
                lsLines.Insert(iSectionEnd, sLine)
            Else
                lsLines.Add("[" & sSection & "]")
                lsLines.Add(sLine)
            End If
            ' The whole file is rewritten, and every other line is kept as it was read.
            IO.File.WriteAllLines(sIniFile, lsLines)
            bReturn = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "WriteIni", ex.Message, Erl)
        End Try
        Return bReturn
    End Function
    ''' <summary>
    ''' The AES key is derived from a fixed phrase, so the settings file never holds the plain
    ''' password. Each value gets a random IV, which is stored in front of the cipher text.
    ''' </summary>
    Private Function CreateAes() As Security.Cryptography.Aes
        Dim oAes As Security.Cryptography.Aes = Security.Cryptography.Aes.Create()
        ' The same phrase, salt and 1000 iterations give the same 32-byte key on every call. That
        ' lets a later run decrypt stored values; changing any of them makes the stored passwords
        ' unreadable.
        Using oDerive As New Security.Cryptography.Rfc2898DeriveBytes("ExtIpCheck settings", Text.Encoding.UTF8.GetBytes("ExtIpCheck.ini"), 1000)
            oAes.Key = oDerive.GetBytes(32)
        End Using
        Return oAes
    End Function
    Public Function EncryptString(sText As String) As String
        Dim sReturn As String = ""
        Try
            If sText <> "" Then
                Using oAes As Security.Cryptography.Aes = CreateAes()
                    Dim baText As Byte() = Text.Encoding.UTF8.GetBytes(sText)
                    Dim baCipher As Byte() = oAes.CreateEncryptor().TransformFinalBlock(baText, 0, baText.Length)
                    ' The 16-byte IV is placed before the cipher text and both are Base64-encoded
                    ' together. Empty input gives "" without encrypting.
                    sReturn = Convert.ToBase64String(oAes.IV.Concat(baCipher).ToArray)
                End Using
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "EncryptString", ex.Message, Erl)
        End Try
        Return sReturn
    End Function
    Public Function DecryptString(sText As String) As String
        Dim sReturn As String = ""
        Try
            If sText <> "" Then
                Using oAes As Security.Cryptography.Aes = CreateAes()
                    Dim baData As Byte() = Convert.FromBase64String(sText)
                    ' The first 16 bytes are the IV written by EncryptString, and the rest is
                    ' cipher text. Bad Base64 or a mismatched key throws, which is logged, and ""
                    ' is returned.
                    oAes.IV = baData.Take(16).ToArray
                    sReturn = Text.Encoding.UTF8.GetString(oAes.CreateDecryptor().TransformFinalBlock(baData, 16, baData.Length - 16))
                End Using
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "DecryptString", ex.Message, Erl)
        End Try
        Return sReturn
    End Function
    Public Function SendMyEmail(sServer As String, iPort As Integer, sUser As String, sPassword As String, sFrom As String, saTo As String(), sSubject As String, sBody As String) As Boolean
        Dim bReturn As Boolean = False
        Try
            Using oMessage As New Net.Mail.MailMessage()
                oMessage.From = New Net.Mail.MailAddress(sFrom)
                For Each sTo As String In saTo
                    ' Blank entries are skipped and each other entry is trimmed.
                    If sTo.Trim <> "" Then oMessage.To.Add(sTo.Trim)
                Next
                oMessage.Subject = sSubject
                oMessage.Body = sBody
                Using oSmtp As New Net.Mail.SmtpClient(sServer, iPort)
                    oSmtp.EnableSsl = True
                    oSmtp.Credentials = New Net.NetworkCredential(sUser, sPassword)
                    oSmtp.Send(oMessage)
                End Using
            End Using
            ' The result is True only if Send returns. Any exception, such as a bad address or a
            ' rejected login, is logged under SendMyEmail and gives False.
            bReturn = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SendMyEmail", ex.Message, Erl)
        End Try
        Return bReturn
    End Function
End Module
