''' <summary>The game administration of the Jeu menu, on copies of the sample bases.</summary>
Public Class GameTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets its own Samples
    ''' and with it its own copies of the bases.
    ''' </summary>
    Private ReadOnly s As New Samples

    ''' <summary>
    ''' My.Forms gives the default frmMain instance and creates it on first use, so the Jeu menu
    ''' methods run on the application's main form.
    ''' </summary>
    Private Function Main() As frmMain
        Return SM80.My.MyProject.Forms.frmMain
    End Function

    ''' <summary>
    ''' Counts rows of one table in the game base. Where is pasted into the SQL as it stands, and
    ''' the default 1=1 counts every row.
    ''' </summary>
    Private Function Count(ByVal Table As String, Optional ByVal Where As String = "1=1") As Integer
        Return CInt(Samples.Scalar(s.GameBase, "SELECT COUNT(*) FROM [" & Table & "] WHERE " & Where))
    End Function

    ''' <summary>
    ''' Returns the designations of one kind in code order, so Names("Marche")(2) is the name of
    ''' market 3.
    ''' </summary>
    Private Function Names(ByVal Objet As String) As String()
        Return Samples.Query(s.GameBase, "SELECT Designation FROM Designations WHERE Objet='" & Objet & "' ORDER BY Code").Rows _
            .Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray()
    End Function

    <Fact>
    Public Sub Creating_a_game_adds_its_parameters_row_and_records_its_number()
        s.OpenGame()
        UI.Answer()
        UI.Run(Sub() Assert.True(Main.Game_Create(5)))
        ' The only message shown is the creation notice for game 5.
        Assert.Equal({"Jeu 5 crée"}, UI.Messages)
        Dim row As DataRow = Samples.Query(s.GameBase, "SELECT * FROM Paramètres_Jeux WHERE Jeu = 5").Rows(0)
        ' A new game starts with 10 periods, 4 companies and period 1 active. The values are
        ' compared as Long whatever their column type.
        Assert.Equal({10L, 4L, 1L}, {row("Nb Périodes"), row("Nb Entreprises"), row("Periode Active")}.Select(Function(x) CLng(x)))
        Assert.Equal("Euro", row("Monnaie"))
        ' Creating the game also records it as the last game of the base.
        Assert.Equal(5L, Samples.Scalar(s.GameBase, "SELECT LastGame FROM Base_Config"))
    End Sub

    <Fact>
    Public Sub Copying_a_game_replaces_the_rows_of_every_game_table_with_the_source_rows_under_the_open_game_number()
        Dim source As String = s.CopyOfGame("Source.mdb")
        ' Setting treasury to 7 times the company number makes copied rows stand out (company 2
        ' holds 14). Removing the product 3 rows of Rayons checks that rows missing in the source
        ' are gone from the destination too.
        Samples.Execute(source, "UPDATE Synthèse_Entreprises SET Trésorerie = 7 * Entreprise; DELETE FROM Rayons WHERE Produit = 3; UPDATE Paramètres_Jeux SET Titre = 'Source'")
        ' LastGame 3 makes 3 the open game, so each copied row must carry 3 in its first column
        ' whatever game number it had in the source.
        Samples.Execute(s.GameBase, "UPDATE Base_Config SET LastGame = 3")
        s.OpenGame()
        UI.Answer()
        UI.Run(Sub() Assert.True(Main.Game_Copy_From(source)))
        Assert.Empty(UI.Messages)
        For Each table As String In {"Synthèse_Entreprises", "Rayons", "Paramètres_Jeux", "Clientèle_Marketing"}
            Dim expected As DataTable = Samples.Query(source, "SELECT * FROM [" & table & "]")
            Dim actual As DataTable = Samples.Query(s.GameBase, "SELECT * FROM [" & table & "]")
            Assert.Equal(expected.Rows.Count, actual.Rows.Count)
            For i As Integer = 0 To expected.Rows.Count - 1
                Assert.Equal(3L, actual.Rows(i)(0))
                ' Every column but the first, the game number, must equal the source row at the
                ' same position.
                Assert.Equal(expected.Rows(i).ItemArray.Skip(1), actual.Rows(i).ItemArray.Skip(1))
            Next
        Next
    End Sub

    <Fact>
    Public Sub A_table_that_fails_to_copy_is_counted_in_the_result_and_the_others_are_copied()
        Dim source As String = s.CopyOfGame("Source.mdb")
        ' The added column makes the Rayons copy fail, while the renamed companies show that
        ' Entreprises is still copied.
        Samples.Execute(source, "ALTER TABLE Rayons ADD COLUMN Extra INTEGER; UPDATE Entreprises SET Designation = 'Copie'")
        s.OpenGame()
        UI.Answer()
        ' One failing table is enough for a False result and for one message naming that table.
        UI.Run(Sub() Assert.False(Main.Game_Copy_From(source)))
        Assert.Single(UI.Messages)
        Assert.Contains("Rayons", UI.Messages(0))
        Assert.Equal(4, Count("Entreprises", "Designation = 'Copie'"))
    End Sub

    <Fact>
    Public Sub Copying_into_another_base_writes_there_and_leaves_the_open_base_alone()
        Dim source As String = s.CopyOfGame("Source.mdb")
        Dim destination As String = s.CopyOfGame("Destination.mdb")
        Samples.Execute(source, "UPDATE Synthèse_Entreprises SET Trésorerie = 7 * Entreprise")
        s.OpenGame()
        UI.Answer()
        UI.Run(Sub()
                   ' The table list is read from the source first; game 1 of the source is then
                   ' copied to game 1 of the destination.
                   Assert.True(Game_TableList(source, GameTableList))
                   Assert.True(Game_Copy(source, 1, destination, 1))
               End Sub)
        Assert.Empty(UI.Messages)
        ' The destination holds the 16 changed rows, while the open base keeps its 16 rows without
        ' the change.
        Assert.Equal(16, CInt(Samples.Scalar(destination, "SELECT COUNT(*) FROM Synthèse_Entreprises WHERE Trésorerie = 7 * Entreprise")))
        Assert.Equal(16, Count("Synthèse_Entreprises"))
        Assert.Equal(0, Count("Synthèse_Entreprises", "Trésorerie = 7 * Entreprise"))
    End Sub

    <Fact>
    Public Sub Deleting_the_game_after_confirmation_empties_every_game_table()
        s.OpenGame()
        ' Answering No to the confirmation deletes nothing, so the 16 rows stay.
        UI.Answer(DialogResult.No)
        UI.Run(Sub() Main.mnuSupprimer.PerformClick())
        Assert.Equal(16, Count("Synthèse_Entreprises"))
        ' Yes confirms the deletion, then OK closes the notice, which gives two messages.
        UI.Answer(DialogResult.Yes, DialogResult.OK)
        UI.Run(Sub() Main.mnuSupprimer.PerformClick())
        Assert.Equal(2, UI.Messages.Count)
        For Each table As String In {"Header_Jeu", "Paramètres_Jeux", "Entreprises", "Clientèle_Marketing", "Décisions_Rayons", "Synthèse_Entreprises", "Ventes_Marchés"}
            Assert.Equal(0, Count(table))
        Next
        ' Base_Config keeps its row and Designations its 17 names, so deletion touches only the
        ' game tables.
        Assert.Equal(1, Count("Base_Config"))
        Assert.Equal(17, Count("Designations"))
    End Sub

    <Fact>
    Public Sub Initialising_the_parameters_brings_names_and_grids_to_the_counts()
        ' The header asks for 5 companies, 4 products, 3 markets and 9 periods before the
        ' parameters are initialised.
        Samples.Execute(s.GameBase, "UPDATE Header_Jeu SET Nb_Ent = 5, Nb_Prod = 4, Nb_Marches = 3, Derniere_Periode = 9")
        s.OpenGame()
        UI.Answer()
        UI.Run(Sub() Main.Game_Init_All_Params())
        Assert.Empty(UI.Messages)
        ' Existing company names are kept, and the missing fifth gets "Entreprise" followed by its
        ' two-digit code.
        Assert.Equal({"Alpha", "Bêta", "Gamma", "Delta", "Entreprise 05"}, Names("Entreprise"))
        Assert.Equal("Marche 03", Names("Marche")(2))
        Assert.Equal("Periode 09", Names("Periode")(8))
        ' Ten filter names are expected whatever the counts.
        Assert.Equal(10, Names("Filtre").Length)
        Assert.Equal({"Alpha", "Bêta", "Gamma", "Delta", "Entreprise 05"},
                     Samples.Query(s.GameBase, "SELECT Designation FROM Entreprises ORDER BY Entreprise").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
        ' The added company gets a share capital of 500000.
        Assert.Equal(500000L, CLng(Samples.Scalar(s.GameBase, "SELECT Capital_Social FROM Entreprises WHERE Entreprise = 5")))
        Assert.Equal(4, Count("Rayons"))
        Assert.Equal(3, Count("Clientèle_Segments"))
        Assert.Equal(9, Count("Périodes"))
        ' Grid rows take the names, and only the market name carries its code, as "03-".
        Assert.Equal({"Produit 04", "03-Marche 03", "Periode 09"},
                     {"Rayons WHERE Produit = 4", "Clientèle_Segments WHERE Marche = 3", "Périodes WHERE Periode = 9"}.Select(Function(t) CStr(Samples.Scalar(s.GameBase, "SELECT Designation FROM " & t))))
        Assert.Equal(9, Count("Conjoncture_Générale"))
        ' Grids grow with the counts: 9 periods × 4 products in Rayons_Périodes, then × 3 markets
        ' in Clientèle_Marketing.
        Assert.Equal(9 * 4, Count("Rayons_Périodes"))
        Assert.Equal(9 * 4 * 3, Count("Clientèle_Marketing"))
        ' Counting distinct period/product/market keys proves that the 108 marketing rows hold no
        ' duplicate.
        Assert.Equal(9 * 4 * 3, CInt(Samples.Scalar(s.GameBase, "SELECT COUNT(DISTINCT Periode || '/' || Produit || '/' || Marche) FROM Clientèle_Marketing")))
        Assert.Equal(121, Count("Matrice_LP"))
        Dim p As DataRow = Samples.Query(s.GameBase, "SELECT * FROM Paramètres_Jeux").Rows(0)
        Assert.Equal({5L, 4L, 3L, 9L, 4L}, {p("Nb Entreprises"), p("Nb Rayons"), p("Nb Segments"), p("Nb Périodes"), p("Periode Active")}.Select(Function(x) CLng(x)))
        ' Nom_Entreprise then gives the new name behind its code.
        Assert.Equal("05-Entreprise 05", Nom_Entreprise(5))
    End Sub

    <Fact>
    Public Sub Rows_beyond_the_counts_are_deleted_and_gaps_are_filled_only_after_the_last_code()
        ' The header asks for 5 companies, 1 market and 6 periods, with company 3 removed. The
        ' product count stays as stored, and the 6 × 3 grids below show it to be 3.
        Samples.Execute(s.GameBase, "UPDATE Header_Jeu SET Nb_Ent = 5, Nb_Marches = 1, Derniere_Periode = 6; DELETE FROM Entreprises WHERE Entreprise = 3")
        s.OpenGame()
        UI.Answer()
        UI.Run(Sub() Main.Game_Init_All_Params())
        ' The gap at 3 is not refilled; only code 5, after the last code 4, is added.
        Assert.Equal({1L, 2L, 4L, 5L}, Samples.Query(s.GameBase, "SELECT Entreprise FROM Entreprises ORDER BY Entreprise").Rows.Cast(Of DataRow)().Select(Function(r) r(0)))
        Assert.Equal(1, Count("Clientèle_Segments"))
        Assert.Equal(6, Count("Périodes"))
        Assert.Equal(6 * 3, Count("Rayons_Périodes"))
        Assert.Equal(6 * 3, Count("Clientèle_Marketing"))
        ' Rows for periods past 6 or markets past 1 are deleted.
        Assert.Equal(0, Count("Clientèle_Marketing", "Periode > 6 OR Marche > 1"))
        ' The single market kept is the first, still named Urbain.
        Assert.Equal({"Urbain"}, Names("Marche"))
        Assert.Equal(6, Names("Periode").Length)
    End Sub

    <Fact>
    Public Sub Naming_the_periods_counts_quarters_from_the_start_year_and_month()
        ' Removing the name of period 8 checks that a missing name is written again.
        Samples.Execute(s.GameBase, "DELETE FROM Designations WHERE Objet = 'Periode' AND Code = 8")
        s.OpenGame()
        UI.Answer()
        ' Month 11 falls in the fourth quarter, so period 1 is 2010/T4. Each period moves one
        ' quarter and T4 rolls over to T1 of the next year, which gives 2012/T3 for period 8.
        UI.Run(Sub() Main.Game_Name_Periods(2010, 11))
        Assert.Empty(UI.Messages)
        Assert.Equal({"2010/T4", "2011/T1", "2011/T2", "2011/T3", "2011/T4", "2012/T1", "2012/T2", "2012/T3"}, Names("Periode"))
    End Sub

    <Fact>
    Public Sub Initialising_the_companies_data_puts_blank_rows_for_each_company_and_period()
        s.OpenGame()
        ' Two questions are answered Yes, and two messages result.
        UI.Answer(DialogResult.Yes, DialogResult.Yes)
        UI.Run(Sub() Game_Init_Données_Entreprises(2, 3))
        Assert.Equal(2, UI.Messages.Count)
        For Each table As String In {"Décisions_Générales", "Décisions_Administrateur", "Résultats_Généraux"}
            ' Periods 2 and 3 each hold 5 rows afterwards, while period 4, outside the range,
            ' keeps its 4.
            Assert.Equal(2 * 5, Count(table, "Periode IN (2, 3)"))
            Assert.Equal(4, Count(table, "Periode = 4"))
        Next
        ' The new rows are blank, with no advertising budget set, and all of them belong to game
        ' 1.
        Assert.Equal(0, Count("Décisions_Générales", "Periode IN (2, 3) AND Budget_Publicité IS NOT NULL"))
        Assert.Equal(10, Count("Décisions_Générales", "Periode IN (2, 3) AND Jeu = 1"))
        Assert.Equal(2 * 5 * 4, Count("Décisions_Rayons", "Periode IN (2, 3)"))
        Assert.Equal(2 * 5 * 4, Count("Résultats_Rayons", "Periode IN (2, 3)"))
        Assert.Equal(2 * 5 * 4 * 3, Count("Résultats_Marketing", "Periode IN (2, 3)"))
        ' Period 1, outside the range, keeps its 24 marketing rows.
        Assert.Equal(4 * 3 * 2, Count("Résultats_Marketing", "Periode = 1"))
    End Sub

    <Fact>
    Public Sub Generating_the_documents_lines_adds_a_line_per_column_with_the_format_of_its_type()
        s.OpenGame()
        UI.Answer()
        ' The lines are generated into the common base; this test checks document 9.
        UI.Run(Sub() Main.Docs_Generate())
        Assert.Empty(UI.Messages)
        Dim lines As DataTable = Samples.Query(s.CommonBase, "SELECT Ligne, Rubrique, Libellé, Type, Format, CodeAlignement FROM Documents_Lignes WHERE Document = 9 ORDER BY Ligne")
        ' Lines are numbered by tens with the column name as label, underscores turned to spaces
        ' (Taux_Marge gives "Taux Marge"). Types 3, 4 and 5 get "# ### ###" with alignment 1; the
        ' others get "#", "#.##" or no format, with alignment 2.
        Dim expected As Object()() = {
            New Object() {10L, "Jeu", "Jeu", 4L, "# ### ###", 1L}, New Object() {20L, "Periode", "Periode", 4L, "# ### ###", 1L},
            New Object() {30L, "Entreprise", "Entreprise", 4L, "# ### ###", 1L}, New Object() {40L, "Produit", "Produit", 4L, "# ### ###", 1L},
            New Object() {50L, "Ventes", "Ventes", 4L, "# ### ###", 1L}, New Object() {60L, "Stock", "Stock", 3L, "# ### ###", 1L},
            New Object() {70L, "Rupture", "Rupture", 2L, "#", 2L}, New Object() {80L, "Marge", "Marge", 5L, "# ### ###", 1L},
            New Object() {90L, "Taux_Marge", "Taux Marge", 6L, "#.##", 2L}, New Object() {100L, "Date_Calcul", "Date Calcul", 7L, "", 2L},
            New Object() {110L, "Commentaire", "Commentaire", 1L, "", 2L}}
        Assert.Equal(expected, lines.Rows.Cast(Of DataRow)().Select(Function(r) r.ItemArray))
        ' The in-memory dsCommon receives the same lines as the base.
        Assert.Equal(expected.Length, dsCommon.Tables("Documents_Lignes").Select("Document = 9").Length)
    End Sub

End Class
