''' <summary>
''' Shows the application version and the registered owner that GetRegisteredTo returns when loaded,
''' and closes and disposes itself when Close is clicked.
''' </summary>
Public Class frmAbout

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblVersion.Text = "Version " & My.Application.Info.Version.ToString
        Me.lblRegisteredTo.Text = "Registered to: " & GetRegisteredTo()
    End Sub

End Class
