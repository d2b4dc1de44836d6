''' <summary>Starting the program and opening a game base (File > Open).</summary>
Public Class BaseTests

    <Fact>
    Public Sub Opening_a_base_loads_its_counts_and_names_and_records_it_as_LastBase()
        Dim s As New Samples
        s.OpenGame()
        ' The header of game 1 is the reference for the counts loaded into Game. Product and
        ' company names come back prefixed with their two-digit code and a dash, e.g. product 2 as
        ' "02-" followed by its designation.
        Dim header As DataRow = Samples.Query(s.GameBase, "SELECT * FROM Header_Jeu WHERE Jeu = 1").Rows(0)
        Assert.Equal(CInt(header("Nb_Ent")), Game.Nb_Entreprises)
        Assert.Equal(CInt(header("Nb_Prod")), Game.Nb_Produits)
        Assert.Equal(CInt(header("Nb_Marches")), Game.Nb_Marchés)
        Assert.Equal(CInt(header("Derniere_Periode")), Game.Nb_Périodes)
        Assert.Equal(CInt(header("X_Per")), Game.CurrPer)
        Assert.Equal("02-" & CStr(Samples.Scalar(s.GameBase, "SELECT Designation FROM Designations WHERE Objet='Produit' AND Code=2")), Nom_Produit(2))
        Assert.Equal("04-" & CStr(Samples.Scalar(s.GameBase, "SELECT Designation FROM Designations WHERE Objet='Entreprise' AND Code=4")), Nom_Entreprise(4))
        Assert.Equal(CInt(Samples.Scalar(s.GameBase, "SELECT LastGame FROM Base_Config")), Game.ID)
        Dim saved As New DataSet
        ' Opening the base also saves it as LastBase in the options file, which is read back here
        ' as the first row of its first table.
        saved.ReadXml(s.OptionsFile)
        Assert.Equal(s.GameBase, saved.Tables(0).Rows(0)("LastBase"))
        ' A game without a title opens with an empty one.
        Samples.Execute(s.GameBase, "UPDATE Header_Jeu SET Titre = NULL")
        ' With Titre set to NULL, reopening must give an empty title rather than fail.
        s.OpenGame()
        Assert.Equal("", Game_Title())
    End Sub

    <Fact>
    Public Sub The_main_window_starts_on_the_common_base_and_reopens_LastBase()
        Dim s As New Samples
        s.OpenGame()
        Samples.Execute(s.GameBase, "UPDATE Header_Jeu SET Titre = 'Reprise'")
        ' With Game reset, the base named in the window title and in Game.BaseName can only come
        ' from frmMain reopening LastBase as it loads.
        Game = New Game_ParGen
        UI.Run(Sub()
                   Dim main As New frmMain
                   main.Show()
                   Assert.Equal("SM80 - Reprise", main.Text)
                   main.Close()
               End Sub)
        Assert.Equal(s.GameBase, Game.BaseName)
        ' Every row of the common base's Documents table is loaded into dsCommon.
        Assert.Equal(CInt(Samples.Scalar(s.CommonBase, "SELECT COUNT(*) FROM Documents")), dsCommon.Tables("Documents").Rows.Count)
    End Sub

End Class
