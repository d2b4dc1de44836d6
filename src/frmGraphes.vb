' Draws charts of figures read from the game's database tables, with a dotnetCHARTING control and
' combo boxes that pick the document, chart type, columns and filters. Choosing a document loads
' that document's line definitions into the X, Y, Z, T and S lists. Any later selection change
' calls CreateChart, which runs Set_ChartType, Set_Presentation and then getMyData. getMyData gets
' its rows from Set_DataSet, builds one series per RS value and colours them through Set_Colors.
' Each combo is disabled while code sets it, and its handler returns early when it is disabled, so
' setup does not trigger a chart for every intermediate change.
Imports System.Drawing
Imports System.Drawing.Graphics
Imports dotnetCHARTING.WinForms
Imports System.Drawing.Image
Imports System.Drawing.Bitmap
Imports System.Math
Imports System.Drawing.Color
Imports System.Data
Public Class frmGraphes
    ''' <summary>
    ''' Reads the document line lists into dsX to dsS for cmbDocument_SelectedIndexChanged.
    ''' </summary>
    Private clsCommon As New clsMDA
    Dim TN_Documents As String = "Documents"
    Dim TN_Documents_Lignes As String = "Documents_Lignes"
    Dim TableName As String = ""
    ''' <summary>
    ''' dsX to dsS hold the line rows bound to CmbX, CmbY, CmbZ, CmbT and cmbS, so a combo's
    ''' SelectedIndex is also the row index used to read the "Rubrique" column.
    ''' </summary>
    Private dsDocs As New DataSet
    Private dsX As New DataSet
    Private dsY As New DataSet
    Private dsZ As New DataSet
    Private dsT As New DataSet
    Private dsS As New DataSet
    ''' <summary>
    ''' XRub to SRub hold the column names of the current selections, refreshed by Set_DataSet and
    ''' read by getMyData for series and element labels; an empty value means that axis is not used.
    ''' </summary>
    Private XRub As String = ""
    Private YRub As String = ""
    Private ZRub As String = ""
    Private TRub As String = ""
    Private SRub As String = ""
    ''' <summary>
    ''' Period number, 1-based: cmbPériode index 0 gives period 1.
    ''' </summary>
    Public Période As Integer
    ''' <summary>
    ''' True makes Set_DataSet take every period up to Période, False only Période itself;
    ''' Set_ChartType sets it from the chart type.
    ''' </summary>
    Public Historique As Boolean = True
  
    Private Sub frmGraphes_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated


    End Sub
    ''' <summary>
    ''' Hands the closed form to the main window's CloseMDI.
    ''' </summary>
    Private Sub frmGraphes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMain.CloseMDI(Me)
    End Sub
    ''' <summary>
    ''' Fills the name arrays from the Designations table and then prepares the combos; selecting
    ''' the first document at the end triggers the first real chart.
    ''' </summary>
    Private Sub Graphes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer = 0
        Dim GrNom As String = ""
        Dim Item As Integer = 0
        Dim Désignation As String = ""
        Dim dsD As New DataSet
        Dim SQL1 As String = ""

        Try
            SQL1 = "SELECT * FROM [Designations]"
            Dim adapter As New OleDb.OleDbDataAdapter(SQL1, Game.strConn)
            adapter.Fill(dsD)
            For i = 0 To dsD.Tables(0).Rows.Count - 1
                GrNom = dsD.Tables(0).Rows(i).Item("Objet")
                Item = dsD.Tables(0).Rows(i).Item("Code")
                Désignation = dsD.Tables(0).Rows(i).Item("Designation")
                ' Objet accepts both a short and a long code. The Code column is the array index,
                ' so a duplicate code overwrites the earlier name.
                Select Case GrNom
                    Case "E", "Entreprise"
                        Nom_Entreprise(Item) = Désignation
                    Case "P", "Produit"
                        ' Products and markets get a two-digit prefix, e.g. code 7 becomes "07 "
                        ' plus the name. Set_DataSet later reads the first two characters of the
                        ' combo text back as the code.
                        Nom_Produit(Item) = Format(Item, "00 ") & Désignation
                    Case "M", "Marche"
                        Nom_Marché(Item) = Format(Item, "00 ") & Désignation
                    Case "T", "Periode"
                        Nom_Période(Item) = Désignation
                End Select
            Next i
        Catch exp As Exception
            ' A failed read is only reported, with the SQL text; the form still loads with
            ' whatever names were set.
            MessageBox.Show(exp.Message & "  " & SQL1, "Désignations")
        End Try
 
        ' Set the periods
        For i = 1 To Game.CurrPer
            cmbPériode.Items.Add(Nom_Période(i))
        Next i
        cmbPériode.Enabled = False
        ' Selects the latest period; the combo is disabled so its handler only updates Période and
        ' does not draw yet.
        cmbPériode.SelectedIndex = Game.CurrPer - 1
        cmbPériode.Enabled = True
        Période = Game.CurrPer

        ' Disabled, so no chart is built before a document is chosen.
        Me.cmbType.Enabled = False
        Me.cmbType.SelectedIndex = 0
        Me.cmbType.Enabled = True

        ' Product and market filters stay hidden until a document asks for them, because
        ' Set_DataSet adds a filter only for a visible combo.
        Me.LabProduit.Visible = False
        Me.cmbProduit.Visible = False
        Me.cmbProduit.Enabled = False
        Call Set_List("Produit", cmbProduit, 0)
        cmbProduit.SelectedIndex = 0

        Me.LabMarché.Visible = False
        Me.cmbMarché.Visible = False
        Me.cmbMarché.Enabled = False
        Call Set_List("Marche", cmbMarché, 0)
        cmbMarché.SelectedIndex = 0

        Call Set_List("GraphDocs", cmbDocument, 0)
        System.Windows.Forms.Application.DoEvents()
        Me.Chart1.Application = "YOUR_DOTNETCHARTING_LICENSE_KEY"

        ' Triggers cmbDocument_SelectedIndexChanged, which loads the column lists and draws the
        ' first chart.
        Me.cmbDocument.SelectedIndex = 0
     End Sub

    ''' <summary>
    ''' Set_ChartType must run before getMyData, because it sets Chart1.Type, the Z/T visibility
    ''' read by Set_DataSet and the Historique flag. The old series are cleared so that each call
    ''' shows only the current selection.
    ''' </summary>
    Public Sub CreateChart()

        Me.Chart1.Application = "YOUR_DOTNETCHARTING_LICENSE_KEY"

        Set_ChartType()
        Set_Presentation()
        Me.Chart1.SeriesCollection.Clear()

        System.Windows.Forms.Application.DoEvents()
        Me.Chart1.SeriesCollection.Add(getMyData)
        Me.Chart1.RefreshChart()
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Builds four fixed-colour series of four elements each, with values from 0 to 49. The seed 1
    ''' makes every call return the same numbers.
    ''' </summary>
    Public Function getRandomData() As SeriesCollection
        Dim r As New System.Random(1)
        Dim series As Integer
        Dim element As Integer
        Dim sc As New SeriesCollection()
        For series = 0 To 3
            Dim s As New Series()

            s.Name = "Series " & series

            For element = 0 To 3
                Dim e As New Element()
                e.Name = "Element " & element
                e.YValue = r.Next(50)
                e.XValue = r.Next(50)
                e.BubbleSize = r.Next(50)
                s.Elements.Add(e)
            Next element
            sc.Add(s)
        Next series
        sc(0).DefaultElement.Color = System.Drawing.Color.FromArgb(49, 255, 49)
        sc(1).DefaultElement.Color = System.Drawing.Color.FromArgb(255, 255, 0)
        sc(2).DefaultElement.Color = System.Drawing.Color.FromArgb(255, 99, 49)
        sc(3).DefaultElement.Color = System.Drawing.Color.FromArgb(0, 156, 255)
        getRandomData = sc
    End Function

    ''' <summary>
    ''' Turns the rows from Set_DataSet into one series per value of the RS column. Rows whose RS
    ''' does not match a series number between 1 and SerieMax are left out.
    ''' </summary>
    Public Function getMyData() As SeriesCollection
        Dim element As Integer
        Dim sc As New SeriesCollection()
        Dim series As Integer = 0
        Dim dsData As DataSet = Set_DataSet()
        Try
            Dim SerieMax As Integer
            ' The highest series number is read from the last row. This relies on Set_DataSet
            ' ordering by the S column, e.g. RS values 1,1,2,2,3 give SerieMax 3. Without an S
            ' list there is one series.
            If Me.cmbS.Items.Count > 0 Then     ' RS
                ' When no column was selected, Set_DataSet returns a DataSet with no table, or a
                ' table with no rows. This line then raises an error, which the Catch below
                ' reports, and the chart stays empty.
                SerieMax = dsData.Tables(0).Rows(dsData.Tables(0).Rows.Count - 1).Item("RS")
            Else
                SerieMax = 1
            End If
            ' Indexes 1 to SerieMax are used; slot 0 stays empty.
            Dim SeriesArray(SerieMax) As Series
            Debug.Print(dsData.Tables(0).Rows.Count)
            With dsData.Tables(0)
                ' Each series scans every row and keeps those whose RS equals its number, so the
                ' cost is series count times row count.
                For series = 1 To SerieMax
                    Dim s As New Series()
                    ' The series name comes from the S column's name, e.g. S column "Entreprise"
                    ' and series 2 give Nom_Entreprise(2).
                    s.Name = Set_Label(Me.SRub, series)
                    Dim j As Integer = 0
                    Dim nn As Integer

                    For element = 0 To dsData.Tables(0).Rows.Count - 1
                        If SerieMax = 1 Then
                            nn = 1
                        Else    '  RS
                            nn = .Rows(element).Item("RS")
                        End If
                        If series = nn Then
                            j = j + 1
                            Dim e As New Element()
                            ' A bubble uses Z for the horizontal position, Y for the height and T,
                            ' if chosen, for the bubble size. Bubble elements get no name.
                            If Chart1.Type = ChartType.Bubble Then
                                e.XValue = .Rows(element).Item("RZ")
                                e.YValue = .Rows(element).Item("RY")
                                If Me.TRub <> "" Then
                                    e.BubbleSize = .Rows(element).Item("RT")
                                End If
                            Else
                                If Me.CmbX.Items.Count > 0 Then ' RX
                                    e.XValue = dsData.Tables(0).Rows(element).Item("RX")
                                Else
                                    ' Without an X list, elements are numbered 1, 2, 3… within
                                    ' their series, in row order.
                                    e.XValue = j
                                End If
                                e.YValue = dsData.Tables(0).Rows(element).Item("RY")           ' RY
                                ' The label is built from the X column name, e.g. "Période" with
                                ' XValue 3 gives Nom_Période(3).
                                e.Name = Set_Label(Me.XRub, e.XValue)
                            End If
                            s.AddElements(e)
                        End If
                    Next element
                    SeriesArray(series) = s
                Next series
                For series = 1 To SerieMax
                    With SeriesArray(series)
                        sc.Add(SeriesArray(series))
                    End With
                Next series
            End With
            ' Applied after all series are in the collection, since Set_Colors indexes them from
            ' 0.
            Set_Colors(sc, SerieMax)
        Catch ex As Exception
            ' Any error shows the message with the table name as caption. The series added to sc
            ' before the failure are still returned.
            MessageBox.Show(ex.Message, Me.TableName)
        End Try
        getMyData = sc
    End Function
    ''' <summary>
    ''' Reads the column names of the selected lines, builds an aliased SELECT on TableName, grouped
    ''' by the S column when there is one, and hands it to a DataEngine to build the series. Unlike
    ''' Set_DataSet, a combo with no selection keeps the previous column name.
    ''' </summary>
    Public Function LinkMyData() As SeriesCollection
        Dim sc As New SeriesCollection()
        Dim series As Integer = 0
        Dim sSQL As String

        ' Get The current Rubrique names
        sSQL = ""
        If Me.CmbX.SelectedIndex > -1 Then
            XRub = Trim(Me.dsX.Tables(0).Rows(Me.CmbX.SelectedIndex).Item("Rubrique"))
        End If
        If Me.CmbY.SelectedIndex > -1 Then
            YRub = Trim(Me.dsY.Tables(0).Rows(Me.CmbY.SelectedIndex).Item("Rubrique"))
        End If
        If Me.CmbZ.SelectedIndex > -1 Then
            ZRub = Trim(Me.dsZ.Tables(0).Rows(Me.CmbZ.SelectedIndex).Item("Rubrique"))
        End If
        If Me.CmbT.SelectedIndex > -1 Then
            TRub = Trim(Me.dsT.Tables(0).Rows(Me.CmbT.SelectedIndex).Item("Rubrique"))
        End If
        If Me.cmbS.SelectedIndex > -1 Then
            SRub = Trim(Me.dsS.Tables(0).Rows(Me.cmbS.SelectedIndex).Item("Rubrique"))
        End If

        ' Set the SQL statement
        ' Rubrique AS RX, RY, ... is to specify how to access
        If XRub <> "" Then
            sSQL = "[" & XRub & "]"
        End If
        If YRub <> "" Then
            If sSQL <> "" Then
                sSQL &= ","
            End If
            sSQL &= "[" & YRub & "]"
        End If
        If ZRub <> "" Then
            If sSQL <> "" Then
                sSQL &= ","
            End If
            sSQL &= "[" & ZRub & "]"
        End If
        If TRub <> "" Then
            If sSQL <> "" Then
                sSQL &= ","
            End If
            sSQL &= "[" & TRub & "]"
        End If
        If XRub <> "" Then
            sSQL = "[" & XRub & "] AS RX"
        End If
        If YRub <> "" Then
            If sSQL <> "" Then
                sSQL &= ","
            End If
            sSQL &= "[" & YRub & "] AS RY"
        End If
        If ZRub <> "" Then
            If sSQL <> "" Then
                sSQL &= ","
            End If
            sSQL &= "[" & ZRub & "] AS RZ"
        End If
        If TRub <> "" Then
            If sSQL <> "" Then
                sSQL &= ","
            End If
            sSQL &= "[" & TRub & "] AS RT"
        End If
        If SRub <> "" Then
            If sSQL <> "" Then
                sSQL &= ","
            End If
            sSQL &= "[" & SRub & "] AS RS"
        End If
        If sSQL <> "" Then
            Dim s As String = "SELECT " & sSQL
            s &= " FROM [" & TableName & "]"
            If SRub <> "" Then
                s &= " Group by  [" & SRub & "]"
            End If
 
            Dim d As New DataEngine
            d.SqlStatement = s
            sc = d.GetSeries()
        End If
        LinkMyData = sc
    End Function

    ''' <summary>
    ''' Reads the current column names from the selected combos and queries TableName. Each chosen
    ''' column is renamed RX, RY, RZ, RT or RS, so getMyData reads fixed names whatever the
    ''' document.
    ''' </summary>
    Private Function Set_DataSet() As DataSet
        Dim dsData As New DataSet
        Dim SQL1 As String = ""
        Dim SQL As String
        Dim Where As String

        SQL = ""
        If Me.CmbX.SelectedIndex > -1 Then
            XRub = Trim(Me.dsX.Tables(0).Rows(Me.CmbX.SelectedIndex).Item("Rubrique"))
        Else
            XRub = ""
        End If
        If Me.CmbY.SelectedIndex > -1 Then
            YRub = Trim(Me.dsY.Tables(0).Rows(Me.CmbY.SelectedIndex).Item("Rubrique"))
        Else
            YRub = ""
        End If
        ' Z and T are read only while visible, that is for a bubble chart, so a hidden selection
        ' is not added to the query.
        If Me.CmbZ.Visible And Me.CmbZ.SelectedIndex > -1 Then
            ZRub = Trim(Me.dsZ.Tables(0).Rows(Me.CmbZ.SelectedIndex).Item("Rubrique"))
        Else
            ZRub = ""
        End If
        If Me.CmbT.Visible And Me.CmbT.SelectedIndex > -1 Then
            TRub = Trim(Me.dsT.Tables(0).Rows(Me.CmbT.SelectedIndex).Item("Rubrique"))
        Else
            TRub = ""
        End If
        If Me.cmbS.SelectedIndex > -1 Then
            SRub = Trim(Me.dsS.Tables(0).Rows(Me.cmbS.SelectedIndex).Item("Rubrique"))
        Else
            SRub = ""
        End If

        If XRub <> "" Then
            SQL = "[" & XRub & "] AS RX"
        End If
        If YRub <> "" Then
            If SQL <> "" Then
                SQL &= ","
            End If
            SQL &= "[" & YRub & "] AS RY"
        End If
        If ZRub <> "" Then
            If SQL <> "" Then
                SQL &= ","
            End If
            SQL &= "[" & ZRub & "] AS RZ"
        End If
        If TRub <> "" Then
            If SQL <> "" Then
                SQL &= ","
            End If
            SQL &= "[" & TRub & "] AS RT"
        End If
        If SRub <> "" Then
            If SQL <> "" Then
                SQL &= ","
            End If
            SQL &= "[" & SRub & "] AS RS"
        End If
        ' With no column chosen nothing is queried, and the returned DataSet has no table.
        If SQL <> "" Then
            Try
                SQL1 = "SELECT " & SQL
                SQL1 &= " FROM [" & TableName & "]"
                Where = ""
                ' The period filter is added only when the text "Période" occurs in the query so
                ' far, i.e. in a chosen column or the table name. InStr returns its position, and
                ' any non-zero position counts as True.
                If InStr(SQL1, "Période") Then
                    ' Historique mode gives a history up to the chosen period, e.g. period 4 gives
                    ' Période<=4; otherwise only period 4 is read.
                    If Me.Historique Then
                        Where = " WHERE Période<=" & Période.ToString
                    Else
                        Where = " WHERE Période=" & Période.ToString
                    End If
                End If
                ' The code is the first two characters of the combo text, e.g. "03 ..." gives
                ' Produit=03.
                If Me.cmbProduit.Visible Then
                    If Where = "" Then
                        Where = " WHERE "
                    Else
                        Where &= " AND "
                    End If
                    Where &= " Produit=" & Strings.Left(Me.cmbProduit.Text, 2)
                End If
                If Me.cmbMarché.Visible Then
                    If Where = "" Then
                        Where = " WHERE "
                    Else
                        Where &= " AND "
                    End If
                    Where &= " Marche=" & Strings.Left(Me.cmbMarché.Text, 2)
                End If
                SQL1 &= Where
                Debug.Print(SQL1)
                ' Ordering by the S column and then by X keeps each series together and sorted
                ' along X. getMyData relies on this to find the highest series number in the last
                ' row.
                If SRub <> "" Then
                    SQL1 &= " Order by  [" & SRub & "]"
                    If XRub <> "" Then
                        SQL1 &= ",[" & XRub & "]"
                    End If
                ElseIf XRub <> "" Then
                    SQL1 &= " Order By [" & XRub & "]"
                End If

                Dim adapter As New OleDb.OleDbDataAdapter(SQL1, Game.strConn)
                adapter.Fill(dsData)
            Catch exp As Exception
                MessageBox.Show(exp.Message & "  " & SQL1, Me.TableName)
            End Try
        End If
        Set_DataSet = dsData
    End Function
    ''' <summary>
    ''' Gives series 0 to smax-1 a colour and marker taken by position from the tables below; from
    ''' index 6 on, the same four colours repeat.
    ''' </summary>
    Private Function Set_Colors(ByVal SC As SeriesCollection, ByVal smax As Integer) As Boolean
        Dim colors(21) As Color
        Dim markers(21) As Double

        colors(0) = System.Drawing.Color.Blue
        colors(1) = System.Drawing.Color.Red
        colors(2) = System.Drawing.Color.Green
        colors(3) = System.Drawing.Color.Indigo
        colors(4) = System.Drawing.Color.Black
        colors(5) = System.Drawing.Color.Olive

        colors(6) = System.Drawing.Color.FromArgb(255, 99, 49)
        colors(7) = System.Drawing.Color.FromArgb(0, 156, 255)
        colors(8) = System.Drawing.Color.FromArgb(49, 255, 49)
        colors(9) = System.Drawing.Color.FromArgb(255, 255, 0)

        colors(10) = System.Drawing.Color.FromArgb(255, 99, 49)
        colors(11) = System.Drawing.Color.FromArgb(0, 156, 255)
        colors(12) = System.Drawing.Color.FromArgb(49, 255, 49)
        colors(13) = System.Drawing.Color.FromArgb(255, 255, 0)

        colors(14) = System.Drawing.Color.FromArgb(255, 99, 49)
        colors(15) = System.Drawing.Color.FromArgb(0, 156, 255)

        colors(16) = System.Drawing.Color.FromArgb(255, 99, 49)
        colors(17) = System.Drawing.Color.FromArgb(0, 156, 255)
        colors(18) = System.Drawing.Color.FromArgb(49, 255, 49)
        colors(19) = System.Drawing.Color.FromArgb(255, 255, 0)

        colors(20) = System.Drawing.Color.FromArgb(255, 99, 49)

        markers(0) = 0
        markers(1) = 1
        markers(2) = 2
        markers(3) = 3
        markers(4) = 4
        markers(5) = 5
        markers(6) = 6
        markers(7) = 7
        markers(8) = 8
        markers(9) = 9
        markers(10) = 10
        markers(11) = 11
        markers(12) = 12
        markers(13) = 13

        markers(14) = 4
        markers(15) = 5
        markers(16) = 6
        markers(17) = 7
        markers(18) = 8
        markers(19) = 9
        markers(20) = 10
        Dim i As Integer
        For i = 0 To smax - 1
            SC(i).DefaultElement.Color = colors(i)
            SC(i).DefaultElement.Marker.Type = markers(i)
            Debug.Print(SC(i).DefaultElement.Marker.Size)
            ' Every series gets the same marker size.
            SC(i).DefaultElement.Marker.Size = 18
            ' The legend marker is set too, so the legend matches the plotted markers.
            SC(i).LegendEntry.Marker.Type = markers(i)
        Next i

    End Function

    ''' <summary>
    ''' Shows the X list for most chart types, or the Z and T lists for a bubble chart, then maps
    ''' the combo's text to a chart type.
    ''' </summary>
    Private Sub Set_ChartType()
        Select Case Me.cmbType.Text
            Case "Bubble"
                Me.LabelX.Visible = False
                Me.CmbX.Visible = False
                Me.LabelZ.Visible = True
                Me.CmbZ.Visible = True
                Me.LabelT.Visible = True
                Me.CmbT.Visible = True
            Case Else
                Me.LabelX.Visible = True
                Me.CmbX.Visible = True
                Me.LabelZ.Visible = False
                Me.CmbZ.Visible = False
                Me.LabelT.Visible = False
                Me.CmbT.Visible = False
        End Select

        Select Case Me.cmbType.Text
            Case "Bar"
                ' Bar, Line, Combo and Spline all use the Combo chart type and differ only by the
                ' default series type.
                Me.Chart1.Type = ChartType.Combo
                Me.Chart1.DefaultSeries.Type = SeriesType.Bar
            Case "Bubble"
                Me.Chart1.Type = ChartType.Bubble
            Case "Donut"
                Me.Chart1.Type = ChartType.Donut
            Case "Line"
                Me.Chart1.Type = ChartType.Combo
                Me.Chart1.DefaultSeries.Type = SeriesType.Line
                Me.Chart1.DefaultSeries.Line.Width = 5
            Case "Combo"
                Me.Chart1.Type = ChartType.Combo
                Me.Chart1.DefaultSeries.Type = SeriesType.Spline
            Case "Pie"
                Me.Chart1.Type = ChartType.Pie
            Case "Radar"
                Me.Chart1.Type = ChartType.Radar
            Case "Spline"
                Me.Chart1.Type = ChartType.Combo
                Me.Chart1.DefaultSeries.Type = SeriesType.Spline
        End Select
        ' Pie, donut and bubble charts show a single period, and every other type shows the
        ' history up to it.
        Select Case Me.Chart1.Type
            Case ChartType.Pie, ChartType.Donut, ChartType.Bubble
                Me.Historique = False
            Case Else
                Me.Historique = True
        End Select
    End Sub
    ''' <summary>
    ''' Turns a number into a label according to the column it came from, e.g. "Produit" with 7
    ''' gives "7-" plus Nom_Produit(7), which already starts with "07 ". An unknown column gives its
    ''' name, a space and the number.
    ''' </summary>
    Function Set_Label(ByVal Rub As String, ByVal Num As Integer) As String
        Dim txt As String = ""
        Select Case Rub
            Case "Entreprise"
                txt = Nom_Entreprise(Num)
            Case "Produit"
                txt = Num.ToString & "-" & Nom_Produit(Num)
            Case "Marche"
                txt = Num.ToString & "-" & Nom_Marché(Num)
            Case "Période"
                txt = Nom_Période(Num)
            Case Else
                txt = Rub & " " & Num.ToString
        End Select
        Set_Label = txt
    End Function
    ''' <summary>
    ''' Sets titles, axis labels and styling from the current selections. It must follow
    ''' Set_ChartType, because the bubble branch depends on Chart1.Type.
    ''' </summary>
    Private Function Set_Presentation() As Boolean
        Select Case Me.Chart1.Type
            Case ChartType.Bubble
                ' For a bubble chart the title reads Y/Z (T), and the horizontal axis is labelled
                ' with Z, since Z supplies the X values.
                Me.Chart1.Title = Me.CmbY.Text & "/" & Me.CmbZ.Text & " (" & Me.CmbT.Text & ")"
                Me.Chart1.XAxis.Label.Text = Me.CmbZ.Text
            Case Else
                Me.Chart1.Title = Me.CmbY.Text
                Me.Chart1.XAxis.Label.Text = Me.CmbX.Text
        End Select

        Me.Chart1.DefaultSeries.Line.Width = 4
        Me.Chart1.ShadingEffectMode = ShadingEffectMode.Three
        Me.Chart1.DefaultSeries.DefaultElement.Transparency = 20

        Me.Chart1.LegendBox.Position = LegendBoxPosition.TopRight
        Me.Chart1.LegendBox.Template = "%Icon%Name"
        ' An axis is shown in percent when its label starts with "%".
        Me.Chart1.XAxis.Percent = Strings.Left(Me.Chart1.XAxis.Label.Text, 1) = "%"

        Me.Chart1.YAxis.Label.Text = Me.CmbY.Text
        Me.Chart1.YAxis.Percent = Strings.Left(Me.Chart1.YAxis.Label.Text, 1) = "%"

        ' Image files are written to a Graphics folder two levels above the program folder, with
        ' the path passed through cls_Utils.Clean_FileName.
        Dim chartlocation As String = Application.StartupPath & "\..\..\Graphics"
        chartlocation = cls_Utils.Clean_FileName(chartlocation)
        Me.Chart1.TempDirectory = chartlocation

        Return True
    End Function
    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        ' Disabled while Load or the document handler sets the type, so nothing is drawn then.
        If Me.cmbType.Enabled = False Then
            Exit Sub
        End If
        ' Runs even when no chart is drawn, so the X/Z/T lists match the type before the
        ' document's lists are used.
        Set_ChartType()
        If Me.cmbDocument.Enabled = False Then
            Exit Sub
        End If
        ' The series are rebuilt, since the bubble type reads other columns and the period mode
        ' may change.
        Call CreateChart()
    End Sub
    ''' <summary>
    ''' Finds the document definition for the chosen item, sets TableName, filters and chart type
    ''' from it, and fills the five column lists from its lines before drawing.
    ''' </summary>
    Private Sub cmbDocument_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDocument.SelectedIndexChanged
        Dim sSQL As String
        Dim Where As String

        Dim Docs As Integer = 0
        Dim Tabs As Integer = 0
        Dim i As Integer = 0
        Dim r As Integer = 0

        If (Me.cmbDocument.Enabled = False) Then
            GoTo DrawChart
        End If
        If (Me.cmbDocument.SelectedIndex = -1) Then
            GoTo DrawChart
        End If
        ' Get doc and tab number and search the record associated with the combo item

        Docs = Strings.Left(Me.cmbDocument.Text, 2)
        Tabs = Mid(Me.cmbDocument.Text, 4, 1)
        For i = 0 To dsCommon.Tables(TN_Documents).Rows.Count - 1
            If Docs = dsCommon.Tables(TN_Documents).Rows(i).Item("Document") Then
                If Tabs = dsCommon.Tables(TN_Documents).Rows(i).Item("Tableau") Then
                    r = i
                    Exit For
                End If
            End If
        Next
        ' If no definition matches, r is still 0 and the first definition is used.
        With dsCommon.Tables(TN_Documents).Rows(r)

            TableName = .Item("NomTable")
            ' Set the criteria
            Where = "Document=" & .Item("Document").ToString
            Where &= " AND Tableau=" & .Item("Tableau").ToString
            Where &= " AND Rubrique<>''  AND Rubrique<>'X'"
            Where &= " AND Erreur=0"

            If .Item("GraphType") <> "" Then
                ' Disabled while the type is forced, so its handler does not run; CreateChart at
                ' DrawChart applies the new type. If the stored type is not in the list,
                ' FindStringExact gives -1 and the selection is cleared.
                Me.cmbType.Enabled = False
                i = cmbType.FindStringExact(.Item("GraphType"))
                Me.cmbType.SelectedIndex = i
                Me.cmbType.Enabled = True
            End If

            ' by produit
            Me.cmbProduit.Enabled = .Item("parProduit")
            Me.cmbProduit.Visible = .Item("parProduit")
            Me.LabProduit.Visible = Me.cmbProduit.Visible

            ' by Marché
            Me.cmbMarché.Enabled = .Item("parMarché")
            Me.cmbMarché.Visible = .Item("parMarché")
            Me.LabMarché.Visible = Me.cmbMarché.Visible

            ' Set the X list
            Me.CmbX.Enabled = False
            dsX.Clear()
            sSQL = Where & " AND GraphX=True"
            sSQL &= "  AND Erreur=0"
            If clsCommon.Read_CommonTable(TN_Documents_Lignes, sSQL, "Document, Tableau, Ligne, Erreur", dsX) Then
                Me.CmbX.DataSource = dsX.Tables(TN_Documents_Lignes)
                Me.CmbX.DisplayMember = "Libellé"
                Me.CmbX.ValueMember = "Ligne"
            End If
            ' An empty list stays disabled with no selection, so Set_DataSet treats that axis as
            ' unused.
            If Me.CmbX.Items.Count > 0 Then
                Me.CmbX.SelectedIndex = 0
                Me.CmbX.Enabled = True
            End If

            ' Set the Y list
            Me.CmbY.Enabled = False
            dsY.Clear()
            sSQL = Where & " AND GraphY=True"
            If clsCommon.Read_CommonTable(TN_Documents_Lignes, sSQL, "Document, Tableau, Ligne", dsY) Then
                Me.CmbY.DataSource = dsY.Tables(TN_Documents_Lignes)
                Me.CmbY.DisplayMember = "Libellé"
                Me.CmbY.ValueMember = "Ligne"
            End If
            If Me.CmbY.Items.Count > 0 Then
                Me.CmbY.SelectedIndex = 0
                Me.CmbY.Enabled = True
            End If

            ' Set the Z list
            Me.CmbZ.Enabled = False
            dsZ.Clear()
            sSQL = Where & " AND GraphZ=True"
            If clsCommon.Read_CommonTable(TN_Documents_Lignes, sSQL, "Document, Tableau, Ligne", dsZ) Then
                Me.CmbZ.DataSource = dsZ.Tables(TN_Documents_Lignes)
                Me.CmbZ.DisplayMember = "Libellé"
                Me.CmbZ.ValueMember = "Ligne"
            End If
            If Me.CmbZ.Items.Count > 0 Then
                Me.CmbZ.SelectedIndex = 0
                Me.CmbZ.Enabled = True
            End If

            ' set the T list
            Me.CmbT.Enabled = False
            dsT.Clear()
            sSQL = Where & " AND GraphT=True"
            If clsCommon.Read_CommonTable(TN_Documents_Lignes, sSQL, "Document, Tableau, Ligne", dsT) Then
                Me.CmbT.DataSource = dsT.Tables(TN_Documents_Lignes)
                Me.CmbT.DisplayMember = "Libellé"
                Me.CmbT.ValueMember = "Ligne"
            End If
            If Me.CmbT.Items.Count > 0 Then
                Me.CmbT.SelectedIndex = 0
                Me.CmbT.Enabled = True
            End If

            ' set the S list
            Me.cmbS.Enabled = False
            Me.dsS.Clear()
            ' The S list uses the same criteria except the error flag.
            sSQL = "Document=" & .Item("Document").ToString
            sSQL &= " AND Tableau=" & .Item("Tableau").ToString
            sSQL &= " AND Rubrique<>''  AND Rubrique<>'X'"
            sSQL &= " AND GraphS=True"
            If clsCommon.Read_CommonTable(TN_Documents_Lignes, sSQL, "Document, Tableau, Ligne", dsS) Then
                Me.cmbS.DataSource = dsS.Tables(TN_Documents_Lignes)
                Me.cmbS.DisplayMember = "Libellé"
                Me.cmbS.ValueMember = "Ligne"
            End If
            If Me.cmbS.Items.Count > 0 Then
                Me.cmbS.SelectedIndex = 0
                Me.cmbS.Enabled = True
            End If
        End With
' Reached also when the combo is disabled or has no selection; the chart is then redrawn with the
' lists already loaded.
DrawChart:
        Call CreateChart()
        Exit Sub

    End Sub
    ''' <summary>
    ''' The X, T, Z, Y and S handlers redraw only after a user change, because code disables the
    ''' combo while it sets it.
    ''' </summary>
    Private Sub CmbX_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbX.SelectedIndexChanged
        If Me.CmbX.Enabled = False Then
            Exit Sub
        End If
        Call CreateChart()
     End Sub
    Private Sub cmbT_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbT.SelectedIndexChanged
        If Me.CmbT.Enabled = False Then
            Exit Sub
        End If
        Call CreateChart()
    End Sub
    Private Sub cmbZ_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbZ.SelectedIndexChanged
        If Me.CmbZ.Enabled = False Then
            Exit Sub
        End If
        Call CreateChart()
    End Sub

    Private Sub CmbY_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbY.SelectedIndexChanged
        If Me.CmbY.Enabled = False Then
            Exit Sub
        End If
        Call CreateChart()
    End Sub

    Private Sub cmbS_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbS.SelectedIndexChanged
        If Me.cmbS.Enabled = False Then
            Exit Sub
        End If
        Call CreateChart()
    End Sub
    Private Sub BtnPPT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnPPT.Click
        ' The bitmap is taken before the image is saved as a JPG file.
        Dim bm As Bitmap = Me.Chart1.GetChartBitmap()

        Debug.Print(Chart1.TempDirectory)
        Try
            Chart1.FileManager.ImageFormat = dotnetCHARTING.WinForms.ImageFormat.Jpg
            Dim imgLocation As String = Chart1.FileManager.SaveImage()
            ' The chart goes to the clipboard for PPT_AddSlide to paste, under its type's name,
            ' which Mono's clipboard carries as well.
            Clipboard.SetData(GetType(Bitmap).FullName, bm)
            System.Windows.Forms.Application.DoEvents()

            PPT_AddSlide(Chart1.Title)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Exportation d'image")
        End Try

    End Sub


    Private Sub cmbPériode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPériode.SelectedIndexChanged
        ' Période is updated before the enabled check, so the selection made during Load also sets
        ' it.
        Période = Me.cmbPériode.SelectedIndex + 1
        If Me.cmbPériode.Enabled = False Then
            Exit Sub
        End If
        If Me.cmbDocument.Enabled = False Then
            Exit Sub
        End If
        ' The data is read again for the new period.
        Call CreateChart()
   End Sub

    Private Sub LabMarché_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabMarché.Click

    End Sub

    Private Sub LabProduit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabProduit.Click

    End Sub

    ''' <summary>
    ''' Product and market changes redraw, since Set_DataSet filters on the first two characters of
    ''' their text.
    ''' </summary>
    Private Sub cmbProduit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProduit.SelectedIndexChanged
        If Me.cmbProduit.Enabled = False Then
            Exit Sub
        End If
        Call CreateChart()
    End Sub

    Private Sub cmbMarché_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMarché.SelectedIndexChanged
        If Me.cmbMarché.Enabled = False Then
            Exit Sub
        End If
        Call CreateChart()
    End Sub


    Private Sub Chart1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chart1.Load

    End Sub
    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

    ''' <summary>
    ''' Switches 3D on or off and redraws at once, without any enabled check.
    ''' </summary>
    Private Sub Check3D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D.CheckedChanged
        Chart1.Use3D = Check3D.Checked
        System.Windows.Forms.Application.DoEvents()
        Call CreateChart()

    End Sub
End Class
