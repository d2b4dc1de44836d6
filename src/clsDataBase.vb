''' <summary>The connection strings and table descriptions of the program's Access bases.</summary>
Public Class clsDataBase

    Public Function DB_ConnectionString(ByVal FileName As String) As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FileName & ";User ID=Admin;Mode=Share Deny None"
    End Function

    ''' <summary>
    ''' The columns of TableName in BaseName, and their type codes: 1 text, 2 yes/no or byte,
    ''' 3 integer, 4 long integer, 5 currency or decimal, 6 single or double, 7 date, 0 any other.
    ''' On an error both lists come back empty.
    ''' </summary>
    Public Function DB_TableList(ByVal BaseName As String, ByVal TableName As String, _
                                 ByRef Noms() As String, ByRef Types() As Integer) As Boolean
        Dim ds As New DataSet
        Dim i As Integer
        Try
            Dim dA As New OleDb.OleDbDataAdapter("SELECT * FROM [" & TableName & "] WHERE 1=0", DB_ConnectionString(BaseName))
            dA.Fill(ds)
            With ds.Tables(0).Columns
                ReDim Noms(.Count - 1)
                ReDim Types(.Count - 1)
                For i = 0 To .Count - 1
                    Noms(i) = .Item(i).ColumnName
                    Select Case Type.GetTypeCode(.Item(i).DataType)
                        Case TypeCode.String : Types(i) = 1
                        Case TypeCode.Boolean, TypeCode.Byte : Types(i) = 2
                        Case TypeCode.Int16 : Types(i) = 3
                        Case TypeCode.Int32, TypeCode.Int64 : Types(i) = 4
                        Case TypeCode.Decimal : Types(i) = 5
                        Case TypeCode.Single, TypeCode.Double : Types(i) = 6
                        Case TypeCode.DateTime : Types(i) = 7
                        Case Else : Types(i) = 0
                    End Select
                Next i
            End With
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, TableName)
            Noms = New String() {}
            Types = New Integer() {}
            Return False
        End Try
    End Function

End Class
