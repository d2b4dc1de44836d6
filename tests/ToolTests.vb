Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>The Outils menu: translating the documents and mailing the support.</summary>
Public Class ToolTests
    ''' <summary>
    ''' A fresh copy of the common base for each test, so translations never carry over between
    ''' tests.
    ''' </summary>
    Private ReadOnly s As New Samples

    ''' <summary>
    ''' Returns the first column of every row as strings, so two columns read with the same ORDER BY
    ''' can be compared row for row.
    ''' </summary>
    Private Function Column(ByVal Sql As String) As String()
        Return Samples.Query(s.CommonBase, Sql).Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString()).ToArray()
    End Function

    <Fact>
    Public Sub Translating_copies_the_texts_of_one_language_into_the_columns_of_the_other()
        UI.Answer()
        ' Language 1 is the source and language 2 the target. No message box may appear.
        UI.Run(Sub() Assert.True(SM80.My.MyProject.Forms.frmMain.Docs_Translate(1, 2)))
        Assert.Empty(UI.Messages)
        Assert.Equal(Column("SELECT Titre1 FROM Documents ORDER BY Document, Tableau"), Column("SELECT Titre2 FROM Documents ORDER BY Document, Tableau"))
        Assert.Equal(Column("SELECT SousTitre1 FROM Documents ORDER BY Document, Tableau"), Column("SELECT SousTitre2 FROM Documents ORDER BY Document, Tableau"))
        Assert.Equal(Column("SELECT Libellé1 FROM Documents_Lignes ORDER BY ID"), Column("SELECT Libellé2 FROM Documents_Lignes ORDER BY ID"))
        Assert.Equal(Column("SELECT Designation1 FROM Lexique ORDER BY ID"), Column("SELECT Designation2 FROM Lexique ORDER BY ID"))
        ' Equal columns could both be empty, so this check shows that a real title reached Titre2.
        Assert.Contains("Synthèse des entreprises", Column("SELECT Titre2 FROM Documents"))
    End Sub

    <Fact>
    Public Sub A_language_without_columns_fails_and_leaves_the_base_unchanged()
        ' Joining Titre2 and Titre1 takes one snapshot of both columns per row, to compare after
        ' the failed call.
        Dim before As String() = Column("SELECT Titre2 || '|' || Titre1 FROM Documents")
        UI.Answer()
        ' Language 9 has no columns. One message reports the failure, and nothing is written to
        ' Titre2 or Libellé2.
        UI.Run(Sub() Assert.False(SM80.My.MyProject.Forms.frmMain.Docs_Translate(1, 9)))
        Assert.Single(UI.Messages)
        Assert.Equal(before, Column("SELECT Titre2 || '|' || Titre1 FROM Documents"))
        Assert.Equal(0, CInt(Samples.Scalar(s.CommonBase, "SELECT COUNT(*) FROM Documents_Lignes WHERE Libellé2 IS NOT NULL")))
    End Sub

    ''' <summary>A one-message SMTP server on the port that the tests' config names.</summary>
    Private Shared Function Receive(ByVal Listener As TcpListener) As String
        ' Speaks just enough of SMTP: a 220 greeting, 250 to each command, 354 after DATA and then
        ' the body up to a lone "." line, and 221 on QUIT. Every line the client sends is
        ' recorded, body included, so the test can search headers and the attachment. It ends on
        ' QUIT or when the client closes.
        Using client As TcpClient = Listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
            Dim reader As New IO.StreamReader(stream)
            Dim writer As New IO.StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
            Dim received As New Text.StringBuilder
            writer.WriteLine("220 test")
            Do
                Dim line As String = reader.ReadLine()
                If line Is Nothing Then Exit Do
                received.AppendLine(line)
                If line.StartsWith("DATA") Then
                    writer.WriteLine("354 go")
                    Do
                        line = reader.ReadLine()
                        received.AppendLine(line)
                    Loop Until line = "."
                    writer.WriteLine("250 ok")
                ElseIf line.StartsWith("QUIT") Then
                    writer.WriteLine("221 bye")
                    Exit Do
                Else
                    writer.WriteLine("250 ok")
                End If
            Loop
            Return received.ToString()
        End Using
    End Function

    <Fact>
    Public Sub The_support_message_goes_to_the_server_of_the_setting()
        ' The listener starts before the mail is sent, so the connection is not refused. It runs
        ' on its own thread because SendMail blocks the UI thread until the exchange ends.
        Dim listener As New TcpListener(IPAddress.Loopback, 2526)
        listener.Start()
        Dim received As String = Nothing
        Dim server As New Thread(Sub() received = Receive(listener))
        server.Start()
        Dim file As String = IO.Path.Combine(s.Folder, "journal.txt")
        IO.File.WriteAllText(file, "Contenu du journal")
        UI.Answer()
        UI.Run(Sub() Assert.True(New clsGBMail().SendMail(SM80.My.MyProject.Forms.frmMain, file, "", "")))
        ' The timeout keeps a stalled exchange from hanging the test.
        server.Join(10000)
        listener.Stop()
        Assert.Empty(UI.Messages)
        Assert.Contains("MAIL FROM:<support@company.example>", received)
        Assert.Contains("RCPT TO:<support-to@company.example>", received)
        Assert.Contains("Subject: Support technique", received)
        Assert.Contains("Test de message via SMTP", received)
        Assert.Contains("name=journal.txt", received)
        ' This text is short enough for its base64 form to fit on one body line, so a plain
        ' Contains can find it.
        Assert.Contains(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("Contenu du journal")), received)
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub Without_a_server_the_mail_shows_the_error_and_fails()
        UI.Answer()
        ' No listener runs in this test, so the connection fails. One message box shows the error,
        ' and SendMail returns False.
        UI.Run(Sub() Assert.False(New clsGBMail().SendMail(SM80.My.MyProject.Forms.frmMain, "", "", "")))
        Assert.Single(UI.Messages)
    End Sub

End Class
