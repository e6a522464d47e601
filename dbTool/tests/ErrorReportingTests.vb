''' <summary>
''' ErrorHandler as the settings say: ErrorLog writes ErrorLog.txt beside dbTool.exe, ErrorEmail
''' sends the message to ErrEmailTo through the SMTP server of the settings (this test listens on
''' 127.0.0.1:2525 as that server), and ErrorMsgBox shows it.
''' </summary>
<Order(42)>
Public Class ErrorReportingTests

    ''' <summary>
    ''' ErrorLog.txt is expected in the folder of the assembly that holds frmDB.
    ''' </summary>
    Private ReadOnly mLog As String = Path.Combine(Path.GetDirectoryName(GetType(Global.dbTool.frmDB).Assembly.Location), "ErrorLog.txt")

    <Test>
    Public Sub ErrorIsShownMailedAndLoggedAsTheSettingsSay()
        ' The listener starts before ErrorHandler runs, so the mail connection finds it. The
        ' settings must name this loopback port.
        Dim server As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 2525)
        server.Start()
        Try
            Using a = AppSetting("ErrorLog", "True"), b = AppSetting("ErrorEmail", "True"), c = AppSetting("ErrorMsgBox", "True")
                ' AcceptTcpClient blocks, so the server's side runs as a task while ErrorHandler
                ' runs on this thread.
                Dim mail = Threading.Tasks.Task.Run(Function() Converse(server))
                ErrorHandler("Disk full on srv1")
                ' The wait fails the test if no conversation ends within ten seconds.
                Assert.IsTrue(mail.Wait(10000))
                StringAssert.Contains("RCPT TO:<support@localhost>", mail.Result)
                StringAssert.Contains(vbLf & "Disk full on srv1" & vbLf, mail.Result)
            End Using
            ' Dropping vbCr makes the check independent of the line-end style. The message must
            ' end the log.
            StringAssert.EndsWith(vbLf & "Disk full on srv1" & vbLf, File.ReadAllText(mLog).Replace(vbCr, ""))
            Assert.AreEqual({"Disk full on srv1"}, Dialogs.Messages)

            Using a = AppSetting("ErrorLog", "False"), b = AppSetting("ErrorEmail", "False"), c = AppSetting("ErrorMsgBox", "False")
                ErrorHandler("Not reported")
            End Using
            ' With all three settings False, no new connection may be waiting, and the message
            ' count stays at one.
            Assert.IsFalse(server.Pending())
            Assert.AreEqual(1, Dialogs.Messages.Count)
            Assert.IsFalse(File.ReadAllText(mLog).Contains("Not reported"))
        Finally
            server.Stop()
        End Try
    End Sub

    ''' <summary>The mail server's side of one SMTP conversation; returns the lines it was sent.</summary>
    Private Function Converse(ByVal server As Net.Sockets.TcpListener) As String
        Dim strAll As String = ""
        Using client = server.AcceptTcpClient(), reader As New StreamReader(client.GetStream()), writer As New StreamWriter(client.GetStream())
            writer.AutoFlush = True
            ' The 220 greeting has to come before the client sends its first command.
            writer.Write("220 localhost" & vbCrLf)
            Do
                Dim strLine As String = reader.ReadLine()
                strAll &= strLine & vbLf
                Select Case strLine
                    ' Nothing means the client closed the stream. Either way the conversation ends
                    ' with the lines collected so far.
                    Case Nothing, "QUIT"
                        writer.Write("221 bye" & vbCrLf)
                        Return strAll
                    Case "DATA"
                        ' After the 354 reply, the body is read until a lone "." or end of stream.
                        ' The 250 below then acknowledges the body.
                        writer.Write("354 go on" & vbCrLf)
                        Do
                            strLine = reader.ReadLine()
                            strAll &= strLine & vbLf
                        Loop Until strLine = "." Or strLine Is Nothing
                End Select
                ' Every command not handled above gets 250.
                writer.Write("250 ok" & vbCrLf)
            Loop
        End Using
    End Function

    ''' <summary>
    ''' Running as both SetUp and TearDown, each test starts and ends with no log file and no
    ''' recorded messages.
    ''' </summary>
    <SetUp, TearDown>
    Public Sub Clear()
        File.Delete(mLog)
        Dialogs.Clear()
    End Sub

End Class
