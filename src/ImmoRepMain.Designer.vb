<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImmoRepMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImmoRepMain))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.toolTipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.picFilter = New System.Windows.Forms.PictureBox()
        Me.cmnuFilter = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOpLike = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAllCells = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.errPro = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.panTop = New System.Windows.Forms.Panel()
        Me.hlp = New TORTERIO.BLL.TORTERIOHelpProvider()
        Me.panMain = New System.Windows.Forms.Panel()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tpLiegList = New System.Windows.Forms.TabPage()
        Me.panList = New System.Windows.Forms.Panel()
        Me.chkRequiredFilter = New System.Windows.Forms.CheckBox()
        Me.trkYear = New System.Windows.Forms.TrackBar()
        Me.lblJahr = New System.Windows.Forms.Label()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.splMain = New System.Windows.Forms.SplitContainer()
        Me.dgInv = New TORTERIO.TORTERIO_DataGridView()
        Me.colSelected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colRKVId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAnlage = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBezeichnung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRequired = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colSpan = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmnuSelect = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeselectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInvert = New System.Windows.Forms.ToolStripMenuItem()
        Me.tpDesign = New System.Windows.Forms.TabPage()
        Me.panNoDataSource = New System.Windows.Forms.Panel()
        Me.Label38 = New System.Windows.Forms.Label()
        CType(Me.picFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuFilter.SuspendLayout()
        CType(Me.errPro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.tpLiegList.SuspendLayout()
        Me.panList.SuspendLayout()
        CType(Me.trkYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splMain.Panel1.SuspendLayout()
        Me.splMain.SuspendLayout()
        CType(Me.dgInv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuSelect.SuspendLayout()
        Me.tpDesign.SuspendLayout()
        Me.panNoDataSource.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolTipMain
        '
        Me.toolTipMain.AutoPopDelay = 5000
        Me.toolTipMain.InitialDelay = 300
        Me.toolTipMain.ReshowDelay = 100
        Me.toolTipMain.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.toolTipMain.ToolTipTitle = "KG Info"
        '
        'picFilter
        '
        Me.picFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picFilter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.picFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picFilter.ContextMenuStrip = Me.cmnuFilter
        Me.picFilter.Image = CType(resources.GetObject("picFilter.Image"), System.Drawing.Image)
        Me.picFilter.Location = New System.Drawing.Point(703, 3)
        Me.picFilter.Name = "picFilter"
        Me.picFilter.Size = New System.Drawing.Size(22, 22)
        Me.picFilter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picFilter.TabIndex = 18
        Me.picFilter.TabStop = False
        Me.toolTipMain.SetToolTip(Me.picFilter, "Suche wiederholen")
        '
        'cmnuFilter
        '
        Me.cmnuFilter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpLike, Me.ToolStripSeparator4, Me.mnuAllCells})
        Me.cmnuFilter.Name = "cmnuFilter"
        Me.cmnuFilter.Size = New System.Drawing.Size(213, 54)
        '
        'mnuOpLike
        '
        Me.mnuOpLike.Checked = True
        Me.mnuOpLike.CheckOnClick = True
        Me.mnuOpLike.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuOpLike.Name = "mnuOpLike"
        Me.mnuOpLike.Size = New System.Drawing.Size(212, 22)
        Me.mnuOpLike.Text = "Teil des Feldes vergleichen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(209, 6)
        '
        'mnuAllCells
        '
        Me.mnuAllCells.Checked = True
        Me.mnuAllCells.CheckOnClick = True
        Me.mnuAllCells.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuAllCells.Name = "mnuAllCells"
        Me.mnuAllCells.Size = New System.Drawing.Size(212, 22)
        Me.mnuAllCells.Text = "Alle Felder"
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.HeaderText = "Web Link"
        Me.DataGridViewImageColumn1.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Stretch
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ReadOnly = True
        '
        'errPro
        '
        Me.errPro.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.errPro.ContainerControl = Me
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Filter2HS.BMP")
        Me.ImageList1.Images.SetKeyName(1, "Filter2HS.png")
        Me.ImageList1.Images.SetKeyName(2, "Filter2.bmp")
        Me.ImageList1.Images.SetKeyName(3, "Refresh.bmp")
        '
        'panTop
        '
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(768, 60)
        Me.panTop.TabIndex = 7
        '
        'panMain
        '
        Me.panMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panMain.BackColor = System.Drawing.Color.Transparent
        Me.panMain.Controls.Add(Me.tabMain)
        Me.panMain.Location = New System.Drawing.Point(7, 66)
        Me.panMain.Name = "panMain"
        Me.panMain.Size = New System.Drawing.Size(754, 556)
        Me.panMain.TabIndex = 6
        '
        'tabMain
        '
        Me.tabMain.AllowDrop = True
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.Controls.Add(Me.tpLiegList)
        Me.tabMain.Controls.Add(Me.tpDesign)
        Me.tabMain.Location = New System.Drawing.Point(3, 3)
        Me.tabMain.Multiline = True
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(748, 550)
        Me.tabMain.TabIndex = 4
        '
        'tpLiegList
        '
        Me.tpLiegList.Controls.Add(Me.panList)
        Me.tpLiegList.Location = New System.Drawing.Point(4, 22)
        Me.tpLiegList.Name = "tpLiegList"
        Me.tpLiegList.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLiegList.Size = New System.Drawing.Size(740, 524)
        Me.tpLiegList.TabIndex = 0
        Me.tpLiegList.Text = "Liegenschaften"
        Me.tpLiegList.UseVisualStyleBackColor = True
        '
        'panList
        '
        Me.panList.Controls.Add(Me.chkRequiredFilter)
        Me.panList.Controls.Add(Me.trkYear)
        Me.panList.Controls.Add(Me.lblJahr)
        Me.panList.Controls.Add(Me.lblFilter)
        Me.panList.Controls.Add(Me.txtFilter)
        Me.panList.Controls.Add(Me.picFilter)
        Me.panList.Controls.Add(Me.splMain)
        Me.panList.Location = New System.Drawing.Point(6, 6)
        Me.panList.Name = "panList"
        Me.panList.Size = New System.Drawing.Size(728, 472)
        Me.panList.TabIndex = 19
        '
        'chkRequiredFilter
        '
        Me.chkRequiredFilter.AutoSize = True
        Me.chkRequiredFilter.Checked = True
        Me.chkRequiredFilter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRequiredFilter.Location = New System.Drawing.Point(430, 7)
        Me.chkRequiredFilter.Name = "chkRequiredFilter"
        Me.chkRequiredFilter.Size = New System.Drawing.Size(141, 17)
        Me.chkRequiredFilter.TabIndex = 21
        Me.chkRequiredFilter.Text = "Aufforderung vorhanden"
        Me.chkRequiredFilter.UseVisualStyleBackColor = True
        '
        'trkYear
        '
        Me.trkYear.AutoSize = False
        Me.trkYear.BackColor = System.Drawing.Color.White
        Me.trkYear.LargeChange = 1
        Me.trkYear.Location = New System.Drawing.Point(245, 3)
        Me.trkYear.Maximum = 6
        Me.trkYear.Name = "trkYear"
        Me.trkYear.Size = New System.Drawing.Size(179, 22)
        Me.trkYear.TabIndex = 20
        Me.trkYear.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkYear.Value = 2
        '
        'lblJahr
        '
        Me.lblJahr.AutoSize = True
        Me.lblJahr.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJahr.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblJahr.Location = New System.Drawing.Point(146, 7)
        Me.lblJahr.Name = "lblJahr"
        Me.lblJahr.Size = New System.Drawing.Size(32, 15)
        Me.lblJahr.TabIndex = 17
        Me.lblJahr.Text = "Jahr"
        '
        'lblFilter
        '
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilter.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblFilter.Location = New System.Drawing.Point(3, 7)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(46, 15)
        Me.lblFilter.TabIndex = 17
        Me.lblFilter.Text = "Anzahl"
        '
        'txtFilter
        '
        Me.txtFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilter.ForeColor = System.Drawing.Color.Gray
        Me.txtFilter.Location = New System.Drawing.Point(521, 3)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(182, 22)
        Me.txtFilter.TabIndex = 16
        Me.txtFilter.Text = "Suchtext hier eingeben..."
        '
        'splMain
        '
        Me.splMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splMain.Location = New System.Drawing.Point(0, 31)
        Me.splMain.Name = "splMain"
        Me.splMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splMain.Panel1
        '
        Me.splMain.Panel1.Controls.Add(Me.dgInv)
        Me.splMain.Size = New System.Drawing.Size(728, 441)
        Me.splMain.SplitterDistance = 157
        Me.splMain.TabIndex = 19
        '
        'dgInv
        '
        Me.dgInv.AllowUserToAddRows = False
        Me.dgInv.AllowUserToDeleteRows = False
        Me.dgInv.BackgroundColor = System.Drawing.Color.White
        Me.dgInv.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgInv.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgInv.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgInv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgInv.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelected, Me.colRKVId, Me.colAnlage, Me.colBezeichnung, Me.colRequired, Me.colSpan})
        Me.dgInv.ContextMenuStrip = Me.cmnuSelect
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle4.ForeColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.TextColor
        DataGridViewCellStyle4.SelectionBackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgInv.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgInv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgInv.EnableHeadersVisualStyles = False
        Me.dgInv.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.dgInv.GridColor = System.Drawing.Color.White
        Me.dgInv.Location = New System.Drawing.Point(0, 0)
        Me.dgInv.MultiSelect = False
        Me.dgInv.Name = "dgInv"
        Me.dgInv.RowHeadersVisible = False
        Me.dgInv.RowHeadersWidth = 25
        Me.dgInv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgInv.Size = New System.Drawing.Size(728, 157)
        Me.dgInv.TabIndex = 0
        '
        'colSelected
        '
        Me.colSelected.DataPropertyName = "SELECTED"
        Me.colSelected.HeaderText = ""
        Me.colSelected.Name = "colSelected"
        Me.colSelected.Width = 30
        '
        'colRKVId
        '
        Me.colRKVId.DataPropertyName = "rkv_id"
        Me.colRKVId.HeaderText = "RKV Id"
        Me.colRKVId.Name = "colRKVId"
        Me.colRKVId.ReadOnly = True
        Me.colRKVId.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colRKVId.Width = 75
        '
        'colAnlage
        '
        Me.colAnlage.DataPropertyName = "objekttyp"
        Me.colAnlage.HeaderText = "Objekttyp"
        Me.colAnlage.Name = "colAnlage"
        Me.colAnlage.ReadOnly = True
        Me.colAnlage.Width = 150
        '
        'colBezeichnung
        '
        Me.colBezeichnung.DataPropertyName = "standort"
        DataGridViewCellStyle5.Format = "N0"
        DataGridViewCellStyle5.NullValue = "0"
        Me.colBezeichnung.DefaultCellStyle = DataGridViewCellStyle5
        Me.colBezeichnung.HeaderText = "Standort"
        Me.colBezeichnung.Name = "colBezeichnung"
        Me.colBezeichnung.ReadOnly = True
        Me.colBezeichnung.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colBezeichnung.Width = 430
        '
        'colRequired
        '
        Me.colRequired.DataPropertyName = "Required"
        Me.colRequired.HeaderText = "Aufforderung"
        Me.colRequired.Name = "colRequired"
        Me.colRequired.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colRequired.Width = 80
        '
        'colSpan
        '
        Me.colSpan.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colSpan.HeaderText = ""
        Me.colSpan.Name = "colSpan"
        Me.colSpan.ReadOnly = True
        '
        'cmnuSelect
        '
        Me.cmnuSelect.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectAll, Me.mnuDeselectAll, Me.mnuInvert})
        Me.cmnuSelect.Name = "cmnu"
        Me.cmnuSelect.Size = New System.Drawing.Size(177, 70)
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.Size = New System.Drawing.Size(176, 22)
        Me.mnuSelectAll.Text = "Alle wählen"
        '
        'mnuDeselectAll
        '
        Me.mnuDeselectAll.Name = "mnuDeselectAll"
        Me.mnuDeselectAll.Size = New System.Drawing.Size(176, 22)
        Me.mnuDeselectAll.Text = "keine wählen"
        '
        'mnuInvert
        '
        Me.mnuInvert.Name = "mnuInvert"
        Me.mnuInvert.Size = New System.Drawing.Size(176, 22)
        Me.mnuInvert.Text = "Auswahl umkehren"
        '
        'tpDesign
        '
        Me.tpDesign.Controls.Add(Me.panNoDataSource)
        Me.tpDesign.Location = New System.Drawing.Point(4, 22)
        Me.tpDesign.Name = "tpDesign"
        Me.tpDesign.Size = New System.Drawing.Size(740, 487)
        Me.tpDesign.TabIndex = 3
        Me.tpDesign.Text = "Design"
        Me.tpDesign.UseVisualStyleBackColor = True
        '
        'panNoDataSource
        '
        Me.panNoDataSource.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.panNoDataSource.Controls.Add(Me.Label38)
        Me.panNoDataSource.Location = New System.Drawing.Point(18, 15)
        Me.panNoDataSource.Name = "panNoDataSource"
        Me.panNoDataSource.Size = New System.Drawing.Size(576, 56)
        Me.panNoDataSource.TabIndex = 7
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Arial", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Firebrick
        Me.Label38.Location = New System.Drawing.Point(10, 5)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(557, 46)
        Me.Label38.TabIndex = 1
        Me.Label38.Text = "In dem aktivem Projekt konnte leider keine entsprechende " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Datenquelle ge" & _
    "funden werden! "
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ImmoRepMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.panTop)
        Me.Controls.Add(Me.panMain)
        Me.MinimumSize = New System.Drawing.Size(500, 400)
        Me.Name = "ImmoRepMain"
        Me.Size = New System.Drawing.Size(768, 625)
        CType(Me.picFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuFilter.ResumeLayout(False)
        CType(Me.errPro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.tabMain.ResumeLayout(False)
        Me.tpLiegList.ResumeLayout(False)
        Me.panList.ResumeLayout(False)
        Me.panList.PerformLayout()
        CType(Me.trkYear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splMain.Panel1.ResumeLayout(False)
        CType(Me.splMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splMain.ResumeLayout(False)
        CType(Me.dgInv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuSelect.ResumeLayout(False)
        Me.tpDesign.ResumeLayout(False)
        Me.panNoDataSource.ResumeLayout(False)
        Me.panNoDataSource.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents toolTipMain As System.Windows.Forms.ToolTip
    Friend WithEvents errPro As System.Windows.Forms.ErrorProvider
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents cmnuFilter As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOpLike As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAllCells As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panMain As System.Windows.Forms.Panel
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tpLiegList As System.Windows.Forms.TabPage
    Friend WithEvents panList As System.Windows.Forms.Panel
    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents dgInv As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents picFilter As System.Windows.Forms.PictureBox
    Friend WithEvents tpDesign As System.Windows.Forms.TabPage
    Friend WithEvents panNoDataSource As System.Windows.Forms.Panel
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents splMain As System.Windows.Forms.SplitContainer
    Friend WithEvents trkYear As System.Windows.Forms.TrackBar
    Friend WithEvents lblJahr As System.Windows.Forms.Label
    Friend WithEvents colSelected As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colRKVId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAnlage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBezeichnung As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRequired As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colSpan As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmnuSelect As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeselectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInvert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkRequiredFilter As System.Windows.Forms.CheckBox
    Friend WithEvents hlp As TORTERIO.BLL.TORTERIOHelpProvider

End Class
