''' <summary>The Fenêtres menu, and the graph windows when another base is opened.</summary>
Public Class WindowTests
    ''' <summary>
    ''' Fresh sample copies and a restarted program for each test.
    ''' </summary>
    Private ReadOnly s As New Samples

    <Fact>
    Public Sub A_graph_window_is_shown_once_and_closing_all_leaves_the_main_window_alone()
        s.OpenGame()
        UI.Run(Sub()
                   Dim main As frmMain = SM80.My.MyProject.Forms.frmMain
                   main.Show()
                   main.mnuGraphes.PerformClick()
                   ' A second click must bring back the open graph window, not add another.
                   main.mnuGraphes.PerformClick()
                   Assert.Single(Application.OpenForms.OfType(Of frmGraphes)())
                   main.mnuFermerTout.PerformClick()
                   Assert.Equal({"frmMain"}, Application.OpenForms.Cast(Of Form)().Select(Function(f) f.Name))
                   ' The module's own Close_All_Windows closes every one of several windows too.
                   main.mnuGraphes.PerformClick()
                   ' A plain form opened outside the menus shows that Close_All_Windows closes
                   ' every window except the main one.
                   Dim other As New Form With {.Name = "Autre"}
                   other.Show()
                   modUtils.Close_All_Windows()
                   Assert.Equal({"frmMain"}, Application.OpenForms.Cast(Of Form)().Select(Function(f) f.Name))
               End Sub)
    End Sub

    <Fact>
    Public Sub Opening_another_base_shows_the_graph_window_again_on_that_base()
        Dim other As String = s.CopyOfGame("Autre.mdb")
        ' Gives each row of the other base a distinct value. For example, entreprise 2 in periods
        ' 1 to 4 gives 2001 to 2004, the values checked below, which the first base cannot
        ' produce.
        Samples.Execute(other, "UPDATE Synthèse_Entreprises SET Chiffre_Affaires = 1000 * Entreprise + Période")
        s.OpenGame()
        UI.Run(Sub()
                   Dim main As frmMain = SM80.My.MyProject.Forms.frmMain
                   main.Show()
                   main.mnuGraphes.PerformClick()
                   Dim before As frmGraphes = Application.OpenForms.OfType(Of frmGraphes)().Single()
                   ' Opening the other base disposes the old graph window and opens a new one,
                   ' again as a child of the main window.
                   main.Base_Open(other)
                   Dim g As frmGraphes = Application.OpenForms.OfType(Of frmGraphes)().Single()
                   Assert.NotSame(before, g)
                   Assert.True(before.IsDisposed)
                   Assert.Same(main, g.MdiParent)
                   Assert.Equal({2001.0, 2002.0, 2003.0, 2004.0}, g.Chart1.SeriesCollection(1).Elements.Select(Function(e) e.YValue))
               End Sub)
    End Sub

End Class
