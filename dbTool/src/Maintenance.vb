' Declares module-wide state fields and a SetUp routine that routes any caught exception's message
' to ErrorHandler.
Option Strict Off
Option Explicit On

Module Maintenance
    Public gLngClientId As Long

    Private mbDataChanged As Boolean
    Private mlngTableId As Long
    Private mLvItem As System.Windows.Forms.ListViewItem
    Private mlngVersion As Long
    Private mbEditmode As Boolean
    Private mblnNoNew As Boolean
    Private mblnNoDelete As Boolean

    Public Sub SetUp()
        Try

        Catch e As Exception
            ' Only the message text is passed on, so the exception's type and stack trace are
            ' lost.
            ErrorHandler(e.Message)
        End Try
    End Sub

End Module
