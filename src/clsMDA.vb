''' <summary>
''' The common base (the documents, their lines, the lexicon), reached through CommonDB_Connection,
''' and the options file.
''' </summary>
Public Class clsMDA

    ''' <summary>
    ''' Fills ds's table named TableName with the rows of TableName that meet Filtre, in the order
    ''' Ordre (either may be ""). Errors are shown and give False.
    ''' </summary>
    Public Function Read_CommonTable(ByVal TableName As String, ByVal Filtre As String, ByVal Ordre As String, _
                                     ByRef ds As DataSet) As Boolean
        Dim sSql As String = "SELECT * FROM [" & TableName & "]"
        If Filtre <> "" Then sSql &= " WHERE " & Filtre
        If Ordre <> "" Then sSql &= " ORDER BY " & Ordre
        Try
            Dim dA As New OleDb.OleDbDataAdapter(sSql, CommonDB_Connection)
            dA.Fill(ds, TableName)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, TableName)
            Return False
        End Try
    End Function

    ''' <summary>Writes the changes of ds's table named TableName back to the common base.</summary>
    Public Function Save_Table(ByVal TableName As String, ByVal ds As DataSet) As Boolean
        Try
            Dim dA As New OleDb.OleDbDataAdapter("SELECT * FROM [" & TableName & "]", CommonDB_Connection)
            Dim cB As New OleDb.OleDbCommandBuilder(dA)
            cB.QuotePrefix = "["
            cB.QuoteSuffix = "]"
            dA.Update(ds, TableName)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, TableName)
            Return False
        End Try
    End Function

    Public Function Options_Save(ByVal ds As DataSet) As Boolean
        ds.WriteXml(Options_FileName)
        Return True
    End Function

End Class
