<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGraphes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGraphes))
        Dim ChartArea1 As dotnetCHARTING.WinForms.ChartArea = New dotnetCHARTING.WinForms.ChartArea()
        Dim Background1 As dotnetCHARTING.WinForms.Background = New dotnetCHARTING.WinForms.Background()
        Dim Element1 As dotnetCHARTING.WinForms.Element = New dotnetCHARTING.WinForms.Element()
        Dim SubValue1 As dotnetCHARTING.WinForms.SubValue = New dotnetCHARTING.WinForms.SubValue()
        Dim Line1 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Hotspot1 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim LegendEntry1 As dotnetCHARTING.WinForms.LegendEntry = New dotnetCHARTING.WinForms.LegendEntry()
        Dim Background6 As dotnetCHARTING.WinForms.Background = New dotnetCHARTING.WinForms.Background()
        Dim Line12 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Hotspot11 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim Line23 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Line34 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim ChartLabel1 As dotnetCHARTING.WinForms.Label = New dotnetCHARTING.WinForms.Label()
        Dim Hotspot12 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim Shadow1 As dotnetCHARTING.WinForms.Shadow = New dotnetCHARTING.WinForms.Shadow()
        Dim Truncation1 As dotnetCHARTING.WinForms.Truncation = New dotnetCHARTING.WinForms.Truncation()
        Dim LegendBox1 As dotnetCHARTING.WinForms.LegendBox = New dotnetCHARTING.WinForms.LegendBox()
        Dim Background7 As dotnetCHARTING.WinForms.Background = New dotnetCHARTING.WinForms.Background()
        Dim LegendEntry2 As dotnetCHARTING.WinForms.LegendEntry = New dotnetCHARTING.WinForms.LegendEntry()
        Dim Background8 As dotnetCHARTING.WinForms.Background = New dotnetCHARTING.WinForms.Background()
        Dim Line38 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Hotspot13 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim ChartLabel2 As dotnetCHARTING.WinForms.Label = New dotnetCHARTING.WinForms.Label()
        Dim Hotspot14 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim Shadow9 As dotnetCHARTING.WinForms.Shadow = New dotnetCHARTING.WinForms.Shadow()
        Dim Truncation3 As dotnetCHARTING.WinForms.Truncation = New dotnetCHARTING.WinForms.Truncation()
        Dim Background9 As dotnetCHARTING.WinForms.Background = New dotnetCHARTING.WinForms.Background()
        Dim LegendEntry3 As dotnetCHARTING.WinForms.LegendEntry = New dotnetCHARTING.WinForms.LegendEntry()
        Dim Background10 As dotnetCHARTING.WinForms.Background = New dotnetCHARTING.WinForms.Background()
        Dim Line39 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Hotspot15 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim ChartLabel3 As dotnetCHARTING.WinForms.Label = New dotnetCHARTING.WinForms.Label()
        Dim Hotspot16 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim Shadow10 As dotnetCHARTING.WinForms.Shadow = New dotnetCHARTING.WinForms.Shadow()
        Dim Truncation4 As dotnetCHARTING.WinForms.Truncation = New dotnetCHARTING.WinForms.Truncation()
        Dim Line40 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Line41 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Shadow11 As dotnetCHARTING.WinForms.Shadow = New dotnetCHARTING.WinForms.Shadow()
        Dim Line42 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Shadow12 As dotnetCHARTING.WinForms.Shadow = New dotnetCHARTING.WinForms.Shadow()
        Dim Box1 As dotnetCHARTING.WinForms.Box = New dotnetCHARTING.WinForms.Box()
        Dim Background11 As dotnetCHARTING.WinForms.Background = New dotnetCHARTING.WinForms.Background()
        Dim Background12 As dotnetCHARTING.WinForms.Background = New dotnetCHARTING.WinForms.Background()
        Dim ChartLabel4 As dotnetCHARTING.WinForms.Label = New dotnetCHARTING.WinForms.Label()
        Dim Hotspot17 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim Shadow13 As dotnetCHARTING.WinForms.Shadow = New dotnetCHARTING.WinForms.Shadow()
        Dim Truncation5 As dotnetCHARTING.WinForms.Truncation = New dotnetCHARTING.WinForms.Truncation()
        Dim Line2 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim ChartLabel5 As dotnetCHARTING.WinForms.Label = New dotnetCHARTING.WinForms.Label()
        Dim Hotspot18 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim Shadow14 As dotnetCHARTING.WinForms.Shadow = New dotnetCHARTING.WinForms.Shadow()
        Dim Truncation6 As dotnetCHARTING.WinForms.Truncation = New dotnetCHARTING.WinForms.Truncation()
        Dim Line3 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Shadow15 As dotnetCHARTING.WinForms.Shadow = New dotnetCHARTING.WinForms.Shadow()
        Dim Axis1 As dotnetCHARTING.WinForms.Axis = New dotnetCHARTING.WinForms.Axis()
        Dim AxisTick1 As dotnetCHARTING.WinForms.AxisTick = New dotnetCHARTING.WinForms.AxisTick()
        Dim Line4 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Line5 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim TimeIntervalAdvanced1 As dotnetCHARTING.WinForms.TimeIntervalAdvanced = New dotnetCHARTING.WinForms.TimeIntervalAdvanced()
        Dim ScaleRange1 As dotnetCHARTING.WinForms.ScaleRange = New dotnetCHARTING.WinForms.ScaleRange()
        Dim Line6 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim TimeIntervalAdvanced2 As dotnetCHARTING.WinForms.TimeIntervalAdvanced = New dotnetCHARTING.WinForms.TimeIntervalAdvanced()
        Dim AxisTick2 As dotnetCHARTING.WinForms.AxisTick = New dotnetCHARTING.WinForms.AxisTick()
        Dim Line7 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Line8 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Axis2 As dotnetCHARTING.WinForms.Axis = New dotnetCHARTING.WinForms.Axis()
        Dim AxisTick3 As dotnetCHARTING.WinForms.AxisTick = New dotnetCHARTING.WinForms.AxisTick()
        Dim Line9 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Line10 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim ScaleRange2 As dotnetCHARTING.WinForms.ScaleRange = New dotnetCHARTING.WinForms.ScaleRange()
        Dim Line11 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim TimeIntervalAdvanced3 As dotnetCHARTING.WinForms.TimeIntervalAdvanced = New dotnetCHARTING.WinForms.TimeIntervalAdvanced()
        Dim AxisTick4 As dotnetCHARTING.WinForms.AxisTick = New dotnetCHARTING.WinForms.AxisTick()
        Dim Line13 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Line14 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Axis3 As dotnetCHARTING.WinForms.Axis = New dotnetCHARTING.WinForms.Axis()
        Dim AxisTick5 As dotnetCHARTING.WinForms.AxisTick = New dotnetCHARTING.WinForms.AxisTick()
        Dim Line15 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Line16 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim ScaleRange3 As dotnetCHARTING.WinForms.ScaleRange = New dotnetCHARTING.WinForms.ScaleRange()
        Dim Line17 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim TimeIntervalAdvanced4 As dotnetCHARTING.WinForms.TimeIntervalAdvanced = New dotnetCHARTING.WinForms.TimeIntervalAdvanced()
        Dim AxisTick6 As dotnetCHARTING.WinForms.AxisTick = New dotnetCHARTING.WinForms.AxisTick()
        Dim Line18 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Line19 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Element2 As dotnetCHARTING.WinForms.Element = New dotnetCHARTING.WinForms.Element()
        Dim SubValue2 As dotnetCHARTING.WinForms.SubValue = New dotnetCHARTING.WinForms.SubValue()
        Dim Line20 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Hotspot2 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim LegendEntry4 As dotnetCHARTING.WinForms.LegendEntry = New dotnetCHARTING.WinForms.LegendEntry()
        Dim Background13 As dotnetCHARTING.WinForms.Background = New dotnetCHARTING.WinForms.Background()
        Dim Line21 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Hotspot3 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim Line22 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim SmartLabel1 As dotnetCHARTING.WinForms.SmartLabel = New dotnetCHARTING.WinForms.SmartLabel()
        Dim Hotspot4 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim Line24 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Shadow16 As dotnetCHARTING.WinForms.Shadow = New dotnetCHARTING.WinForms.Shadow()
        Dim Truncation7 As dotnetCHARTING.WinForms.Truncation = New dotnetCHARTING.WinForms.Truncation()
        Dim Shadow2 As dotnetCHARTING.WinForms.Shadow = New dotnetCHARTING.WinForms.Shadow()
        Dim Hotspot5 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim Shadow3 As dotnetCHARTING.WinForms.Shadow = New dotnetCHARTING.WinForms.Shadow()
        Dim Truncation8 As dotnetCHARTING.WinForms.Truncation = New dotnetCHARTING.WinForms.Truncation()
        Dim ChartArea2 As dotnetCHARTING.WinForms.ChartArea = New dotnetCHARTING.WinForms.ChartArea()
        Dim Background2 As dotnetCHARTING.WinForms.Background = New dotnetCHARTING.WinForms.Background()
        Dim Element3 As dotnetCHARTING.WinForms.Element = New dotnetCHARTING.WinForms.Element()
        Dim SubValue3 As dotnetCHARTING.WinForms.SubValue = New dotnetCHARTING.WinForms.SubValue()
        Dim Line25 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Hotspot6 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim LegendEntry5 As dotnetCHARTING.WinForms.LegendEntry = New dotnetCHARTING.WinForms.LegendEntry()
        Dim Background3 As dotnetCHARTING.WinForms.Background = New dotnetCHARTING.WinForms.Background()
        Dim Line26 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Hotspot7 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim Line27 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Line28 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim ChartLabel6 As dotnetCHARTING.WinForms.Label = New dotnetCHARTING.WinForms.Label()
        Dim Hotspot8 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim Shadow4 As dotnetCHARTING.WinForms.Shadow = New dotnetCHARTING.WinForms.Shadow()
        Dim Truncation9 As dotnetCHARTING.WinForms.Truncation = New dotnetCHARTING.WinForms.Truncation()
        Dim Line29 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Shadow5 As dotnetCHARTING.WinForms.Shadow = New dotnetCHARTING.WinForms.Shadow()
        Dim Box2 As dotnetCHARTING.WinForms.Box = New dotnetCHARTING.WinForms.Box()
        Dim Background4 As dotnetCHARTING.WinForms.Background = New dotnetCHARTING.WinForms.Background()
        Dim Background5 As dotnetCHARTING.WinForms.Background = New dotnetCHARTING.WinForms.Background()
        Dim ChartLabel7 As dotnetCHARTING.WinForms.Label = New dotnetCHARTING.WinForms.Label()
        Dim Hotspot9 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim Shadow6 As dotnetCHARTING.WinForms.Shadow = New dotnetCHARTING.WinForms.Shadow()
        Dim Truncation10 As dotnetCHARTING.WinForms.Truncation = New dotnetCHARTING.WinForms.Truncation()
        Dim Line30 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim ChartLabel8 As dotnetCHARTING.WinForms.Label = New dotnetCHARTING.WinForms.Label()
        Dim Hotspot10 As dotnetCHARTING.WinForms.Hotspot = New dotnetCHARTING.WinForms.Hotspot()
        Dim Shadow7 As dotnetCHARTING.WinForms.Shadow = New dotnetCHARTING.WinForms.Shadow()
        Dim Truncation2 As dotnetCHARTING.WinForms.Truncation = New dotnetCHARTING.WinForms.Truncation()
        Dim Line31 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Shadow8 As dotnetCHARTING.WinForms.Shadow = New dotnetCHARTING.WinForms.Shadow()
        Dim Axis4 As dotnetCHARTING.WinForms.Axis = New dotnetCHARTING.WinForms.Axis()
        Dim AxisTick7 As dotnetCHARTING.WinForms.AxisTick = New dotnetCHARTING.WinForms.AxisTick()
        Dim Line32 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Line33 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim TimeIntervalAdvanced5 As dotnetCHARTING.WinForms.TimeIntervalAdvanced = New dotnetCHARTING.WinForms.TimeIntervalAdvanced()
        Dim ScaleRange4 As dotnetCHARTING.WinForms.ScaleRange = New dotnetCHARTING.WinForms.ScaleRange()
        Dim Line35 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim TimeIntervalAdvanced6 As dotnetCHARTING.WinForms.TimeIntervalAdvanced = New dotnetCHARTING.WinForms.TimeIntervalAdvanced()
        Dim AxisTick8 As dotnetCHARTING.WinForms.AxisTick = New dotnetCHARTING.WinForms.AxisTick()
        Dim Line36 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Dim Line37 As dotnetCHARTING.WinForms.Line = New dotnetCHARTING.WinForms.Line()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LabMarché = New System.Windows.Forms.Label()
        Me.BtnPPT = New System.Windows.Forms.Button()
        Me.cmbMarché = New System.Windows.Forms.ComboBox()
        Me.LabProduit = New System.Windows.Forms.Label()
        Me.cmbProduit = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LabelS = New System.Windows.Forms.Label()
        Me.cmbS = New System.Windows.Forms.ComboBox()
        Me.LabelY = New System.Windows.Forms.Label()
        Me.LabelX = New System.Windows.Forms.Label()
        Me.CmbX = New System.Windows.Forms.ComboBox()
        Me.CmbY = New System.Windows.Forms.ComboBox()
        Me.cmbDocument = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Check3D = New System.Windows.Forms.CheckBox()
        Me.cmbPériode = New System.Windows.Forms.ComboBox()
        Me.LabelT = New System.Windows.Forms.Label()
        Me.LabelZ = New System.Windows.Forms.Label()
        Me.CmbT = New System.Windows.Forms.ComboBox()
        Me.CmbZ = New System.Windows.Forms.ComboBox()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.Chart1 = New dotnetCHARTING.WinForms.Chart()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LabMarché)
        Me.Panel1.Controls.Add(Me.BtnPPT)
        Me.Panel1.Controls.Add(Me.cmbMarché)
        Me.Panel1.Controls.Add(Me.LabProduit)
        Me.Panel1.Controls.Add(Me.cmbProduit)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.LabelS)
        Me.Panel1.Controls.Add(Me.cmbS)
        Me.Panel1.Controls.Add(Me.LabelY)
        Me.Panel1.Controls.Add(Me.LabelX)
        Me.Panel1.Controls.Add(Me.CmbX)
        Me.Panel1.Controls.Add(Me.CmbY)
        Me.Panel1.Controls.Add(Me.cmbDocument)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1444, 80)
        Me.Panel1.TabIndex = 6
        '
        'LabMarché
        '
        Me.LabMarché.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabMarché.Location = New System.Drawing.Point(1218, 5)
        Me.LabMarché.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabMarché.Name = "LabMarché"
        Me.LabMarché.Size = New System.Drawing.Size(192, 20)
        Me.LabMarché.TabIndex = 13
        Me.LabMarché.Text = "Marché"
        Me.LabMarché.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnPPT
        '
        Me.BtnPPT.AutoSize = True
        Me.BtnPPT.Image = CType(resources.GetObject("BtnPPT.Image"), System.Drawing.Image)
        Me.BtnPPT.Location = New System.Drawing.Point(1539, 8)
        Me.BtnPPT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BtnPPT.Name = "BtnPPT"
        Me.BtnPPT.Size = New System.Drawing.Size(112, 58)
        Me.BtnPPT.TabIndex = 12
        '
        'cmbMarché
        '
        Me.cmbMarché.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMarché.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMarché.FormattingEnabled = True
        Me.cmbMarché.Location = New System.Drawing.Point(1236, 32)
        Me.cmbMarché.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmbMarché.Name = "cmbMarché"
        Me.cmbMarché.Size = New System.Drawing.Size(190, 33)
        Me.cmbMarché.TabIndex = 5
        '
        'LabProduit
        '
        Me.LabProduit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabProduit.Location = New System.Drawing.Point(1017, 5)
        Me.LabProduit.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabProduit.Name = "LabProduit"
        Me.LabProduit.Size = New System.Drawing.Size(192, 20)
        Me.LabProduit.TabIndex = 11
        Me.LabProduit.Text = "¨Produit"
        Me.LabProduit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbProduit
        '
        Me.cmbProduit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProduit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbProduit.FormattingEnabled = True
        Me.cmbProduit.Location = New System.Drawing.Point(1036, 32)
        Me.cmbProduit.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmbProduit.Name = "cmbProduit"
        Me.cmbProduit.Size = New System.Drawing.Size(190, 33)
        Me.cmbProduit.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(4, 8)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(304, 20)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Document"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelS
        '
        Me.LabelS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelS.Location = New System.Drawing.Point(804, 5)
        Me.LabelS.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelS.Name = "LabelS"
        Me.LabelS.Size = New System.Drawing.Size(204, 20)
        Me.LabelS.TabIndex = 8
        Me.LabelS.Text = "Groupé par"
        Me.LabelS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbS
        '
        Me.cmbS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbS.FormattingEnabled = True
        Me.cmbS.Location = New System.Drawing.Point(824, 32)
        Me.cmbS.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmbS.Name = "cmbS"
        Me.cmbS.Size = New System.Drawing.Size(204, 33)
        Me.cmbS.TabIndex = 3
        '
        'LabelY
        '
        Me.LabelY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelY.Location = New System.Drawing.Point(522, 5)
        Me.LabelY.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelY.Name = "LabelY"
        Me.LabelY.Size = New System.Drawing.Size(273, 20)
        Me.LabelY.TabIndex = 6
        Me.LabelY.Text = "Ordonnée"
        Me.LabelY.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelX
        '
        Me.LabelX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX.Location = New System.Drawing.Point(306, 8)
        Me.LabelX.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelX.Name = "LabelX"
        Me.LabelX.Size = New System.Drawing.Size(207, 20)
        Me.LabelX.TabIndex = 5
        Me.LabelX.Text = "Abcisse"
        Me.LabelX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmbX
        '
        Me.CmbX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbX.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbX.FormattingEnabled = True
        Me.CmbX.Location = New System.Drawing.Point(309, 32)
        Me.CmbX.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.CmbX.Name = "CmbX"
        Me.CmbX.Size = New System.Drawing.Size(204, 33)
        Me.CmbX.TabIndex = 1
        '
        'CmbY
        '
        Me.CmbY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbY.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbY.FormattingEnabled = True
        Me.CmbY.Location = New System.Drawing.Point(522, 32)
        Me.CmbY.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.CmbY.Name = "CmbY"
        Me.CmbY.Size = New System.Drawing.Size(292, 33)
        Me.CmbY.TabIndex = 2
        '
        'cmbDocument
        '
        Me.cmbDocument.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDocument.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDocument.FormattingEnabled = True
        Me.cmbDocument.Location = New System.Drawing.Point(4, 32)
        Me.cmbDocument.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmbDocument.Name = "cmbDocument"
        Me.cmbDocument.Size = New System.Drawing.Size(295, 33)
        Me.cmbDocument.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Check3D)
        Me.Panel2.Controls.Add(Me.cmbPériode)
        Me.Panel2.Controls.Add(Me.LabelT)
        Me.Panel2.Controls.Add(Me.LabelZ)
        Me.Panel2.Controls.Add(Me.CmbT)
        Me.Panel2.Controls.Add(Me.CmbZ)
        Me.Panel2.Controls.Add(Me.cmbType)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 630)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1444, 38)
        Me.Panel2.TabIndex = 8
        '
        'Check3D
        '
        Me.Check3D.AutoSize = True
        Me.Check3D.Location = New System.Drawing.Point(162, 9)
        Me.Check3D.Name = "Check3D"
        Me.Check3D.Size = New System.Drawing.Size(56, 24)
        Me.Check3D.TabIndex = 10
        Me.Check3D.Text = "3D"
        Me.Check3D.UseVisualStyleBackColor = True
        '
        'cmbPériode
        '
        Me.cmbPériode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPériode.FormattingEnabled = True
        Me.cmbPériode.Location = New System.Drawing.Point(9, 6)
        Me.cmbPériode.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmbPériode.Name = "cmbPériode"
        Me.cmbPériode.Size = New System.Drawing.Size(144, 28)
        Me.cmbPériode.TabIndex = 6
        '
        'LabelT
        '
        Me.LabelT.AutoSize = True
        Me.LabelT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelT.Location = New System.Drawing.Point(873, 9)
        Me.LabelT.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelT.Name = "LabelT"
        Me.LabelT.Size = New System.Drawing.Size(46, 20)
        Me.LabelT.TabIndex = 7
        Me.LabelT.Text = "Size"
        Me.LabelT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelZ
        '
        Me.LabelZ.AutoSize = True
        Me.LabelZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelZ.Location = New System.Drawing.Point(474, 9)
        Me.LabelZ.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelZ.Name = "LabelZ"
        Me.LabelZ.Size = New System.Drawing.Size(76, 20)
        Me.LabelZ.TabIndex = 6
        Me.LabelZ.Text = "Abcisse"
        Me.LabelZ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmbT
        '
        Me.CmbT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbT.FormattingEnabled = True
        Me.CmbT.Location = New System.Drawing.Point(928, 6)
        Me.CmbT.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.CmbT.Name = "CmbT"
        Me.CmbT.Size = New System.Drawing.Size(302, 28)
        Me.CmbT.TabIndex = 9
        '
        'CmbZ
        '
        Me.CmbZ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbZ.FormattingEnabled = True
        Me.CmbZ.Location = New System.Drawing.Point(560, 6)
        Me.CmbZ.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.CmbZ.Name = "CmbZ"
        Me.CmbZ.Size = New System.Drawing.Size(302, 28)
        Me.CmbZ.TabIndex = 8
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Items.AddRange(New Object() {"Bar", "Bubble", "Donut", "Line", "Pie", "Radar", "Spline"})
        Me.cmbType.Location = New System.Drawing.Point(322, 6)
        Me.cmbType.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(140, 28)
        Me.cmbType.TabIndex = 7
        '
        'Chart1
        '
        Me.Chart1.Application = ""
        Me.Chart1.ApplicationDNC = ""
        Me.Chart1.Background.Color = System.Drawing.Color.White
        Me.Chart1.Background.ShadingEffectMode = CType(0, dotnetCHARTING.WinForms.ShadingEffectMode)
        Background1.Color = System.Drawing.Color.FromArgb(232, 235, 238)
        Background1.ShadingEffectMode = CType(0, dotnetCHARTING.WinForms.ShadingEffectMode)
        ChartArea1.Background = Background1
        ChartArea1.CornerTopLeft = CType(0, dotnetCHARTING.WinForms.BoxCorner)
        Line1.Color = System.Drawing.Color.FromArgb(93, 28, 59)
        SubValue1.Line = Line1
        SubValue1.Name = ""
        Element1.DefaultSubValue = SubValue1
        Element1.Hotspot = Hotspot1
        Background6.ShadingEffectMode = CType(0, dotnetCHARTING.WinForms.ShadingEffectMode)
        LegendEntry1.Background = Background6
        Line12.Color = System.Drawing.Color.Empty
        LegendEntry1.DividerLine = Line12
        LegendEntry1.Hotspot = Hotspot11
        LegendEntry1.ShapeType = CType(0, dotnetCHARTING.WinForms.ShapeType)
        Element1.LegendEntry = LegendEntry1
        Element1.Outline = Line23
        Element1.ShapeType = CType(0, dotnetCHARTING.WinForms.ShapeType)
        Element1.XAxisTick = Nothing
        Element1.YAxisTick = Nothing
        ChartArea1.DefaultElement = Element1
        Line34.Color = System.Drawing.Color.LightGray
        ChartArea1.InteriorLine = Line34
        ChartLabel1.Font = New System.Drawing.Font("Tahoma", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartLabel1.GlowColor = System.Drawing.Color.Empty
        ChartLabel1.Hotspot = Hotspot12
        ChartLabel1.Shadow = Shadow1
        ChartLabel1.Truncation = Truncation1
        ChartLabel1.Type = CType(0, dotnetCHARTING.WinForms.LabelType)
        ChartArea1.Label = ChartLabel1
        Background7.Color = System.Drawing.Color.FromArgb(255, 255, 219)
        Background7.ShadingEffectMode = CType(0, dotnetCHARTING.WinForms.ShadingEffectMode)
        LegendBox1.Background = Background7
        LegendBox1.CornerBottomRight = CType(1, dotnetCHARTING.WinForms.BoxCorner)
        Background8.ShadingEffectMode = CType(0, dotnetCHARTING.WinForms.ShadingEffectMode)
        LegendEntry2.Background = Background8
        Line38.Color = System.Drawing.Color.Empty
        LegendEntry2.DividerLine = Line38
        LegendEntry2.Hotspot = Hotspot13
        ChartLabel2.GlowColor = System.Drawing.Color.Empty
        ChartLabel2.Hotspot = Hotspot14
        ChartLabel2.Shadow = Shadow9
        ChartLabel2.Truncation = Truncation3
        ChartLabel2.Type = CType(0, dotnetCHARTING.WinForms.LabelType)
        LegendEntry2.LabelStyle = ChartLabel2
        LegendEntry2.ShapeType = CType(0, dotnetCHARTING.WinForms.ShapeType)
        LegendBox1.DefaultEntry = LegendEntry2
        Background9.ShadingEffectMode = CType(0, dotnetCHARTING.WinForms.ShadingEffectMode)
        LegendBox1.HeaderBackground = Background9
        Background10.ShadingEffectMode = CType(0, dotnetCHARTING.WinForms.ShadingEffectMode)
        LegendEntry3.Background = Background10
        Line39.Color = System.Drawing.Color.Gray
        LegendEntry3.DividerLine = Line39
        LegendEntry3.Hotspot = Hotspot15
        LegendEntry3.Name = "Name"
        LegendEntry3.ShapeType = CType(0, dotnetCHARTING.WinForms.ShapeType)
        LegendEntry3.SortOrder = -1
        LegendEntry3.Value = "Value"
        LegendEntry3.Visible = False
        LegendBox1.HeaderEntry = LegendEntry3
        ChartLabel3.GlowColor = System.Drawing.Color.Empty
        ChartLabel3.Hotspot = Hotspot16
        ChartLabel3.Shadow = Shadow10
        ChartLabel3.Truncation = Truncation4
        ChartLabel3.Type = CType(0, dotnetCHARTING.WinForms.LabelType)
        LegendBox1.HeaderLabel = ChartLabel3
        Line40.Color = System.Drawing.Color.FromArgb(70, 128, 128, 128)
        LegendBox1.InteriorLine = Line40
        LegendBox1.LabelStyle = ChartLabel2
        Line41.Color = System.Drawing.Color.Gray
        LegendBox1.Line = Line41
        LegendBox1.Padding = 4
        LegendBox1.Position = CType(0, dotnetCHARTING.WinForms.LegendBoxPosition)
        LegendBox1.Shadow = Shadow11
        LegendBox1.Visible = True
        ChartArea1.LegendBox = LegendBox1
        Line42.Color = System.Drawing.Color.Gray
        ChartArea1.Line = Line42
        ChartArea1.Shadow = Shadow12
        ChartArea1.StartDateOfYear = New Date(0L)
        Background11.Color = System.Drawing.Color.FromArgb(255, 255, 219)
        Background11.ShadingEffectMode = CType(0, dotnetCHARTING.WinForms.ShadingEffectMode)
        Box1.Background = Background11
        Background12.ShadingEffectMode = CType(0, dotnetCHARTING.WinForms.ShadingEffectMode)
        Box1.HeaderBackground = Background12
        ChartLabel4.GlowColor = System.Drawing.Color.Empty
        ChartLabel4.Hotspot = Hotspot17
        ChartLabel4.Shadow = Shadow13
        ChartLabel4.Truncation = Truncation5
        ChartLabel4.Type = CType(0, dotnetCHARTING.WinForms.LabelType)
        Box1.HeaderLabel = ChartLabel4
        Line2.Color = System.Drawing.Color.FromArgb(70, 128, 128, 128)
        Box1.InteriorLine = Line2
        ChartLabel5.Color = System.Drawing.Color.FromArgb(97, 45, 38)
        ChartLabel5.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        ChartLabel5.GlowColor = System.Drawing.Color.Empty
        ChartLabel5.Hotspot = Hotspot18
        ChartLabel5.Shadow = Shadow14
        ChartLabel5.Truncation = Truncation6
        ChartLabel5.Type = CType(0, dotnetCHARTING.WinForms.LabelType)
        Box1.Label = ChartLabel5
        Line3.Color = System.Drawing.Color.Gray
        Box1.Line = Line3
        Box1.Position = Nothing
        Box1.Shadow = Shadow15
        Box1.Visible = True
        ChartArea1.TitleBox = Box1
        Line4.Color = System.Drawing.Color.LightGray
        AxisTick1.GridLine = Line4
        Line5.Length = 3
        AxisTick1.Line = Line5
        Axis1.DefaultTick = AxisTick1
        Axis1.GaugeLabelMode = CType(0, dotnetCHARTING.WinForms.GaugeLabelMode)
        Axis1.GaugeNeedleType = CType(0, dotnetCHARTING.WinForms.GaugeNeedleType)
        Axis1.LabelMarker = Nothing
        TimeIntervalAdvanced1.Start = New Date(0L)
        TimeIntervalAdvanced1.TimeSpan = System.TimeSpan.Parse("00:00:00")
        Axis1.MinorTimeIntervalAdvanced = TimeIntervalAdvanced1
        Axis1.ScaleRange = ScaleRange1
        Axis1.SmartScaleBreakLimit = 2
        Axis1.TickLabelSeparatorLine = Line6
        Axis1.TimeInterval = CType(0, dotnetCHARTING.WinForms.TimeInterval)
        TimeIntervalAdvanced2.Start = New Date(0L)
        TimeIntervalAdvanced2.TimeSpan = System.TimeSpan.Parse("00:00:00")
        Axis1.TimeIntervalAdvanced = TimeIntervalAdvanced2
        Line7.Color = System.Drawing.Color.Red
        AxisTick2.GridLine = Line7
        Line8.Length = 3
        AxisTick2.Line = Line8
        Axis1.ZeroTick = AxisTick2
        ChartArea1.XAxis = Axis1
        Line9.Color = System.Drawing.Color.LightGray
        AxisTick3.GridLine = Line9
        Line10.Length = 3
        AxisTick3.Line = Line10
        Axis2.DefaultTick = AxisTick3
        Axis2.GaugeLabelMode = CType(0, dotnetCHARTING.WinForms.GaugeLabelMode)
        Axis2.GaugeNeedleType = CType(0, dotnetCHARTING.WinForms.GaugeNeedleType)
        Axis2.LabelMarker = Nothing
        Axis2.MinorTimeIntervalAdvanced = TimeIntervalAdvanced1
        Axis2.ScaleRange = ScaleRange2
        Axis2.SmartScaleBreakLimit = 2
        Axis2.TickLabelSeparatorLine = Line11
        Axis2.TimeInterval = CType(0, dotnetCHARTING.WinForms.TimeInterval)
        TimeIntervalAdvanced3.Start = New Date(0L)
        TimeIntervalAdvanced3.TimeSpan = System.TimeSpan.Parse("00:00:00")
        Axis2.TimeIntervalAdvanced = TimeIntervalAdvanced3
        Line13.Color = System.Drawing.Color.Red
        AxisTick4.GridLine = Line13
        Line14.Length = 3
        AxisTick4.Line = Line14
        Axis2.ZeroTick = AxisTick4
        ChartArea1.YAxis = Axis2
        Me.Chart1.ChartArea = ChartArea1
        Me.Chart1.DataGrid = Nothing
        Me.Chart1.Debug = True
        Line15.Color = System.Drawing.Color.LightGray
        AxisTick5.GridLine = Line15
        Line16.Length = 3
        AxisTick5.Line = Line16
        Axis3.DefaultTick = AxisTick5
        Axis3.GaugeLabelMode = CType(0, dotnetCHARTING.WinForms.GaugeLabelMode)
        Axis3.GaugeNeedleType = CType(0, dotnetCHARTING.WinForms.GaugeNeedleType)
        Axis3.LabelMarker = Nothing
        Axis3.MinorTimeIntervalAdvanced = TimeIntervalAdvanced1
        Axis3.ScaleRange = ScaleRange3
        Axis3.SmartScaleBreakLimit = 2
        Axis3.TickLabelSeparatorLine = Line17
        Axis3.TimeInterval = CType(0, dotnetCHARTING.WinForms.TimeInterval)
        TimeIntervalAdvanced4.Start = New Date(0L)
        TimeIntervalAdvanced4.TimeSpan = System.TimeSpan.Parse("00:00:00")
        Axis3.TimeIntervalAdvanced = TimeIntervalAdvanced4
        Line18.Color = System.Drawing.Color.Red
        AxisTick6.GridLine = Line18
        Line19.Length = 3
        AxisTick6.Line = Line19
        Axis3.ZeroTick = AxisTick6
        Me.Chart1.DefaultAxis = Axis3
        Me.Chart1.DefaultCultureName = ""
        SubValue2.Line = Line20
        SubValue2.Name = ""
        Element2.DefaultSubValue = SubValue2
        Element2.Hotspot = Hotspot2
        Background13.ShadingEffectMode = CType(0, dotnetCHARTING.WinForms.ShadingEffectMode)
        LegendEntry4.Background = Background13
        Line21.Color = System.Drawing.Color.Empty
        LegendEntry4.DividerLine = Line21
        LegendEntry4.Hotspot = Hotspot3
        LegendEntry4.ShapeType = CType(0, dotnetCHARTING.WinForms.ShapeType)
        Element2.LegendEntry = LegendEntry4
        Element2.Outline = Line22
        Element2.ShapeType = CType(0, dotnetCHARTING.WinForms.ShapeType)
        SmartLabel1.Color = System.Drawing.Color.Empty
        SmartLabel1.GlowColor = System.Drawing.Color.Empty
        SmartLabel1.Hotspot = Hotspot4
        SmartLabel1.Line = Line24
        SmartLabel1.Shadow = Shadow16
        SmartLabel1.Truncation = Truncation7
        SmartLabel1.Type = CType(0, dotnetCHARTING.WinForms.LabelType)
        Element2.SmartLabel = SmartLabel1
        Element2.XAxisTick = Nothing
        Element2.YAxisTick = Nothing
        Me.Chart1.DefaultElement = Element2
        Me.Chart1.DefaultShadow = Shadow2
        Me.Chart1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Chart1.FunnelNozzleWidthPercentage = 35
        Me.Chart1.Location = New System.Drawing.Point(0, 80)
        Me.Chart1.Mentor = True
        Me.Chart1.Name = "Chart1"
        Me.Chart1.NoDataLabel.GlowColor = System.Drawing.Color.Empty
        Me.Chart1.NoDataLabel.Hotspot = Hotspot5
        Me.Chart1.NoDataLabel.Shadow = Shadow3
        Me.Chart1.NoDataLabel.Text = "No Data"
        Me.Chart1.NoDataLabel.Truncation = Truncation8
        Me.Chart1.NoDataLabel.Type = CType(0, dotnetCHARTING.WinForms.LabelType)
        Me.Chart1.Palette = New System.Drawing.Color() {System.Drawing.Color.FromArgb(156, 154, 255), System.Drawing.Color.FromArgb(156, 48, 99), System.Drawing.Color.FromArgb(255, 255, 206), System.Drawing.Color.FromArgb(206, 255, 255), System.Drawing.Color.FromArgb(99, 0, 99), System.Drawing.Color.FromArgb(255, 130, 132), System.Drawing.Color.FromArgb(0, 101, 206), System.Drawing.Color.FromArgb(206, 207, 255), System.Drawing.Color.FromArgb(0, 0, 132), System.Drawing.Color.FromArgb(255, 0, 255), System.Drawing.Color.FromArgb(255, 255, 0), System.Drawing.Color.FromArgb(0, 255, 255), System.Drawing.Color.FromArgb(132, 0, 132), System.Drawing.Color.FromArgb(132, 0, 0), System.Drawing.Color.FromArgb(0, 130, 132), System.Drawing.Color.FromArgb(0, 0, 255), System.Drawing.Color.FromArgb(0, 207, 255), System.Drawing.Color.FromArgb(206, 255, 255), System.Drawing.Color.FromArgb(206, 255, 206), System.Drawing.Color.FromArgb(255, 255, 156), System.Drawing.Color.FromArgb(156, 207, 255), System.Drawing.Color.FromArgb(255, 154, 206), System.Drawing.Color.FromArgb(206, 154, 255), System.Drawing.Color.FromArgb(255, 207, 156), System.Drawing.Color.FromArgb(49, 101, 255), System.Drawing.Color.FromArgb(49, 207, 206), System.Drawing.Color.FromArgb(156, 207, 0), System.Drawing.Color.FromArgb(255, 207, 0), System.Drawing.Color.FromArgb(255, 154, 0), System.Drawing.Color.FromArgb(255, 101, 0), System.Drawing.Color.FromArgb(99, 101, 156), System.Drawing.Color.FromArgb(148, 150, 148), System.Drawing.Color.FromArgb(0, 48, 99), System.Drawing.Color.FromArgb(49, 154, 99), System.Drawing.Color.FromArgb(0, 48, 0), System.Drawing.Color.FromArgb(49, 48, 0), System.Drawing.Color.FromArgb(156, 48, 0), System.Drawing.Color.FromArgb(156, 48, 99), System.Drawing.Color.FromArgb(49, 48, 156), System.Drawing.Color.FromArgb(49, 48, 49), System.Drawing.Color.FromArgb(0, 0, 0), System.Drawing.Color.FromArgb(255, 255, 255), System.Drawing.Color.FromArgb(255, 0, 0), System.Drawing.Color.FromArgb(0, 255, 0), System.Drawing.Color.FromArgb(0, 0, 255), System.Drawing.Color.FromArgb(255, 255, 0), System.Drawing.Color.FromArgb(255, 0, 255), System.Drawing.Color.FromArgb(0, 255, 255), System.Drawing.Color.FromArgb(132, 0, 0), System.Drawing.Color.FromArgb(0, 130, 0), System.Drawing.Color.FromArgb(0, 0, 132), System.Drawing.Color.FromArgb(132, 130, 0), System.Drawing.Color.FromArgb(132, 0, 132), System.Drawing.Color.FromArgb(0, 130, 132), System.Drawing.Color.FromArgb(198, 195, 198), System.Drawing.Color.FromArgb(132, 130, 132)}
        Me.Chart1.Size = New System.Drawing.Size(1444, 550)
        Me.Chart1.SmartLabelLine = Line24
        Me.Chart1.SpacingPercentageNested = 4
        Me.Chart1.StartDateOfYear = New Date(0L)
        Me.Chart1.TabIndex = 9
        Me.Chart1.TempDirectory = "C:\Users\User\AppData\Local\Temp\"
        Me.Chart1.ToolTipTemplate = ""
        Background2.Color = System.Drawing.Color.FromArgb(232, 235, 238)
        Background2.ShadingEffectMode = CType(0, dotnetCHARTING.WinForms.ShadingEffectMode)
        ChartArea2.Background = Background2
        ChartArea2.CornerTopLeft = CType(0, dotnetCHARTING.WinForms.BoxCorner)
        SubValue3.Line = Line25
        SubValue3.Name = ""
        Element3.DefaultSubValue = SubValue3
        Element3.Hotspot = Hotspot6
        Background3.ShadingEffectMode = CType(0, dotnetCHARTING.WinForms.ShadingEffectMode)
        LegendEntry5.Background = Background3
        Line26.Color = System.Drawing.Color.Empty
        LegendEntry5.DividerLine = Line26
        LegendEntry5.Hotspot = Hotspot7
        LegendEntry5.ShapeType = CType(0, dotnetCHARTING.WinForms.ShapeType)
        Element3.LegendEntry = LegendEntry5
        Element3.Outline = Line27
        Element3.ShapeType = CType(0, dotnetCHARTING.WinForms.ShapeType)
        Element3.XAxisTick = Nothing
        Element3.YAxisTick = Nothing
        ChartArea2.DefaultElement = Element3
        Line28.Color = System.Drawing.Color.LightGray
        ChartArea2.InteriorLine = Line28
        ChartLabel6.Font = New System.Drawing.Font("Tahoma", 8.0!)
        ChartLabel6.GlowColor = System.Drawing.Color.Empty
        ChartLabel6.Hotspot = Hotspot8
        ChartLabel6.Shadow = Shadow4
        ChartLabel6.Truncation = Truncation9
        ChartLabel6.Type = CType(0, dotnetCHARTING.WinForms.LabelType)
        ChartArea2.Label = ChartLabel6
        ChartArea2.LegendBox = Nothing
        Line29.Color = System.Drawing.Color.Gray
        ChartArea2.Line = Line29
        ChartArea2.Shadow = Shadow5
        ChartArea2.StartDateOfYear = New Date(0L)
        Background4.Color = System.Drawing.Color.FromArgb(255, 255, 219)
        Background4.ShadingEffectMode = CType(0, dotnetCHARTING.WinForms.ShadingEffectMode)
        Box2.Background = Background4
        Background5.ShadingEffectMode = CType(0, dotnetCHARTING.WinForms.ShadingEffectMode)
        Box2.HeaderBackground = Background5
        ChartLabel7.GlowColor = System.Drawing.Color.Empty
        ChartLabel7.Hotspot = Hotspot9
        ChartLabel7.Shadow = Shadow6
        ChartLabel7.Truncation = Truncation10
        ChartLabel7.Type = CType(0, dotnetCHARTING.WinForms.LabelType)
        Box2.HeaderLabel = ChartLabel7
        Line30.Color = System.Drawing.Color.FromArgb(70, 128, 128, 128)
        Box2.InteriorLine = Line30
        ChartLabel8.Color = System.Drawing.Color.FromArgb(97, 45, 38)
        ChartLabel8.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        ChartLabel8.GlowColor = System.Drawing.Color.Empty
        ChartLabel8.Hotspot = Hotspot10
        ChartLabel8.Shadow = Shadow7
        ChartLabel8.Truncation = Truncation2
        ChartLabel8.Type = CType(0, dotnetCHARTING.WinForms.LabelType)
        Box2.Label = ChartLabel8
        Line31.Color = System.Drawing.Color.Gray
        Box2.Line = Line31
        Box2.Position = Nothing
        Box2.Shadow = Shadow8
        Box2.Visible = True
        ChartArea2.TitleBox = Box2
        ChartArea2.XAxis = Axis1
        Line32.Color = System.Drawing.Color.LightGray
        AxisTick7.GridLine = Line32
        Line33.Length = 3
        AxisTick7.Line = Line33
        Axis4.DefaultTick = AxisTick7
        Axis4.GaugeLabelMode = CType(0, dotnetCHARTING.WinForms.GaugeLabelMode)
        Axis4.GaugeNeedleType = CType(0, dotnetCHARTING.WinForms.GaugeNeedleType)
        Axis4.LabelMarker = Nothing
        TimeIntervalAdvanced5.Start = New Date(0L)
        TimeIntervalAdvanced5.TimeSpan = System.TimeSpan.Parse("00:00:00")
        Axis4.MinorTimeIntervalAdvanced = TimeIntervalAdvanced5
        Axis4.ScaleRange = ScaleRange4
        Axis4.SmartScaleBreakLimit = 2
        Axis4.TickLabelSeparatorLine = Line35
        Axis4.TimeInterval = CType(0, dotnetCHARTING.WinForms.TimeInterval)
        TimeIntervalAdvanced6.Start = New Date(0L)
        TimeIntervalAdvanced6.TimeSpan = System.TimeSpan.Parse("00:00:00")
        Axis4.TimeIntervalAdvanced = TimeIntervalAdvanced6
        Line36.Color = System.Drawing.Color.Red
        AxisTick8.GridLine = Line36
        Line37.Length = 3
        AxisTick8.Line = Line37
        Axis4.ZeroTick = AxisTick8
        ChartArea2.YAxis = Axis4
        Me.Chart1.VolumeArea = ChartArea2
        '
        'frmGraphes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1444, 668)
        Me.Controls.Add(Me.Chart1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGraphes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Analyse Graphique"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmbDocument As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents Chart1 As dotnetCHARTING.WinForms.Chart
    Friend WithEvents LabelY As System.Windows.Forms.Label
    Friend WithEvents LabelX As System.Windows.Forms.Label
    Friend WithEvents CmbX As System.Windows.Forms.ComboBox
    Friend WithEvents CmbY As System.Windows.Forms.ComboBox
    Friend WithEvents LabelT As System.Windows.Forms.Label
    Friend WithEvents LabelZ As System.Windows.Forms.Label
    Friend WithEvents CmbT As System.Windows.Forms.ComboBox
    Friend WithEvents CmbZ As System.Windows.Forms.ComboBox
    Friend WithEvents cmbS As System.Windows.Forms.ComboBox
    Friend WithEvents LabelS As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents BtnPPT As System.Windows.Forms.Button
    Friend WithEvents cmbPériode As System.Windows.Forms.ComboBox
    Friend WithEvents LabMarché As System.Windows.Forms.Label
    Friend WithEvents cmbMarché As System.Windows.Forms.ComboBox
    Friend WithEvents LabProduit As System.Windows.Forms.Label
    Friend WithEvents cmbProduit As System.Windows.Forms.ComboBox
    Friend WithEvents Check3D As System.Windows.Forms.CheckBox
End Class
