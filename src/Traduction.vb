''' <summary>
''' Copies text from one numbered language column into another across three tables of a Jet
''' database, so that language Langue2 starts out as a copy of language Langue1. Traductions builds
''' one OLE DB connection string from the database path and runs three private steps in a fixed
''' order: documents, then table lines, then the lexicon. Each later step runs only if the earlier
''' ones returned True. Every step loads a whole table into a DataSet, copies column values row by
''' row in memory, and writes the changes back through an adapter whose UPDATE is generated by a
''' command builder.
''' </summary>
Module Traduction
    'Traduction des documents
    'Programme Activités et points annexes
    Public Function Traductions(ByVal BaseName As String, _
                                ByVal Langue1 As Integer, _
                                ByVal Langue2 As Integer) _
                         As Boolean
        Dim ConString1 As String
        Dim ConString2 As String
        Dim StrConn As String
        Dim Trad As Boolean

        ' The database path is placed between the two halves, so BaseName becomes the Data Source
        ' of a Jet 4.0 OLE DB connection. Mode=Share Deny None leaves the file open to other
        ' connections while the tables are read and updated.
        ConString1 = "Jet OLEDB:Registry Path=;Data Source="
        ConString2 = ";Jet OLEDB:System database=" & _
            ";Jet OLEDB:Global Bulk Transactions=1" & _
            ";User ID=Admin;Provider='Microsoft.Jet.OLEDB.4.0'" & _
            ";Jet OLEDB:Don't Copy Locale on Compact=False" & _
            ";Jet OLEDB:SFP=False;Jet OLEDB:Encrypt Database=False" & _
            ";Jet OLEDB:Engine Type=5" & _
            ";Jet OLEDB:Compact Without Replica Repair=False" & _
            ";Jet OLEDB:Global Partial Bulk Ops=2" & _
            ";Extended Properties=" & _
            ";Mode=Share Deny None" & _
            ";Jet OLEDB:Create System Database=False" & _
            ";Jet OLEDB:Database Locking Mode=1"
        StrConn = ConString1 & BaseName & ConString2
        ' This is a short-circuit chain. If the documents step fails, neither the lines nor the
        ' lexicon is touched, and Traductions returns the False from the first step that failed.
        Trad = Traduction_Documents(StrConn, Langue1, Langue2)
        If Trad Then
            Trad = Traduction_Lignes(StrConn, Langue1, Langue2)
        End If
        If Trad Then
            Trad = Traduction_Lexique(StrConn, Langue1, Langue2)
        End If
        ' Processes pending window messages before control goes back to the caller.
        Application.DoEvents()

        Return Trad
    End Function
    ' ==================================================================
    ' Traduction des lignes des tableaux
    ' ==================================================================
    Private Function Traduction_Lignes(ByVal StrConn As String, _
                                       ByVal Langue1 As Integer, ByVal Langue2 As Integer) _
                                       As Boolean
        Dim i As Integer
        Dim champ1 As String
        Dim champ2 As String
        Dim Ok As Boolean
        Dim cbBuilder As OleDb.OleDbCommandBuilder
        Dim CpDA As OleDb.OleDbDataAdapter
        Dim ODS As DataSet
        Dim sqlCmd As String

        Dim ex As Exception

        Try
            champ1 = "Libellé"
            ' The language number is appended to form the column name. With Langue1 = 1 and
            ' Langue2 = 2, the loop below copies Libellé1 into Libellé2. Both columns must exist,
            ' otherwise the Item lookup throws and the Catch reports it.
            champ1 += Format(Langue1, "#")
            champ2 = "Libellé"
            champ2 += Format(Langue2, "#")
            sqlCmd = "SELECT * FROM [Documents_Lignes]"
            sqlCmd += " ORDER BY Document, Tableau, Ligne"
            CpDA = New OleDb.OleDbDataAdapter(sqlCmd, StrConn)
            cbBuilder = New OleDb.OleDbCommandBuilder(CpDA)
            ' Brackets let the generated UPDATE quote column names such as Libellé1. They must be
            ' set before the update command is generated, because the builder rejects a new quote
            ' prefix after that point.
            cbBuilder.QuotePrefix = "["
            cbBuilder.QuoteSuffix = "]"
            ' Requesting the update command generates it at once and writes its SQL to the
            ' console. Generation needs key information from the SELECT, so a table without a
            ' primary key fails here, before any row is filled.
            Console.WriteLine(cbBuilder.GetUpdateCommand().CommandText)
            ODS = New DataSet
            CpDA.Fill(ODS)
            ' ------------------------------------------------
            ' Ouvrir le tableau et Traduire
            ' ------------------------------------------------
            For i = 0 To ODS.Tables(0).Rows.Count - 1
                With ODS.Tables(0).Rows(i)
                    ' The target column is overwritten for every row, with DBNull too when the
                    ' source is null. The ORDER BY only fixes the visiting order and does not
                    ' change the result.
                    .Item(champ2) = .Item(champ1)
                End With
            Next
            ' ------------------------------------------------
            ' Mise à jour de la base de données
            ' ------------------------------------------------
            CpDA.Update(ODS)
            ' True is set only after Update returns. If Update throws partway, the rows already
            ' sent stay written and the routine returns False.
            Ok = True
        Catch ex
            MessageBox.Show(ex.Message, "Traduction des Documents")
            Ok = False
        End Try
        Return Ok
    End Function
    ' ==================================================================
    ' Traduction des Documents
    ' ==================================================================
    Private Function Traduction_Documents(ByVal StrConn As String, _
                                       ByVal Langue1 As Integer, ByVal Langue2 As Integer) _
                                       As Boolean
        Dim i As Integer
        Dim champ1 As String
        Dim champ1a As String
        Dim champ2 As String
        Dim champ2a As String
        Dim Ok As Boolean
        Dim cbBuilder As OleDb.OleDbCommandBuilder
        Dim CpDA As OleDb.OleDbDataAdapter
        Dim ODS As DataSet
        Dim sqlCmd As String

        Dim ex As Exception

        Try
            champ1 = "Titre"
            champ1 += Format(Langue1, "#")
            champ1a = "SousTitre"
            champ1a += Format(Langue1, "#")
            champ2 = "Titre"
            champ2 += Format(Langue2, "#")
            champ2a = "SousTitre"
            champ2a += Format(Langue2, "#")
            sqlCmd = "SELECT * FROM [Documents]"
            sqlCmd += " ORDER BY Document, Tableau"
            CpDA = New OleDb.OleDbDataAdapter(sqlCmd, StrConn)
            cbBuilder = New OleDb.OleDbCommandBuilder(CpDA)
            cbBuilder.QuotePrefix = "["
            cbBuilder.QuoteSuffix = "]"
            Console.WriteLine(cbBuilder.GetUpdateCommand().CommandText)
            ODS = New DataSet
            CpDA.Fill(ODS)
            ' ------------------------------------------------
            ' Ouvrir le tableau et Traduire
            ' ------------------------------------------------
            For i = 0 To ODS.Tables(0).Rows.Count - 1
                With ODS.Tables(0).Rows(i)
                    ' Titre du document
                    .Item(champ2) = .Item(champ1)
                    ' The subtitle follows the same rule as the title: for languages 1 and 2,
                    ' SousTitre1 goes into SousTitre2, so all four columns must exist in
                    ' Documents.
                    .Item(champ2a) = .Item(champ1a)
                End With
            Next
            ' ------------------------------------------------
            ' Mise à jour de la base de données
            ' ------------------------------------------------
            CpDA.Update(ODS)
            Ok = True
        Catch ex
            MessageBox.Show(ex.Message, "Traduction des Documents")
            Ok = False
        End Try
        Return Ok
    End Function
    ' ==================================================================
    ' Traduction du Lexique
    ' ==================================================================
    Private Function Traduction_Lexique(ByVal StrConn As String, _
                                       ByVal Langue1 As Integer, ByVal Langue2 As Integer) _
                                       As Boolean
        Dim i As Integer
        Dim champ1 As String
        Dim champ2 As String
        Dim Ok As Boolean
        Dim cbBuilder As OleDb.OleDbCommandBuilder
        Dim CpDA As OleDb.OleDbDataAdapter
        Dim ODS As DataSet
        Dim sqlCmd As String

        Dim ex As Exception

        Try
            champ1 = "Designation"
            champ1 += Format(Langue1, "#")
            champ2 = "Designation"
            champ2 += Format(Langue2, "#")
            ' Unlike the other two steps there is no ORDER BY. Each row is copied on its own, so
            ' row order has no effect.
            sqlCmd = "SELECT * FROM [Lexique]"
            CpDA = New OleDb.OleDbDataAdapter(sqlCmd, StrConn)
            cbBuilder = New OleDb.OleDbCommandBuilder(CpDA)
            cbBuilder.QuotePrefix = "["
            cbBuilder.QuoteSuffix = "]"
            Console.WriteLine(cbBuilder.GetUpdateCommand().CommandText)
            ODS = New DataSet
            CpDA.Fill(ODS)
            ' ------------------------------------------------
            ' Ouvrir le tableau et Traduire
            ' ------------------------------------------------
            For i = 0 To ODS.Tables(0).Rows.Count - 1
                With ODS.Tables(0).Rows(i)
                    .Item(champ2) = .Item(champ1)
                End With
            Next
            ' ------------------------------------------------
            ' Mise à jour de la base de données
            ' ------------------------------------------------
            CpDA.Update(ODS)
            Ok = True
        Catch ex
            MessageBox.Show(ex.Message, "Traduction du lexique")
            Ok = False
        End Try
        Return Ok
    End Function
End Module
