<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucInventarUebersicht
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucInventarUebersicht))
        Me.dgInventar = New TORTERIO.TORTERIO_DataGridView()
        Me.colDel = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colName = New TORTERIO.TORTERIO_LinkColumn()
        Me.colAbgeschlossen = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colLeermeldung = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colBetriebsinfo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAnlageninfo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colautoid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbUeberschrift = New System.Windows.Forms.Label()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmbQuartal = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbJahr = New System.Windows.Forms.ComboBox()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.hlp = New TORTERIO.BLL.TORTERIOHelpProvider()
        Me.cmnuAdmin = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAbschlussAufheben = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.dgInventar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuAdmin.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgInventar
        '
        Me.dgInventar.AllowDrop = True
        Me.dgInventar.AllowUserToAddRows = False
        Me.dgInventar.AllowUserToDeleteRows = False
        Me.dgInventar.AllowUserToOrderColumns = True
        Me.dgInventar.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.dgInventar.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgInventar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgInventar.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgInventar.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgInventar.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgInventar.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDel, Me.colName, Me.colAbgeschlossen, Me.colLeermeldung, Me.colBetriebsinfo, Me.colAnlageninfo, Me.colautoid, Me.colFill})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgInventar.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgInventar.EnableHeadersVisualStyles = False
        Me.hlp.SetHelpKeyword(Me.dgInventar, "ms-its:hilfesystem.chm::/Liegenschaftsmanagement.chm::/Liegenschaftsmanagement.h" &
        "tm#LiegImmo")
        Me.hlp.SetHelpNavigator(Me.dgInventar, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgInventar.Location = New System.Drawing.Point(4, 78)
        Me.dgInventar.MultiSelect = False
        Me.dgInventar.Name = "dgInventar"
        Me.dgInventar.RowHeadersVisible = False
        Me.dgInventar.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.hlp.SetShowHelp(Me.dgInventar, True)
        Me.dgInventar.Size = New System.Drawing.Size(763, 186)
        Me.dgInventar.TabIndex = 91
        '
        'colDel
        '
        Me.colDel.HeaderText = ""
        Me.colDel.Image = CType(resources.GetObject("colDel.Image"), System.Drawing.Image)
        Me.colDel.Name = "colDel"
        Me.colDel.Width = 40
        '
        'colName
        '
        Me.colName.DataPropertyName = "NAME"
        Me.colName.HeaderText = "Name"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colName.Width = 180
        '
        'colAbgeschlossen
        '
        Me.colAbgeschlossen.DataPropertyName = "Abschluss"
        Me.colAbgeschlossen.HeaderText = "Abgeschlossen"
        Me.colAbgeschlossen.Name = "colAbgeschlossen"
        Me.colAbgeschlossen.ReadOnly = True
        '
        'colLeermeldung
        '
        Me.colLeermeldung.DataPropertyName = "leermeldung"
        Me.colLeermeldung.HeaderText = "Leermeldung"
        Me.colLeermeldung.Name = "colLeermeldung"
        Me.colLeermeldung.ReadOnly = True
        Me.colLeermeldung.Width = 85
        '
        'colBetriebsinfo
        '
        Me.colBetriebsinfo.DataPropertyName = "betriebsinfo"
        Me.colBetriebsinfo.HeaderText = "Betriebsinformationen"
        Me.colBetriebsinfo.Name = "colBetriebsinfo"
        Me.colBetriebsinfo.ReadOnly = True
        Me.colBetriebsinfo.Width = 170
        '
        'colAnlageninfo
        '
        Me.colAnlageninfo.DataPropertyName = "sonstigeinfo"
        Me.colAnlageninfo.HeaderText = "Sonstige Informationen"
        Me.colAnlageninfo.Name = "colAnlageninfo"
        Me.colAnlageninfo.ReadOnly = True
        Me.colAnlageninfo.Width = 170
        '
        'colautoid
        '
        Me.colautoid.DataPropertyName = "id"
        Me.colautoid.HeaderText = "autoid"
        Me.colautoid.Name = "colautoid"
        Me.colautoid.ReadOnly = True
        Me.colautoid.Visible = False
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'lbUeberschrift
        '
        Me.lbUeberschrift.AutoSize = True
        Me.lbUeberschrift.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUeberschrift.Location = New System.Drawing.Point(3, 9)
        Me.lbUeberschrift.Margin = New System.Windows.Forms.Padding(3)
        Me.lbUeberschrift.Name = "lbUeberschrift"
        Me.lbUeberschrift.Size = New System.Drawing.Size(135, 16)
        Me.lbUeberschrift.TabIndex = 93
        Me.lbUeberschrift.Text = "Übersicht Berichte"
        '
        'cmdAdd
        '
        Me.hlp.SetHelpKeyword(Me.cmdAdd, "ms-its:hilfesystem.chm::/Liegenschaftsmanagement.chm::/Liegenschaftsmanagement.h" &
        "tm#LiegImmo")
        Me.hlp.SetHelpNavigator(Me.cmdAdd, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAdd.Location = New System.Drawing.Point(324, 48)
        Me.cmdAdd.Name = "cmdAdd"
        Me.hlp.SetShowHelp(Me.cmdAdd, True)
        Me.cmdAdd.Size = New System.Drawing.Size(90, 24)
        Me.cmdAdd.TabIndex = 94
        Me.cmdAdd.Text = "hinzufügen"
        Me.cmdAdd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.AccentColor
        Me.Panel2.Location = New System.Drawing.Point(4, 31)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(763, 3)
        Me.Panel2.TabIndex = 96
        '
        'cmbQuartal
        '
        Me.cmbQuartal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbQuartal.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbQuartal, "ms-its:hilfesystem.chm::/Liegenschaftsmanagement.chm::/Liegenschaftsmanagement.h" &
        "tm#LiegImmo")
        Me.hlp.SetHelpNavigator(Me.cmbQuartal, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbQuartal.Items.AddRange(New Object() {"1. Quartal", "2. Quartal", "3. Quartal", "4. Quartal"})
        Me.cmbQuartal.Location = New System.Drawing.Point(196, 51)
        Me.cmbQuartal.Name = "cmbQuartal"
        Me.hlp.SetShowHelp(Me.cmbQuartal, True)
        Me.cmbQuartal.Size = New System.Drawing.Size(86, 21)
        Me.cmbQuartal.TabIndex = 97
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(143, 54)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 98
        Me.Label1.Text = "Quartal :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 54)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 98
        Me.Label2.Text = "Jahr :"
        '
        'cmbJahr
        '
        Me.cmbJahr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbJahr.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbJahr, "ms-its:hilfesystem.chm::/Liegenschaftsmanagement.chm::/Liegenschaftsmanagement.h" &
        "tm#LiegImmo")
        Me.hlp.SetHelpNavigator(Me.cmbJahr, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbJahr.Location = New System.Drawing.Point(51, 51)
        Me.cmbJahr.Name = "cmbJahr"
        Me.hlp.SetShowHelp(Me.cmbJahr, True)
        Me.cmbJahr.Size = New System.Drawing.Size(86, 21)
        Me.cmbJahr.TabIndex = 99
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(727, 2)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(31, 23)
        Me.cmdHelp.TabIndex = 100
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "id"
        Me.DataGridViewTextBoxColumn1.HeaderText = "autoid"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = ""
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'cmnuAdmin
        '
        Me.cmnuAdmin.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbschlussAufheben})
        Me.cmnuAdmin.Name = "cmnuAdmin"
        Me.cmnuAdmin.Size = New System.Drawing.Size(181, 26)
        '
        'mnuAbschlussAufheben
        '
        Me.mnuAbschlussAufheben.Name = "mnuAbschlussAufheben"
        Me.mnuAbschlussAufheben.Size = New System.Drawing.Size(180, 22)
        Me.mnuAbschlussAufheben.Text = "Abschluss aufheben"
        '
        'ucInventarUebersicht
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgInventar)
        Me.Controls.Add(Me.lbUeberschrift)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmbQuartal)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbJahr)
        Me.Name = "ucInventarUebersicht"
        Me.Size = New System.Drawing.Size(772, 269)
        CType(Me.dgInventar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuAdmin.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgInventar As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents lbUeberschrift As System.Windows.Forms.Label
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmbQuartal As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbJahr As System.Windows.Forms.ComboBox
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
    Friend WithEvents colDel As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colName As TORTERIO.TORTERIO_LinkColumn
    Friend WithEvents colAbgeschlossen As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colLeermeldung As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colBetriebsinfo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAnlageninfo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colautoid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmnuAdmin As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAbschlussAufheben As System.Windows.Forms.ToolStripMenuItem

End Class
