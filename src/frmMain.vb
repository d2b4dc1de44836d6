''' <summary>
''' The main window: the MDI parent of the screens, the menu through which every command starts, and
''' the status bar that Display_Status writes to. Each command is a public method, so that the menu
''' only asks for the input.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Appli_Start must run first: it reads the options file into dsOptions and loads the common
    ''' documents, and the next lines read the first row of dsOptions. The last base is reopened
    ''' only when its name is set and the file still exists, so a base that has been moved or
    ''' deleted is simply not opened.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Appli_Start()
        Me.Text = Appli_Name()
        Dim LastBase As String = dsOptions.Tables(0).Rows(0)("LastBase").ToString
        If LastBase <> "" AndAlso IO.File.Exists(LastBase) Then Base_Open(LastBase)
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' PPT_Unload is True when the user keeps the PowerPoint presentation.
        If PPT_Unload() Then e.Cancel = True
    End Sub

    ''' <summary>Forgets an MDI window that has been closed, so Montrer may show its type again.</summary>
    Public Sub CloseMDI(ByVal frm As Form)
        MDIForms.Remove(frm)
    End Sub

    ''' <summary>Opens a game base; the graph windows already open are shown again on it. An empty name does nothing.</summary>
    Public Sub Base_Open(ByVal FileName As String)
        ' An empty name is what Ask_Base returns when its dialog is cancelled. The steps run in
        ' order: open the base, read its configuration, put Game_Title in the caption, then show
        ' the open windows again on the new base.
        If FileName = "" Then Exit Sub
        Game_BaseOpen(FileName)
        Game_Get_BaseConfig()
        Me.Text = Appli_Name() & " - " & Game_Title()
        ReOPen_All_Windows()
    End Sub

    ''' <summary>
    ''' Valeur is both the default shown in the box and the result. It changes only when the answer
    ''' is numeric, so a cancelled box or a text answer returns False and leaves it as it was. An
    ''' answer of 2.5 passes IsNumeric, and CInt rounds it to 2.
    ''' </summary>
    Private Function Ask_Number(ByVal Question As String, ByVal Titre As String, ByRef Valeur As Integer) As Boolean
        Dim Réponse As String = InputBox(Question, Titre, Valeur.ToString)
        If Not IsNumeric(Réponse) Then Return False
        Valeur = CInt(Réponse)
        Return True
    End Function

    ''' <summary>
    ''' Returns the chosen path, or an empty string when the dialog is not confirmed with OK. Once
    ''' Game.Path is set, the dialog starts in that folder.
    ''' </summary>
    Private Function Ask_Base(ByVal Titre As String) As String
        Dim dlg As New OpenFileDialog
        dlg.Title = Titre
        dlg.Filter = "Bases de jeu (*.mdb)|*.mdb|Tous les fichiers (*.*)|*.*"
        If Game.Path <> "" Then dlg.InitialDirectory = Game.Path
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Return ""
        Return dlg.FileName
    End Function

    Private Sub mnuOuvrir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOuvrir.Click
        Base_Open(Ask_Base("Ouvrir une base de jeu"))
    End Sub

    Private Sub mnuQuitter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuQuitter.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Game.ID takes the new number before the creation runs and keeps it even when Game_Création
    ''' fails. The base configuration is written only after a successful creation.
    ''' </summary>
    Public Function Game_Create(ByVal Numéro As Integer) As Boolean
        Game.ID = Numéro
        If Not Game_Création(Numéro) Then Return False
        Return Game_Set_Base_Config()
    End Function

    Private Sub mnuCréer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCréer.Click
        ' The number offered is the one after the current game's; for example, 5 is offered when
        ' game 4 is open.
        Dim Numéro As Integer = Game.ID + 1
        If Ask_Number("Numéro du nouveau jeu :", "Créer un jeu", Numéro) Then Game_Create(Numéro)
    End Sub

    ''' <summary>Copies the game Game.ID of SourceBase into the open base, under the same number.</summary>
    Public Function Game_Copy_From(ByVal SourceBase As String) As Boolean
        ' Game_TableList fills GameTableList from the source base first, and a failure there stops
        ' before any copy starts. The general parameters are read again whether or not every table
        ' was copied, and the result of the copy is returned afterwards.
        If Not Game_TableList(SourceBase, GameTableList) Then Return False
        Dim Ok As Boolean = Game_Copy(SourceBase, Game.ID, Game.BaseName, Game.ID)
        Game_Get_ParGen()
        Return Ok
    End Function

    Private Sub mnuCopier_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCopier.Click
        Dim Source As String = Ask_Base("Base d'où copier le jeu")
        If Source = "" Then Exit Sub
        If Game_Copy_From(Source) Then
            MsgBox("Jeu " & Game.ID & " copié de " & Source, MsgBoxStyle.Information, Appli_Name)
        Else
            MsgBox("La copie du jeu a échoué pour certaines tables.", MsgBoxStyle.Critical, Appli_Name)
        End If
    End Sub

    Private Sub mnuSupprimer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSupprimer.Click
        If MsgBox("Supprimer les données du jeu " & Game.ID & " de la base " & Game.BaseName & " ?", _
                  MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Appli_Name) <> MsgBoxResult.Yes Then Exit Sub
        If Game_Delete(Game.ID) Then MsgBox("Jeu " & Game.ID & " supprimé", MsgBoxStyle.Information, Appli_Name)
    End Sub

    ''' <summary>Brings the names and the parameter tables in line with the counts, then reloads the names.</summary>
    Public Sub Game_Init_All_Params()
        ' The names are initialised and loaded before the parameter tables are brought in line
        ' with the counts. Only then are the names and the general parameters written, and the
        ' general parameters read back.
        Game_Init_Désignations()
        Game_Load_Désignations()
        Game_Init_Params()
        Game_Set_Désignations()
        Game_Set_ParGen()
        Game_Get_ParGen()
    End Sub

    Private Sub mnuInitParams_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuInitParams.Click
        Game_Init_All_Params()
    End Sub

    Public Sub Game_Name_Periods(ByVal Année As Integer, ByVal Mois As Integer)
        Game_Init_Désignations_Périodes(Année, Mois)
        Game_Set_Désignations_Périodes(Année, Mois)
    End Sub

    Private Sub mnuPériodes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPériodes.Click
        ' The defaults offered are the current year and January. The second question is asked only
        ' when the first gets a number, because AndAlso stops at the first False.
        Dim Année As Integer = Now.Year
        Dim Mois As Integer = 1
        If Ask_Number("Année de la première période :", "Désignations des périodes", Année) AndAlso _
           Ask_Number("Mois de début (1 à 12) :", "Désignations des périodes", Mois) Then Game_Name_Periods(Année, Mois)
    End Sub

    Private Sub mnuInitDonnées_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuInitDonnées.Click
        ' Both bounds default to the current period, so accepting both boxes unchanged initialises
        ' just that one period.
        Dim T1 As Integer = Game.CurrPer
        Dim T2 As Integer = Game.CurrPer
        If Ask_Number("Première période :", "Initialiser les données", T1) AndAlso _
           Ask_Number("Dernière période :", "Initialiser les données", T2) Then Game_Init_Données_Entreprises(T1, T2)
    End Sub

    Public Sub Docs_Generate()
        ' Common_Load clears dsCommon and reads Documents and Documents_Lignes again after the
        ' generation.
        Generate_Table_Docs()
        Common_Load()
    End Sub

    Private Sub mnuGénérer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGénérer.Click
        Docs_Generate()
    End Sub

    Private Sub mnuGraphes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGraphes.Click
        ' Montrer keeps at most one graph window, so a second click brings the open one to the
        ' front.
        Montrer(frmGraphes, Me)
    End Sub

    Private Sub mnuPPT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPPT.Click
        ' The presentation is shown only when PPT_Open returns True.
        If PPT_Open() Then PPT_Show()
    End Sub

    ''' <summary>Copies the texts of language Langue1 into those of Langue2 in the common base.</summary>
    Public Function Docs_Translate(ByVal Langue1 As Integer, ByVal Langue2 As Integer) As Boolean
        ' Common_Load reads the documents again even when Traductions fails; Ok is returned
        ' afterwards.
        Dim Ok As Boolean = Traductions(CommonDB_Name, Langue1, Langue2)
        Common_Load()
        Return Ok
    End Function

    Private Sub mnuTraduire_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTraduire.Click
        ' Languages 1 and 2 are offered as defaults. Both answers must be numbers, or nothing is
        ' copied.
        Dim Langue1 As Integer = 1
        Dim Langue2 As Integer = 2
        If Not (Ask_Number("Langue d'origine (numéro) :", "Traduction", Langue1) AndAlso _
                Ask_Number("Langue de destination (numéro) :", "Traduction", Langue2)) Then Exit Sub
        If Docs_Translate(Langue1, Langue2) Then
            MsgBox("Textes de la langue " & Langue1 & " copiés dans la langue " & Langue2, MsgBoxStyle.Information, "Traduction")
        Else
            MsgBox("La traduction a échoué.", MsgBoxStyle.Critical, "Traduction")
        End If
    End Sub

    Private Sub mnuSupport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSupport.Click
        ' SendMail is called with three empty strings, and its Boolean result alone decides which
        ' message is shown.
        Dim Mail As New clsGBMail
        If Mail.SendMail(Me, "", "", "") Then
            MsgBox("Message envoyé au support.", MsgBoxStyle.Information, Appli_Name)
        Else
            MsgBox("Le message n'est pas parti.", MsgBoxStyle.Exclamation, Appli_Name)
        End If
    End Sub

    Private Sub mnuFermerTout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFermerTout.Click
        cls_Utils.Close_All_Windows()
    End Sub

End Class
