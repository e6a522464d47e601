''' <summary>
''' Shared helpers built around the frmDB form: two reversible character scramblers, error
''' reporting, file logging, mail, opening documents, a status bar message and RichTextBox clipboard
''' transfers. ErrorHandler is the hub for failures: app settings decide whether a message goes to a
''' message box, to SendEmail, to WriteLog, or to any mix of these. CryptDecrypt works from the two
''' constants and first passes its input through CryptTrim. SimpleCrypt, DisPlayMsg and SendEmail
''' report their own exceptions with MsgBox, ErrorHandler swallows them, and OpenDocument turns them
''' into False.
''' </summary>
Public Module modUtilies
    Private Const crptSECRET_KEY As String = "asK1gSd34qsX1eTmjrxrd46GI46nasuil"
    ''' <summary>
    ''' A character's 1-based position here is the number CryptDecrypt adds to and negates, so these
    ''' 67 characters are both its alphabet and its modulus; reordering or adding characters changes
    ''' every output.
    ''' </summary>
    Private Const crptCHAR_SET As String = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789 .!/:"

#Region " Crypt and Decrypt "
    Public Function SimpleCrypt(ByVal Text As String) As String

        Dim i As Integer, Ret As String = ""

        Try

            For i = 1 To Len(Text)

                ' Codes below 128 are raised by 128 and codes above 128 are lowered by 128, so 'A'
                ' (65) becomes 193 and 193 goes back to 65. Ret holds the number as a string until
                ' CInt converts it for Chr.
                If Asc(Mid(Text, i, 1)) < 128 Then
                    Ret = Asc(Mid(Text, i, 1)) + 128
                ElseIf Asc(Mid(Text, i, 1)) > 128 Then
                    Ret = Asc(Mid(Text, i, 1)) - 128
                End If
                ' The Mid$ statement overwrites one character of the local copy of Text in place.
                Mid$(Text, i, 1) = Chr(CInt(Ret))
            Next i
            SimpleCrypt = Text
        Catch eErr As Exception
            MsgBox("Error in SimpleCrypt " & eErr.Message)
            Return Nothing
        End Try

    End Function

    Public Sub WriteLog(ByVal strMsg As String, Optional ByVal strLogName As String = "")

        Dim strPath As String = Application.ExecutablePath
        Dim strExeName As String = System.IO.Path.GetFileName(strPath)
        ' Removing the file name from the full path leaves the folder with its trailing separator,
        ' so the log sits beside the executable.
        strPath = Replace(strPath, strExeName, "", , , CompareMethod.Text)

        If strLogName = String.Empty Then strLogName = "ErrorLog.txt"
        ' AppendText creates the file if it is missing and appends otherwise; each entry is a time
        ' and date line followed by the message.
        Dim writer As System.IO.StreamWriter = System.IO.File.AppendText(strPath & strLogName)
        writer.WriteLine("{0} {1}", DateTime.Now.ToLongTimeString, DateTime.Now.ToLongDateString)
        writer.WriteLine(strMsg)
        writer.Flush()
        writer.Close()

    End Sub

#End Region

    Public Sub DisPlayMsg(Optional ByVal strMsg As String = "", Optional ByVal sColor As String = "")
        Try
            frmDB.txtStatusBar.Text = strMsg
            ' Any non-empty sColor gives red, whatever its value; only an empty one gives green.
            If sColor <> "" Then
                frmDB.txtStatusBar.ForeColor = Color.Red
            Else
                frmDB.txtStatusBar.ForeColor = Color.Green
            End If
        Catch ex As Exception
            MsgBox("Error in UpdateMainStatusBar. " & ex.Message)
        End Try
    End Sub

#Region " Error Handler "
    Public Sub ErrorHandler(ByVal strErrorMsg As String)

        Try

            ' Each switch is checked on its own against the exact string "True", so a missing or
            ' differently cased setting turns that channel off.
            If System.Configuration.ConfigurationManager.AppSettings("ErrorMsgBox") = "True" Then
                MsgBox(strErrorMsg)
            End If

            If System.Configuration.ConfigurationManager.AppSettings("ErrorEmail") = "True" Then
                SendEmail(System.Configuration.ConfigurationManager.AppSettings("ErrEmailTo"), _
                System.Configuration.ConfigurationManager.AppSettings("ErrEmailFrom"), strErrorMsg, "Error")
            End If

            If System.Configuration.ConfigurationManager.AppSettings("ErrorLog") = "True" Then
                WriteLog(strErrorMsg)
            End If

        Catch eErr As Exception
        End Try

    End Sub
#End Region

#Region " Email "
    Public Sub SendEmail(ByVal strTo As String, ByVal strFrom As String, _
                            ByVal strMsg As String, ByVal strSubject As String, Optional ByVal strCC As String = "")

        ' The parameterless SmtpClient takes its host and port from the application's mail
        ' settings configuration.
        Dim mSmtpClient As New System.Net.Mail.SmtpClient()
        Dim mmMessage As New System.Net.Mail.MailMessage
        Try
            mmMessage.To.Clear()
            mmMessage.To.Add(New System.Net.Mail.MailAddress(strTo))
            mmMessage.From = New System.Net.Mail.MailAddress(strFrom)
            If strCC <> String.Empty Then
                mmMessage.CC.Add(New System.Net.Mail.MailAddress(strCC))
            End If
            mmMessage.Subject = strSubject
            mmMessage.Body = strMsg
            mSmtpClient.Send(mmMessage)
        Catch eErr As Exception
            MsgBox("Error: " & eErr.ToString)
        Finally
            mmMessage.Dispose()
            mSmtpClient.Dispose()
        End Try
    End Sub
