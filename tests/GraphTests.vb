Imports dotnetCHARTING.WinForms

''' <summary>The graph screen (Analyse > Graphes) on the sample game base.</summary>
Public Class GraphTests
    Private ReadOnly s As New Samples

    ''' <summary>
    ''' Opens the sample game, shows the main window and opens the graph screen through Montrer with
    ''' it, then returns the single frmGraphes left open. All of this runs inside UI.Run.
    ''' </summary>
    Private Function OpenGraphs() As frmGraphes
        s.OpenGame()
        Dim g As frmGraphes = Nothing
        UI.Run(Sub()
                   Dim main As frmMain = SM80.My.MyProject.Forms.frmMain
                   main.Show()
                   Montrer(SM80.My.MyProject.Forms.frmGraphes, main)
                   g = Application.OpenForms.OfType(Of frmGraphes)().Single()
               End Sub)
        Return g
    End Function

    ''' <summary>
    ''' Returns the Y value of each element of a series, in element order.
    ''' </summary>
    Private Shared Function Values(ByVal sc As Series) As Double()
        Return sc.Elements.Select(Function(e) e.YValue).ToArray()
    End Function

    ''' <summary>
    ''' Returns the first column of a query on the game base as doubles, for comparison with Values.
    ''' </summary>
    Private Function Column(ByVal Sql As String) As Double()
        Return Samples.Query(s.GameBase, Sql).Rows.Cast(Of DataRow)().Select(Function(r) CDbl(r(0))).ToArray()
    End Function

    <Fact>
    Public Sub The_first_document_is_drawn_with_one_series_per_company_and_its_rows_as_elements()
        Dim g As frmGraphes = OpenGraphs()
        UI.Run(Sub()
                   ' The screen opens on the first document, and the chart title is the label of
                   ' the chosen Y line.
                   Assert.Equal("07/1 Synthèse des entreprises", g.cmbDocument.Text)
                   Assert.Equal("Chiffre d'affaires", g.Chart1.Title)
                   Assert.Equal(Game.Nb_Entreprises, g.Chart1.SeriesCollection.Count)
                   For e As Integer = 1 To Game.Nb_Entreprises
                       Dim sc As Series = g.Chart1.SeriesCollection(e - 1)
                       Assert.Equal(Nom_Entreprise(e), sc.Name)
                       ' Each company's series has one element per period up to the current one,
                       ' named after that period.
                       Assert.Equal(Column("SELECT Chiffre_Affaires FROM Synthèse_Entreprises WHERE Entreprise=" & e & " AND Période<=" & Game.CurrPer & " ORDER BY Période"), Values(sc))
                       Assert.Equal(Enumerable.Range(1, Game.CurrPer).Select(Function(p) Nom_Période(p)), sc.Elements.Select(Function(x) x.Name))
                   Next
                   ' Choosing another Y line redraws the chart at once; series 2 is company 3.
                   g.CmbY.SelectedIndex = 2
                   Assert.Equal("Trésorerie", g.Chart1.Title)
                   Assert.Equal(Column("SELECT Trésorerie FROM Synthèse_Entreprises WHERE Entreprise=3 AND Période<=4 ORDER BY Période"), Values(g.Chart1.SeriesCollection(2)))
               End Sub)
    End Sub

    <Fact>
    Public Sub The_period_filter_keeps_every_period_up_to_the_chosen_one_or_that_one_alone_for_pie_donut_and_bubble()
        Dim g As frmGraphes = OpenGraphs()
        UI.Run(Sub()
                   ' Index 1 is period 2, and line charts keep the history up to it.
                   g.cmbPériode.SelectedIndex = 1
                   Assert.Equal(Column("SELECT Chiffre_Affaires FROM Synthèse_Entreprises WHERE Entreprise=1 AND Période<=2 ORDER BY Période"), Values(g.Chart1.SeriesCollection(0)))
                   g.cmbType.SelectedIndex = g.cmbType.FindStringExact("Line")
                   g.CreateChart()
                   Assert.Equal(Column("SELECT Chiffre_Affaires FROM Synthèse_Entreprises WHERE Entreprise=1 AND Période<=2 ORDER BY Période"), Values(g.Chart1.SeriesCollection(0)))
                   ' Pie and donut turn history off and show period 2 alone.
                   For Each type As String In {"Pie", "Donut"}
                       g.cmbType.SelectedIndex = g.cmbType.FindStringExact(type)
                       g.CreateChart()
                       Assert.False(g.Historique)
                       Assert.Equal(Column("SELECT Chiffre_Affaires FROM Synthèse_Entreprises WHERE Entreprise=1 AND Période=2"), Values(g.Chart1.SeriesCollection(0)))
                   Next
                   ' Without the period among the chosen columns, no period filter applies.
                   g.CmbX.SelectedIndex = 1
                   ' Every period up to the current one therefore comes back as an element.
                   Assert.Equal(Game.CurrPer, g.Chart1.SeriesCollection(0).Elements.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub A_document_by_product_and_market_shows_their_lists_and_draws_the_chosen_ones_grouped_by_the_chosen_column()
        Dim g As frmGraphes = OpenGraphs()
        UI.Run(Sub()
                   ' The product and market lists stay hidden on the first document and appear for
                   ' the second.
                   Assert.False(g.cmbProduit.Visible)
                   g.cmbDocument.SelectedIndex = 1
                   Assert.True(g.cmbProduit.Visible)
                   Assert.True(g.cmbMarché.Visible)
                   ' Index 1 selects product 2 and market 2, as the queries below use.
                   g.cmbProduit.SelectedIndex = 1
                   g.cmbMarché.SelectedIndex = 1
                   ' Grouped by period, the first grouping line of document 8: one series per period.
                   Assert.Equal("Période", g.cmbS.Text)
                   ' Grouped by period, each of the CurrPer series holds one element per company;
                   ' series 2 is period 3.
                   Assert.Equal(Game.CurrPer, g.Chart1.SeriesCollection.Count)
                   Assert.Equal(Nom_Période(3), g.Chart1.SeriesCollection(2).Name)
                   Assert.Equal(Column("SELECT Ventes FROM Ventes_Marchés WHERE Produit=2 AND Marche=2 AND Période=3 ORDER BY Entreprise"), Values(g.Chart1.SeriesCollection(2)))
                   ' Grouping by the second choice gives one series per company over the periods
                   ' up to 4; series 3 is company 4.
                   g.cmbS.SelectedIndex = 1
                   Assert.Equal(Game.Nb_Entreprises, g.Chart1.SeriesCollection.Count)
                   Assert.Equal(Column("SELECT Ventes FROM Ventes_Marchés WHERE Produit=2 AND Marche=2 AND Entreprise=4 AND Période<=4 ORDER BY Période"), Values(g.Chart1.SeriesCollection(3)))
                   ' Of the lines shown here, only the third Y line sets the axis to percent.
                   Assert.True(g.Chart1.YAxis.Percent = False)
                   g.CmbY.SelectedIndex = 2
                   Assert.True(g.Chart1.YAxis.Percent)
               End Sub)
    End Sub

    <Fact>
    Public Sub A_bubble_takes_Z_across_Y_up_and_the_size_column_for_the_chosen_period_alone()
        Dim g As frmGraphes = OpenGraphs()
        UI.Run(Sub()
                   g.cmbType.SelectedIndex = g.cmbType.FindStringExact("Bubble")
                   ' Choosing the type rebuilds the series: one bubble, sized by the first size line.
                   Assert.Equal(Column("SELECT Chiffre_Affaires FROM Synthèse_Entreprises WHERE Entreprise=1 AND Période=4"),
                                g.Chart1.SeriesCollection(0).Elements.Select(Function(e) e.BubbleSize))
                   ' The size list holds the lines flagged for it, not those of Z.
                   Assert.Equal({"Chiffre d'affaires", "Trésorerie"}, g.CmbT.Items.Cast(Of DataRowView)().Select(Function(r) CStr(r("Libellé"))))
                   ' Taking the second size line, Trésorerie, shows Z and hides X. The title reads
                   ' Y/Z followed by the size line in brackets.
                   g.CmbT.SelectedIndex = 1
                   Assert.True(g.CmbZ.Visible)
                   Assert.False(g.CmbX.Visible)
                   Assert.Equal("Chiffre d'affaires/Chiffre d'affaires (Trésorerie)", g.Chart1.Title)
                   Dim rows As DataTable = Samples.Query(s.GameBase, "SELECT Chiffre_Affaires, Trésorerie FROM Synthèse_Entreprises WHERE Entreprise=2 AND Période=4")
                   Dim sc As Series = g.Chart1.SeriesCollection(1)
                   Assert.Equal(rows.Rows.Count, sc.Elements.Count)
                   For i As Integer = 0 To rows.Rows.Count - 1
                       ' The title shows Y and Z both on Chiffre_Affaires, so each bubble's X
                       ' equals its Y and its size is the treasury.
                       Assert.Equal(CDbl(rows.Rows(i)(0)), sc.Elements(i).XValue)
                       Assert.Equal(CDbl(rows.Rows(i)(0)), sc.Elements(i).YValue)
                       Assert.Equal(CDbl(rows.Rows(i)(1)), sc.Elements(i).BubbleSize)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub Labels_show_the_names_of_companies_products_markets_and_periods_and_the_column_otherwise()
        Dim g As frmGraphes = OpenGraphs()
        UI.Run(Sub()
                   ' A company's label is its bare name. Products and markets get their code, a
                   ' dash, then the two-digit code and the name. Periods get their period name,
                   ' and any other column gets its name followed by the value.
                   Assert.Equal("Alpha", g.Set_Label("Entreprise", 1))
                   Assert.Equal("2-02 Textile", g.Set_Label("Produit", 2))
                   Assert.Equal("1-01 Urbain", g.Set_Label("Marche", 1))
                   Assert.Equal("2006/T3", g.Set_Label("Période", 3))
                   Assert.Equal("Prix 3", g.Set_Label("Prix", 3))
               End Sub)
    End Sub

    <Fact>
    Public Sub The_line_lists_of_a_document_hold_every_line_of_it()
        s.OpenGame()
        UI.Run(Sub()
                   Dim lines As New ComboBox
                   Dim box As New ListBox
                   ' Both lists are filled from the lines of document 7, each item shown as its
                   ' line number followed by its label.
                   Set_List("Rubrique", lines, 7)
                   Set_ListBox("Rubrique", 0, box, 7)
                   Assert.Equal("70 Effectif (à recalculer)", lines.Items(lines.Items.Count - 1))
                   Assert.Equal(7, lines.Items.Count)
                   Assert.Equal(7, box.Items.Count)
               End Sub)
    End Sub

End Class
