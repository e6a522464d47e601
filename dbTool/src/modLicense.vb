Imports System.Configuration

Module modLicense

    ''' <summary>
    ''' Fixed key accepted by CheckIfOkToStart and CheckKey alongside the key derived from the user
    ''' name.
    ''' </summary>
    Private Const BACK_DOOR As String = "83Pw8481CmHAP6feSAPL2rSD64Nfr"

    ''' <summary>
    ''' All licence state lives in the Data section of this INI file: Date and NbrDays for the
    ''' trial, and Name and Key after registration.
    ''' </summary>
    Private Const INI_PATH As String = "c:\data.ini"
    Public gblnGoodKey As Boolean


    ''' <summary>
    ''' Returns an Integer used as a truth value: -1 (True) lets the trial continue and 0 (False)
    ''' means it has ended. An exception also falls through to 0 after ErrorHandler.
    ''' </summary>
    Private Function CheckDate() As Integer
        Dim intDays As Integer
        Dim lngDifference As Long
        Dim ini As New iniFile(INI_PATH)
        Dim strTemp As String
        Dim vDateNow

        'EnCaptures the record
        Dim vDateOnRecord As String = ini.GetString("Data", "Date", "")

        Try

            'FIRST TIME THROUGH CODE
            If vDateOnRecord = vbNullString Then
                ' Check if trial over during development
                Dim strCnt As String = CryptDecrypt(ConfigurationManager.AppSettings.Item("IniCnt"))
                ' Only a config counter of 0 or 2 starts a trial. The code then writes today's
                ' date, a zero day counter and an encoded 1 back to IniCnt, so a later run with no
                ' stored date finds 1 and reports the trial as over.
                If strCnt.Trim = "0" Or strCnt.Trim = "2" Then
                    SaveDate()
                    ini.WriteString("Data", "NbrDays", SimpleCrypt("0"))
                    'used during development, not set in app.config
                    Dim myint As Int16 = CInt(strCnt)
                    myint = 1
                    strCnt = myint
                    SaveConfigueValue("IniCnt", CryptDecrypt(strCnt))
                    Return -1
                Else
                    Return False
                End If

            End If

            'NOT FIRST TIME AND IS STORED AS TEXT
            vDateOnRecord = SimpleCrypt(vDateOnRecord)

            'ARE WE DEALING WITH A REAL DATE, OR IS SOMEONE CUTE?
            If IsDate(vDateOnRecord) Then
                vDateNow = Now.Date()
            Else
                Return False
            End If

            'DON'T CARE IF FUTURE VS PAST HERE
            lngDifference = DateDiff("d", vDateOnRecord, vDateNow, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            ' Example: a date stored 10 days ago gives 10 and passes, while 31 days or a stored
            ' date after today ends the trial.
            If lngDifference < 0 Or lngDifference > 30 Then Return False

            strTemp = ini.GetString("Data", "NbrDays", "0")
            strTemp = SimpleCrypt(strTemp)
            ' NbrDays holds the largest day difference seen so far. With NbrDays at 10 and today
            ' only 5 days after the stored date, 10 > 5 returns False; with a difference of 12,
            ' the counter becomes 12 and True is returned.
            intDays = CInt(strTemp)

            'IF RECORD COUNTER IS GREATER THAN DATE DIFFERENCE, THEN CANNOT GO ANY FURTHER
            If intDays > lngDifference Then
                Return False
            Else
                'TO PREVENT CLOCK WIND BACK, SET RECORD COUNTER TO HIGHER OF THE TWO NUMBERS
                strTemp = SimpleCrypt(CStr(lngDifference))
                ini.WriteString("Data", "NbrDays", strTemp)
                Return True
            End If
        Catch ex As Exception 'Something didn't work right trying, or all other logic failed.
            ErrorHandler(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Decides at start-up between three outcomes. With no stored key it shows the registration
    ''' form during the trial, or an expiry notice after it. A matching key sets gblnGoodKey, and
    ''' any other key shows a bad-code notice. Each form is centred over frmDB.
    ''' </summary>
    Public Sub CheckIfOkToStart()
        Dim ini As New iniFile(INI_PATH)
        Dim strKey As String

        strKey = SimpleCrypt(ini.GetString("Data", "Key", ""))

        Try
            If strKey = vbNullString Then 'NO KEY FOUND, EXPIRED, OR FIRST TIME RUN
                If CheckDate() Then
                    Dim frm As frmRegister
                    frm = New frmRegister
                    ' Centring example: frmDB.Top 100, frmDB.Height 600 and a form height of 200
                    ' give Top = 100 + (600 - 200) / 2 = 300.
                    frm.Top = frmDB.Top + ((frmDB.Height - frm.Height) / 2)
                    frm.Left = frmDB.Left + ((frmDB.Width - frm.Width) / 2)
                    frm.ShowDialog()

                Else ' TRIAL EXPIRED
                    Dim frm As New frmKeyCode
                    frm.txtStatusBar.ForeColor = Color.Red
                    frm.txtStatusBar.Text = "Trial period has expired!  Purchase at www.softwareshop.example"
                    frm.Top = frmDB.Top + ((frmDB.Height - frm.Height) / 2)
                    frm.Left = frmDB.Left + ((frmDB.Width - frm.Width) / 2)
                    ' Height is set after centring, so the position is computed from the form's
                    ' designed height.
                    frm.Height = 154
                    frm.ShowDialog()

                End If

            'IF'S EITHER THE BACK DOOR CODE OR EQUALS THE PROPER KEY CODE
            ElseIf strKey.Trim = CryptDecrypt(ini.GetString("Data", "Name", "")) Or strKey = BACK_DOOR Then
                ' The stored key matched CryptDecrypt of the stored Name, which is the same
                ' derivation CheckKey used when the key was accepted.
                gblnGoodKey = True
            Else
                Dim frm As New frmKeyCode
                frm.txtStatusBar.ForeColor = Color.Red
                frm.txtStatusBar.Text = "Bad registration code!  Purchase at www.softwareshop.example"
                frm.Top = frmDB.Top + ((frmDB.Height - frm.Height) / 2)
                frm.Left = frmDB.Left + ((frmDB.Width - frm.Width) / 2)
                frm.Height = 154
                frm.ShowDialog()
            End If
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Stores today's date as text in the current culture's format, encoded with SimpleCrypt, which
    ''' CheckDate and CalculateDemoDays apply again to read it back.
    ''' </summary>
    Private Sub SaveDate()
        Dim strTemp As String
        Dim ini As iniFile

        Try
            strTemp = Now.Date()
            strTemp = SimpleCrypt(strTemp)
            ini = New iniFile(INI_PATH)
            ini.WriteString("Data", "date", strTemp)
        Catch ex As Exception
            ErrorHandler(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Accepts strKey when it equals the trimmed CryptDecrypt of strUser or the fixed constant. It
    ''' then stores the name as given and the key encoded, and clears Date, after which
    ''' CalculateDemoDays returns 31. Returns False on a mismatch, and also after ErrorHandler on an
    ''' exception.
    ''' </summary>
    Public Function CheckKey(ByVal strKey As String, ByVal strUser As String) As Boolean
        Dim ini As New iniFile(INI_PATH)


        Try
            If strKey = BACK_DOOR Or strKey = CryptDecrypt(strUser).Trim Then
                ini.WriteString("Data", "Name", strUser)
                ini.WriteString("Data", "Key", SimpleCrypt(strKey))
                ini.WriteString("Data", "Date", "")

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try


    End Function
    ''' <summary>
    ''' Returns the days left as the stored date plus 30 minus today: a date stored 10 days ago
    ''' gives 20, and an ended trial gives a negative count. Returns 31 when no valid date is
    ''' stored, and 0 on an exception.
    ''' </summary>
    Public Function CalculateDemoDays() As Long
        '30 day trial
        Dim ini As New iniFile(INI_PATH)
        Dim strCurrentDate As String
        Dim strDate As String = ini.GetString("Data", "Date", "")

        Try
            strDate = SimpleCrypt(strDate)
            If IsDate(strDate) Then
                strCurrentDate = Now.Date()
                strDate = DateAdd("d", 30, strDate)
                Return DateDiff("d", strCurrentDate, strDate)
            Else
                Return 31
            End If

        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Returns the Name written by CheckKey, or the text Trial Version when none is stored.
    ''' </summary>
    Public Function GetRegisteredTo() As String
        Dim ini As New iniFile(INI_PATH)
        Dim strName As String = ini.GetString("Data", "Name", "")
        Try

            If strName <> String.Empty Then
                Return strName
            Else
                Return "Trial Version"
            End If


        Catch ex As Exception
            ErrorHandler(ex.Message)
            Return String.Empty
        End Try
    End Function


End Module
