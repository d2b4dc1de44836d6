<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFichier = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuJeu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAnalyse = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOutils = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFenêtres = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOuvrir = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuQuitter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCréer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopier = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSupprimer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInitParams = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPériodes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInitDonnées = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGénérer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGraphes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPPT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTraduire = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSupport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFermerTout = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.XtraTabbedMdiManager1 = New DevExpress.XtraTabbedMdi.XtraTabbedMdiManager(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFichier, Me.mnuJeu, Me.mnuAnalyse, Me.mnuOutils, Me.mnuFenêtres})
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.TabIndex = 0
        '
        'mnuFichier
        '
        Me.mnuFichier.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOuvrir, Me.mnuQuitter})
        Me.mnuFichier.Name = "mnuFichier"
        Me.mnuFichier.Text = "&Fichier"
        Me.mnuOuvrir.Name = "mnuOuvrir"
        Me.mnuOuvrir.Text = "&Ouvrir une base..."
        Me.mnuQuitter.Name = "mnuQuitter"
        Me.mnuQuitter.Text = "&Quitter"
        '
        'mnuJeu
        '
        Me.mnuJeu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCréer, Me.mnuCopier, Me.mnuSupprimer, Me.mnuInitParams, Me.mnuPériodes, Me.mnuInitDonnées, Me.mnuGénérer})
        Me.mnuJeu.Name = "mnuJeu"
        Me.mnuJeu.Text = "&Jeu"
        Me.mnuCréer.Name = "mnuCréer"
        Me.mnuCréer.Text = "&Créer un jeu..."
        Me.mnuCopier.Name = "mnuCopier"
        Me.mnuCopier.Text = "Co&pier un jeu d'une autre base..."
        Me.mnuSupprimer.Name = "mnuSupprimer"
        Me.mnuSupprimer.Text = "&Supprimer le jeu"
        Me.mnuInitParams.Name = "mnuInitParams"
        Me.mnuInitParams.Text = "&Initialiser les paramètres"
        Me.mnuPériodes.Name = "mnuPériodes"
        Me.mnuPériodes.Text = "&Désignations des périodes..."
        Me.mnuInitDonnées.Name = "mnuInitDonnées"
        Me.mnuInitDonnées.Text = "Initialiser les &données des entreprises..."
        Me.mnuGénérer.Name = "mnuGénérer"
        Me.mnuGénérer.Text = "&Générer les lignes des documents"
        '
        'mnuAnalyse
        '
        Me.mnuAnalyse.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGraphes, Me.mnuPPT})
        Me.mnuAnalyse.Name = "mnuAnalyse"
        Me.mnuAnalyse.Text = "&Analyse"
        Me.mnuGraphes.Name = "mnuGraphes"
        Me.mnuGraphes.Text = "&Graphes"
        Me.mnuPPT.Name = "mnuPPT"
        Me.mnuPPT.Text = "Afficher la présentation &PowerPoint"
        '
        'mnuOutils
        '
        Me.mnuOutils.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTraduire, Me.mnuSupport})
        Me.mnuOutils.Name = "mnuOutils"
        Me.mnuOutils.Text = "&Outils"
        Me.mnuTraduire.Name = "mnuTraduire"
        Me.mnuTraduire.Text = "&Traduire les documents..."
        Me.mnuSupport.Name = "mnuSupport"
        Me.mnuSupport.Text = "&Ecrire au support"
        '
        'mnuFenêtres
        '
        Me.mnuFenêtres.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFermerTout})
        Me.mnuFenêtres.Name = "mnuFenêtres"
        Me.mnuFenêtres.Text = "F&enêtres"
        Me.mnuFermerTout.Name = "mnuFermerTout"
        Me.mnuFermerTout.Text = "&Fermer toutes les fenêtres"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1024, 24)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Spring = True
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'XtraTabbedMdiManager1
        '
        Me.XtraTabbedMdiManager1.MdiParent = Me
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 700)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Text = "SM80"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFichier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuJeu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAnalyse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutils As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFenêtres As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOuvrir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuQuitter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCréer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSupprimer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInitParams As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPériodes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInitDonnées As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGénérer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGraphes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPPT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTraduire As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSupport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFermerTout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents XtraTabbedMdiManager1 As DevExpress.XtraTabbedMdi.XtraTabbedMdiManager
End Class
