' Stand-in for PowerPoint, a host program that can't be had here. CreateObject("Powerpoint.Application")
' finds this class by its ProgId. It keeps the presentation in memory, with only the members that
' modPPT calls late-bound; a slide show is a plain window that shows each slide's pictures.
Imports System.Runtime.InteropServices

Namespace PowerPoint

    <ProgId("Powerpoint.Application")>
    Public Class Application
        Public ReadOnly Property Presentations As New Presentations
        Public Property Visible As Boolean

        Public Sub Quit()
            Presentations.CloseAll()
            Visible = False
        End Sub
    End Class

    Public Class Presentations
        Private ReadOnly Items As New List(Of Presentation)

        ''' <summary>
        ''' WithWindow is ignored in this stub. In PowerPoint, a true value opens the new
        ''' presentation in a document window.
        ''' </summary>
        Public Function Add(Optional ByVal WithWindow As Integer = 1) As Presentation
            Dim p As New Presentation
            Items.Add(p)
            Return p
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Friend Sub CloseAll()
            For Each p As Presentation In Items
                p.SlideShowSettings.EndShow()
            Next
            Items.Clear()
        End Sub
    End Class

    Public Class Presentation
        Public ReadOnly Property Slides As New Slides
        Public ReadOnly Property PageSetup As New PageSetup
        Public ReadOnly Property SlideShowSettings As SlideShowSettings

        Public Sub New()
            SlideShowSettings = New SlideShowSettings(Me)
        End Sub
    End Class

    ''' <summary>A 4:3 slide, 720 × 540 points.</summary>
    Public Class PageSetup
        Public Property SlideWidth As Single = 720
        Public Property SlideHeight As Single = 540
    End Class

    ''' <summary>A PowerPoint collection: its items are numbered from 1.</summary>
    Public MustInherit Class Collection(Of T)
        Protected ReadOnly Items As New List(Of T)

        Default Public ReadOnly Property Item(ByVal Index As Integer) As T
            Get
                Return Items(Index - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
    End Class

    Public Class Slides
        Inherits Collection(Of Slide)

        ''' <summary>Inserts a slide at Index (1-based); layout 12 is blank, 11 has a title, others a title and a body.</summary>
        Public Function Add(ByVal Index As Integer, ByVal Layout As Integer) As Slide
            Dim s As New Slide
            ' Here every layout other than 12 and 11 gets the same two placeholders, while in
            ' PowerPoint each layout has its own set of placeholders.
            Dim placeholders As Integer = If(Layout = 12, 0, If(Layout = 11, 1, 2))
            For i As Integer = 1 To placeholders
                s.Shapes.AddPlaceholder()
            Next
            Items.Insert(Index - 1, s)
            Return s
        End Function
    End Class

    Public Class Slide
        Public ReadOnly Property Shapes As New Shapes
    End Class

    Public Class Shapes
        Inherits Collection(Of Shape)

        Friend Sub AddPlaceholder()
            Items.Add(New Shape With {.Width = 648, .Height = 90, .Left = 36, .Top = 20 + 110 * Items.Count})
        End Sub

        ''' <summary>Adds the clipboard's picture as a new shape at its own size (96 pixels to 72 points).</summary>
        Public Function Paste() As Shape
            Dim img As Image = TryCast(Clipboard.GetData(GetType(Bitmap).FullName), Image)
            If img Is Nothing Then img = Clipboard.GetImage()
            If img Is Nothing Then Throw New COMException("Shapes.Paste : Invalid request.  Clipboard is empty or contains data which may not be pasted here.")
            Dim s As New Shape With {.Picture = img, .Width = img.Width * 0.75F, .Height = img.Height * 0.75F}
            Items.Add(s)
            Return s
        End Function
    End Class

    Public Class Shape
        Public ReadOnly Property TextFrame As New TextFrame
        Public Property Visible As Boolean = True
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property Picture As Image
    End Class

    Public Class TextFrame
        Public ReadOnly Property TextRange As New TextRange
    End Class

    Public Class TextRange
        Public Property Text As String = ""
    End Class

    Public Class SlideShowSettings
        Private ReadOnly Owner As Presentation
        Private Window As Form
        Public Property ShowType As Integer
        Public Property LoopUntilStopped As Integer
        Public Property RangeType As Integer

        Friend Sub New(ByVal Owner As Presentation)
            Me.Owner = Owner
        End Sub

        ''' <summary>Shows the slides in a window, each as its visible pictures scaled to 360 × 270.</summary>
        Public Sub Run()
            ' In this stub ShowType, LoopUntilStopped and RangeType play no part, and only
            ' pictures are drawn, with text left out. PowerPoint instead runs a full-screen show
            ' of the whole slide content.
            EndShow()
            Window = New Form With {.Text = "Diaporama (" & Owner.Slides.Count & ")", .Width = 820, .Height = 640}
            Dim panel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
            For i As Integer = 1 To Owner.Slides.Count
                Dim bm As New Bitmap(360, 270)
                Using g As Graphics = Graphics.FromImage(bm)
                    g.Clear(Color.White)
                    g.ScaleTransform(0.5F, 0.5F)
                    For j As Integer = 1 To Owner.Slides(i).Shapes.Count
                        Dim s As Shape = Owner.Slides(i).Shapes(j)
                        If s.Visible AndAlso s.Picture IsNot Nothing Then g.DrawImage(s.Picture, s.Left, s.Top, s.Width, s.Height)
                    Next
                End Using
                panel.Controls.Add(New PictureBox With {.Image = bm, .Size = bm.Size, .BorderStyle = BorderStyle.FixedSingle})
            Next
            Window.Controls.Add(panel)
            Window.Show()
        End Sub

        Friend Sub EndShow()
            If Window IsNot Nothing Then Window.Close()
            Window = Nothing
        End Sub
    End Class

End Namespace
