''' <summary>
''' Drives PowerPoint through late-bound COM automation to build a presentation with one slide per
''' clipboard paste. The module fields are the shared state: the application, the single
''' presentation in use, and the slide objects indexed by slide number from 1. PPT_AddSlide calls
''' PPT_Open every time. PPT_Open either starts PowerPoint with a new presentation, or checks that
''' the cached one still answers and rebuilds it if not. PPT_Close quits and drops every reference
''' so the next open starts fresh. PPT_Unload asks for confirmation before discarding a non-empty
''' presentation.
''' </summary>
Module modPPT
    Private ppApp As Object
    Private ppPres As Object
    Private ppSlide(50) As Object

    Public Function PPT_AddSlide(ByVal Titre As String) As Boolean
        Dim i As Integer
        Dim idx As Integer
        Dim ok As Boolean

        ok = False
        If PPT_Open() Then
            ' The new slide goes after the last one, so idx is the new slide count (an empty
            ' presentation gives 1). ppSlide grows when idx passes its last index.
            idx = ppPres.Slides.Count + 1
            If idx > UBound(ppSlide) Then ReDim Preserve ppSlide(idx)
            ppSlide(idx) = ppPres.Slides.Add(idx, 2)
            ' Titre de la diapo
            ppSlide(idx).Shapes(1).TextFrame.TextRange.Text = Titre
            ' An object must already be on the clipboard when this is called, because the slide's
            ' only visible content is what Paste brings in. Both placeholders are hidden, and the
            ' first one keeps Titre as its text.
            ppSlide(idx).Shapes(1).Visible = False
            ppSlide(idx).Shapes(2).Visible = False
            ' Insertion objet presse-papier
            ppSlide(idx).Shapes.Paste()
            'Positionnement de l'objet inséré
            i = ppSlide(idx).Shapes.Count
            ' The object pasted just above is the newest shape, which is why index Shapes.Count
            ' finds it. It is set to 95% of the slide height and the full width, then centred.
            ' With a 540-point slide, the height is 513 and the top is (540 - 513) \ 2 = 13.
            With ppSlide(idx).Shapes(i)
                .Left = 0
                .Height = ppPres.PageSetup.SlideHeight * 0.95
                .Width = ppPres.PageSetup.SlideWidth * 1
                .Top = (ppPres.PageSetup.SlideHeight - .Height) \ 2
                .Left = (ppPres.PageSetup.SlideWidth - .Width) \ 2
            End With
            ok = True
        End If
        Return ok
    End Function
    ' Fermeture de l'application PowerPoint
    Public Function PPT_Close() As Boolean

        On Error Resume Next
        ' Errors are ignored, so the references are still cleared when PowerPoint has already been
        ' shut.
        ppApp.Quit()
        For i As Integer = 1 To UBound(ppSlide)
            ppSlide(i) = Nothing
        Next
        ppPres = Nothing
        ppApp = Nothing
    End Function
    ' Ouverture de l'application PowerPoint
    Public Function PPT_Open() As Boolean
        Dim NombrePres As Integer
        Dim ok As Boolean
        Dim iNbPres As Integer

        ok = False
        frmMain.Cursor = Cursors.WaitCursor
        If ppApp Is Nothing Then
            On Error Resume Next
            ppApp = CreateObject("Powerpoint.Application")
            If Err.Number Then
                MsgBox(Err.Description, MsgBoxStyle.Critical, _
                        "Open PowerPoint")
                ok = False
            Else
                On Error Resume Next
                ppPres = ppApp.Presentations.Add(1)
                If Err.Number Then
                    MsgBox(Err.Description, MsgBoxStyle.Critical, _
                           "New PowerPoint Presentation")
                    ok = False
                Else
                    ok = True
                End If
            End If
        Else
            On Error Resume Next
            NombrePres = _
                ppApp.Presentations.Count
            ' A failing call means the cached application or presentation no longer answers.
            ' PPT_Close empties ppApp first, so the recursive PPT_Open takes the branch that
            ' creates a new one.
            If Err.Number Then
                PPT_Close()
                ok = PPT_Open()
            Else
                On Error Resume Next
                iNbPres = ppPres.Slides.Count
                If Err.Number Then
                    PPT_Close()
                    ok = PPT_Open()
                Else
                    ok = True
                End If
            End If
        End If
        If ok Then
            ppApp.Visible = True
            System.Windows.Forms.Application.DoEvents()
            With ppPres.SlideShowSettings
                .ShowType = 1
                .LoopUntilStopped = 0
                .RangeType = 1
            End With
        End If
        frmMain.Cursor = Cursors.Default

        Return ok
    End Function
    Public Function PPT_Show() As Boolean
        ppApp.Visible = True
        System.Windows.Forms.Application.DoEvents()

        Dim s As Object = ppPres.SlideShowSettings
        s.ShowType = 1
        s.LoopUntilStopped = 0
        s.RangeType = 1

        s.Run()
        s = Nothing
        Return True
    End Function
    Public Function PPT_Unload() As Boolean
        Dim rep As Integer
        Dim Nb As Integer
        Dim NbSlides As Integer
        Dim Msg As String

        Nb = 0
        If ppApp Is Nothing Then Return Nothing
        On Error Resume Next
        NbSlides = ppPres.Slides.Count
        If Err.Number Then
            PPT_Close()
        Else
            If NbSlides > 0 Then
                Msg = "La présentation PowerPoint en cours sera perdue."
                Msg += vbCrLf & "Veuillez confirmer."
                rep = MsgBox(Msg, MsgBoxStyle.YesNo, _
                             "Unload PowerPoint")
                If rep = MsgBoxResult.Yes Then
                    PPT_Close()
                Else
                    Nb = -1
                End If
            Else
                PPT_Close()
            End If
        End If
        ' Converted to the Boolean result: False when nothing is open, when PowerPoint no longer
        ' answers, or when the slides are discarded. True (from -1) only when the user refuses to
        ' lose the current slides.
        Return Nb
    End Function
End Module
