<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FInventar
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FInventar))
        Me.tabpanMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lbUeberschrift = New System.Windows.Forms.Label()
        Me.lbNameLieg = New System.Windows.Forms.Label()
        Me.lbLiegAdresse = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tbBetriebsInfo = New System.Windows.Forms.TextBox()
        Me.tbSonstigeInfo = New System.Windows.Forms.TextBox()
        Me.dgMassnahmen = New TORTERIO.TORTERIO_DataGridView()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBau = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colBetrieb = New TORTERIO.CalendarColumn()
        Me.colAbgeschlossen = New TORTERIO.CalendarColumn()
        Me.colDel = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colautoid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tbMassnahme = New System.Windows.Forms.TextBox()
        Me.chkinBau = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbBetrieb = New System.Windows.Forms.TextBox()
        Me.tbAbgeschlossen = New System.Windows.Forms.TextBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.dtpBetrieb = New System.Windows.Forms.DateTimePicker()
        Me.dtpAbgeschlossen = New System.Windows.Forms.DateTimePicker()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tbPersname = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdPersAuswahl = New System.Windows.Forms.Button()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdInfo1 = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdInfo2 = New System.Windows.Forms.Button()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdInfo3 = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdReport = New System.Windows.Forms.Button()
        Me.cmdAbschluss = New System.Windows.Forms.Button()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.hlp = New TORTERIO.BLL.TORTERIOHelpProvider()
        Me.cmdLeermeldung = New System.Windows.Forms.Button()
        Me.panCmd = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbSchaden = New System.Windows.Forms.TextBox()
        Me.tabpanMain.SuspendLayout()
        CType(Me.dgMassnahmen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.panCmd.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabpanMain
        '
        Me.tabpanMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabpanMain.BackColor = System.Drawing.SystemColors.Window
        Me.tabpanMain.ColumnCount = 7
        Me.tabpanMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 17.0!))
        Me.tabpanMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 81.0!))
        Me.tabpanMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 119.0!))
        Me.tabpanMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 78.0!))
        Me.tabpanMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 127.0!))
        Me.tabpanMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 106.0!))
        Me.tabpanMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabpanMain.Controls.Add(Me.lbUeberschrift, 0, 0)
        Me.tabpanMain.Controls.Add(Me.lbNameLieg, 0, 1)
        Me.tabpanMain.Controls.Add(Me.lbLiegAdresse, 0, 2)
        Me.tabpanMain.Controls.Add(Me.Panel1, 0, 3)
        Me.tabpanMain.Controls.Add(Me.tbBetriebsInfo, 1, 9)
        Me.tabpanMain.Controls.Add(Me.tbSonstigeInfo, 1, 11)
        Me.tabpanMain.Controls.Add(Me.dgMassnahmen, 1, 7)
        Me.tabpanMain.Controls.Add(Me.tbMassnahme, 2, 5)
        Me.tabpanMain.Controls.Add(Me.chkinBau, 4, 5)
        Me.tabpanMain.Controls.Add(Me.Label4, 1, 5)
        Me.tabpanMain.Controls.Add(Me.Label5, 1, 6)
        Me.tabpanMain.Controls.Add(Me.Label6, 4, 6)
        Me.tabpanMain.Controls.Add(Me.tbBetrieb, 2, 6)
        Me.tabpanMain.Controls.Add(Me.tbAbgeschlossen, 5, 6)
        Me.tabpanMain.Controls.Add(Me.cmdAdd, 5, 5)
        Me.tabpanMain.Controls.Add(Me.dtpBetrieb, 3, 6)
        Me.tabpanMain.Controls.Add(Me.dtpAbgeschlossen, 6, 6)
        Me.tabpanMain.Controls.Add(Me.PictureBox1, 5, 0)
        Me.tabpanMain.Controls.Add(Me.Panel2, 0, 15)
        Me.tabpanMain.Controls.Add(Me.tbPersname, 3, 14)
        Me.tabpanMain.Controls.Add(Me.Label7, 1, 14)
        Me.tabpanMain.Controls.Add(Me.cmdPersAuswahl, 5, 14)
        Me.tabpanMain.Controls.Add(Me.cmdHelp, 6, 1)
        Me.tabpanMain.Controls.Add(Me.Panel3, 0, 4)
        Me.tabpanMain.Controls.Add(Me.Panel4, 0, 8)
        Me.tabpanMain.Controls.Add(Me.Panel5, 0, 10)
        Me.tabpanMain.Controls.Add(Me.Label3, 0, 12)
        Me.tabpanMain.Controls.Add(Me.tbSchaden, 1, 13)
        Me.tabpanMain.Location = New System.Drawing.Point(0, 0)
        Me.tabpanMain.Name = "tabpanMain"
        Me.tabpanMain.RowCount = 17
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 73.0!))
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.tabpanMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.tabpanMain.Size = New System.Drawing.Size(689, 686)
        Me.tabpanMain.TabIndex = 0
        '
        'lbUeberschrift
        '
        Me.lbUeberschrift.AutoSize = True
        Me.tabpanMain.SetColumnSpan(Me.lbUeberschrift, 5)
        Me.lbUeberschrift.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUeberschrift.Location = New System.Drawing.Point(3, 8)
        Me.lbUeberschrift.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.lbUeberschrift.Name = "lbUeberschrift"
        Me.lbUeberschrift.Size = New System.Drawing.Size(57, 18)
        Me.lbUeberschrift.TabIndex = 0
        Me.lbUeberschrift.Text = "Label1"
        '
        'lbNameLieg
        '
        Me.lbNameLieg.AutoSize = True
        Me.tabpanMain.SetColumnSpan(Me.lbNameLieg, 5)
        Me.lbNameLieg.Location = New System.Drawing.Point(3, 76)
        Me.lbNameLieg.Margin = New System.Windows.Forms.Padding(3)
        Me.lbNameLieg.Name = "lbNameLieg"
        Me.lbNameLieg.Size = New System.Drawing.Size(120, 13)
        Me.lbNameLieg.TabIndex = 2
        Me.lbNameLieg.Text = "Name der Liegenschaft:"
        '
        'lbLiegAdresse
        '
        Me.lbLiegAdresse.AutoSize = True
        Me.tabpanMain.SetColumnSpan(Me.lbLiegAdresse, 5)
        Me.lbLiegAdresse.Location = New System.Drawing.Point(3, 99)
        Me.lbLiegAdresse.Margin = New System.Windows.Forms.Padding(3)
        Me.lbLiegAdresse.Name = "lbLiegAdresse"
        Me.lbLiegAdresse.Size = New System.Drawing.Size(48, 13)
        Me.lbLiegAdresse.TabIndex = 3
        Me.lbLiegAdresse.Text = "Adresse:"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.tabpanMain.SetColumnSpan(Me.Panel1, 7)
        Me.Panel1.Location = New System.Drawing.Point(3, 122)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(683, 3)
        Me.Panel1.TabIndex = 45
        '
        'tbBetriebsInfo
        '
        Me.tbBetriebsInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabpanMain.SetColumnSpan(Me.tbBetriebsInfo, 6)
        Me.hlp.SetHelpKeyword(Me.tbBetriebsInfo, "ms-its:hilfesystem.chm::/Liegenschaftsmanagement.chm::/Liegenschaftsmanagement.htm" & _
        "#LiegImmo")
        Me.hlp.SetHelpNavigator(Me.tbBetriebsInfo, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbBetriebsInfo.Location = New System.Drawing.Point(20, 376)
        Me.tbBetriebsInfo.MaxLength = 512
        Me.tbBetriebsInfo.Multiline = True
        Me.tbBetriebsInfo.Name = "tbBetriebsInfo"
        Me.hlp.SetShowHelp(Me.tbBetriebsInfo, True)
        Me.tbBetriebsInfo.Size = New System.Drawing.Size(666, 69)
        Me.tbBetriebsInfo.TabIndex = 6
        '
        'tbSonstigeInfo
        '
        Me.tbSonstigeInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabpanMain.SetColumnSpan(Me.tbSonstigeInfo, 6)
        Me.hlp.SetHelpKeyword(Me.tbSonstigeInfo, "ms-its:hilfesystem.chm::/Liegenschaftsmanagement.chm::/Liegenschaftsmanagement.htm" & _
        "#LiegImmo")
        Me.hlp.SetHelpNavigator(Me.tbSonstigeInfo, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbSonstigeInfo.Location = New System.Drawing.Point(20, 480)
        Me.tbSonstigeInfo.MaxLength = 512
        Me.tbSonstigeInfo.Multiline = True
        Me.tbSonstigeInfo.Name = "tbSonstigeInfo"
        Me.hlp.SetShowHelp(Me.tbSonstigeInfo, True)
        Me.tbSonstigeInfo.Size = New System.Drawing.Size(666, 64)
        Me.tbSonstigeInfo.TabIndex = 7
        '
        'dgMassnahmen
        '
        Me.dgMassnahmen.AllowDrop = True
        Me.dgMassnahmen.AllowUserToAddRows = False
        Me.dgMassnahmen.AllowUserToDeleteRows = False
        Me.dgMassnahmen.AllowUserToOrderColumns = True
        Me.dgMassnahmen.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.dgMassnahmen.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgMassnahmen.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMassnahmen.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMassnahmen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMassnahmen.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.colBau, Me.colBetrieb, Me.colAbgeschlossen, Me.colDel, Me.colautoid, Me.colFill})
        Me.tabpanMain.SetColumnSpan(Me.dgMassnahmen, 6)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMassnahmen.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgMassnahmen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMassnahmen.EnableHeadersVisualStyles = False
        Me.hlp.SetHelpKeyword(Me.dgMassnahmen, "ms-its:hilfesystem.chm::/Liegenschaftsmanagement.chm::/Liegenschaftsmanagement.htm" & _
        "#LiegImmo")
        Me.hlp.SetHelpNavigator(Me.dgMassnahmen, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgMassnahmen.Location = New System.Drawing.Point(20, 221)
        Me.dgMassnahmen.MultiSelect = False
        Me.dgMassnahmen.Name = "dgMassnahmen"
        Me.dgMassnahmen.RowHeadersVisible = False
        Me.dgMassnahmen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.hlp.SetShowHelp(Me.dgMassnahmen, True)
        Me.dgMassnahmen.Size = New System.Drawing.Size(666, 120)
        Me.dgMassnahmen.TabIndex = 5
        '
        'colName
        '
        Me.colName.DataPropertyName = "NAME"
        Me.colName.HeaderText = "Maßnahmen"
        Me.colName.MaxInputLength = 50
        Me.colName.Name = "colName"
        Me.colName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colName.Width = 180
        '
        'colBau
        '
        Me.colBau.DataPropertyName = "inBau"
        Me.colBau.HeaderText = "in Bau"
        Me.colBau.Name = "colBau"
        Me.colBau.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colBau.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colBetrieb
        '
        Me.colBetrieb.DataPropertyName = "inBetrieb"
        Me.colBetrieb.EditOnEnter = False
        Me.colBetrieb.HeaderText = "in Betrieb"
        Me.colBetrieb.Name = "colBetrieb"
        Me.colBetrieb.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colBetrieb.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colAbgeschlossen
        '
        Me.colAbgeschlossen.DataPropertyName = "abgeschlossen"
        Me.colAbgeschlossen.EditOnEnter = False
        Me.colAbgeschlossen.HeaderText = "Abgeschlossen am"
        Me.colAbgeschlossen.Name = "colAbgeschlossen"
        Me.colAbgeschlossen.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAbgeschlossen.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colAbgeschlossen.Width = 145
        '
        'colDel
        '
        Me.colDel.HeaderText = ""
        Me.colDel.Image = CType(resources.GetObject("colDel.Image"), System.Drawing.Image)
        Me.colDel.Name = "colDel"
        Me.colDel.Width = 40
        '
        'colautoid
        '
        Me.colautoid.DataPropertyName = "id"
        Me.colautoid.HeaderText = "autoid"
        Me.colautoid.Name = "colautoid"
        Me.colautoid.Visible = False
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        '
        'tbMassnahme
        '
        Me.tabpanMain.SetColumnSpan(Me.tbMassnahme, 2)
        Me.hlp.SetHelpKeyword(Me.tbMassnahme, "ms-its:hilfesystem.chm::/Liegenschaftsmanagement.chm::/Liegenschaftsmanagement.htm" & _
        "#LiegImmo")
        Me.hlp.SetHelpNavigator(Me.tbMassnahme, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbMassnahme.Location = New System.Drawing.Point(101, 161)
        Me.tbMassnahme.MaxLength = 50
        Me.tbMassnahme.Name = "tbMassnahme"
        Me.hlp.SetShowHelp(Me.tbMassnahme, True)
        Me.tbMassnahme.Size = New System.Drawing.Size(191, 20)
        Me.tbMassnahme.TabIndex = 0
        '
        'chkinBau
        '
        Me.chkinBau.AutoSize = True
        Me.hlp.SetHelpKeyword(Me.chkinBau, "ms-its:hilfesystem.chm::/Liegenschaftsmanagement.chm::/Liegenschaftsmanagement.htm" & _
        "#LiegImmo")
        Me.hlp.SetHelpNavigator(Me.chkinBau, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkinBau.Location = New System.Drawing.Point(298, 164)
        Me.chkinBau.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.chkinBau.Name = "chkinBau"
        Me.hlp.SetShowHelp(Me.chkinBau, True)
        Me.chkinBau.Size = New System.Drawing.Size(56, 17)
        Me.chkinBau.TabIndex = 2
        Me.chkinBau.Text = "in Bau"
        Me.chkinBau.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 164)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Maßnahme"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 194)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "in Betrieb seit"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(298, 194)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "abgeschlossen am"
        '
        'tbBetrieb
        '
        Me.tbBetrieb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbBetrieb.BackColor = System.Drawing.SystemColors.Window
        Me.hlp.SetHelpKeyword(Me.tbBetrieb, "ms-its:hilfesystem.chm::/Liegenschaftsmanagement.chm::/Liegenschaftsmanagement.htm" & _
        "#LiegImmo")
        Me.hlp.SetHelpNavigator(Me.tbBetrieb, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbBetrieb.Location = New System.Drawing.Point(101, 191)
        Me.tbBetrieb.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.tbBetrieb.Name = "tbBetrieb"
        Me.tbBetrieb.ReadOnly = True
        Me.hlp.SetShowHelp(Me.tbBetrieb, True)
        Me.tbBetrieb.Size = New System.Drawing.Size(116, 20)
        Me.tbBetrieb.TabIndex = 1
        '
        'tbAbgeschlossen
        '
        Me.tbAbgeschlossen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbAbgeschlossen.BackColor = System.Drawing.SystemColors.Window
        Me.hlp.SetHelpKeyword(Me.tbAbgeschlossen, "ms-its:hilfesystem.chm::/Liegenschaftsmanagement.chm::/Liegenschaftsmanagement.htm" & _
        "#LiegImmo")
        Me.hlp.SetHelpNavigator(Me.tbAbgeschlossen, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbAbgeschlossen.Location = New System.Drawing.Point(425, 191)
        Me.tbAbgeschlossen.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.tbAbgeschlossen.Name = "tbAbgeschlossen"
        Me.tbAbgeschlossen.ReadOnly = True
        Me.hlp.SetShowHelp(Me.tbAbgeschlossen, True)
        Me.tbAbgeschlossen.Size = New System.Drawing.Size(103, 20)
        Me.tbAbgeschlossen.TabIndex = 3
        '
        'cmdAdd
        '
        Me.tabpanMain.SetColumnSpan(Me.cmdAdd, 2)
        Me.hlp.SetHelpKeyword(Me.cmdAdd, "ms-its:hilfesystem.chm::/Liegenschaftsmanagement.chm::/Liegenschaftsmanagement.htm" & _
        "#LiegImmo")
        Me.hlp.SetHelpNavigator(Me.cmdAdd, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAdd.Location = New System.Drawing.Point(425, 161)
        Me.cmdAdd.Name = "cmdAdd"
        Me.hlp.SetShowHelp(Me.cmdAdd, True)
        Me.cmdAdd.Size = New System.Drawing.Size(84, 23)
        Me.cmdAdd.TabIndex = 4
        Me.cmdAdd.Text = "hinzufügen"
        Me.cmdAdd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'dtpBetrieb
        '
        Me.dtpBetrieb.Location = New System.Drawing.Point(218, 191)
        Me.dtpBetrieb.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.dtpBetrieb.Name = "dtpBetrieb"
        Me.dtpBetrieb.Size = New System.Drawing.Size(20, 20)
        Me.dtpBetrieb.TabIndex = 3
        '
        'dtpAbgeschlossen
        '
        Me.dtpAbgeschlossen.Location = New System.Drawing.Point(529, 191)
        Me.dtpAbgeschlossen.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.dtpAbgeschlossen.Name = "dtpAbgeschlossen"
        Me.dtpAbgeschlossen.Size = New System.Drawing.Size(21, 20)
        Me.dtpAbgeschlossen.TabIndex = 5
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabpanMain.SetColumnSpan(Me.PictureBox1, 2)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(495, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(191, 67)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.tabpanMain.SetColumnSpan(Me.Panel2, 7)
        Me.Panel2.Location = New System.Drawing.Point(3, 677)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(683, 3)
        Me.Panel2.TabIndex = 45
        '
        'tbPersname
        '
        Me.tbPersname.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.InfoColor
        Me.tabpanMain.SetColumnSpan(Me.tbPersname, 2)
        Me.hlp.SetHelpKeyword(Me.tbPersname, "ms-its:hilfesystem.chm::/Liegenschaftsmanagement.chm::/Liegenschaftsmanagement.htm" & _
        "#LiegImmo")
        Me.hlp.SetHelpNavigator(Me.tbPersname, System.Windows.Forms.HelpNavigator.Topic)
        Me.tbPersname.Location = New System.Drawing.Point(220, 649)
        Me.tbPersname.Name = "tbPersname"
        Me.tbPersname.ReadOnly = True
        Me.hlp.SetShowHelp(Me.tbPersname, True)
        Me.tbPersname.Size = New System.Drawing.Size(199, 20)
        Me.tbPersname.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.tabpanMain.SetColumnSpan(Me.Label7, 2)
        Me.Label7.Location = New System.Drawing.Point(20, 652)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(175, 13)
        Me.Label7.TabIndex = 94
        Me.Label7.Text = "Name des Inventarverantwortlichen"
        '
        'cmdPersAuswahl
        '
        Me.cmdPersAuswahl.AutoSize = True
        Me.cmdPersAuswahl.BackgroundImage = CType(resources.GetObject("cmdPersAuswahl.BackgroundImage"), System.Drawing.Image)
        Me.cmdPersAuswahl.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdPersAuswahl.FlatAppearance.BorderSize = 0
        Me.cmdPersAuswahl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPersAuswahl.ImageKey = "(Keine)"
        Me.cmdPersAuswahl.Location = New System.Drawing.Point(425, 652)
        Me.cmdPersAuswahl.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.cmdPersAuswahl.MinimumSize = New System.Drawing.Size(21, 17)
        Me.cmdPersAuswahl.Name = "cmdPersAuswahl"
        Me.cmdPersAuswahl.Size = New System.Drawing.Size(21, 17)
        Me.cmdPersAuswahl.TabIndex = 9
        Me.cmdPersAuswahl.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(653, 74)
        Me.cmdHelp.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(35, 21)
        Me.cmdHelp.TabIndex = 97
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabpanMain.SetColumnSpan(Me.Panel3, 7)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.cmdInfo1)
        Me.Panel3.Location = New System.Drawing.Point(1, 130)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(687, 27)
        Me.Panel3.TabIndex = 98
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(385, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "1. Sonstige Baumaßnahmen mit mehr als 5.000 Euro Gesamtkosten"
        '
        'cmdInfo1
        '
        Me.cmdInfo1.Image = CType(resources.GetObject("cmdInfo1.Image"), System.Drawing.Image)
        Me.cmdInfo1.Location = New System.Drawing.Point(392, 0)
        Me.cmdInfo1.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdInfo1.Name = "cmdInfo1"
        Me.cmdInfo1.Size = New System.Drawing.Size(35, 24)
        Me.cmdInfo1.TabIndex = 0
        Me.cmdInfo1.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabpanMain.SetColumnSpan(Me.Panel4, 6)
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Controls.Add(Me.cmdInfo2)
        Me.Panel4.Location = New System.Drawing.Point(1, 345)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(526, 27)
        Me.Panel4.TabIndex = 98
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(3, 6)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(299, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "2. In Betrieb genommene Anlagen im Meldezeitraum"
        '
        'cmdInfo2
        '
        Me.cmdInfo2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdInfo2.Image = CType(resources.GetObject("cmdInfo2.Image"), System.Drawing.Image)
        Me.cmdInfo2.Location = New System.Drawing.Point(306, 0)
        Me.cmdInfo2.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdInfo2.Name = "cmdInfo2"
        Me.cmdInfo2.Size = New System.Drawing.Size(35, 24)
        Me.cmdInfo2.TabIndex = 0
        Me.cmdInfo2.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabpanMain.SetColumnSpan(Me.Panel5, 7)
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Controls.Add(Me.cmdInfo3)
        Me.Panel5.Location = New System.Drawing.Point(1, 449)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(687, 27)
        Me.Panel5.TabIndex = 98
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 6)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(491, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "3. Sonstige Veränderungen an Gebäuden, Gebäudeteilen und sonstigem VELDEZA-Inventar"
        '
        'cmdInfo3
        '
        Me.cmdInfo3.Image = CType(resources.GetObject("cmdInfo3.Image"), System.Drawing.Image)
        Me.cmdInfo3.Location = New System.Drawing.Point(498, 0)
        Me.cmdInfo3.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdInfo3.Name = "cmdInfo3"
        Me.cmdInfo3.Size = New System.Drawing.Size(35, 24)
        Me.cmdInfo3.TabIndex = 0
        Me.cmdInfo3.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdClose.Location = New System.Drawing.Point(610, 692)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(67, 23)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(404, 0)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(82, 23)
        Me.cmdSave.TabIndex = 3
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdReport
        '
        Me.cmdReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.cmdReport, "ms-its:hilfesystem.chm::/Liegenschaftsmanagement.chm::/Liegenschaftsmanagement.htm" & _
        "#LiegImmo")
        Me.hlp.SetHelpNavigator(Me.cmdReport, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdReport.Location = New System.Drawing.Point(7, 692)
        Me.cmdReport.Name = "cmdReport"
        Me.hlp.SetShowHelp(Me.cmdReport, True)
        Me.cmdReport.Size = New System.Drawing.Size(75, 23)
        Me.cmdReport.TabIndex = 2
        Me.cmdReport.Text = "Bericht"
        Me.cmdReport.UseVisualStyleBackColor = True
        '
        'cmdAbschluss
        '
        Me.hlp.SetHelpKeyword(Me.cmdAbschluss, "ms-its:hilfesystem.chm::/Liegenschaftsmanagement.chm::/Liegenschaftsmanagement.htm" & _
        "#LiegImmo")
        Me.hlp.SetHelpNavigator(Me.cmdAbschluss, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdAbschluss.Location = New System.Drawing.Point(4, 0)
        Me.cmdAbschluss.Name = "cmdAbschluss"
        Me.hlp.SetShowHelp(Me.cmdAbschluss, True)
        Me.cmdAbschluss.Size = New System.Drawing.Size(194, 23)
        Me.cmdAbschluss.TabIndex = 0
        Me.cmdAbschluss.Text = "Bericht endgültig abschließen"
        Me.cmdAbschluss.UseVisualStyleBackColor = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "inBau"
        Me.DataGridViewTextBoxColumn1.HeaderText = "in Bau"
        Me.DataGridViewTextBoxColumn1.MaxInputLength = 50
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn1.Width = 180
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "id"
        Me.DataGridViewTextBoxColumn2.HeaderText = "autoid"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.HeaderText = ""
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'cmdLeermeldung
        '
        Me.cmdLeermeldung.Location = New System.Drawing.Point(204, 0)
        Me.cmdLeermeldung.Name = "cmdLeermeldung"
        Me.cmdLeermeldung.Size = New System.Drawing.Size(98, 23)
        Me.cmdLeermeldung.TabIndex = 1
        Me.cmdLeermeldung.Text = "Leermeldung"
        Me.cmdLeermeldung.UseVisualStyleBackColor = True
        '
        'panCmd
        '
        Me.panCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.panCmd.Controls.Add(Me.cmdAbschluss)
        Me.panCmd.Controls.Add(Me.cmdSave)
        Me.panCmd.Controls.Add(Me.cmdLeermeldung)
        Me.panCmd.Location = New System.Drawing.Point(115, 692)
        Me.panCmd.Name = "panCmd"
        Me.panCmd.Size = New System.Drawing.Size(489, 31)
        Me.panCmd.TabIndex = 98
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.tabpanMain.SetColumnSpan(Me.Label3, 8)
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 552)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(599, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = " 4. Eingetretene Schadensfälle (Versicherungsfälle im Zusammenhang mit Gebäuden u" & _
        "nd deren Anlagen)"
        '
        'tbSchaden
        '
        Me.tbSchaden.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabpanMain.SetColumnSpan(Me.tbSchaden, 6)
        Me.tbSchaden.Location = New System.Drawing.Point(20, 579)
        Me.tbSchaden.Multiline = True
        Me.tbSchaden.Name = "tbSchaden"
        Me.tbSchaden.Size = New System.Drawing.Size(666, 64)
        Me.tbSchaden.TabIndex = 99
        '
        'FInventar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(689, 727)
        Me.Controls.Add(Me.panCmd)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.tabpanMain)
        Me.Controls.Add(Me.cmdReport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FInventar"
        Me.Text = "Inventar"
        Me.tabpanMain.ResumeLayout(False)
        Me.tabpanMain.PerformLayout()
        CType(Me.dgMassnahmen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.panCmd.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabpanMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbUeberschrift As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbNameLieg As System.Windows.Forms.Label
    Friend WithEvents lbLiegAdresse As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tbBetriebsInfo As System.Windows.Forms.TextBox
    Friend WithEvents tbSonstigeInfo As System.Windows.Forms.TextBox
    Friend WithEvents dgMassnahmen As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents tbMassnahme As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkinBau As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbBetrieb As System.Windows.Forms.TextBox
    Friend WithEvents tbAbgeschlossen As System.Windows.Forms.TextBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents dtpBetrieb As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpAbgeschlossen As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdReport As System.Windows.Forms.Button
    Friend WithEvents tbPersname As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdPersAuswahl As System.Windows.Forms.Button
    Friend WithEvents cmdAbschluss As System.Windows.Forms.Button
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBau As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colBetrieb As TORTERIO.CalendarColumn
    Friend WithEvents colAbgeschlossen As TORTERIO.CalendarColumn
    Friend WithEvents colDel As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colautoid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
    Friend WithEvents cmdHelp As Button
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Label8 As Label
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents cmdInfo1 As Button
    Friend WithEvents cmdInfo2 As Button
    Friend WithEvents cmdInfo3 As Button
    Friend WithEvents cmdLeermeldung As Button
    Friend WithEvents panCmd As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents tbSchaden As TextBox
End Class
