Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.dbTool.frmDB
        End Sub

    End Class

End Namespace