#End Region

#Region " Open Any Document "
    Public Function OpenDocument(ByVal DocName As String) As Boolean
        Try
            ' Given a file path, Process.Start opens it with its associated program; any failure,
            ' such as a missing file, returns False.
            System.Diagnostics.Process.Start(DocName)
            Return True
        Catch
            Return False
        End Try

    End Function
#End Region

#Region " CryptDecrypt "
    Public Function CryptDecrypt(ByVal strIn As String) As String

        If Len(strIn) < 16 Then
            strIn = strIn & Space(16 - Len(strIn))
        End If

        Dim l As Integer
        Dim kp As Integer
        Dim cp As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim strCrypt As String
        ' Padding runs before filtering, so input with characters outside the set can still end up
        ' shorter than 16, for example "a#" gives 15 characters.
        Dim strIn2 As String = CryptTrim(strIn)
        Dim strOut As String
        Dim lenIn As Integer = Len(strIn2)
        Dim lenCrypt As Integer = Len(crptCHAR_SET)
        Dim lenKey As Integer = Len(crptSECRET_KEY)

        ' loop through each letter in the input string
        For j = 1 To lenIn

            ' determine base char position in char set
            cp = InStr(crptCHAR_SET, Mid$(strIn2, j, 1))

            ' determine the key char position
            kp = (j + lenIn) Mod lenKey

            ' get this char from the key
            strCrypt = Mid$(crptSECRET_KEY, kp + 1, 1)

            ' determine key char position in char set
            k = InStr(crptCHAR_SET, strCrypt)

            ' calc this letter's ultimate position
            l = (cp + k) Mod lenCrypt

            ' m is the negation of cp+k modulo the set length: with 'a' (position 1) and a key
            ' character at position 1, l is 2, m is 65 and the output is character 66, '/'.
            ' Because the key character depends only on j and the length, feeding the output back
            ' in returns the padded, filtered input.
            m = (lenCrypt - l) Mod lenCrypt

            ' found it, add it to the string
            strOut = strOut & Mid$(crptCHAR_SET, m + 1, 1)

        Next

        ' strOut starts as Nothing, so if filtering leaves no characters the function returns
        ' Nothing.
        Return strOut

    End Function
    ' trims out bogus characters
    Private Function CryptTrim(ByVal strIn As String) As String

        Dim j As Long
        Dim strOut As String = String.Empty
        Dim iLen As Integer = strIn.Length
        For j = 1 To iLen
            ' InStr gives 0 for a character not in the set, which counts as False, so such
            ' characters are dropped and the rest keep their order.
            If InStr(crptCHAR_SET, Mid$(strIn, j, 1)) Then
                strOut = strOut & Mid$(strIn, j, 1)
            End If
        Next
        Return strOut
    End Function
#End Region
    ''' <summary>
    ''' With nothing selected the whole box is copied; availableAfterEnd is the clipboard copy flag
    ''' that keeps the data after the program exits.
    ''' </summary>
    Public Sub CopyFromRichTextBox(ByVal rtb As RichTextBox, Optional ByVal availableAfterEnd As Boolean = False)

        Dim data As New DataObject
        Dim rtf As String, text As String
        If rtb.SelectionLength > 0 Then
            rtf = rtb.SelectedRtf
            text = rtb.SelectedText
        Else
            rtf = rtb.Rtf
            text = rtb.Text
        End If
        ' Only non-empty formats are put on the data object, so pasting targets see just what
        ' exists.
        If rtf.Length > 0 Then
            data.SetData(DataFormats.Rtf, rtf)
        End If
        If text.Length > 0 Then
            data.SetData(DataFormats.Text, text)
        End If
        Clipboard.SetDataObject(data, availableAfterEnd)

    End Sub
    Public Sub PasteIntoRichTextBox(ByVal rtb As RichTextBox)

        Dim data As IDataObject = Clipboard.GetDataObject
        ' RTF is preferred to keep formatting, else plain text with conversion allowed; either
        ' replaces the current selection, and with neither present nothing changes.
        If data.GetDataPresent(DataFormats.Rtf, False) Then
            rtb.SelectedRtf = data.GetData(DataFormats.Rtf).ToString()
        Else
            If data.GetDataPresent(DataFormats.Text, True) Then
                rtb.SelectedText = data.GetData(DataFormats.Text, True).ToString()
            End If
        End If

    End Sub

    Public Sub CopyToClipBoardForRichTextBox(ByVal str As String)
        Dim data As New DataObject
        data.SetData(DataFormats.Text, str)
        ' Plain text only, and without the copy flag the data is not kept once the program exits.
        Clipboard.SetDataObject(data)
    End Sub

End Module
