''' <summary>
''' Collects a user name and registration code, checks them with CheckKey, and records success in
''' the form field mbValid and the shared flag gblnGoodKey. The OK handler validates input and
''' allows three attempts per form instance. The close handler reads the same flags together with
''' CalculateDemoDays to decide whether the form simply closes or the whole application ends.
''' </summary>
Public Class frmKeyCode

    ''' <summary>
    ''' This counts every OK click, including clicks rejected for a missing or short name or key.
    ''' </summary>
    Private mintNumberOfTries As Integer
    Private mbValid As Boolean

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Close ends ShowDialog before the form is disposed; under Mono, disposing alone leaves the
        ' forms that ShowDialog disabled disabled.
        Me.Close()
        If Not mbValid Then
            ' An unregistered user may keep using the program while CalculateDemoDays returns
            ' under 31 or gblnGoodKey is set. Otherwise the End statement terminates the
            ' application.
            If CalculateDemoDays() < 31 Or gblnGoodKey Then
                Me.Dispose()
            Else
                Me.Dispose()
                End
            End If
        Else
            Me.Dispose()
        End If
    End Sub

    Private Sub frmKeyCode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Please complete to register your copy of db Query Tool"
    End Sub

    Private Sub btnBuyOnLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuyOnLine.Click
        Try
            DisPlayMsg("", "")
            OpenDocument("http://www.vendor.example")
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Me.lblName.ForeColor = Color.Black
            Me.lblRegistration.ForeColor = Color.Black
            Me.txtStatusBar.Text = String.Empty
            Me.txtStatusBar.ForeColor = Color.Red

            ' The count rises before any validation runs. Clicks one to three proceed, and the
            ' fourth disables OK.
            mintNumberOfTries = mintNumberOfTries + 1

            If mintNumberOfTries > 3 Then
                Me.btnOk.Enabled = False
                Me.txtStatusBar.Text = "Invalid key. You are only allowed three tries."
                Exit Sub
            End If

            ' In VB, comparing a string with Nothing is also true for an empty string, so blank
            ' input is caught here.
            If Me.txtName.Text = Nothing Then
                Me.txtStatusBar.Text = "Name is required."
                Me.lblName.ForeColor = Color.Red
                Me.txtName.Focus()
                Exit Sub
            End If

            ' An eight-character name such as "JohnSmit" is rejected.
            If Len(Me.txtName.Text) < 9 Then
                MsgBox("User Name must be at least 9 characters long.")
                Me.lblName.ForeColor = Color.Red
                Me.txtName.Focus()
                Exit Sub
            End If

            If Me.txtKey.Text = Nothing Then
                Me.txtStatusBar.Text = "Registration code is required."
                Me.lblRegistration.ForeColor = Color.Red
                Me.txtKey.Focus()
                Exit Sub
            End If

            ' On success both flags are set, so btnClose_Click will not end the program.
            If CheckKey(Me.txtKey.Text, Me.txtName.Text) Then
                Me.txtKey.Text = String.Empty
                Me.txtName.Text = String.Empty
                Me.txtStatusBar.ForeColor = Color.Black
                Me.txtStatusBar.Text = "Registration completed sucessfully."
                mbValid = True
                gblnGoodKey = True
            Else
                Me.txtStatusBar.Text = "Invalid registration."
            End If

        Catch ex As System.Exception
            ErrorHandler(ex.Message)
        End Try
    End Sub
   
End Class
