Imports System.Reflection

''' <summary>Sending charts to PowerPoint (the PPT button), showing and unloading the presentation.</summary>
Public Class PowerPointTests
    ''' <summary>
    ''' Each test gets a fresh Samples, which copies the sample bases into a folder of its own and
    ''' restarts the program, so slides and windows left by one test never reach another.
    ''' </summary>
    Private ReadOnly s As New Samples

    ''' <summary>
    ''' Reads a private shared field of modPPT by reflection, so a test can inspect the application
    ''' and presentation that the module keeps between calls.
    ''' </summary>
    Private Shared Function Field(ByVal Name As String) As Object
        Return Type.GetType("SM80.modPPT, SM80").GetField(Name, BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
    End Function

    ''' <summary>
    ''' Both clicks run inside one UI.Run on the UI thread. PPT_Close first drops any presentation
    ''' left open. The second Y choice is selected before the second click, so the result is exactly
    ''' two slides for two different charts.
    ''' </summary>
    Private Function ChartWithSlides() As frmGraphes
        s.OpenGame()
        Dim g As frmGraphes = Nothing
        UI.Run(Sub()
                   PPT_Close()
                   Dim main As frmMain = SM80.My.MyProject.Forms.frmMain
                   main.Show()
                   Montrer(SM80.My.MyProject.Forms.frmGraphes, main)
                   ' Single also proves that Montrer opened exactly one graph window.
                   g = Application.OpenForms.OfType(Of frmGraphes)().Single()
                   g.BtnPPT.PerformClick()
                   g.CmbY.SelectedIndex = 1
                   g.BtnPPT.PerformClick()
               End Sub)
        Return g
    End Function

    <Fact>
    Public Sub Each_click_on_PPT_adds_a_slide_titled_with_the_chart_holding_its_image_at_the_slide_size()
        Dim g As frmGraphes = ChartWithSlides()
        Assert.Empty(UI.Messages)
        Dim pres As PowerPoint.Presentation = CType(Field("ppPres"), PowerPoint.Presentation)
        Assert.Equal(2, pres.Slides.Count)
        ' The slide titles follow the order of the clicks: the chart for Y index 0 comes first,
        ' then the one for index 1.
        Assert.Equal({"Chiffre d'affaires", "Résultat net"}, {pres.Slides(1).Shapes(1).TextFrame.TextRange.Text, pres.Slides(2).Shapes(1).TextFrame.TextRange.Text})
        For i As Integer = 1 To 2
            ' On each slide, shape 1 is the title, kept hidden, and shape 3 is the chart picture.
            Dim picture As PowerPoint.Shape = pres.Slides(i).Shapes(3)
            Assert.False(pres.Slides(i).Shapes(1).Visible)
            Assert.NotNull(picture.Picture)
            Assert.Equal(720.0F, picture.Width)
            Assert.Equal(513.0F, picture.Height)
            Assert.Equal(0.0F, picture.Left)
            Assert.Equal(13.0F, picture.Top)
        Next
        ' The check uses at least, not exactly, so other jpg files already in the chart's temp
        ' directory cannot fail it.
        Assert.True(IO.Directory.GetFiles(g.Chart1.TempDirectory, "chart*.jpg").Length >= 2)
        ' Past 50 slides, the presentation goes on growing.
        UI.Run(Sub()
                   ' Slides 3 to 51 take the count past 50, and every call must still report
                   ' success.
                   For i As Integer = 3 To 51
                       Assert.True(PPT_AddSlide("Diapo " & i))
                   Next
               End Sub)
        Assert.Equal("Diapo 51", pres.Slides(51).Shapes(1).TextFrame.TextRange.Text)
    End Sub

    <Fact>
    Public Sub A_PowerPoint_closed_by_the_user_is_started_again_for_the_next_slide()
        ChartWithSlides()
        ' What is left of a PowerPoint that the user has closed answers no call.
        Type.GetType("SM80.modPPT, SM80").GetField("ppApp", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, New Object)
        UI.Run(Sub() Assert.True(PPT_AddSlide("Nouvelle")))
        Dim pres As PowerPoint.Presentation = CType(Field("ppPres"), PowerPoint.Presentation)
        Assert.Equal(1, pres.Slides.Count)
        Assert.Equal("Nouvelle", pres.Slides(1).Shapes(1).TextFrame.TextRange.Text)
    End Sub

    <Fact>
    Public Sub Closing_the_main_window_asks_first_and_No_keeps_the_presentation_and_the_window()
        ChartWithSlides()
        ' The No answers the question asked on closing. The single message, the ppApp still set
        ' and the main window still visible together show that the close was cancelled.
        UI.Answer(DialogResult.No)
        UI.Run(Sub() SM80.My.MyProject.Forms.frmMain.Close())
        Assert.Single(UI.Messages)
        Assert.NotNull(Field("ppApp"))
        UI.Run(Sub() Assert.True(SM80.My.MyProject.Forms.frmMain.Visible))
        UI.Answer(DialogResult.Yes)
        ' With Yes, PPT_Unload asks once, returns False and clears ppApp.
        UI.Run(Sub() Assert.False(PPT_Unload()))
        Assert.Single(UI.Messages)
        Assert.Null(Field("ppApp"))
    End Sub

    <Fact>
    Public Sub A_presentation_without_slides_is_released_without_a_question()
        ' With no answers queued, any message box would get OK and still be counted, so the empty
        ' Messages proves that nothing was asked.
        UI.Answer()
        UI.Run(Sub()
                   PPT_Close()
                   Assert.True(PPT_Open())
                   PPT_Show()
                   Assert.False(PPT_Unload())
               End Sub)
        Assert.Empty(UI.Messages)
        Assert.Null(Field("ppApp"))
    End Sub

End Class
