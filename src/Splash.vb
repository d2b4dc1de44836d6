''' <summary>The splash screen shown while the main window loads.</summary>
Public Class Splash
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Dim Titre As New System.Windows.Forms.Label
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.ControlBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(420, 200)
        Me.BackColor = Color.White
        ' The label is docked to fill the window and centred, so the application name and, on the
        ' next line, the loading text sit in the middle of the 420 by 200 area.
        Titre.Dock = DockStyle.Fill
        Titre.TextAlign = ContentAlignment.MiddleCenter
        Titre.Font = New Font(FontFamily.GenericSansSerif, 20, FontStyle.Bold)
        Titre.Text = Appli_Name() & vbCrLf & "Chargement..."
        Me.Controls.Add(Titre)
    End Sub
End Class
