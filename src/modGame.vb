' Holds the open game base in shared module state (the Game structure and the 1-based Nom_* name
' arrays) and moves table data between that base and DataSets over OLE DB. Game_BaseOpen opens
' Game.ObjConn, then Game_Get_ParGen reads the counts that Game_Load_Désignations uses to size and
' fill the name arrays, which the list helpers later display. Most routines build "SELECT * FROM
' [table]" plus Game.Filtre, fill a DataSet, edit rows in memory and write back through a
' bracket-quoting OleDbCommandBuilder. Init routines pad or trim tables to the counts in Game;
' Game_Copy shares two connections and one transaction with Game_Copy_Table.
Option Strict Off

''' <summary>
''' Option Strict Off lets cell values go straight into typed variables and be compared late-bound,
''' as in Game.ID = dt.Rows(A).Item("LastGame"); a DBNull or non-numeric cell then raises
''' InvalidCastException at the assignment, inside whatever Try surrounds it.
''' </summary>
Module modGame
    Public dsScénario As New DataSet
    ''' <summary>
    ''' Only its NoNullstr helper is used here, applied to the title and to period and company names
    ''' before they are stored.
    ''' </summary>
    Private objUtils As New ClsUtils

    Public CommonDB_Name As String
    Public CommonDB_Connection As String

    ''' <summary>
    ''' Trans2, ObjConn1 and ObjConn2 are opened and released by Game_Copy and read by
    ''' Game_Copy_Table, so Game_Copy_Table works only while Game_Copy holds them open.
    ''' </summary>
    Private Trans2 As OleDb.OleDbTransaction
    Private ObjConn1 As OleDb.OleDbConnection
    Private ObjConn2 As OleDb.OleDbConnection

    ''' <summary>
    ''' Game_Copy walks every entry, skipping empty strings and Paramètres_Jeux; it must be assigned
    ''' before Game_Copy runs, because UBound on an unassigned array throws (caught there and
    ''' counted as a failure).
    ''' </summary>
    Public GameTableList As String()

    ''' <summary>
    ''' Settings of the currently open base: file paths and open connection, game ID, title, a SQL
    ''' suffix placed right after the table name in most SELECTs, the current period and company,
    ''' and the item counts that size the Nom_* arrays and bound every Init loop.
    ''' </summary>
    Friend Structure Game_ParGen
        Dim BaseName As String
        Dim Path As String
        Dim SavePath As String
        Dim ImportPath As String
        Dim strConn As String
        Dim ObjConn As OleDb.OleDbConnection
        Dim ID As Integer
        Dim Titre As String
        ''' <summary>
        ''' Set to an empty string by Game_Get_ParGen; every query builder inserts it between "FROM
        ''' [table]" and any WHERE, so a non-empty value must be valid SQL in that position.
        ''' </summary>
        Dim Filtre As String
        ''' <summary>
        ''' CurrPer and CurrEnt are 1-based codes; the list helpers select item CurrPer - 1 or
        ''' CurrEnt - 1 because combo and list boxes start at 0.
        ''' </summary>
        Dim CurrPer As Integer
        Dim CurrEnt As Integer
        Dim Nb_Documents As Integer
        Dim Nb_Périodes As Integer
        Dim Nb_Entreprises As Integer
        Dim Nb_Produits As Integer
        Dim Nb_Marchés As Integer
        Dim Nb_Chapitres As Integer
        Dim Nb_CSP As Integer
    End Structure
    ''' <summary>
    ''' Game is a structure held in a module field, so assignments such as Game.ID = ... change the
    ''' shared value seen by every routine.
    ''' </summary>
    Public Game As Game_ParGen

    ''' <summary>
    ''' Each Nom_* array is indexed by item code from 1 to the matching count in Game, with slot 0
    ''' spare except Nom_Produit(0) and Désignation_Produit(0), which hold "Total".
    ''' Game_Load_Désignations sizes them, so reading them before it runs throws
    ''' NullReferenceException.
    ''' </summary>
    Public Nom_Chapitre() As String
    Public Nom_CSP() As String
    Public Nom_Marché() As String
    Public Nom_Produit() As String
    Public Nom_Entreprise() As String
    Public Nom_Période() As String
    Public Nom_Filtre() As String
    ''' <summary>
    ''' Holds the product names without the "NN-" prefix that Nom_Produit carries, at the same
    ''' indexes.
    ''' </summary>
    Public Désignation_Produit() As String

#Region "Gestion de la Base de Données"

    ''' <summary>
    ''' Opens a base file, remembers its folder as the save and import path, keeps the connection
    ''' open on Game.ObjConn, loads the game parameters and names through Game_Open_Game, then
    ''' stores the base name as the last one used. An empty file name returns False with nothing
    ''' changed; a failing Open throws to the caller since there is no Try here.
    ''' </summary>
    Public Function Game_BaseOpen(ByVal DB_FileName As String) As Boolean
        If DB_FileName <> "" Then
            With clsDB
                Game.BaseName = DB_FileName
                Game.Path = IO.Path.GetDirectoryName(Game.BaseName)
                Game.SavePath = Game.Path
                Game.ImportPath = Game.Path
                ' The connection string is built by clsDB.DB_ConnectionString from the file name;
                ' the same string is kept in Game.strConn for routines that open their own adapter
                ' connections.
                Game.strConn = .DB_ConnectionString(DB_FileName)
                Game.ObjConn = New OleDb.OleDbConnection(Game.strConn)
                ' This connection stays open after the method returns; Game_Table_DataSet,
                ' Game_Scoring_DataSet and Read_Scenar_Table run their adapters on it, so they
                ' need Game_BaseOpen to have run first.
                Game.ObjConn.Open()
            End With
            ' Must follow the Open, because Game_Get_ParGen (reached through Game_Open_Game) reads
            ' Game.strConn and Game.BaseName set just above.
            Game_Open_Game(Game.ID)
            Game_Save_GameID()
            Return True
        End If
    End Function


    ''' <summary>
    ''' Reads Base_Config and copies its LastGame value into Game.ID. With several rows the last row
    ''' read wins; with no rows Game.ID keeps its old value and the result is still True. Errors
    ''' show a message box and return False; no open base returns False.
    ''' </summary>
    Public Function Game_Get_BaseConfig() As Boolean
        Dim A As Integer 'sert à compter les tables de la base A
        Dim sSql As String
        Dim Adp As OleDb.OleDbDataAdapter
        Dim ds As DataSet
        Dim dt As DataTable

        If Game.BaseName <> "" Then
            Try
                sSql = ("SELECT * FROM [Base_Config] ")
                Adp = New OleDb.OleDbDataAdapter(sSql, Game.strConn)
                ds = New DataSet
                Adp.Fill(ds)
                dt = ds.Tables(0)
                'Lire les infos générales dans la table Info_Dossier
                For A = 0 To dt.Rows.Count - 1
                    Game.ID = dt.Rows(A).Item("LastGame")
                Next A
                Game_Get_BaseConfig = True
            Catch ex As Exception
                MsgBox(ex.Message)
                Game_Get_BaseConfig = False
            End Try
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Lists the game tables of any base file: it reads the schema of SourceBase, then loads each
    ''' user table and keeps it only if its first column is named Jeu. The kept names come back
    ''' through the ByRef TableList in schema order, and each kept name is shown with Display_Status
    ''' as it is found.
    ''' </summary>
    Public Function Game_TableList(ByVal SourceBase As String, ByRef TableList() As String) As Boolean
        Dim A As Integer 'sert à compter les tables de la base A
        Dim Ind1 As Integer 'compteur
        Dim C As Integer
        Dim NbTables As Integer
        Dim sSql As String = ""
        Dim SourceCstring As String = ""
        Dim objDS As DataSet
        Dim AdapterTables As OleDb.OleDbDataAdapter
        Dim DataRowCurrent As DataRow
        Dim ObjTable As DataTable
        Dim ObjConn As OleDb.OleDbConnection

        A = 0
        'ouvrir connection
        ObjConn = New OleDb.OleDbConnection
        SourceCstring = clsDB.DB_ConnectionString(SourceBase)
        ObjConn.ConnectionString = SourceCstring
        ' A separate connection is opened only for the schema query and closed right after; the
        ' per-table reads below go through the connection string, so each adapter opens and closes
        ' its own connection.
        ObjConn.Open()
        'parcourir les tables
        ObjTable = ObjConn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        ObjConn.Close()
        ' TableNames has one slot per schema row so that Ind1 follows the schema order; rejected
        ' tables keep their slot but are set to "" and dropped later.
        Dim TableNames(ObjTable.Rows.Count - 1) As String
        Ind1 = 0
        A = 0
        NbTables = 0
        C = 0
        Try
            For Each DataRowCurrent In ObjTable.Rows
                objDS = New DataSet
                TableNames(Ind1) = DataRowCurrent("TABLE_NAME").ToString
                ' on ne traite que les tables du jeu
                If TableNames(Ind1).Substring(0, 1) = "~" Then
                    TableNames(Ind1) = ""
                Else
                    sSql = "SELECT * FROM [" & TableNames(Ind1) & "] "
                    AdapterTables = New OleDb.OleDbDataAdapter(sSql, SourceCstring)
                    AdapterTables.Fill(objDS, "Source")
                    ' Fill reads every row of the table only to see its first column name, so a
                    ' large table costs a full read here; Jeu as the first column is the mark of a
                    ' game table throughout this module.
                    If objDS.Tables(0).Columns(0).ColumnName = "Jeu" Then
                        Display_Status(TableNames(Ind1))
                        NbTables = NbTables + 1
                    Else
                        TableNames(Ind1) = ""
                    End If
                    AdapterTables.Dispose()
                End If
                Ind1 = Ind1 + 1
            Next
            ' NbTables is the number of kept names. Example: 12 tables, 5 of them starting with Jeu,
            ' give TableList(0 To 4). With no match, ReDim to -1 gives an empty array.
            ReDim TableList(NbTables - 1)
            'Renvoyer la liste des tables utiles
            A = UBound(TableNames)
            ' Compacts the non-empty names into TableList with C as the write index; for example
            ' TableNames {"Rayons", "", "Entreprises"} gives TableList {"Rayons", "Entreprises"}.
            For Ind1 = 0 To A
                If TableNames(Ind1) <> "" Then
                    TableList(C) = TableNames(Ind1)
                    C = C + 1
                End If
            Next Ind1
            Return True
        Catch except As Exception
            MsgBox(except.Message, MsgBoxStyle.Critical, "Table_List")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads or writes one table on the shared Game.ObjConn depending on Action. Any Action other
    ''' than "Update" fills objDS with the filtered, ordered SELECT; "Update" builds the plain
    ''' SELECT only so the command builder can derive write commands, then pushes the pending
    ''' changes of objDS and accepts them. Errors show a message titled with the table name and
    ''' return False.
    ''' </summary>
    Public Function Game_Table_DataSet(ByVal TableName As String, ByVal Filtre As String, ByVal Ordre As String, _
            ByRef objDS As DataSet, ByVal Action As String) As Boolean
        Dim sSql As String
        Dim dA As OleDb.OleDbDataAdapter
        Dim cB As OleDb.OleDbCommandBuilder
        Try
            sSql = "SELECT * FROM [" & TableName & "] " & Game.Filtre
            If Action <> "Update" Then
                If Filtre <> "" Then sSql = sSql & " WHERE " & Filtre
                If Ordre <> "" Then sSql = sSql & " ORDER BY " & Ordre
            End If
            'lire la table avec les paramètres du jeu
            dA = New OleDb.OleDbDataAdapter(sSql, Game.ObjConn)
            ' When the open connection has a pending local transaction, OLE DB requires each
            ' command on it to carry that transaction, so the select command (and the commands the
            ' builder derives from it) is bound to Trans.
            dA.SelectCommand.Transaction = Trans
            ' The builder derives INSERT, UPDATE and DELETE statements from the SELECT; UPDATE and
            ' DELETE can only be generated when the selected columns include a key, and the
            ' bracket quote characters let column names with spaces or accents pass through.
            cB = New OleDb.OleDbCommandBuilder(dA)
            cB.QuotePrefix = "["
            cB.QuoteSuffix = "]"
            If Action = "Update" Then
                If objDS.HasChanges Then
                    ' GetUpdateCommand forces the commands to be generated now, so a table without
                    ' a key fails inside this Try before any row is written; the SQL text is
                    ' echoed to the console.
                    Console.WriteLine(cB.GetUpdateCommand.CommandText)
                    ' Update(DataSet) writes the table mapped to the default name "Table", which
                    ' is the name a Fill without a table name creates, so objDS must have been
                    ' filled that way.
                    dA.Update(objDS)
                    objDS.AcceptChanges()
                End If
            Else
                dA.Fill(objDS)
            End If
            dA = Nothing
            Return True
        Catch except As Exception
            MsgBox(except.Message, MsgBoxStyle.Critical, TableName)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads company, period and period performance from Résultats_BL for periods strictly between
    ''' 0 and the given one; for example Période "4" gives "Periode&gt;0 and Periode&lt;4", which
    ''' keeps periods 1 to 3. Période is pasted into the SQL as text, so it must be a number in
    ''' string form.
    ''' </summary>
    Public Function Game_Scoring_DataSet(ByVal Période As String, ByRef objDS As DataSet) As Boolean
        Dim sSql As String
        Dim dA As OleDb.OleDbDataAdapter 'Adapteur obligatoire avec les transactions

        Dim TableName As String = "Résultats_BL"
        Dim sPériode As String
        ' Game.Filtre is inserted before this WHERE clause at the next step, so it must stay empty
        ' or be text that fits between the table name and WHERE.
        sPériode = " Periode>0 and Periode<" & Période

        Try
            sSql = "SELECT Entreprise, Période, Performance_Période FROM [" & TableName & "] " & Game.Filtre
            sSql = sSql & " WHERE " & sPériode
            'lire la table avec les paramètres du jeu
            dA = New OleDb.OleDbDataAdapter(sSql, Game.ObjConn)
            dA.SelectCommand.Transaction = Trans
            dA.Fill(objDS)
            dA = Nothing
            Return True
        Catch except As Exception
            MsgBox(except.Message, MsgBoxStyle.Critical, TableName)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds the filtered, ordered SELECT, creates an adapter and bracket-quoting builder over
    ''' Game.strConn, and fills objDS under a table named TableName. objDA is passed ByVal, so the
    ''' adapter built here stays local and only objDS carries results back.
    ''' </summary>
    Public Function Game_Table_Open(ByVal TableName As String, ByVal Filtre As String, _
          ByVal Ordre As String, ByRef objDS As DataSet, ByVal objDA As OleDb.OleDbDataAdapter) As Boolean

        'Adapteur requis pour faire une maj

        Dim SQL As String
        Dim CB As OleDb.OleDbCommandBuilder
        Try
            SQL = "SELECT * FROM [" & TableName & "] " & Game.Filtre
            If Filtre <> "" Then SQL = SQL & " WHERE " & Filtre
            If Ordre <> "" Then SQL = SQL & " ORDER BY " & Ordre
            ' Built on the connection string rather than Game.ObjConn, so this adapter opens and
            ' closes its own connection for the Fill and is not bound to any transaction.
            objDA = New OleDb.OleDbDataAdapter(SQL, Game.strConn)
            CB = New OleDb.OleDbCommandBuilder(objDA)
            CB.QuotePrefix = "["
            CB.QuoteSuffix = "]"
            'imprimer la requete
            Console.WriteLine(CB.GetUpdateCommand.CommandText)
            'lire la table avec les paramètres du jeu
            objDA.Fill(objDS, TableName)
            Return True
        Catch cp As Exception
            MsgBox(cp.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the same SELECT the readers build without running it; with Game.Filtre empty,
    ''' ("Rayons", "Produit &gt; 2", "Produit") gives "SELECT * FROM [Rayons]  WHERE Produit &gt; 2
    ''' ORDER BY Produit".
    ''' </summary>
    Public Function Game_Table_Sql(ByVal TableName As String, ByVal Filtre As String, ByVal Ordre As String) As String
        Dim SQL As String

        SQL = "SELECT * FROM [" & TableName & "] " & Game.Filtre
        If Filtre <> "" Then SQL = SQL & " WHERE " & Filtre
        If Ordre <> "" Then SQL = SQL & " ORDER BY " & Ordre

        Return SQL
    End Function

    ''' <summary>
    ''' Loads the general parameters of game 1 from Header_Jeu into Game, clears Game.Filtre, then
    ''' rebuilds the name arrays. With no matching row the counts keep their previous values; with
    ''' several rows the last one wins. There is no Try, so read errors reach the caller.
    ''' Nb_Chapitres and Nb_CSP are not read here and keep whatever they held.
    ''' </summary>
    Public Function Game_Get_ParGen() As Boolean
        'Lire les paramètres généraux du Jeu Game
        If Game.BaseName <> "" Then
            Dim sSql As String
            Dim Adp As OleDb.OleDbDataAdapter
            Dim ds As DataSet
            Dim dt As DataTable
            Dim A As Integer
            sSql = ("SELECT * FROM [Header_Jeu] WHERE Jeu = 1")
            Adp = New OleDb.OleDbDataAdapter(sSql, Game.strConn)
            ds = New DataSet
            Adp.Fill(ds)
            dt = ds.Tables(0)
            'Lire les infos générales dans la table Info_Dossier
            For A = 0 To dt.Rows.Count - 1
                Game.Titre = objUtils.NoNullstr(dt.Rows(A).Item("Titre"))
                Game.Filtre = ""
                ' The period count is taken from the Derniere_Periode column.
                Game.Nb_Périodes = dt.Rows(A).Item("Derniere_Periode")
                Game.Nb_Entreprises = dt.Rows(A).Item("Nb_Ent")
                Game.Nb_Produits = dt.Rows(A).Item("Nb_Prod")
                Game.Nb_Marchés = dt.Rows(A).Item("Nb_Marches")
                Game.CurrPer = dt.Rows(A).Item("X_Per")
            Next A
            dt = Nothing
            ' Has to come after the counts are set, because Game_Load_Désignations sizes every
            ' Nom_* array from them.
            Game_Load_Désignations()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Appends the rows of one table to objDS under a table named TableName, using the shared
    ''' connection and its transaction. Calling it twice on the same DataSet adds the rows again,
    ''' since Fill appends when no primary key is loaded; that is why Game_Read_Scenar_Tables clears
    ''' the DataSet first. Errors show a message box and return False.
    ''' </summary>
    Public Function Read_Scenar_Table(ByVal TableName As String, ByVal Filtre As String, _
      ByVal Ordre As String, ByRef objDS As DataSet) As Boolean

        Dim dA As OleDb.OleDbDataAdapter 'Adapteur obligatoire avec les transactions
        Dim sSQL As String

        Try
            ' No space separates the closing bracket from Game.Filtre, so a non-empty filter must
            ' begin with a space.
            sSQL = "SELECT * FROM [" & TableName & "]" & Game.Filtre
            If Filtre <> "" Then sSQL = sSQL & " WHERE " & Filtre
            If Ordre <> "" Then sSQL = sSQL & " ORDER BY " & Ordre
            'lire la table avec les paramètres du jeu
            dA = New OleDb.OleDbDataAdapter(sSQL, Game.ObjConn)
            dA.SelectCommand.Transaction = Trans
            dA.Fill(objDS, TableName)
            Return True
        Catch except As Exception
            MessageBox.Show(except.Message, TableName)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reloads the scenario tables for one period into objDS: period-dependent tables are filtered
    ''' on Periode, the others are read whole, each with its own sort order. Each table read catches
    ''' and shows its own errors, and their results are not checked here, so the function returns
    ''' True even when one table could not be read.
    ''' </summary>
    Public Function Game_Read_Scenar_Tables(ByVal Période As Integer, ByRef objDS As DataSet) As Boolean

        Dim sPériode As String
        ' For example Période 3 gives the filter text "Periode = 3".
        sPériode = "Periode = " & Période.ToString

        Try
            ' Clear removes the rows of every table but keeps the tables and their columns, so the
            ' reads below start from empty tables instead of appending to old rows.
            objDS.Clear()
            'lire la table avec les paramètres du jeu
            Read_Scenar_Table("Paramètres_Jeux", "", "", objDS)
            Read_Scenar_Table("Périodes", sPériode, "", objDS)
            Read_Scenar_Table("Clientèle_Segments", "", "Marche", objDS)
            Read_Scenar_Table("Clientèle_CSP_Chapitres", "", "CSP, Chapitre", objDS)
            Read_Scenar_Table("Clientèle_Chapitre_Rayons", "", "Chapitre, Produit", objDS)
            Read_Scenar_Table("Clientèle_Marketing", sPériode, "Marche, Produit", objDS)
            Read_Scenar_Table("Conjoncture_Générale", sPériode, "", objDS)
            Read_Scenar_Table("Entreprises", "", "Entreprise", objDS)
            Read_Scenar_Table("Rayons", "", "Produit", objDS)
            Read_Scenar_Table("Rayons_Périodes", sPériode, "Produit", objDS)
            Read_Scenar_Table("Interactions_Rayons", "", "Produit", objDS)

            Return True
        Catch except As Exception
            MsgBox(except.Message, MsgBoxStyle.Critical, "Read_Scenar_Tables")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes the parameters held in Game into the first row of Paramètres_Jeux and saves it. An
    ''' empty table makes Rows(0) throw, which is shown and returns False; extra rows are loaded but
    ''' left as they are.
    ''' </summary>
    Public Function Game_Set_ParGen() As Boolean
        'Lire les paramètres généraux du Jeu Game
        Dim ObjConn As String
        Dim sSql As String
        Dim objDA As OleDb.OleDbDataAdapter
        Dim ObjCB As OleDb.OleDbCommandBuilder
        Dim ds As DataSet
        Dim dr As DataRow

        Try
            ObjConn = clsDB.DB_ConnectionString(Game.BaseName)
            sSql = ("SELECT * FROM [Paramètres_Jeux]" & Game.Filtre)
            objDA = New OleDb.OleDbDataAdapter(sSql, ObjConn)
            ObjCB = New OleDb.OleDbCommandBuilder(objDA)
            ObjCB.QuotePrefix = "["
            ObjCB.QuoteSuffix = "]"
            ' Generating the UPDATE text first makes a table without a key fail here, inside the
            ' Try, before the row is edited.
            Console.WriteLine(ObjCB.GetUpdateCommand.CommandText)
            ds = New DataSet
            objDA.Fill(ds)
            With ds.Tables(0).Rows(0)
                dr = ds.Tables(0).Rows(0)
                dr.Item("Titre") = Game.Titre
                dr.Item("Nb Périodes") = Game.Nb_Périodes
                dr.Item("Nb Entreprises") = Game.Nb_Entreprises
                dr.Item("Nb Rayons") = Game.Nb_Produits
                dr.Item("Nb Segments") = Game.Nb_Marchés
                dr.Item("Nb Chapitres") = Game.Nb_Chapitres
                dr.Item("Nb CSP") = Game.Nb_CSP
                dr.Item("Periode Active") = Game.CurrPer
                ' Now() always differs from the stored value, so the row is always modified and
                ' the Update below always runs.
                dr.Item("Date Maj") = Now()
            End With
            If ds.HasChanges Then
                objDA.Update(ds)
                ds.AcceptChanges()
            End If
            Game_Set_ParGen = True
        Catch e As Exception
            MessageBox.Show(e.Message, "Game_Set_ParGen", MessageBoxButtons.OK)
            Game_Set_ParGen = False
        End Try

    End Function


    ''' <summary>
    ''' Stores the current base file name as LastBase in the first options row and saves the options
    ''' through clsCommon.Options_Save. On error a message is shown and the function returns its
    ''' default False.
    ''' </summary>
    Public Function Game_Save_GameID() As Boolean
        'Add/Update the game's name in the options.xml file
        Dim except As Exception
        Try
            dsOptions.Tables(0).Rows(0)("LastBase") = Game.BaseName
            clsCommon.Options_Save(dsOptions)
            Return True
        Catch except
            MsgBox(except.Message)
        End Try

    End Function

    ''' <summary>
    ''' Writes Game.ID as LastGame into the first row of Base_Config, the value Game_Get_BaseConfig
    ''' reads back; with a single row in the table the two stay matched. An empty table throws at
    ''' Rows(0), is shown and returns False.
    ''' </summary>
    Public Function Game_Set_Base_Config() As Boolean
        Dim ObjConn As String
        Dim sSql As String
        Dim objDA As OleDb.OleDbDataAdapter
        Dim ObjCB As OleDb.OleDbCommandBuilder
        Dim ds As DataSet

        Try
            ObjConn = clsDB.DB_ConnectionString(Game.BaseName)
            sSql = ("SELECT * FROM [Base_Config]" & Game.Filtre)
            objDA = New OleDb.OleDbDataAdapter(sSql, ObjConn)
            ObjCB = New OleDb.OleDbCommandBuilder(objDA)
            ObjCB.QuotePrefix = "["
            ObjCB.QuoteSuffix = "]"
            Console.WriteLine(ObjCB.GetUpdateCommand.CommandText)
            ds = New DataSet
            objDA.Fill(ds)
            With ds.Tables(0).Rows(0)
                .Item("LastGame") = Game.ID
            End With
            If ds.HasChanges Then
                objDA.Update(ds)
                ds.AcceptChanges()
            End If
            Game_Set_Base_Config = True
        Catch e As Exception
            MessageBox.Show(e.Message, "Game_Set_BaseConfig", MessageBoxButtons.OK)
            Game_Set_Base_Config = False
        End Try

    End Function

    Public Function Game_Title() As String
        Return Game.Titre
    End Function

    ''' <summary>
    ''' For each document flagged Automatique, asks clsDB.DB_TableList for the column names and type
    ''' codes of its NomTable, then appends one Documents_Lignes row per column with a label, format
    ''' and alignment. The new lines are saved through clsCommon.Save_Table. Existing lines are not
    ''' removed, so running it again adds another set for the same documents; it returns True in
    ''' every case.
    ''' </summary>
    Public Function Generate_Table_Docs() As Boolean

        Dim I_Rub As Integer
        Dim NumDoc As Integer
        Dim rubBl(1) As String 'rubriques constituant les blocs
        Dim txtBl As String

        Dim dsDocs As New DataSet
        Dim TypeRub(1) As Integer

        Dim I_Doc As Integer
        Dim NomTable As String
        Dim TN_Documents As String
        Dim TN_Documents_Lignes As String
        Dim dt As DataTable
        Dim dr As DataRow


        TN_Documents = "Documents"
        TN_Documents_Lignes = "Documents_Lignes"

        If clsCommon.Read_CommonTable(TN_Documents, "", "Document", dsDocs) Then
            If clsCommon.Read_CommonTable(TN_Documents_Lignes, "", "Document, Ligne", dsDocs) Then

                ' Tables(0) is Documents and Tables(1) is Documents_Lignes because of the order of
                ' the two reads above.
                dt = dsDocs.Tables(0)
                For I_Doc = 0 To dt.Rows.Count - 1
                    If dt.Rows(I_Doc).Item("Automatique") Then

                        NomTable = dt.Rows(I_Doc).Item("NomTable")
                        NumDoc = dt.Rows(I_Doc).Item("Document")

                        ' rubBl and TypeRub are filled by this call with one column name and one
                        ' type code per index; the loop below walks UBound(rubBl) as it stands
                        ' after the call.
                        clsDB.DB_TableList(Game.BaseName, NomTable, rubBl, TypeRub)

                        For I_Rub = 0 To UBound(rubBl)
                            dr = dsDocs.Tables(1).NewRow
                            dr("Document") = NumDoc
                            dr.Item("Tableau") = dt.Rows(I_Doc).Item("Tableau")
                            dr("Ligne") = (I_Rub + 1) * 10
                            dr("Col") = 0
                            dr("Rubrique") = rubBl(I_Rub)
                            dr("Style") = 0
                            txtBl = rubBl(I_Rub)
                            ' Underscores in the column name become spaces in the label, so a
                            ' column Prix_Vente gets the label "Prix Vente".
                            txtBl = Replace(txtBl, "_", " ")
                            dr("Libellé") = txtBl
                            dr("Type") = TypeRub(I_Rub)
                            ' Codes 3, 4 and 5 get the grouped format "# ### ###" with
                            ' CodeAlignement 1; code 2 gets "#" and code 6 gets "#.##", both with
                            ' CodeAlignement 2; codes 1 and 7 get no format and CodeAlignement 2;
                            ' any other code gets no format and CodeAlignement 0.
                            Select Case TypeRub(I_Rub)
                                Case 1
                                    dr("Format") = ""
                                    dr("CodeAlignement") = 2
                                Case 2
                                    dr("Format") = "#"
                                    dr("CodeAlignement") = 2
                                Case 3
                                    dr("Format") = "# ### ###"
                                    dr("CodeAlignement") = 1
                                Case 4
                                    dr("Format") = "# ### ###"
                                    dr("CodeAlignement") = 1
                                Case 5
                                    dr("Format") = "# ### ###"
                                    dr("CodeAlignement") = 1
                                Case 6
                                    dr("Format") = "#.##"
                                    dr("CodeAlignement") = 2
                                Case 7
                                    dr("Format") = ""
                                    dr("CodeAlignement") = 2
                                Case Else
                                    dr("Format") = ""
                                    dr("CodeAlignement") = 0
                            End Select
                            dsDocs.Tables(1).Rows.Add(dr)

                        Next I_Rub
                    End If
                Next I_Doc
                dt = Nothing
                If dsDocs.HasChanges Then
                    clsCommon.Save_Table(TN_Documents_Lignes, dsDocs)
                End If
            End If
        End If
        Return True


    End Function

    ''' <summary>
    ''' Marks every row of the first table as Deleted without touching the database; the caller must
    ''' run an adapter Update to send the deletions. Rows loaded from the database stay in the
    ''' collection in the Deleted state, so the index loop keeps walking the same rows.
    ''' </summary>
    Public Function Raz_Dataset(ByVal objDS As DataSet) As Boolean
        Dim Ri As Integer

        For Ri = 0 To objDS.Tables(0).Rows.Count - 1
            objDS.Tables(0).Rows(Ri).Delete()
        Next Ri
        Return True
    End Function


#End Region

    ''' <summary>
    ''' Fills a combo box with every row of the common Documents table as "NN-Titre" and selects the
    ''' first item. An empty table makes SelectedIndex = 0 throw, which is shown as a message;
    ''' EndUpdate runs in Finally either way, and the result is always True.
    ''' </summary>
    Public Function Set_DocList(ByVal cmb As Windows.Forms.ComboBox) As Boolean
        Dim i As Integer
        Try
            cmb.Items.Clear()
            cmb.BeginUpdate()

            Dim dt = dsCommon.Tables("Documents")
            For i = 0 To dt.Rows.Count - 1
                ' Format with "00" pads the document number, so document 5 titled "Bilan" shows as
                ' "05-Bilan".
                cmb.Items.Add(Format(dt.Rows(i).Item("Document"), "00") + "-" + dt.Rows(i).Item("Titre"))
            Next i
            cmb.SelectedIndex = 0
            dt = Nothing
        Catch e As Exception
            MsgBox(e.Message)
        Finally
            cmb.EndUpdate()
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Fills a combo box from the source named by Clef and chooses the selected item; Groupe is the
    ''' document number used by the "Rubrique" case. Errors show a message titled Set_List and
    ''' return False.
    ''' </summary>
    Public Function Set_List(ByVal Clef As String, ByVal Cmb As Windows.Forms.ComboBox, Optional ByVal Groupe As Integer = 0) As Boolean
        Dim I As Integer
        Dim I_Doc As Integer
        Dim rows() As DataRow
        Dim Filtre As Integer
        Dim NoDoc As Integer

        Try
            Cmb.Items.Clear()
            Cmb.BeginUpdate()

            Select Case Clef
                ' Lists the documents with Tableau = 1 that are Editable; when the saved option
                ' Filtre is not 0, a document also needs True in the column named "Filtre" plus
                ' the two-digit filter number, so filter 3 reads column "Filtre03".
                Case "Document"
                    ' NoDoc stays -1 unless the saved LastDocument is among the listed documents,
                    ' and a SelectedIndex of -1 leaves the box without a selection.
                    NoDoc = -1
                    Filtre = dsOptions.Tables(0).Rows(0).Item("Filtre")
                    Dim dt = dsCommon.Tables("Documents")
                    I_Doc = 0
                    For I = 0 To dt.Rows.Count - 1
                        If (dt.Rows(I).Item("Tableau") = 1) And (dt.Rows(I).Item("Editable") = True) Then
                            If Filtre = 0 Then
                                I_Doc = I_Doc + 1
                                Cmb.Items.Add(Format(dt.Rows(I).Item("Document"), "00") + "-" + dt.Rows(I).Item("Titre"))
                                If dt.Rows(I).Item("Document") = dsOptions.Tables(0).Rows(0).Item("LastDocument") Then
                                    ' I_Doc counts items already added, so the third listed
                                    ' document gives I_Doc 3 and combo box index 2.
                                    NoDoc = I_Doc - 1 'combobox commence à 0 et non pas à 1 comme pour les familles
                                End If
                            Else
                                If dt.Rows(I).Item("Filtre" & Format(Filtre, "00")) Then
                                    I_Doc = I_Doc + 1
                                    Cmb.Items.Add(Format(dt.Rows(I).Item("Document"), "00") + "-" + dt.Rows(I).Item("Titre"))
                                    If dt.Rows(I).Item("Document") = dsOptions.Tables(0).Rows(0).Item("LastDocument") Then
                                        NoDoc = I_Doc - 1 'combobox commence à 0 et non pas à 1 comme pour les familles
                                    End If
                                End If
                            End If
                        End If
                    Next
                    Cmb.SelectedIndex = NoDoc
                    dt = Nothing
                ' Lists documents with Tableau = 1 and a non-empty title, separated by a space
                ' instead of a dash; AndAlso skips the title test when Tableau is not 1.
                Case "Documents"
                    Dim dt = dsCommon.Tables("Documents")
                    For I = 0 To dt.Rows.Count - 1
                        If (dt.Rows(I).Item("Tableau") = 1) AndAlso (dt.Rows(I).Item("Titre") <> "") Then
                            Cmb.Items.Add(Format(dt.Rows(I).Item("Document"), "00") + " " + dt.Rows(I).Item("Titre"))
                        End If
                    Next
                    Cmb.SelectedIndex = 0
                    dt = Nothing

                ' Lists documents with a title whose Graphes flag is set and whose NomTable is
                ' neither empty nor "X"; the text shows document and table numbers, so document 7,
                ' table 2 titled "Ventes" gives "07/2 Ventes".
                Case "GraphDocs"
                    Dim dt = dsCommon.Tables("Documents")
                    For I = 0 To dt.Rows.Count - 1
                        If (dt.Rows(I).Item("Titre") <> "") Then
                            ' And is not short-circuit, so all three cells are read for every
                            ' titled row.
                            If dt.Rows(I).Item("Graphes") = True And _
                            dt.Rows(I).Item("NomTable") <> "" And _
                            dt.Rows(I).Item("NomTable") <> "X" Then
                                Cmb.Items.Add(Format(dt.Rows(I).Item("Document"), "00") & "/" & Format(dt.Rows(I).Item("Tableau"), "0") & " " & Trim(dt.Rows(I).Item("Titre")))
                            End If
                        End If
                    Next
                    Cmb.SelectedIndex = 0
                    dt = Nothing

                ' Names start at index 1, leaving slot 0 out of the list, so list index = company
                ' code - 1.
                Case "Entreprise"
                    For I = 1 To UBound(Nom_Entreprise)
                        Cmb.Items.Add(Nom_Entreprise(I))
                    Next I
                    ' A current company outside 1 to Nb_Entreprises is reset to 1, so a CurrEnt of
                    ' 0 selects the first company and also changes Game.CurrEnt.
                    If Game.CurrEnt < 1 Or Game.CurrEnt > Game.Nb_Entreprises Then
                        Game.CurrEnt = 1
                    End If
                    Cmb.SelectedIndex = Game.CurrEnt - 1

                Case "Periode"
                    For I = 1 To UBound(Nom_Période)
                        Cmb.Items.Add(Nom_Période(I))
                    Next
                    ' CurrPer is not range-checked: 0 gives -1, which leaves no selection, while a
                    ' value above the number of listed periods throws and is shown by the Catch.
                    Cmb.SelectedIndex = Game.CurrPer - 1

                Case "Produit"
                    For I = 1 To UBound(Nom_Produit)
                        Cmb.Items.Add(Nom_Produit(I))
                    Next
                    Cmb.SelectedIndex = 0

                Case "Marche"
                    For I = 1 To UBound(Nom_Marché)
                        Cmb.Items.Add(Nom_Marché(I))
                    Next
                    Cmb.SelectedIndex = 0

                Case "Rubrique"
                    If Groupe > 0 Then
                        ' Select returns the lines of document Groupe in table order; when there
                        ' are none, setting SelectedIndex to 0 on the empty box throws and is
                        ' shown by the Catch. A Groupe of 0 or less leaves the box empty.
                        rows = dsCommon.Tables("Documents_Lignes").Select("Document = " & Groupe.ToString)
                        For I = 0 To UBound(rows)
                            Cmb.Items.Add(Format(rows(I).Item("Ligne"), "00") + " " + rows(I).Item("Libellé"))
                        Next
                        Cmb.SelectedIndex = 0
                    End If

                Case "TypeDocument"
                    Cmb.Items.Add("Simple")
                    Cmb.Items.Add("Col/Entreprise")
                    Cmb.Items.Add("Col/Période")
                    Cmb.SelectedIndex = 0

                ' "Complet" takes index 0 and filters 1 to 10 follow, so the box index equals the
                ' filter number saved in the options, which is why that number is used directly as
                ' SelectedIndex.
                Case "Filtre"
                    Cmb.Items.Add("Complet")
                    For I = 1 To 10
                        Cmb.Items.Add(Nom_Filtre(I))
                    Next
                    Cmb.SelectedIndex = dsOptions.Tables(0).Rows(0).Item("Filtre")
            End Select

            Cmb.EndUpdate()
            Return True
        Catch e As Exception
            MsgBox(e.Message, MsgBoxStyle.Critical, "Set_List")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same sources as Set_List for a ListBox, except that the filter number is passed in and the
    ''' Document case does not require Editable. Document, Produit and Rubrique end with no
    ''' selection. Only the Document case has a Try; an exception in another case reaches the
    ''' caller.
    ''' </summary>
    Public Function Set_ListBox(ByVal Clef As String, ByVal Filtre As Integer, ByVal Liste As Windows.Forms.ListBox, Optional ByVal Groupe As Integer = 0) As Boolean
        Dim I As Integer
        Dim rows() As DataRow


        Liste.Items.Clear()
        Liste.BeginUpdate()
        Select Case Clef
            Case "Document"
                Try
                    Dim dt = dsCommon.Tables("Documents")
                    For I = 0 To dt.Rows.Count - 1
                        ' Filtre 0 lists every document with Tableau = 1; any other value also
                        ' needs True in column "Filtre" plus two digits, e.g. "Filtre02".
                        If dt.Rows(I).Item("Tableau") = 1 Then
                            If Filtre = 0 Then
                                Liste.Items.Add(Format(dt.Rows(I).Item("Document"), "00") + "-" + dt.Rows(I).Item("Titre"))
                            Else 'On applique le filtre
                                If dt.Rows(I).Item("Filtre" & Format(Filtre, "00")) Then
                                    Liste.Items.Add(Format(dt.Rows(I).Item("Document"), "00") + "-" + dt.Rows(I).Item("Titre"))
                                End If
                            End If
                        End If
                    Next
                    Liste.SelectedIndex = -1
                    dt = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            Case "Entreprise"
                For I = 1 To UBound(Nom_Entreprise)
                    Liste.Items.Add(Nom_Entreprise(I))
                Next
                ' Same clamp as in Set_List: a company outside 1 to Nb_Entreprises is reset to 1
                ' before selecting index CurrEnt - 1.
                If Game.CurrEnt < 1 Or Game.CurrEnt > Game.Nb_Entreprises Then
                    Game.CurrEnt = 1
                End If
                Liste.SelectedIndex = Game.CurrEnt - 1

            Case "Periode"
                For I = 1 To UBound(Nom_Période)
                    Liste.Items.Add(Nom_Période(I))
                Next
                Liste.SelectedIndex = Game.CurrPer - 1

            Case "Produit"
                For I = 1 To UBound(Nom_Produit)
                    Liste.Items.Add(Nom_Produit(I))
                Next
                Liste.SelectedIndex = -1

            Case "Rubrique"
                If Groupe > 0 Then
                    rows = dsCommon.Tables("Documents_Lignes").Select("Document = " & Groupe.ToString)
                    For I = 0 To UBound(rows)
                        Liste.Items.Add(Format(rows(I).Item("Ligne"), "00") + " " + rows(I).Item("Libellé"))
                    Next
                    Liste.SelectedIndex = -1
                End If
        End Select
        Liste.EndUpdate()

        Return True
    End Function

    ''' <summary>
    ''' Resizes every Nom_* array from the counts in Game, blanks them, then fills them from the
    ''' Designations table, where Objet chooses the array and Code the index. Codes above the count
    ''' are ignored. No Try is used, so a read error or a negative Code reaches the caller; it
    ''' returns True otherwise.
    ''' </summary>
    Public Function Game_Load_Désignations() As Boolean
        Dim I_D As Integer
        Dim Code As Integer
        Dim Désignation As String
        Dim ItemBase As Integer
        Dim ItemMax As Integer
        Dim Groupe As String

        Dim ObjConn As String
        Dim sSql As String
        Dim objDA As OleDb.OleDbDataAdapter
        Dim ObjCB As OleDb.OleDbCommandBuilder
        Dim ds As DataSet
        Dim dt As DataTable
        Dim TN As String
        Dim Préfixe As String

        ObjConn = clsDB.DB_ConnectionString(Game.BaseName)

        ' ReDim without Preserve drops the previous names; each array gets count + 1 slots, so a
        ' count of 0 gives a single slot 0 and every code from 1 up is then ignored.
        ReDim Nom_Chapitre(Game.Nb_Chapitres)
        ReDim Nom_CSP(Game.Nb_CSP)
        ReDim Nom_Produit(Game.Nb_Produits)
        ReDim Désignation_Produit(Game.Nb_Produits)
        ReDim Nom_Marché(Game.Nb_Marchés)
        ReDim Nom_Période(Game.Nb_Périodes)
        ReDim Nom_Entreprise(Game.Nb_Entreprises)
        ReDim Nom_Filtre(10)

        'Initialiser les désignations
        Dim Db_Ind_1 As Integer
        ' Blanking from index 1 gives empty strings rather than Nothing for every valid code, so a
        ' code with no row in Designations still concatenates and compares as "".
        For Db_Ind_1 = 1 To UBound(Nom_Chapitre)
            Nom_Chapitre(Db_Ind_1) = ""
        Next Db_Ind_1
        For Db_Ind_1 = 1 To UBound(Nom_CSP)
            Nom_CSP(Db_Ind_1) = ""
        Next Db_Ind_1
        For Db_Ind_1 = 1 To UBound(Nom_Produit)
            Nom_Produit(Db_Ind_1) = ""
        Next Db_Ind_1
        For Db_Ind_1 = 1 To UBound(Désignation_Produit)
            Désignation_Produit(Db_Ind_1) = ""
        Next Db_Ind_1
        ' Slot 0 of the product arrays is named "Total"; a Designations row with Produit code 0
        ' passes the range check below and overwrites it.
        Nom_Produit(0) = "Total"
        Désignation_Produit(0) = "Total"
        For Db_Ind_1 = 1 To UBound(Nom_Marché)
            Nom_Marché(Db_Ind_1) = ""
        Next Db_Ind_1
        For Db_Ind_1 = 1 To UBound(Nom_Période)
            Nom_Période(Db_Ind_1) = ""
        Next Db_Ind_1
        For Db_Ind_1 = 1 To UBound(Nom_Entreprise)
            Nom_Entreprise(Db_Ind_1) = ""
        Next Db_Ind_1
        For Db_Ind_1 = 1 To UBound(Nom_Filtre)
            Nom_Filtre(Db_Ind_1) = ""
        Next Db_Ind_1

        TN = "Designations"
        Display_Status(TN)
        sSql = "SELECT * FROM [" & TN & "] "
        objDA = New OleDb.OleDbDataAdapter(sSql, ObjConn)
        ObjCB = New OleDb.OleDbCommandBuilder(objDA)
        ObjCB.QuotePrefix = "["
        ObjCB.QuoteSuffix = "]"
        ds = New DataSet
        objDA.Fill(ds)
        dt = ds.Tables(0)
        For I_D = 0 To dt.Rows.Count - 1
            Groupe = dt.Rows(I_D).Item("Objet")
            Select Case Groupe
                Case "Chapitre"
                    ItemBase = 1
                    ItemMax = Game.Nb_Chapitres
                Case "CSP"
                    ItemBase = 2
                    ItemMax = Game.Nb_CSP
                Case "Produit"
                    ItemBase = 3
                    ItemMax = Game.Nb_Produits
                Case "Marche"
                    ItemBase = 4
                    ItemMax = Game.Nb_Marchés
                Case "Periode"
                    ItemBase = 5
                    ItemMax = Game.Nb_Périodes
                Case "Entreprise"
                    ItemBase = 6
                    ItemMax = Game.Nb_Entreprises
                Case "Filtre"
                    ItemBase = 7
                    ItemMax = 10
                ' An Objet not listed above sets ItemMax to 0, so the row is skipped at the next
                ' test.
                Case Else
                    ItemMax = 0
            End Select

            If ItemMax > 0 Then
                Code = dt.Rows(I_D).Item("Code")
                ' Products, markets, periods, companies and filters get a two-digit prefix;
                ' chapters and CSP do not. Objet "Produit", Code 3, Designation "Fruits" gives
                ' Nom_Produit(3) = "03-Fruits" and Désignation_Produit(3) = "Fruits".
                Préfixe = Format(Code, "00") & "-"
                Désignation = dt.Rows(I_D).Item("Designation")
                If Code <= ItemMax Then
                    Select Case ItemBase
                        Case 1
                            Nom_Chapitre(Code) = Désignation

                        Case 2
                            Nom_CSP(Code) = Désignation

                        Case 3
                            Nom_Produit(Code) = Préfixe & Désignation
                            Désignation_Produit(Code) = Désignation

                        Case 4
                            Nom_Marché(Code) = Préfixe & Désignation

                        Case 5
                            Nom_Période(Code) = Préfixe & Désignation

                        Case 6
                            Nom_Entreprise(Code) = Préfixe & Désignation

                        Case 7
                            Nom_Filtre(Code) = Préfixe & Désignation

                    End Select
                End If
            End If
        Next I_D
        dt = Nothing

        Display_Status("")

        Return True
    End Function


    ''' <summary>
    ''' Writes the names held in memory back into the Designation column of the object tables. Index
    ''' is the ordinal of the column holding the code, 1 for most tables and 3 for Décisions_Rayons.
    ''' The segment table keeps the "NN-" prefix because NoPrefix is False for it.
    ''' </summary>
    Public Function Game_Set_Désignations() As Boolean
        Game_Set_Désignations_Table("Entreprises", 1, Nom_Entreprise, True)
        Game_Set_Désignations_Table("Périodes", 1, Nom_Période, True)
        Game_Set_Désignations_Table("Rayons", 1, Nom_Produit, True)
        Game_Set_Désignations_Table("Clientèle_Segments", 1, Nom_Marché, False)
        Game_Set_Désignations_Table("Décisions_Rayons", 3, Nom_Produit, True)
        Return True
    End Function

    ''' <summary>
    ''' For every row, reads the code at column ordinal Index, looks up Nom(Code), strips the first
    ''' three characters when NoPrefix is set, and stores the result in Designation before one
    ''' Update. A code outside the array throws to the caller, since the loop has no Try; an Update
    ''' error is shown and the result is still True.
    ''' </summary>
    Public Function Game_Set_Désignations_Table(ByVal TableName As String, ByVal Index As Integer, ByVal Nom() As String, ByVal NoPrefix As Boolean) As Boolean
        'Travailler à partir de l'amont
        Dim I_E As Integer
        Dim Désignation As String

        Dim ObjConn As String
        Dim sSql As String
        Dim objDA As OleDb.OleDbDataAdapter
        Dim ObjCB As OleDb.OleDbCommandBuilder
        Dim ds As DataSet
        Dim Code As Integer

        ObjConn = clsDB.DB_ConnectionString(Game.BaseName)

        Display_Status(TableName)
        sSql = "SELECT * FROM [" & TableName & "] " & Game.Filtre
        objDA = New OleDb.OleDbDataAdapter(sSql, ObjConn)
        ObjCB = New OleDb.OleDbCommandBuilder(objDA)
        ObjCB.QuotePrefix = "["
        ObjCB.QuoteSuffix = "]"
        ds = New DataSet
        objDA.Fill(ds)
        For I_E = 0 To ds.Tables(0).Rows.Count - 1
            Code = ds.Tables(0).Rows(I_E).Item(Index)
            Désignation = Nom(Code)
            ' Removes the "NN-" prefix only when the name is longer than three characters:
            ' "03-Fruits" becomes "Fruits" while "abc" is kept whole.
            If NoPrefix And Len(Désignation) > 3 Then
                Désignation = Désignation.Substring(3, Len(Désignation) - 3)
            End If
            ds.Tables(0).Rows(I_E).Item("Designation") = Désignation
        Next I_E

        Display_Status("Enregistrement " & TableName)
        Try
            objDA.Update(ds)
        Catch except As Exception
            MsgBox("Erreur sur raz table " & TableName & vbCrLf & except.Message)
            Console.WriteLine(ObjCB.GetInsertCommand.CommandText)
        End Try
        Display_Status("")
        Return True
    End Function

    ''' <summary>
    ''' Names each period as year and quarter counted from a start year and month, stores the labels
    ''' in a fresh Nom_Période without the "NN-" prefix, and writes them into the Designations rows
    ''' whose Objet is Periode. A code in those rows above Nb_Périodes, or Nb_Périodes = 0, throws
    ''' to the caller.
    ''' </summary>
    Public Function Game_Set_Désignations_Périodes(ByVal AnnéeDeb As Integer, ByVal MoisDeb As Integer) As Boolean
        'Travailler à partir de l'amont
        Dim AnnéeP() As Integer
        Dim MoisP() As Integer
        Dim I_E As Integer
        Dim TableName As String = "Designations"

        ReDim Nom_Période(Game.Nb_Périodes)
        ReDim AnnéeP(Game.Nb_Périodes)
        ReDim MoisP(Game.Nb_Périodes)
        'établir le tableau des mois et des trimestres
        AnnéeP(1) = AnnéeDeb
        ' Month 1 to 3 gives quarter 1, 4 to 6 quarter 2, 7 to 9 quarter 3, 10 to 12 quarter 4;
        ' any other month starts at quarter 1.
        Select Case MoisDeb
            Case 1, 2, 3
                MoisP(1) = 1
            Case 4, 5, 6
                MoisP(1) = 2
            Case 7, 8, 9
                MoisP(1) = 3
            Case 10, 11, 12
                MoisP(1) = 4
            Case Else
                MoisP(1) = 1
        End Select

        For I_E = 2 To Game.Nb_Périodes
            AnnéeP(I_E) = AnnéeP(I_E - 1)
            ' Each later period moves one quarter on and wraps to quarter 1 of the next year after
            ' quarter 4: a start year Y with month 11 gives Y/T4, (Y+1)/T1, (Y+1)/T2 for the first
            ' three periods.
            MoisP(I_E) = MoisP(I_E - 1) + 1
            If MoisP(I_E) > 4 Then
                MoisP(I_E) = 1
                AnnéeP(I_E) = AnnéeP(I_E) + 1
            End If
        Next I_E

        For I_E = 1 To Game.Nb_Périodes
            ' Format with an empty pattern writes the plain number, so year Y with quarter 2
            ' becomes "Y/T2".
            Nom_Période(I_E) = Format(AnnéeP(I_E), "") & "/T" & Format(MoisP(I_E), "")
        Next I_E


        Dim ObjConn As String
        Dim sSql As String
        Dim objDA As OleDb.OleDbDataAdapter
        Dim ObjCB As OleDb.OleDbCommandBuilder
        Dim ds As DataSet
        Dim Code As Integer

        ObjConn = clsDB.DB_ConnectionString(Game.BaseName)

        Display_Status(TableName)
        sSql = "SELECT * FROM [" & TableName & "] " & Game.Filtre
        ' Game.Filtre sits between the table name and this WHERE clause, so it must stay empty or
        ' fit that position.
        sSql = sSql & " WHERE Objet='Periode'"
        objDA = New OleDb.OleDbDataAdapter(sSql, ObjConn)
        ObjCB = New OleDb.OleDbCommandBuilder(objDA)
        ObjCB.QuotePrefix = "["
        ObjCB.QuoteSuffix = "]"
        ds = New DataSet
        objDA.Fill(ds)
        For I_E = 0 To ds.Tables(0).Rows.Count - 1
            Code = ds.Tables(0).Rows(I_E).Item("Code")
            ds.Tables(0).Rows(I_E).Item("Designation") = Nom_Période(Code)
        Next I_E

        Display_Status("Enregistrement " & TableName)
        Try
            objDA.Update(ds)
        Catch except As Exception
            MsgBox("Erreur sur désignations des périodes" & vbCrLf & except.Message)
            Console.WriteLine(ObjCB.GetInsertCommand.CommandText)
        End Try
        Display_Status("")
        Return True
    End Function


    ''' <summary>
    ''' Adjusts the parameter tables to the counts in Game: six tables go through
    ''' Game_Init_Params_Table, then Clientèle_Marketing, Clientèle_Chapitre_Rayons and
    ''' Clientèle_CSP_Chapitres are trimmed and padded here, and Matrice_LP is seeded when empty.
    ''' Each section has its own Try, so a failing table shows a message and the next one still
    ''' runs; the result is always True.
    ''' </summary>
    Public Function Game_Init_Params() As Boolean
        Dim I_M As Integer
        Dim I_Pdt As Integer
        Dim I_Chp As Integer
        Dim I_Seg As Integer
        Dim I_Per As Integer

        Dim objDA As OleDb.OleDbDataAdapter
        Dim objCB As OleDb.OleDbCommandBuilder
        Dim objDS As DataSet
        Dim objDR As DataRow
        Dim PériodeX As Integer
        Dim ProduitX As Integer
        Dim SegX As Integer
        Dim MaxMarkPér As Integer 'nb lignes de la table marketing
        Dim TableName As String
        Dim ObjConn As String
        Dim sSql As String
        Dim MaxChapitres As Integer 'nb chapitres par rayon dans la table rayon_chapitres
        Dim Rubrique As String

        ProduitX = 0
        SegX = 0
        PériodeX = 0
        MaxChapitres = 0
        ObjConn = clsDB.DB_ConnectionString(Game.BaseName)

        TableName = "Périodes"
        Display_Status(TableName)
        Rubrique = "Periode"
        Game_Init_Params_Table(TableName, Rubrique, False)

        TableName = "Conjoncture_Générale"
        Display_Status(TableName)
        Rubrique = "Periode"
        Game_Init_Params_Table(TableName, Rubrique, False)

        TableName = "Entreprises"
        Display_Status(TableName)
        Rubrique = "Entreprise"
        Game_Init_Params_Table(TableName, Rubrique, False)

        TableName = "Rayons"
        Display_Status(TableName)
        Rubrique = "Produit"
        Game_Init_Params_Table(TableName, Rubrique, False)

        TableName = "Clientèle_Segments"
        Display_Status(TableName)
        Rubrique = "Marche"
        Game_Init_Params_Table(TableName, Rubrique, False)

        TableName = "Rayons_Périodes"
        Display_Status(TableName)
        Rubrique = "Produit"
        Game_Init_Params_Table(TableName, Rubrique, True)

        'Clientèle_Marketing
        Try
            TableName = "Clientèle_Marketing"
            Display_Status(TableName)
            ' Sorting by period, then product, then market puts the highest period and, within it,
            ' the highest product and market on the last row, and those three values are read as
            ' the extent the table already covers.
            sSql = "SELECT  Periode, Marche, Produit FROM [" & TableName & "] " & Game.Filtre & _
                    " ORDER BY Periode, Produit, Marche "
            objDA = New OleDb.OleDbDataAdapter(sSql, ObjConn)
            objCB = New OleDb.OleDbCommandBuilder(objDA)
            objCB.QuotePrefix = "["
            objCB.QuoteSuffix = "]"
            objDS = New DataSet
            objDA.Fill(objDS)
            With objDS.Tables(0)
                'déterminer la dernière période, produit, segment
                MaxMarkPér = .Rows.Count
                If MaxMarkPér > 0 Then
                    PériodeX = .Rows(MaxMarkPér - 1).Item("Periode")
                    ProduitX = .Rows(MaxMarkPér - 1).Item("Produit")
                    SegX = .Rows(MaxMarkPér - 1).Item("Marche")
                    ' Rows past any count are marked Deleted; the extents above were read before
                    ' this loop, so they still reflect the old last row.
                    For I_M = 0 To MaxMarkPér - 1
                        I_Per = .Rows(I_M).Item("Periode")
                        I_Pdt = .Rows(I_M).Item("Produit")
                        I_Seg = .Rows(I_M).Item("Marche")
                        If I_Per > Game.Nb_Périodes Or _
                           I_Pdt > Game.Nb_Produits Or _
                           I_Seg > Game.Nb_Marchés Then
                            .Rows(I_M).Delete()
                        End If
                    Next I_M
                Else
                    PériodeX = 0
                    ProduitX = 0
                    SegX = 0
                End If
            End With

            'boucler pour périodes > PériodeX, pour tous les segments
            For I_Per = PériodeX + 1 To Game.Nb_Périodes
                For I_Pdt = 1 To ProduitX
                    For I_Seg = 1 To SegX
                        objDR = objDS.Tables(0).NewRow
                        objDR.Item("Periode") = I_Per
                        objDR.Item("Produit") = I_Pdt
                        objDR.Item("Marche") = I_Seg
                        objDS.Tables(0).Rows.Add(objDR)
                    Next I_Seg
                Next I_Pdt
            Next I_Per

            'Boucle sur les produits > ProduitX, pour toutes les périodes et les segments
            For I_Pdt = ProduitX + 1 To Game.Nb_Produits
                For I_Per = 1 To Game.Nb_Périodes
                    For I_Seg = 1 To SegX
                        objDR = objDS.Tables(0).NewRow
                        objDR.Item("Periode") = I_Per
                        objDR.Item("Produit") = I_Pdt
                        objDR.Item("Marche") = I_Seg
                        objDS.Tables(0).Rows.Add(objDR)
                    Next I_Seg
                Next I_Per
            Next I_Pdt

            'boucle pour les segments >SegX pour toutes les périodes et les produits
            For I_Seg = SegX + 1 To Game.Nb_Marchés
                For I_Per = 1 To Game.Nb_Périodes
                    For I_Pdt = 1 To Game.Nb_Produits
                        objDR = objDS.Tables(0).NewRow
                        objDR.Item("Periode") = I_Per
                        objDR.Item("Produit") = I_Pdt
                        objDR.Item("Marche") = I_Seg
                        objDS.Tables(0).Rows.Add(objDR)
                    Next I_Pdt
                Next I_Per
            Next I_Seg

            ' One Update sends the deletions and the new rows together.
            If objDS.HasChanges Then objDA.Update(objDS)
        Catch except As Exception
            MsgBox(except.Message, MsgBoxStyle.Critical, "Initialisation de " & TableName)
        End Try

        'Initialiser la table Clientèle_Chapitre_Rayons
        TableName = "Clientèle_Chapitre_Rayons"
        Display_Status(TableName)
        Try
            sSql = "SELECT * FROM [" & TableName & "] " & Game.Filtre & _
                    " ORDER BY Produit, Chapitre  "
            objDA = New OleDb.OleDbDataAdapter(sSql, ObjConn)
            objCB = New OleDb.OleDbCommandBuilder(objDA)
            objCB.QuotePrefix = "["
            objCB.QuoteSuffix = "]"
            Console.WriteLine(objCB.GetInsertCommand.CommandText)

            objDS = New DataSet
            objDA.Fill(objDS)
            With objDS.Tables(0)
                'déterminer la dernière période, produit, segment
                MaxMarkPér = .Rows.Count
                If MaxMarkPér > 0 Then
                    ProduitX = .Rows(MaxMarkPér - 1).Item("Produit")
                    MaxChapitres = .Rows(MaxMarkPér - 1).Item("Chapitre")
                    For I_M = 0 To .Rows.Count - 1
                        I_Pdt = .Rows(I_M).Item("Produit")
                        I_Chp = .Rows(I_M).Item("Chapitre")
                        If I_Pdt > Game.Nb_Produits Or _
                          I_Chp > Game.Nb_Chapitres Then
                            .Rows(I_M).Delete()
                        End If
                    Next I_M
                Else
                    ProduitX = 0
                    MaxChapitres = 0
                End If
            End With

            'Boucle sur les produits > ProduitX, pour tous les chapitres
            For I_Pdt = ProduitX + 1 To Game.Nb_Produits
                For I_Chp = 1 To MaxChapitres
                    objDR = objDS.Tables(0).NewRow
                    objDR.Item("Produit") = I_Pdt
                    objDR.Item("Chapitre") = I_Chp
                    ' Each new row gets an equal share: with 8 products, 100 / 8 = 12.5. When
                    ' Nb_Produits is 0 both padding loops are empty, so this division is never
                    ' reached.
                    objDR.Item("Pourcentage") = 100.0# / Game.Nb_Produits
                    objDS.Tables(0).Rows.Add(objDR)
                Next I_Chp
            Next I_Pdt

            'boucle pour les chapitres > MaxChapitres pour tous les produits
            For I_Chp = MaxChapitres + 1 To Game.Nb_Chapitres
                For I_Pdt = 1 To Game.Nb_Produits
                    objDR = objDS.Tables(0).NewRow
                    objDR.Item("Produit") = I_Pdt
                    objDR.Item("Chapitre") = I_Chp
                    objDR.Item("Pourcentage") = 100.0# / Game.Nb_Produits
                    objDS.Tables(0).Rows.Add(objDR)
                Next I_Pdt
            Next I_Chp

            If objDS.HasChanges Then objDA.Update(objDS)
        Catch except As Exception
            MsgBox(except.Message, MsgBoxStyle.Critical, "Initialisation de " & TableName)
        End Try

        'Initialiser la table Clientèle_CSP_Chapitres
        TableName = "Clientèle_CSP_Chapitres"
        Display_Status(TableName)
        Try
            ' This table is read without Game.Filtre and without ORDER BY, so the "last" row is
            ' whatever the provider returns last; ProduitX and I_Pdt hold CSP codes in this
            ' section.
            sSql = "SELECT * FROM [" & TableName & "] "
            objDA = New OleDb.OleDbDataAdapter(sSql, ObjConn)
            objCB = New OleDb.OleDbCommandBuilder(objDA)
            objCB.QuotePrefix = "["
            objCB.QuoteSuffix = "]"
            Console.WriteLine(objCB.GetInsertCommand.CommandText)
            objDS = New DataSet
            objDA.Fill(objDS)
            With objDS.Tables(0)
                'déterminer le dernier produit, chapitre
                MaxMarkPér = .Rows.Count
                If MaxMarkPér > 0 Then
                    ProduitX = .Rows(MaxMarkPér - 1).Item("CSP")
                    MaxChapitres = .Rows(MaxMarkPér - 1).Item("Chapitre")
                    For I_M = 0 To .Rows.Count - 1
                        I_Pdt = .Rows(I_M).Item("CSP")
                        I_Chp = .Rows(I_M).Item("Chapitre")
                        If I_Pdt > Game.Nb_CSP Or _
                          I_Chp > Game.Nb_Chapitres Then
                            .Rows(I_M).Delete()
                        End If
                    Next I_M
                Else
                    ProduitX = 0
                    MaxChapitres = 0
                End If
            End With

            'Boucle sur les produits > ProduitX, pour tous les chapitres
            For I_Pdt = ProduitX + 1 To Game.Nb_CSP
                For I_Chp = 1 To MaxChapitres
                    objDR = objDS.Tables(0).NewRow
                    objDR.Item("CSP") = I_Pdt
                    objDR.Item("Chapitre") = I_Chp
                    ' New CSP rows split 100 across chapters, so 5 chapters give 20 per row.
                    objDR.Item("Pourcentage") = 100.0# / Game.Nb_Chapitres
                    objDS.Tables(0).Rows.Add(objDR)
                Next I_Chp
            Next I_Pdt

            'boucle pour les chapitres > MaxChapitres pour tous les produits
            For I_Chp = MaxChapitres + 1 To Game.Nb_Chapitres
                For I_Pdt = 1 To Game.Nb_CSP
                    objDR = objDS.Tables(0).NewRow
                    objDR.Item("CSP") = I_Pdt
                    objDR.Item("Chapitre") = I_Chp
                    objDR.Item("Pourcentage") = 100.0# / Game.Nb_Chapitres
                    objDS.Tables(0).Rows.Add(objDR)
                Next I_Pdt
            Next I_Chp

            If objDS.HasChanges Then objDA.Update(objDS)
        Catch except As Exception
            MsgBox(except.Message, MsgBoxStyle.Critical, "Initialisation de " & TableName)
        End Try

        TableName = "Matrice_LP"
        Display_Status(TableName)
        Try
            sSql = "SELECT Jeu, Largeur, Profondeur FROM [" & TableName & "] " & Game.Filtre
            objDA = New OleDb.OleDbDataAdapter(sSql, ObjConn)
            objCB = New OleDb.OleDbCommandBuilder(objDA)
            objCB.QuotePrefix = "["
            objCB.QuoteSuffix = "]"
            Console.WriteLine(objCB.GetInsertCommand.CommandText)
            objDS = New DataSet
            objDA.Fill(objDS)
            ' Only an empty table is seeded: an 11 by 11 grid of Largeur and Profondeur from 0 to
            ' 100 in steps of 10, 121 rows; a table that already has rows is left unchanged.
            If objDS.Tables(0).Rows.Count = 0 Then
                For I_M = 0 To 10
                    For I_Pdt = 0 To 10
                        objDR = objDS.Tables(0).NewRow
                        objDR.Item("Largeur") = I_M * 10
                        objDR.Item("Profondeur") = I_Pdt * 10
                        objDS.Tables(0).Rows.Add(objDR)
                    Next
                Next
                If objDS.HasChanges Then objDA.Update(objDS)
            End If
        Catch except As Exception
            MsgBox(except.Message, MsgBoxStyle.Critical, "Initialisation de " & TableName)
        End Try

        Display_Status("")
        Return True
    End Function


    ''' <summary>
    ''' Checks the Designations table against the counts in Game: rows whose Code exceeds the count
    ''' for their Objet are deleted, missing codes get a new row named "Objet NN", and one Update
    ''' writes everything when anything changed. Along the way it reloads Nom_Chapitre and sets
    ''' names for newly created companies, so the Nom_* arrays must already be sized.
    ''' </summary>
    Public Function Game_Init_Désignations() As Boolean
        'Appeler cette fonction lors de la consultation des paramètres.

        'Vérifier que la table Désignations contient toutes les désignations
        'sinon, les créer

        Dim OrigNom As String
        Dim OrigCode As Integer
        Dim ItemMax As Integer
        Dim I_D As Integer
        Dim I_T As Integer
        Dim FoundDesign As Boolean 'indique qu'il manque des désignations dans la table Designations

        Dim ObjConn As String
        Dim sSql As String
        Dim objDA As OleDb.OleDbDataAdapter
        Dim ObjCB As OleDb.OleDbCommandBuilder
        Dim ds As DataSet
        Dim dr As DataRow
        Dim dt As DataTable
        Dim TN As String

        ObjConn = clsDB.DB_ConnectionString(Game.BaseName)
        'Initialiser les tableaux de Cohérence (vérifie que tous les articles sont dans la table Designations, si non ajout)
        TN = "Designations"
        Display_Status(TN)
        ' Each presence array has count + 1 slots so codes can index it directly; slot 0 is never
        ' tested in the completion loops.
        Dim FoundChap(Game.Nb_Chapitres) As Boolean
        Dim FoundCSP(Game.Nb_CSP) As Boolean
        Dim FoundProduit(Game.Nb_Produits) As Boolean
        Dim FoundMarché(Game.Nb_Marchés) As Boolean
        Dim FoundPériode(Game.Nb_Périodes) As Boolean
        Dim FoundEntreprise(Game.Nb_Entreprises) As Boolean
        Dim FoundFiltre(10) As Boolean
        For I_D = 1 To UBound(FoundChap)
            FoundChap(I_D) = False
        Next I_D
        For I_D = 1 To UBound(FoundCSP)
            FoundCSP(I_D) = False
        Next I_D
        For I_D = 1 To UBound(FoundProduit)
            FoundProduit(I_D) = False
        Next I_D
        For I_D = 1 To UBound(FoundMarché)
            FoundMarché(I_D) = False
        Next I_D
        For I_D = 1 To UBound(FoundPériode)
            FoundPériode(I_D) = False
        Next I_D
        For I_D = 1 To UBound(FoundEntreprise)
            FoundEntreprise(I_D) = False
        Next I_D
        For I_D = 1 To UBound(FoundFiltre)
            FoundFiltre(I_D) = False
        Next I_D
        FoundDesign = False
        sSql = "SELECT Objet, Code, Designation FROM [" & TN & "] "
        objDA = New OleDb.OleDbDataAdapter(sSql, ObjConn)
        ObjCB = New OleDb.OleDbCommandBuilder(objDA)
        ObjCB.QuotePrefix = "["
        ObjCB.QuoteSuffix = "]"
        Console.WriteLine(ObjCB.GetUpdateCommand.CommandText)
        ds = New DataSet
        objDA.Fill(ds)
        dt = ds.Tables(0)
        'Vérifier si toutes les désignations sont présentes
        For I_D = 0 To dt.Rows.Count - 1
            OrigNom = dt.Rows(I_D).Item("Objet")
            Select Case OrigNom
                Case "Chapitre" : I_T = 1 : ItemMax = Game.Nb_Chapitres
                Case "CSP" : I_T = 2 : ItemMax = Game.Nb_CSP
                Case "Produit" : I_T = 3 : ItemMax = Game.Nb_Produits
                Case "Marche" : I_T = 4 : ItemMax = Game.Nb_Marchés
                Case "Periode" : I_T = 5 : ItemMax = Game.Nb_Périodes
                Case "Entreprise" : I_T = 6 : ItemMax = Game.Nb_Entreprises
                Case "Filtre" : I_T = 7 : ItemMax = 10
                ' A row with an unrecognized Objet gets ItemMax 0, so any positive Code makes it
                ' deleted at the next test.
                Case Else
                    ItemMax = 0
            End Select
            OrigCode = dt.Rows(I_D).Item("Code")
            ' Deleted rows stay in the table as Deleted, so the index keeps pointing at the same
            ' rows while the loop runs.
            If OrigCode > ItemMax Then
                dt.Rows(I_D).Delete()
                FoundDesign = True
            Else
                Select Case I_T
                    Case 1
                        ' Chapter names are reloaded here without the "NN-" prefix, matching what
                        ' Game_Load_Désignations stores for chapters.
                        Nom_Chapitre(OrigCode) = dt.Rows(I_D).Item("Designation")
                        FoundChap(OrigCode) = True
                    Case 2
                        FoundCSP(OrigCode) = True
                    Case 3
                        FoundProduit(OrigCode) = True
                    Case 4
                        FoundMarché(OrigCode) = True
                    Case 5
                        FoundPériode(OrigCode) = True
                    Case 6
                        FoundEntreprise(OrigCode) = True
                    Case 7
                        FoundFiltre(OrigCode) = True
                End Select
            End If
        Next I_D
        dt = Nothing

        'Compléter au besoin
        For I_D = 1 To Game.Nb_Chapitres
            If Not FoundChap(I_D) Then
                Try
                    dr = ds.Tables(0).NewRow
                    dr.Item("Code") = I_D
                    dr("Objet") = "Chapitre"
                    ' The new name joins Objet and the two-digit code, so missing chapter 4 is
                    ' created as "Chapitre 04".
                    dr("Designation") = dr("Objet") & " " & Format(I_D, "00")

                    ds.Tables(0).Rows.Add(dr)
                    FoundDesign = True
                Catch ex As Exception
                    ' If building the row fails, that code is skipped without a message and the
                    ' loop goes on.
                    ItemMax = 0
                End Try
            End If
        Next I_D

        For I_D = 1 To Game.Nb_CSP
            If Not FoundCSP(I_D) Then
                Try
                    dr = ds.Tables(0).NewRow
                    dr.Item("Code") = I_D
                    dr("Objet") = "CSP"
                    dr("Designation") = dr("Objet") & " " & Format(I_D, "00")
                    ds.Tables(0).Rows.Add(dr)
                    FoundDesign = True
                Catch ex As Exception
                    ItemMax = 0
                End Try
            End If
        Next I_D
        For I_D = 1 To Game.Nb_Produits
            If Not FoundProduit(I_D) Then
                Try
                    dr = ds.Tables(0).NewRow
                    dr.Item("Code") = I_D
                    dr.Item("Objet") = "Produit"
                    dr("Designation") = dr("Objet") & " " & Format(I_D, "00")
                    ds.Tables(0).Rows.Add(dr)
                    FoundDesign = True
                Catch ex As Exception
                    ItemMax = 0
                End Try
            End If
        Next I_D

        For I_D = 1 To Game.Nb_Marchés
            If Not FoundMarché(I_D) Then
                Try
                    dr = ds.Tables(0).NewRow
                    dr.Item("Code") = I_D
                    dr.Item("Objet") = "Marche"
                    dr("Designation") = dr("Objet") & " " & Format(I_D, "00")
                    ds.Tables(0).Rows.Add(dr)
                    FoundDesign = True
                Catch ex As Exception
                    ItemMax = 0
                End Try
            End If
        Next I_D

        For I_D = 1 To Game.Nb_Périodes
            If Not FoundPériode(I_D) Then
                Try
                    dr = ds.Tables(0).NewRow
                    dr.Item("Code") = I_D
                    dr("Objet") = "Periode"
                    dr("Designation") = dr("Objet") & " " & Format(I_D, "00")
                    ds.Tables(0).Rows.Add(dr)
                    FoundDesign = True
                Catch ex As Exception
                    ItemMax = 0
                End Try
            End If
        Next I_D

        For I_D = 1 To Game.Nb_Entreprises
            If Not FoundEntreprise(I_D) Then
                Try
                    dr = ds.Tables(0).NewRow
                    dr.Item("Objet") = "Entreprise"
                    dr("Code") = I_D
                    dr("Designation") = dr("Objet") & " " & Format(I_D, "00")
                    ds.Tables(0).Rows.Add(dr)
                    ' Newly created companies also get their name in Nom_Entreprise, without
                    ' prefix, so the lists show them at once.
                    Nom_Entreprise(I_D) = dr.Item("Designation")
                    FoundDesign = True
                Catch ex As Exception
                    ItemMax = 0
                End Try
            End If
        Next I_D

        For I_D = 1 To 10
            If Not FoundFiltre(I_D) Then
                Try
                    dr = ds.Tables(0).NewRow
                    dr.Item("Objet") = "Filtre"
                    dr("Code") = I_D
                    dr("Designation") = dr("Objet") & " " & Format(I_D, "00")
                    ds.Tables(0).Rows.Add(dr)
                    FoundDesign = True
                Catch ex As Exception
                    ItemMax = 0
                End Try
            End If
        Next

        If FoundDesign Then
            Try
                ' Sends deletions and insertions together; the select returns only Objet, Code and
                ' Designation, so deleting rows needs a key among those columns.
                objDA.Update(ds)
                ' Lets the window repaint after the write.
                System.Windows.Forms.Application.DoEvents()

            Catch except As Exception
                MsgBox(except.Message, MsgBoxStyle.Critical, "Init_Désignations")
            End Try
        End If

        Display_Status("")

        Return True
    End Function
    ''' <summary>
    ''' Company-only version of Game_Init_Désignations: deletes Entreprise rows above Nb_Entreprises
    ''' and adds "Entreprise NN" for missing codes. A negative code throws to the caller; Update
    ''' errors are ignored and the result is always True.
    ''' </summary>
    Public Function Game_Init_Désignations_Entreprises() As Boolean
        'Travailler à partir de l'amont
        Dim OrigCode As Integer
        Dim ItemMax As Integer
        Dim I_D As Integer
        Dim FoundEntreprise() As Boolean 'indique qu'il manque des désignations dans la table Designations
        Dim FoundDesign As Boolean

        Dim ObjConn As String
        Dim sSql As String
        Dim objDA As OleDb.OleDbDataAdapter
        Dim ObjCB As OleDb.OleDbCommandBuilder
        Dim ds As DataSet
        Dim dr As DataRow
        Dim dt As DataTable
        Dim TN As String

        ObjConn = clsDB.DB_ConnectionString(Game.BaseName)

        'Renseigner la désignation des Entreprises
        TN = "Designations"
        Display_Status(TN)

        ReDim FoundEntreprise(Game.Nb_Entreprises)
        For I_D = 1 To UBound(FoundEntreprise)
            FoundEntreprise(I_D) = False
        Next I_D
        FoundDesign = False
        sSql = "SELECT Objet, Code, Designation FROM [" & TN & "]  WHERE Objet = 'Entreprise'"
        objDA = New OleDb.OleDbDataAdapter(sSql, ObjConn)
        ObjCB = New OleDb.OleDbCommandBuilder(objDA)
        ObjCB.QuotePrefix = "["
        ObjCB.QuoteSuffix = "]"
        Console.WriteLine(ObjCB.GetUpdateCommand.CommandText)
        ds = New DataSet
        objDA.Fill(ds)
        dt = ds.Tables(0)
        'Vérifier si toutes les désignations sont présentes
        For I_D = 0 To dt.Rows.Count - 1
            ItemMax = Game.Nb_Entreprises
            OrigCode = dt.Rows(I_D).Item("Code")
            If OrigCode > ItemMax Then
                dt.Rows(I_D).Delete()
                FoundDesign = True
            Else
                FoundEntreprise(OrigCode) = True
            End If

        Next I_D
        dt = Nothing
        'Compléter au besoin
        For I_D = 1 To Game.Nb_Entreprises
            If Not FoundEntreprise(I_D) Then
                Try
                    dr = ds.Tables(0).NewRow
                    dr.Item("Code") = I_D
                    dr("Objet") = "Entreprise"
                    dr("Designation") = dr("Objet") & " " & Format(I_D, "00")

                    ds.Tables(0).Rows.Add(dr)
                    FoundDesign = True
                Catch ex As Exception
                    ItemMax = 0
                End Try
            End If
        Next I_D
        If FoundDesign Then
            Try
                objDA.Update(ds)
            Catch except As Exception
                'NE rien faire en attendant de gérer les autorisations
            End Try
        End If
        Display_Status("")
        Return True
    End Function
    ''' <summary>
    ''' Period-only version: deletes Periode rows above Nb_Périodes and adds "Periode NN" for each
    ''' missing code, returning True. The start year and month arguments do not enter the labels,
    ''' and Update errors are ignored.
    ''' </summary>
    Public Function Game_Init_Désignations_Périodes(ByVal AnnéeDeb As Integer, ByVal MoisDeb As Integer) As Boolean
        'Travailler à partir de l'amont
        Dim OrigCode As Integer
        Dim ItemMax As Integer
        Dim I_P As Integer
        Dim FoundPériode() As Boolean 'indique qu'il manque des désignations dans la table Designations
        Dim FoundDesign As Boolean

        Dim ObjConn As String
        Dim sSql As String
        Dim objDA As OleDb.OleDbDataAdapter
        Dim ObjCB As OleDb.OleDbCommandBuilder
        Dim ds As DataSet
        Dim dr As DataRow
        Dim dt As DataTable
        Dim TN As String

        ObjConn = clsDB.DB_ConnectionString(Game.BaseName)

        'Renseigner la désignation des Périodes
        TN = "Designations"
        Display_Status(TN)

        ReDim FoundPériode(Game.Nb_Périodes)
        For I_P = 1 To UBound(FoundPériode)
            FoundPériode(I_P) = False
        Next I_P
        FoundDesign = False
        sSql = "SELECT Objet, Code, Designation FROM [" & TN & "]  WHERE Objet = 'Periode'"
        objDA = New OleDb.OleDbDataAdapter(sSql, ObjConn)
        ObjCB = New OleDb.OleDbCommandBuilder(objDA)
        ObjCB.QuotePrefix = "["
        ObjCB.QuoteSuffix = "]"
        Console.WriteLine(ObjCB.GetUpdateCommand.CommandText)
        ds = New DataSet
        objDA.Fill(ds)
        dt = ds.Tables(0)
        'Vérifier si toutes les désignations sont présentes
        For I_P = 0 To dt.Rows.Count - 1
            ItemMax = Game.Nb_Périodes
            OrigCode = dt.Rows(I_P).Item("Code")
            If OrigCode > ItemMax Then
                dt.Rows(I_P).Delete()
                FoundDesign = True
            Else
                FoundPériode(OrigCode) = True
            End If

        Next I_P
        dt = Nothing
        'Compléter au besoin
        For I_P = 1 To Game.Nb_Périodes
            If Not FoundPériode(I_P) Then
                Try
                    dr = ds.Tables(0).NewRow
                    dr.Item("Code") = I_P
                    dr("Objet") = "Periode"
                    dr("Designation") = dr("Objet") & " " & Format(I_P, "00")

                    ds.Tables(0).Rows.Add(dr)
                    FoundDesign = True
                Catch ex As Exception
                    ItemMax = 0
                End Try
            End If
        Next I_P
        If FoundDesign Then
            Try
                objDA.Update(ds)
            Catch except As Exception
                'NE rien faire en attendant de gérer les autorisations
            End Try
        End If
        Display_Status("")
        Return True
    End Function

    Public Sub Game_CalculDP()

    End Sub

#Region "CopieJeu"
    ''' <summary>
    ''' Copies one game from SourceBase into DestinationBase as DestinationGame. It clears
    ''' Paramètres_Jeux in the destination, opens the module-level source and destination
    ''' connections with a transaction on the destination, copies Paramètres_Jeux and then every
    ''' other table in GameTableList, commits, and releases the connections. A counts the tables
    ''' that failed, and the result is True only when A is 0.
    ''' </summary>
    Public Function Game_Copy(ByVal SourceBase As String, ByVal SourceGame As Integer, _
            ByVal DestinationBase As String, ByVal DestinationGame As Integer) As Boolean
        Dim I_T As Integer
        Dim A As Integer
        Dim C As Boolean

        I_T = 0
        C = True
        A = 0

        'Initialiser la base de donnée
        Dim TableName As String = "Paramètres_Jeux"
        ' T = 0 clears every row of the table; Game_Raz_Table opens its own connection, so this
        ' clearing is not part of Trans2.
        Game_Raz_Table(DestinationBase, DestinationGame, TableName, 0)
        'Ouvrir une connection unique pour la copie
        ObjConn1 = New OleDb.OleDbConnection(clsDB.DB_ConnectionString(SourceBase))
        ObjConn1.Open()

        'Ouvrir une transaction
        ObjConn2 = New OleDb.OleDbConnection(clsDB.DB_ConnectionString(DestinationBase))
        ObjConn2.Open()
        Trans2 = ObjConn2.BeginTransaction

        'Copier les paramètres généraux du jeu
        C = Game_Copy_Table(SourceBase, SourceGame, DestinationBase, DestinationGame, TableName)
        If Not C Then A = A + 1

        'Copier les autres tables du Player
        Try
            For I_T = 0 To UBound(GameTableList)
                TableName = GameTableList(I_T)
                If TableName <> "" And TableName <> "Paramètres_Jeux" Then
                    C = Game_Copy_Table(SourceBase, SourceGame, DestinationBase, DestinationGame, TableName)
                    If Not C Then A = A + 1
                End If
            Next I_T
        Catch except As Exception
            MsgBox(except.Message, MsgBoxStyle.Critical, "Game_Copy")
            A = A + 1
        End Try
        ' Commit runs even when some tables failed, so the tables that did copy are kept.
        Trans2.Commit()
        'libérer les connections
        Trans2.Dispose()
        Trans2 = Nothing
        ObjConn1.Close()
        ObjConn1.Dispose()
        ObjConn1 = Nothing
        ObjConn2.Close()
        ObjConn2.Dispose()
        ObjConn2 = Nothing
        Return A = 0

    End Function

    ''' <summary>
    ''' Copies one table from the open source connection into the destination inside Trans2: the
    ''' destination table is cleared first, then each source row is copied by column ordinal with
    ''' column 0 set to DestinationGame. The source SELECT has no Jeu filter, so every source row is
    ''' copied under the new game number. Errors show a message and return False.
    ''' </summary>
    Public Function Game_Copy_Table(ByVal SourceBase As String, ByVal SourceGame As Integer, _
            ByVal DestinationBase As String, ByVal DestinationGame As Integer, ByVal TableName As String) As Boolean
        Dim I_L As Integer
        Dim I_C As Integer
        Dim MaxRec As Integer
        Dim objDA1 As OleDb.OleDbDataAdapter
        Dim objDA2 As OleDb.OleDbDataAdapter
        Dim objCB1 As OleDb.OleDbCommandBuilder
        Dim objCB2 As OleDb.OleDbCommandBuilder
        Dim objDS1 As New DataSet
        Dim objDS2 As New DataSet
        Dim drOrigine As DataRow
        Dim drDestination As DataRow
        Dim sSql As String

        Display_Status(TableName)
        Try
            'copier les tables une par une
            '' Lire une table du jeu
            sSql = "SELECT * FROM [" & TableName & "] "
            objDA1 = New OleDb.OleDbDataAdapter(sSql, ObjConn1)
            objCB1 = New OleDb.OleDbCommandBuilder(objDA1)
            objCB1.QuotePrefix = "["
            objCB1.QuoteSuffix = "]"
            objDA1.Fill(objDS1)

            MaxRec = objDS1.Tables(0).Rows.Count
            '' Supprimer les données du jeu dans la base de destination
            Game_Raz_Table(DestinationBase, DestinationGame, TableName, 0)
            Display_Status(TableName)
            If MaxRec > 0 Then
                sSql = "SELECT * FROM [" & TableName & "] "
                objDA2 = New OleDb.OleDbDataAdapter(sSql, ObjConn2)
                'réaffecter l'adapteur à la transaction créer pour la copie
                objDA2.SelectCommand.Transaction = Trans2
                objCB2 = New OleDb.OleDbCommandBuilder(objDA2)
                objCB2.QuotePrefix = "["
                objCB2.QuoteSuffix = "]"

                'si la table à des lignes
                'lire la table de l'autre base
                objDA2.Fill(objDS2)

                'boucler sur les enregistrements pour les transférer
                For I_L = 0 To objDS1.Tables(0).Rows.Count - 1
                    drOrigine = objDS1.Tables(0).Rows(I_L)
                    drDestination = objDS2.Tables(0).NewRow
                    'boucler sur les colonnes à partir de la 2ème (seulement si on ne connait pas le modèle de la table)
                    Console.Write(drOrigine.ItemArray.Length)
                    Console.Write(drDestination.ItemArray.Length)
                    ' Columns are matched by position, so both bases need the same column order;
                    ' with 6 columns, ordinals 1 to 5 are copied and ordinal 0 is replaced just
                    ' below.
                    For I_C = 1 To drOrigine.ItemArray.Length - 1
                        drDestination(I_C) = drOrigine(I_C)
                    Next I_C
                    'affecter le numéro du jeu
                    drDestination(0) = DestinationGame

                    'ajouter la ligne maintenant remplie
                    objDS2.Tables(0).Rows.Add(drDestination)

                Next I_L

                'mettre à jour la table de destination
                If objDS2.HasChanges Then
                    objDA2.Update(objDS2)
                    objDS2.AcceptChanges()
                End If
            End If
            Game_Copy_Table = True
        Catch except As Exception
            MsgBox("Erreur sur copie de la table " & TableName & vbCrLf & except.Message)
            Game_Copy_Table = False
        End Try
        Display_Status("")
    End Function

#End Region

#Region "Creation Suppression"

    ''' <summary>
    ''' Adds a new row for game Numéro to Paramètres_Jeux with default settings (10 periods, 4
    ''' companies, 10 products, 5 segments, 5 chapters, 5 CSP, active period 1) and saves it.
    ''' Success shows a message and returns True; an insert error, such as a duplicate key, shows
    ''' the message and returns the default False. Errors while reading the table happen before the
    ''' Try and reach the caller.
    ''' </summary>
    Public Function Game_Création(ByVal Numéro As Integer) As Boolean
        'Créer un jeu vierge dans la table "Paramètres_Jeux" de la base
        Dim sSql As String
        Dim objDA As OleDb.OleDbDataAdapter
        Dim ObjCB As OleDb.OleDbCommandBuilder
        Dim ds As New DataSet
        Dim dr As DataRow

        sSql = "SELECT  * FROM [Paramètres_Jeux] "
        objDA = New OleDb.OleDbDataAdapter(sSql, Game.strConn)
        ObjCB = New OleDb.OleDbCommandBuilder(objDA)
        ObjCB.QuotePrefix = "["
        ObjCB.QuoteSuffix = "]"
        Console.WriteLine(ObjCB.GetInsertCommand.CommandText)
        ds = New DataSet
        objDA.Fill(ds)
        dr = ds.Tables(0).NewRow
        Try
            'Ajouter des valeurs par défaut dans la table Module
            dr("Jeu") = Numéro
            dr("Titre") = ""
            dr("Objet") = ""
            dr("Auteur") = ""
            dr("Date Création") = Now
            dr("Date Maj") = Now
            dr("Périodicité") = 3
            dr("Nb Périodes") = 10
            dr("Nb Entreprises") = 4
            dr("Nb Rayons") = 10
            dr("Nb Segments") = 5
            dr("Nb Chapitres") = 5
            dr("Nb CSP") = 5
            dr("Modèle") = 1
            dr("Filtre") = 0
            dr("Periode Active") = 1
            dr("Periode Calculée") = 0
            dr("Dernière Periode") = 10
            dr("Année Début") = 2006
            dr("Mois Début") = 1
            dr("Monnaie") = "Euro"
            dr("Langue") = "Français"
            dr("URP") = "m²"

            ds.Tables(0).Rows.Add(dr)
            objDA.Update(ds)
            ds.AcceptChanges()
            MessageBox.Show("Jeu " & Numéro.ToString & " crée")
            Game_Création = True
        Catch e As Exception
            MessageBox.Show(e.Message)
        End Try
    End Function

    ''' <summary>
    ''' Finds the game tables of the open base the same way Game_TableList does (skip names starting
    ''' with "~", keep tables whose first column is Jeu) and empties each one through
    ''' Game_Delete_Table. A counts failed tables and decides the result; Game_Delete is overwritten
    ''' by each table's result but the final Return uses A.
    ''' </summary>
    Public Function Game_Delete(ByVal GameToDelete As Integer) As Boolean
        Dim A As Integer
        Dim B As Integer

        Dim objDA As OleDb.OleDbDataAdapter
        Dim objDS As DataSet
        Dim dr As DataRow
        Dim objTable As DataTable
        Dim objConn As OleDb.OleDbConnection
        Dim connstring As String
        Dim sSql As String

        Game_Delete = True
        A = 0

        'ouvrir connection
        objConn = New OleDb.OleDbConnection
        connstring = clsDB.DB_ConnectionString(Game.BaseName)
        objConn.ConnectionString = connstring
        objConn.Open()
        'parcourir les tables
        objTable = objConn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        objConn.Close()

        ' One slot per schema row, blanked for rejected tables, so the second loop can walk the
        ' same indexes.
        Dim TableNames(objTable.Rows.Count - 1) As String
        B = 0
        Try
            For Each dr In objTable.Rows
                objDS = New DataSet
                TableNames(B) = dr("TABLE_NAME").ToString
                ' on ne traite que les tables du jeu
                If TableNames(B).Substring(0, 1) = "~" Then
                    TableNames(B) = ""
                Else
                    sSql = "SELECT * FROM [" & TableNames(B) & "] "
                    objDA = New OleDb.OleDbDataAdapter(sSql, connstring)
                    objDA.Fill(objDS, "Source")
                    If objDS.Tables(0).Columns(0).ColumnName = "Jeu" Then
                        Display_Status(TableNames(B))
                    Else
                        TableNames(B) = ""
                    End If
                    objDA.Dispose()
                End If
                B = B + 1
            Next
            'Effacer les données de la base pour les tables du jeu
            For B = 0 To UBound(TableNames)
                If TableNames(B) <> "" Then
                    Game_Delete = Game_Delete_Table(GameToDelete, TableNames(B))
                    If Game_Delete = False Then A = A + 1
                End If
            Next B
        Catch except As Exception
            MsgBox(except.Message, MsgBoxStyle.Critical, "Game_Copy")
            A = A + 1
        End Try
        Return A = 0
    End Function

    ''' <summary>
    ''' Loads every row of TableName from the open base, marks all of them Deleted and saves. The
    ''' SELECT has no Jeu filter, so the whole table is emptied, as the note below says;
    ''' GameToDelete only appears in the error caption. Returns False if reading or saving fails.
    ''' </summary>
    Public Function Game_Delete_Table(ByVal GameToDelete As Integer, ByVal TableName As String) As Boolean
        Dim I As Integer

        Dim ObjDA As OleDb.OleDbDataAdapter
        Dim objCB As OleDb.OleDbCommandBuilder
        Dim dsGame As DataSet
        Dim ObjConn As String
        Dim sSql As String

        dsGame = New DataSet 'dataset jeu
        Game_Delete_Table = True    'valeur retournée par défaut
        Display_Status(TableName)


        'je peux simplement supprimer la table côté joueur puisque tout appartient au joeur.
        '' Lire une table du jeu
        Try
            ObjConn = clsDB.DB_ConnectionString(Game.BaseName)
            sSql = "SELECT * FROM [" & TableName & "] "
            ObjDA = New OleDb.OleDbDataAdapter(sSql, ObjConn)
            objCB = New OleDb.OleDbCommandBuilder(ObjDA)
            objCB.QuotePrefix = "["
            objCB.QuoteSuffix = "]"
            ObjDA.Fill(dsGame)
            For I = 0 To dsGame.Tables(0).Rows.Count - 1
                dsGame.Tables(0).Rows(I).Delete()
            Next I
            If dsGame.HasChanges Then
                Display_Status("RaZ " & TableName)
                Try
                    ObjDA.Update(dsGame)
                    dsGame.AcceptChanges()        'mettre à jour la table
                Catch except As Exception
                    MsgBox("Erreur sur suppression dans : " & TableName & vbCrLf & except.Message)
                    Game_Delete_Table = False
                End Try
            End If
            Display_Status("")
        Catch except As Exception
            MsgBox(except.Message, MsgBoxStyle.Critical, "suppression du jeu " & GameToDelete.ToString & " dans la table " & TableName)
            Game_Delete_Table = False
        End Try
    End Function

#End Region

#Region "Procédures d'initialisations"

    ''' <summary>
    ''' Shows the period range in the status bar, then, after a Yes to each question, reinitializes
    ''' the decision tables and the result tables for periods T1 to T2 and all companies through
    ''' Game_Init_Table_Entreprises; tables with the extra keys Produit, or Produit and Marche, get
    ''' one row per key.
    ''' </summary>
    Public Function Game_Init_Données_Entreprises(ByVal T1 As Integer, ByVal T2 As Integer) As Integer
        If T1 = T2 Then
            ' The status text shows one period when T1 = T2, otherwise a range such as "(2-5)".
            Display_Status("Initialiser les Données des Entreprises (" & Format(T1, "") & ")")
        Else
            Display_Status("Initialiser les Données des Entreprises (" & Format(T1, "") & "-" & Format(T2, "") & ")")
        End If

        If MessageBox.Show("Voulez-vous initialiser les Décisions?", "Initialisations", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            Game_Init_Table_Entreprises("Décisions_Générales", 0, T1, T2)
            Game_Init_Table_Entreprises("Décisions_Administrateur", 0, T1, T2)
            Game_Init_Table_Entreprises("Décisions_Rayons", 0, T1, T2, "Produit")
        End If

        If MessageBox.Show("Voulez-vous initialiser les Résultats?", "Initialisations", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            Game_Init_Table_Entreprises("Résultats_Généraux", 0, T1, T2)
            Game_Init_Table_Entreprises("Résultats_CR", 0, T1, T2)
            Game_Init_Table_Entreprises("Résultats_BL", 0, T1, T2)
            Game_Init_Table_Entreprises("Résultats_Rayons", 0, T1, T2, "Produit")
            Game_Init_Table_Entreprises("Résultats_CRR", 0, T1, T2, "Produit")
            Game_Init_Table_Entreprises("Résultats_Marketing", 0, T1, T2, "Produit, Marche")
        End If
        Display_Status("")

    End Function
    ''' <summary>
    ''' Trims and pads one parameter table so its key Rubrique runs from 1 to the matching count,
    ''' also per period when ParPériode is set. Rows past the counts are deleted, missing keys are
    ''' added after the highest existing one, and one Update writes everything. Rubrique must be
    ''' Periode, Entreprise, Produit or Marche; any other value shows a message and leaves Max at 0.
    ''' </summary>
    Public Function Game_Init_Params_Table(ByVal TableName As String, ByVal Rubrique As String, ByVal ParPériode As Boolean) _
        As Boolean
        Dim Max As Integer
        Dim I_I As Integer
        Dim I_Périodes As Integer

        Dim objDA As OleDb.OleDbDataAdapter
        Dim cB As OleDb.OleDbCommandBuilder
        Dim objDS As DataSet
        Dim dr As DataRow
        Dim I As Integer
        Dim Liste As String
        Dim sSql As String
        Dim SaveI1 As Integer
        Dim SaveI2 As Integer
        Dim Milieu As Integer
        Dim Fin As Integer


        Select Case Rubrique
            Case "Periode" : Max = Game.Nb_Périodes
            Case "Entreprise" : Max = Game.Nb_Entreprises
            Case "Produit" : Max = Game.Nb_Produits
            Case "Marche" : Max = Game.Nb_Marchés
            Case Else
                MsgBox("Ya un Bug!")
        End Select

        Try
            Liste = Rubrique
            If ParPériode Then Liste = "Periode, " & Liste
            If TableName = "Entreprises" Then
                ' ORDER By follows Game.Filtre with no space between them, which works while
                ' Game.Filtre is empty because it then follows the space after the closing
                ' bracket.
                sSql = "SELECT * FROM [" & TableName & "] " & Game.Filtre & "ORDER By " & Liste
            Else
                sSql = "SELECT Jeu, Designation, " & Liste & _
                    " FROM [" & TableName & "] " & Game.Filtre & "ORDER By " & Liste
            End If
            objDA = New OleDb.OleDbDataAdapter(sSql, Game.strConn)
            cB = New OleDb.OleDbCommandBuilder(objDA)
            cB.QuotePrefix = "["
            cB.QuoteSuffix = "]"
            Console.WriteLine(cB.GetInsertCommand.CommandText)
            objDS = New DataSet
            objDA.Fill(objDS)
            With objDS.Tables(0)
                'déterminer la dernière période, produit, segment
                If .Rows.Count > 0 Then
                    ' Rows are sorted by key (period first when ParPériode), so the last row gives
                    ' the highest key, Milieu, and for period tables the highest period, Fin.
                    Milieu = .Rows(.Rows.Count - 1).Item(Rubrique)
                    If ParPériode Then Fin = .Rows(.Rows.Count - 1).Item("Periode") Else Fin = 0
                    For I = 0 To .Rows.Count - 1
                        SaveI1 = .Rows(I).Item(Rubrique)
                        If ParPériode Then
                            SaveI2 = .Rows(I).Item("Periode")
                            If SaveI1 > Max Or _
                                SaveI2 > Game.Nb_Périodes Then
                                .Rows(I).Delete()
                            End If
                        Else
                            If SaveI1 > Max Then .Rows(I).Delete()
                        End If
                    Next
                Else
                    Milieu = 0
                    Fin = 0
                End If
            End With

            If Not ParPériode Then
                ' Adds keys Milieu + 1 to Max with Jeu set to Game.ID and a name from the Nom_*
                ' array; with 4 existing companies and Nb_Entreprises 6, companies 5 and 6 are
                ' added.
                For I_I = Milieu + 1 To Max
                    Try
                        dr = objDS.Tables(0).NewRow
                        dr.Item("Jeu") = Game.ID
                        dr.Item(Rubrique) = I_I 'clé de liaison de l'objet

                        Select Case Rubrique
                            Case "Periode" : dr("Designation") = objUtils.NoNullstr(Nom_Période(I_I))
                            Case "Entreprise" : dr("Designation") = objUtils.NoNullstr(Nom_Entreprise(I_I))
                            Case "Produit" : dr("Designation") = Nom_Produit(I_I)
                            Case "Marche" : dr("Designation") = Nom_Marché(I_I)
                            Case Else
                                MsgBox("Ya un Bug!")
                        End Select

                        Select Case TableName
                            Case "Entreprises"
                                ' New companies copy their capital, start period, surface and
                                ' structure costs from the first row of the table, so that row
                                ' must exist for the copy to work.
                                dr("Capital_Social") = objDS.Tables(0).Rows(0).Item("Capital_Social")
                                dr("Période_Début") = objDS.Tables(0).Rows(0).Item("Période_Début")
                                dr("Surface") = objDS.Tables(0).Rows(0).Item("Surface")
                                dr("Frais_Structure_Fixe") = objDS.Tables(0).Rows(0).Item("Frais_Structure_Fixe")
                                dr("Frais_Structure_Variable") = objDS.Tables(0).Rows(0).Item("Frais_Structure_Variable")
                        End Select
                        objDS.Tables(0).Rows.Add(dr)
                    Catch cp As Exception
                        MsgBox(cp.Message, MsgBoxStyle.Critical, TableName)
                        Console.WriteLine(cB.GetInsertCommand.CommandText)
                    End Try
                Next I_I
            ElseIf ParPériode = True Then
                ' Two passes cover the new grid. With keys 1-6 over periods 1-4, Max 8 and 5
                ' periods, the first pass adds keys 7-8 for periods 1-4 and the second adds period
                ' 5 for keys 1-8, 16 rows in all.
                For I_I = Milieu + 1 To Max
                    For I_Périodes = 1 To Fin
                        Try
                            dr = objDS.Tables(0).NewRow
                            dr.Item("Jeu") = Game.ID
                            dr.Item(Rubrique) = I_I 'clé de liaison de l'objet
                            dr.Item("Periode") = I_Périodes 'clé de liaison de l'objet
                            objDS.Tables(0).Rows.Add(dr)
                        Catch cp As Exception
                            Console.WriteLine(cB.GetInsertCommand.CommandText)
                        End Try
                    Next I_Périodes
                Next I_I
                For I_Périodes = Fin + 1 To Game.Nb_Périodes
                    For I_I = 1 To Max
                        Try
                            dr = objDS.Tables(0).NewRow
                            dr.Item("Jeu") = Game.ID
                            dr.Item(Rubrique) = I_I 'clé de liaison de l'objet
                            dr.Item("Periode") = I_Périodes 'clé de liaison de l'objet
                            objDS.Tables(0).Rows.Add(dr)
                        Catch cp As Exception
                            Console.WriteLine(cB.GetInsertCommand.CommandText)
                        End Try
                    Next I_I
                Next I_Périodes
            End If

            If objDS.HasChanges Then
                Try
                    objDA.Update(objDS)
                    objDS.AcceptChanges()
                Catch e As Exception
                    MsgBox(e.Message, MsgBoxStyle.Critical, "Initialisation de " & TableName)
                End Try
            End If
            Return True
        Catch except As Exception
            MsgBox(except.Message, MsgBoxStyle.Critical, "Initialisation de " & TableName)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Alternative initializer using presence grids: Ens01 marks existing keys, Ens02 marks
    ''' existing key-period pairs, with Dim1 as the key count. Rows past the bounds are deleted and
    ''' saved first; then every unmarked key, or key-period pair, gets a new row, named "Rub1 NN"
    ''' for plain tables. With Dim1 3 and keys 1 and 3 present, key 2 is added as "Produit 02" when
    ''' Rub1 is Produit.
    ''' </summary>
    Public Function Game_Init_Params_Table_Old(ByVal TableName As String, ByVal Rub1 As String, ByVal Dim1 As Integer, _
     ByVal ParPériode As Boolean) As Boolean
        'Endommager les données disponible, puis insérer ligne à ligne. (ou insérer puis ordonneer)
        'D'abord créer les tableaux boléens, puis vérifier les présences
        Dim P_I As Integer
        Dim Max As Integer
        Dim I_I As Integer 'Itération
        Dim J_J As Integer 'Itération
        Dim I_Périodes As Integer
        Dim NewItem As Boolean

        Dim objDA As OleDb.OleDbDataAdapter
        Dim cB As OleDb.OleDbCommandBuilder
        Dim objDS As DataSet
        Dim dr As DataRow
        Dim I As Integer
        Dim Liste As String
        Dim sSql As String
        Dim DoNotWrite As Boolean
        Dim Ens01() As Boolean
        Dim Ens02(,) As Boolean

        Try
            Liste = Rub1
            If ParPériode Then Liste = "Periode, " & Liste

            NewItem = False

            sSql = "SELECT  * FROM [" & TableName & "] " & Game.Filtre
            objDA = New OleDb.OleDbDataAdapter(sSql, Game.strConn)
            cB = New OleDb.OleDbCommandBuilder(objDA)
            cB.QuotePrefix = "["
            cB.QuoteSuffix = "]"
            Console.WriteLine(cB.GetInsertCommand.CommandText)
            objDS = New DataSet
            objDA.Fill(objDS)
            ReDim Ens02(Dim1, Game.Nb_Périodes)
            For I_I = 1 To UBound(Ens02, 1)
                For J_J = 1 To UBound(Ens02, 2)
                    Ens02(I_I, J_J) = False
                Next
            Next
            ReDim Ens01(Dim1)
            For I_I = 1 To UBound(Ens01)
                Ens01(I_I) = False
            Next
            With objDS.Tables(0)
                Max = .Rows.Count
                For I = 0 To .Rows.Count - 1
                    ' Max is reused here to hold the key value of the current row, not a count.
                    Max = .Rows(I).Item(Rub1)
                    If ParPériode Then
                        P_I = .Rows(I).Item("Periode")
                        If Max > UBound(Ens02, 1) Or _
                                P_I > UBound(Ens02, 2) Then
                            .Rows(I).Delete()
                            DoNotWrite = True
                        Else
                            Ens02(Max, P_I) = True
                        End If
                    Else
                        If Max > UBound(Ens01) Then
                            .Rows(I).Delete()
                            DoNotWrite = True
                        Else
                            Ens01(Max) = True
                        End If
                    End If
                Next
            End With
            ' Deletions are written before any row is added, so the later Update only sends
            ' insertions.
            If objDS.HasChanges Then
                Try
                    objDA.Update(objDS)
                    objDS.AcceptChanges()
                Catch except As Exception
                    MsgBox(except.Message)
                End Try
            End If

            If Not ParPériode Then
                For I_I = 1 To Dim1
                    If Ens01(I_I) = False Then
                        Try
                            dr = objDS.Tables(0).NewRow
                            dr.Item("Jeu") = Game.ID
                            dr.Item(Rub1) = I_I 'clé de liaison de l'objet
                            dr.Item("Designation") = Rub1 & " " & Format(I_I, "00")
                            objDS.Tables(0).Rows.Add(dr)
                            DoNotWrite = True
                        Catch cp As Exception
                            MsgBox(cp.Message, TableName)
                            Console.WriteLine(cB.GetInsertCommand.CommandText)
                        End Try
                    End If
                Next
            ElseIf ParPériode = True Then
                For I_I = 1 To Dim1
                    For I_Périodes = 1 To Game.Nb_Périodes
                        If Ens02(I_I, I_Périodes) = False Then
                            Try
                                dr = objDS.Tables(0).NewRow
                                dr.Item("Jeu") = Game.ID
                                dr.Item(Rub1) = I_I 'clé de liaison de l'objet
                                dr.Item("Periode") = I_Périodes 'clé de liaison de l'objet
                                objDS.Tables(0).Rows.Add(dr)
                                DoNotWrite = True
                            Catch cp As Exception
                                Console.WriteLine(cB.GetInsertCommand.CommandText)
                            End Try
                        End If
                    Next I_Périodes
                Next I_I
            End If

            If objDS.HasChanges Then
                Try
                    objDA.Update(objDS)
                    objDS.AcceptChanges()
                Catch except As Exception
                    MsgBox(except.Message)
                End Try
            End If
            Return True
        Catch except As Exception
            MsgBox(except.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the company rows of a table for periods T1 to T2: it deletes the matching rows,
    ''' saves, reloads the now empty selection, adds one row per period and company (and per
    ''' product, and per market, when strRub names them) and saves again. Entreprise 0 means
    ''' companies 0 to Nb_Entreprises; any other value means that company alone. Returns True only
    ''' when the final save succeeds.
    ''' </summary>
    Public Function Game_Init_Table_Entreprises(ByVal TableName As String, ByVal Entreprise As Integer, ByVal T1 As Integer, _
          ByVal T2 As Integer, Optional ByVal strRub As String = "") As Boolean

        Dim Ent As String 'Entreprise (rubrique ou paramètre)
        Dim ItemBase As Integer
        Dim ItemMax As Integer
        Dim ItemComplémentaire As Integer


        Game_Init_Table_Entreprises = False
        Display_Status("Initialisation " & TableName)

        'Préparer la requete SQL initiale
        Dim I_R As Integer
        Dim I_Ent As Integer
        Dim I_A As Integer
        Dim bp As Integer

        Dim connstring As String
        connstring = clsDB.DB_ConnectionString(Game.BaseName)
        Ent = "Jeu, Periode, Entreprise"
        If strRub <> "" Then Ent = Ent & " , " & strRub

        Dim Liste As String
        Liste = "SELECT " & Ent & " FROM [" & TableName & "] "
        ' One period gives "Periode = T1"; a range gives ">= T1" plus "<= T2", and the upper bound
        ' is left out when T2 equals Nb_Périodes, so every period from T1 up is cleared, including
        ' any above the count.
        If T1 = T2 Then
            Liste = Liste & " WHERE Periode = " & Format(T1, "")
        Else
            Liste = Liste & " WHERE Periode >= " & Format(T1, "")
            If T2 <> Game.Nb_Périodes Then Liste = Liste & " AND Periode <= " & Format(T2, "")
        End If
        If Entreprise <> 0 Then
            ItemBase = Entreprise
            ItemMax = Entreprise
            ' The company filter is appended with AND, which relies on the period WHERE clause
            ' built just above.
            Liste = Liste & " AND Entreprise =" & Entreprise.ToString
        Else
            ItemBase = 0
            ItemMax = Game.Nb_Entreprises
        End If

        Dim objDA As OleDb.OleDbDataAdapter
        Dim objCB As OleDb.OleDbCommandBuilder
        Dim dsGame As DataSet
        Dim dr As DataRow

        'Lire la table
        objDA = New OleDb.OleDbDataAdapter(Liste, connstring)
        objCB = New OleDb.OleDbCommandBuilder(objDA)
        objCB.QuotePrefix = "["
        objCB.QuoteSuffix = "]"
        Console.WriteLine(objCB.GetInsertCommand.CommandText)
        dsGame = New DataSet
        objDA.Fill(dsGame)

        'Effacer les données existantes de la période
        Try
            For I_R = 0 To dsGame.Tables(0).Rows.Count - 1
                dsGame.Tables(0).Rows(I_R).Delete()
            Next
            objDA.Update(dsGame)
            dsGame.AcceptChanges()

            'Recharger la table vide
            dsGame = New DataSet
            objDA.Fill(dsGame)

            'ajouter les nouvelles données
            For bp = T1 To T2
                For I_Ent = ItemBase To ItemMax

                    ' InStr looks for the column names inside strRub: "Produit" adds a loop over
                    ' products 0 to Nb_Produits, and "Marche" inside it adds markets 0 to
                    ' Nb_Marchés. T1 2, T2 3, all of 4 companies and "Produit" with 10 products
                    ' gives 2 × 5 × 11 = 110 rows.
                    If InStr(strRub, "Produit") > 0 Then
                        For ItemComplémentaire = 0 To Game.Nb_Produits
                            If InStr(strRub, "Marche") > 0 Then
                                For I_A = 0 To Game.Nb_Marchés
                                    dr = dsGame.Tables(0).NewRow
                                    dr.Item("Jeu") = Game.ID
                                    dr.Item("Periode") = bp
                                    dr.Item("Entreprise") = I_Ent
                                    dr.Item("Produit") = ItemComplémentaire
                                    dr.Item("Marche") = I_A
                                    dsGame.Tables(0).Rows.Add(dr)
                                Next
                            Else
                                dr = dsGame.Tables(0).NewRow
                                dr.Item("Jeu") = Game.ID
                                dr.Item("Periode") = bp
                                dr.Item("Entreprise") = I_Ent
                                dr.Item("Produit") = ItemComplémentaire
                                dsGame.Tables(0).Rows.Add(dr)
                            End If
                        Next
                    Else
                        dr = dsGame.Tables(0).NewRow
                        dr.Item("Jeu") = Game.ID
                        dr.Item("Periode") = bp
                        dr.Item("Entreprise") = I_Ent
                        dsGame.Tables(0).Rows.Add(dr)
                    End If
                Next I_Ent
            Next bp

            'mettre l'adapter à jour
            Try
                objDA.Update(dsGame)
                dsGame.AcceptChanges()
                Return True

            Catch cp As Exception
                MsgBox("Erreur sur maj table " & TableName & vbCrLf & cp.Message)
                Game_Init_Table_Entreprises = False

            End Try

        Catch cp As Exception
            MsgBox("Erreur sur maj table " & TableName & vbCrLf & cp.Message)
            Game_Init_Table_Entreprises = False
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Reloads the game parameters and names through Game_Get_ParGen; SelectedGame does not enter
    ''' the query, since that routine always reads Header_Jeu row Jeu = 1, and the return value is
    ''' the default False.
    ''' </summary>
    Public Function Game_Open_Game(ByVal SelectedGame As Integer) As Boolean
        'réinitialiser l'affichage
        Game_Get_ParGen()

    End Function

#Region "RaZ"

    ''' <summary>
    ''' Deletes the rows of TableName in the base BaseName, which need not be the open one: all rows
    ''' when T is 0, otherwise those with Periode = T (T 3 gives "WHERE Periode = 3"). Jeu is not
    ''' used in the query. B counts the marked rows so the Update only runs when there is something
    ''' to delete; an Update error is shown, not raised.
    ''' </summary>
    Public Function Game_Raz_Table(ByVal BaseName As String, ByVal Jeu As Integer, ByVal TableName As String, ByVal T As Integer) As Integer
        'Effacer les données de la table dans la base, t=0 signifie qu'on efface une entreprise sinon une période
        Dim I_R As Integer
        Dim B As Integer

        Dim ObjConn As String
        Dim sSql As String
        Dim objDA As OleDb.OleDbDataAdapter
        Dim objCB As OleDb.OleDbCommandBuilder
        Dim objdS As DataSet

        B = 0

        ObjConn = clsDB.DB_ConnectionString(BaseName)
        Display_Status(TableName)
        sSql = "SELECT * FROM [" & TableName & "] "
        'si on précise une période ou une entreprise, on efface
        If T <> 0 Then
            sSql = sSql & " WHERE Periode = " & Format(T, "")
        End If
        objDA = New OleDb.OleDbDataAdapter(sSql, ObjConn)
        objCB = New OleDb.OleDbCommandBuilder(objDA)
        objCB.QuotePrefix = "["
        objCB.QuoteSuffix = "]"
        objdS = New DataSet
        objDA.Fill(objdS)
        For I_R = 0 To objdS.Tables(0).Rows.Count - 1
            objdS.Tables(0).Rows(I_R).Delete()
            B = B + 1
        Next I_R
        'effacer les données s'il y en a
        If B > 0 Then
            Display_Status("RaZ " & TableName)
            Try
                objDA.Update(objdS)
            Catch except As Exception
                MsgBox("Erreur sur effacement de " & TableName & vbCrLf & except.Message)
                Console.WriteLine(objCB.GetInsertCommand.CommandText)
            End Try

        End If
        Display_Status("")
    End Function


    ''' <summary>
    ''' Sets to 0 every column from ordinal Start onward in the rows of TableName in the open base:
    ''' all rows when T is 0, otherwise those with Periode = T. Start = 1 keeps column 0 (Jeu) and
    ''' zeroes every later column, key columns such as Periode included. An Update error is shown,
    ''' not raised.
    ''' </summary>
    Public Function Game_Clear_Table(ByVal TableName As String, ByVal Start As Integer, ByVal T As Integer) As Integer
        'Effacer les données de la table (Start = 1 à partir de colonne 1, 0 si toutes les colonnes)
        ' dans la base, t=0 ne fait rien, sinon on efface les données de la période t
        Dim I_R As Integer
        Dim I_C As Integer

        Dim ObjConn As String
        Dim sSql As String
        Dim objDA As OleDb.OleDbDataAdapter
        Dim objCB As OleDb.OleDbCommandBuilder
        Dim objdS As DataSet

        ObjConn = clsDB.DB_ConnectionString(Game.BaseName)
        Display_Status(TableName)
        sSql = "SELECT * FROM [" & TableName & "] "
        'si on précise une période ou une entreprise, on efface
        If T <> 0 Then
            sSql = sSql & " WHERE Periode = " & Format(T, "")
        End If
        objDA = New OleDb.OleDbDataAdapter(sSql, ObjConn)
        objCB = New OleDb.OleDbCommandBuilder(objDA)
        objCB.QuotePrefix = "["
        objCB.QuoteSuffix = "]"
        objdS = New DataSet
        objDA.Fill(objdS)
        For I_R = 0 To objdS.Tables(0).Rows.Count - 1
            For I_C = Start To objdS.Tables(0).Columns.Count - 1
                objdS.Tables(0).Rows(I_R).Item(I_C) = 0
            Next I_C
        Next I_R
        Try
            'effacer les données même vides
            objDA.Update(objdS)
        Catch except As Exception
            MsgBox("Erreur sur effacement de " & TableName & vbCrLf & except.Message)
            Console.WriteLine(objCB.GetInsertCommand.CommandText)
        End Try
        Display_Status("")
    End Function

#End Region


End Module
