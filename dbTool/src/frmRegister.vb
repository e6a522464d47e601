''' <summary>
''' Registration dialog that shows how many demo days remain when it loads and sends the user to a
''' website. Three click handlers open the same page, and each calls DisPlayMsg with empty strings
''' first. Exceptions go to ErrorHandler as their message text rather than propagating. The help
''' button opens the help file's table of contents from the application folder.
''' </summary>
Public Class frmRegister

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' ControlBox is False, so this button is the form's only way to close itself.
        ' Close ends ShowDialog before the form is disposed; under Mono, disposing alone leaves the
        ' forms that ShowDialog disabled disabled.
        Me.Close()
        Me.Dispose()
    End Sub


    Private Sub lblwebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblwebsite.Click
        Try

            DisPlayMsg("", "")
            OpenDocument("http://www.sqlviewer.example")
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
    End Sub

    Private Sub lblWebRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblWebRegister.Click
        Try

            DisPlayMsg("", "")
            OpenDocument("http://www.sqlviewer.example")
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' The help file must sit beside the executable; the path is joined with a backslash
        ' separator.
        hpRegister.HelpNamespace = Application.StartupPath & "\dbQueryTool.chm"
        hpRegister.SetHelpNavigator(Me, HelpNavigator.TableOfContents)
        Help.ShowHelp(Me, hpRegister.HelpNamespace)
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        Try

            DisPlayMsg("", "")
            OpenDocument("http://www.sqlviewer.example")
        Catch ex As Exception
            ErrorHandler(ex.Message)
        End Try
    End Sub

  Private Sub frmRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      Dim lngDemoDaysLeft As Long = CalculateDemoDays()

      ' Clamping keeps both the label and the progress bar within 0 to 30, so 45 shows as 30 and
      ' -3 shows as 0.
      If lngDemoDaysLeft > 30 Then
        lngDemoDaysLeft = 30
      End If

      If lngDemoDaysLeft < 0 Then
        lngDemoDaysLeft = 0
      End If

      lblTrialDays.Text = lngDemoDaysLeft & " Days left on your demo version."
      ' After the clamp CInt cannot overflow.
      prbDays.Value = CInt(lngDemoDaysLeft)

    Catch ex As Exception
      ErrorHandler(ex.Message)

    End Try
  End Sub
End Class
