<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPaperDoll
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lstMinID = New System.Windows.Forms.ListBox()
        Me.lstMinQL = New System.Windows.Forms.ListBox()
        Me.lstMaxID = New System.Windows.Forms.ListBox()
        Me.lstMaxQL = New System.Windows.Forms.ListBox()
        Me.lstIcons = New System.Windows.Forms.ListBox()
        Me.ttECForm = New System.Windows.Forms.ToolTip(Me.components)
        Me.listModifies = New System.Windows.Forms.ListBox()
        Me.lblWorking = New System.Windows.Forms.Label()
        Me.gbArmour = New System.Windows.Forms.GroupBox()
        Me.tlpControls1 = New System.Windows.Forms.TableLayoutPanel()
        Me.flpControls1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmdQL = New System.Windows.Forms.Button()
        Me.nudQL = New System.Windows.Forms.NumericUpDown()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblQL = New System.Windows.Forms.Label()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.chkReqs = New System.Windows.Forms.CheckBox()
        Me.flpControls2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.chkFilterOnOff = New System.Windows.Forms.CheckBox()
        Me.lnkItemWebLink = New System.Windows.Forms.LinkLabel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.flpPaperDolls = New System.Windows.Forms.FlowLayoutPanel()
        Me.flowLists = New System.Windows.Forms.FlowLayoutPanel()
        Me.lstItems = New System.Windows.Forms.ListBox()
        Me.lstModifiers = New System.Windows.Forms.ListBox()
        Me.fplControls3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbModifies = New System.Windows.Forms.ComboBox()
        Me.gbWeapons = New System.Windows.Forms.GroupBox()
        Me.layoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpControls1.SuspendLayout()
        Me.flpControls1.SuspendLayout()
        CType(Me.nudQL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flpControls2.SuspendLayout()
        Me.flowLists.SuspendLayout()
        Me.fplControls3.SuspendLayout()
        Me.layoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstMinID
        '
        Me.lstMinID.ItemHeight = 16
        Me.lstMinID.Location = New System.Drawing.Point(6, 619)
        Me.lstMinID.Name = "lstMinID"
        Me.lstMinID.Size = New System.Drawing.Size(100, 52)
        Me.lstMinID.TabIndex = 10
        Me.lstMinID.Visible = False
        '
        'lstMinQL
        '
        Me.lstMinQL.ItemHeight = 16
        Me.lstMinQL.Location = New System.Drawing.Point(112, 619)
        Me.lstMinQL.Name = "lstMinQL"
        Me.lstMinQL.Size = New System.Drawing.Size(72, 52)
        Me.lstMinQL.TabIndex = 11
        Me.lstMinQL.Visible = False
        '
        'lstMaxID
        '
        Me.lstMaxID.ItemHeight = 16
        Me.lstMaxID.Location = New System.Drawing.Point(270, 619)
        Me.lstMaxID.Name = "lstMaxID"
        Me.lstMaxID.Size = New System.Drawing.Size(97, 52)
        Me.lstMaxID.TabIndex = 12
        Me.lstMaxID.Visible = False
        '
        'lstMaxQL
        '
        Me.lstMaxQL.ItemHeight = 16
        Me.lstMaxQL.Location = New System.Drawing.Point(373, 619)
        Me.lstMaxQL.Name = "lstMaxQL"
        Me.lstMaxQL.Size = New System.Drawing.Size(72, 52)
        Me.lstMaxQL.TabIndex = 13
        Me.lstMaxQL.Visible = False
        '
        'lstIcons
        '
        Me.lstIcons.ItemHeight = 16
        Me.lstIcons.Location = New System.Drawing.Point(190, 619)
        Me.lstIcons.Name = "lstIcons"
        Me.lstIcons.Size = New System.Drawing.Size(72, 52)
        Me.lstIcons.TabIndex = 14
        Me.lstIcons.Visible = False
        '
        'listModifies
        '
        Me.listModifies.FormattingEnabled = True
        Me.listModifies.ItemHeight = 16
        Me.listModifies.Location = New System.Drawing.Point(451, 619)
        Me.listModifies.Name = "listModifies"
        Me.listModifies.Size = New System.Drawing.Size(200, 52)
        Me.listModifies.TabIndex = 27
        Me.listModifies.Visible = False
        '
        'lblWorking
        '
        Me.lblWorking.AutoSize = True
        Me.lblWorking.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblWorking.Location = New System.Drawing.Point(489, 344)
        Me.lblWorking.Name = "lblWorking"
        Me.lblWorking.Size = New System.Drawing.Size(0, 17)
        Me.lblWorking.TabIndex = 29
        '
        'gbArmour
        '
        Me.gbArmour.AutoSize = True
        Me.gbArmour.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.gbArmour.BackColor = System.Drawing.SystemColors.Control
        Me.gbArmour.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbArmour.Location = New System.Drawing.Point(183, 6)
        Me.gbArmour.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.gbArmour.MinimumSize = New System.Drawing.Size(174, 308)
        Me.gbArmour.Name = "gbArmour"
        Me.gbArmour.Padding = New System.Windows.Forms.Padding(3, 3, 9, 3)
        Me.layoutMain.SetRowSpan(Me.gbArmour, 2)
        Me.gbArmour.Size = New System.Drawing.Size(174, 308)
        Me.gbArmour.TabIndex = 20
        Me.gbArmour.TabStop = False
        Me.gbArmour.Text = "Armour"
        '
        'tlpControls1
        '
        Me.tlpControls1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.tlpControls1.AutoSize = True
        Me.tlpControls1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpControls1.ColumnCount = 1
        Me.tlpControls1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpControls1.Controls.Add(Me.flpControls1, 0, 1)
        Me.tlpControls1.Controls.Add(Me.cmdOK, 0, 0)
        Me.tlpControls1.Controls.Add(Me.lblQL, 0, 2)
        Me.tlpControls1.Controls.Add(Me.cmdClear, 0, 3)
        Me.tlpControls1.Controls.Add(Me.chkReqs, 0, 4)
        Me.tlpControls1.Location = New System.Drawing.Point(366, 3)
        Me.tlpControls1.MinimumSize = New System.Drawing.Size(127, 263)
        Me.tlpControls1.Name = "tlpControls1"
        Me.tlpControls1.RowCount = 5
        Me.tlpControls1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpControls1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpControls1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpControls1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpControls1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpControls1.Size = New System.Drawing.Size(127, 263)
        Me.tlpControls1.TabIndex = 32
        '
        'flpControls1
        '
        Me.flpControls1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpControls1.AutoSize = True
        Me.flpControls1.Controls.Add(Me.cmdQL)
        Me.flpControls1.Controls.Add(Me.nudQL)
        Me.flpControls1.Location = New System.Drawing.Point(3, 55)
        Me.flpControls1.Name = "flpControls1"
        Me.flpControls1.Size = New System.Drawing.Size(121, 32)
        Me.flpControls1.TabIndex = 33
        '
        'cmdQL
        '
        Me.cmdQL.Location = New System.Drawing.Point(3, 3)
        Me.cmdQL.Name = "cmdQL"
        Me.cmdQL.Size = New System.Drawing.Size(44, 23)
        Me.cmdQL.TabIndex = 16
        Me.cmdQL.Text = "QL"
        '
        'nudQL
        '
        Me.nudQL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudQL.Location = New System.Drawing.Point(53, 3)
        Me.nudQL.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.nudQL.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudQL.Name = "nudQL"
        Me.nudQL.Size = New System.Drawing.Size(58, 26)
        Me.nudQL.TabIndex = 8
        Me.nudQL.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.AutoSize = True
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(3, 3)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(121, 30)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "Allocate"
        '
        'lblQL
        '
        Me.lblQL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblQL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQL.Location = New System.Drawing.Point(3, 104)
        Me.lblQL.Name = "lblQL"
        Me.lblQL.Size = New System.Drawing.Size(121, 24)
        Me.lblQL.TabIndex = 9
        Me.lblQL.Text = "QL"
        '
        'cmdClear
        '
        Me.cmdClear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClear.AutoSize = True
        Me.cmdClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClear.Location = New System.Drawing.Point(3, 159)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(121, 30)
        Me.cmdClear.TabIndex = 6
        Me.cmdClear.Text = "Clear"
        '
        'chkReqs
        '
        Me.chkReqs.AutoSize = True
        Me.chkReqs.Checked = True
        Me.chkReqs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReqs.Location = New System.Drawing.Point(3, 211)
        Me.chkReqs.Name = "chkReqs"
        Me.chkReqs.Size = New System.Drawing.Size(114, 21)
        Me.chkReqs.TabIndex = 23
        Me.chkReqs.Text = "Check Reqs?"
        Me.chkReqs.UseVisualStyleBackColor = True
        '
        'flpControls2
        '
        Me.flpControls2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpControls2.AutoSize = True
        Me.flpControls2.Controls.Add(Me.Label1)
        Me.flpControls2.Controls.Add(Me.txtFilter)
        Me.flpControls2.Controls.Add(Me.chkFilterOnOff)
        Me.flpControls2.Controls.Add(Me.lnkItemWebLink)
        Me.flpControls2.Location = New System.Drawing.Point(503, 320)
        Me.flpControls2.Margin = New System.Windows.Forms.Padding(3, 12, 3, 3)
        Me.flpControls2.Name = "flpControls2"
        Me.flpControls2.Size = New System.Drawing.Size(550, 33)
        Me.flpControls2.TabIndex = 33
        Me.flpControls2.WrapContents = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.MinimumSize = New System.Drawing.Size(103, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 17)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Filter (Name)   "
        '
        'txtFilter
        '
        Me.txtFilter.Location = New System.Drawing.Point(112, 3)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(220, 22)
        Me.txtFilter.TabIndex = 21
        '
        'chkFilterOnOff
        '
        Me.chkFilterOnOff.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkFilterOnOff.AutoSize = True
        Me.chkFilterOnOff.Location = New System.Drawing.Point(338, 3)
        Me.chkFilterOnOff.Name = "chkFilterOnOff"
        Me.chkFilterOnOff.Size = New System.Drawing.Size(49, 27)
        Me.chkFilterOnOff.TabIndex = 28
        Me.chkFilterOnOff.Text = "Filter"
        Me.chkFilterOnOff.UseVisualStyleBackColor = True
        '
        'lnkItemWebLink
        '
        Me.lnkItemWebLink.AutoSize = True
        Me.lnkItemWebLink.Location = New System.Drawing.Point(393, 0)
        Me.lnkItemWebLink.Name = "lnkItemWebLink"
        Me.lnkItemWebLink.Size = New System.Drawing.Size(151, 17)
        Me.lnkItemWebLink.TabIndex = 31
        Me.lnkItemWebLink.TabStop = True
        Me.lnkItemWebLink.Text = "AOItems.com Item Link"
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmdClose.AutoSize = True
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.Location = New System.Drawing.Point(9, 369)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(9, 6, 6, 6)
        Me.cmdClose.MinimumSize = New System.Drawing.Size(80, 27)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 27)
        Me.cmdClose.TabIndex = 15
        Me.cmdClose.Text = "Close"
        '
        'flpPaperDolls
        '
        Me.flpPaperDolls.AutoSize = True
        Me.flpPaperDolls.Location = New System.Drawing.Point(363, 359)
        Me.flpPaperDolls.Name = "flpPaperDolls"
        Me.flpPaperDolls.Size = New System.Drawing.Size(0, 0)
        Me.flpPaperDolls.TabIndex = 36
        '
        'flowLists
        '
        Me.flowLists.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flowLists.AutoSize = True
        Me.flowLists.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flowLists.Controls.Add(Me.lstItems)
        Me.flowLists.Controls.Add(Me.lstModifiers)
        Me.flowLists.Location = New System.Drawing.Point(503, 3)
        Me.flowLists.Name = "flowLists"
        Me.flowLists.Size = New System.Drawing.Size(550, 302)
        Me.flowLists.TabIndex = 36
        Me.flowLists.WrapContents = False
        '
        'lstItems
        '
        Me.lstItems.ItemHeight = 16
        Me.lstItems.Location = New System.Drawing.Point(3, 3)
        Me.lstItems.MinimumSize = New System.Drawing.Size(273, 296)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(273, 292)
        Me.lstItems.TabIndex = 5
        '
        'lstModifiers
        '
        Me.lstModifiers.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstModifiers.FormattingEnabled = True
        Me.lstModifiers.ItemHeight = 16
        Me.lstModifiers.Location = New System.Drawing.Point(282, 3)
        Me.lstModifiers.MinimumSize = New System.Drawing.Size(203, 296)
        Me.lstModifiers.Name = "lstModifiers"
        Me.lstModifiers.Size = New System.Drawing.Size(246, 292)
        Me.lstModifiers.TabIndex = 30
        '
        'fplControls3
        '
        Me.fplControls3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fplControls3.AutoSize = True
        Me.fplControls3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.fplControls3.Controls.Add(Me.Label2)
        Me.fplControls3.Controls.Add(Me.cmbModifies)
        Me.fplControls3.Location = New System.Drawing.Point(503, 362)
        Me.fplControls3.Margin = New System.Windows.Forms.Padding(3, 6, 3, 12)
        Me.fplControls3.Name = "fplControls3"
        Me.fplControls3.Size = New System.Drawing.Size(550, 30)
        Me.fplControls3.TabIndex = 34
        Me.fplControls3.WrapContents = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.MinimumSize = New System.Drawing.Size(103, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 17)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Filter (Modifier)"
        '
        'cmbModifies
        '
        Me.cmbModifies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbModifies.FormattingEnabled = True
        Me.cmbModifies.Location = New System.Drawing.Point(112, 3)
        Me.cmbModifies.Name = "cmbModifies"
        Me.cmbModifies.Size = New System.Drawing.Size(223, 24)
        Me.cmbModifies.TabIndex = 25
        '
        'gbWeapons
        '
        Me.gbWeapons.AutoSize = True
        Me.gbWeapons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.gbWeapons.BackColor = System.Drawing.SystemColors.Control
        Me.gbWeapons.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbWeapons.Location = New System.Drawing.Point(3, 6)
        Me.gbWeapons.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.gbWeapons.MinimumSize = New System.Drawing.Size(174, 308)
        Me.gbWeapons.Name = "gbWeapons"
        Me.gbWeapons.Padding = New System.Windows.Forms.Padding(3, 3, 9, 3)
        Me.layoutMain.SetRowSpan(Me.gbWeapons, 2)
        Me.gbWeapons.Size = New System.Drawing.Size(174, 308)
        Me.gbWeapons.TabIndex = 19
        Me.gbWeapons.TabStop = False
        Me.gbWeapons.Text = "Weapons"
        '
        'layoutMain
        '
        Me.layoutMain.AutoSize = True
        Me.layoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.layoutMain.ColumnCount = 4
        Me.layoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.layoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.layoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 140.0!))
        Me.layoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.layoutMain.Controls.Add(Me.fplControls3, 3, 2)
        Me.layoutMain.Controls.Add(Me.flowLists, 3, 0)
        Me.layoutMain.Controls.Add(Me.flpControls2, 3, 1)
        Me.layoutMain.Controls.Add(Me.tlpControls1, 2, 0)
        Me.layoutMain.Controls.Add(Me.gbArmour, 1, 0)
        Me.layoutMain.Controls.Add(Me.flpPaperDolls, 2, 2)
        Me.layoutMain.Controls.Add(Me.gbWeapons, 0, 0)
        Me.layoutMain.Controls.Add(Me.cmdClose, 0, 2)
        Me.layoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutMain.Location = New System.Drawing.Point(0, 0)
        Me.layoutMain.Margin = New System.Windows.Forms.Padding(4)
        Me.layoutMain.Name = "layoutMain"
        Me.layoutMain.RowCount = 3
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.layoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.layoutMain.Size = New System.Drawing.Size(1056, 410)
        Me.layoutMain.TabIndex = 37
        '
        'frmPaperDoll
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1056, 410)
        Me.ControlBox = False
        Me.Controls.Add(Me.layoutMain)
        Me.Controls.Add(Me.lblWorking)
        Me.Controls.Add(Me.listModifies)
        Me.Controls.Add(Me.lstIcons)
        Me.Controls.Add(Me.lstMaxQL)
        Me.Controls.Add(Me.lstMaxID)
        Me.Controls.Add(Me.lstMinQL)
        Me.Controls.Add(Me.lstMinID)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPaperDoll"
        Me.Text = "Equipment Configurator"
        Me.tlpControls1.ResumeLayout(False)
        Me.tlpControls1.PerformLayout()
        Me.flpControls1.ResumeLayout(False)
        CType(Me.nudQL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flpControls2.ResumeLayout(False)
        Me.flpControls2.PerformLayout()
        Me.flowLists.ResumeLayout(False)
        Me.fplControls3.ResumeLayout(False)
        Me.fplControls3.PerformLayout()
        Me.layoutMain.ResumeLayout(False)
        Me.layoutMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstMinID As System.Windows.Forms.ListBox
    Friend WithEvents lstMinQL As System.Windows.Forms.ListBox
    Friend WithEvents lstMaxID As System.Windows.Forms.ListBox
    Friend WithEvents lstMaxQL As System.Windows.Forms.ListBox
    Friend WithEvents lstIcons As System.Windows.Forms.ListBox
    Friend WithEvents pbWpn01 As System.Windows.Forms.PictureBox
    Friend WithEvents ttECForm As System.Windows.Forms.ToolTip
    Friend WithEvents listModifies As System.Windows.Forms.ListBox
    Friend WithEvents gbArmour As System.Windows.Forms.GroupBox
    Friend WithEvents tlpControls1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents flpControls1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmdQL As System.Windows.Forms.Button
    Friend WithEvents nudQL As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblQL As System.Windows.Forms.Label
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents chkReqs As System.Windows.Forms.CheckBox
    Friend WithEvents flpControls2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents chkFilterOnOff As System.Windows.Forms.CheckBox
    Friend WithEvents lnkItemWebLink As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents flpPaperDolls As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents flowLists As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lstItems As System.Windows.Forms.ListBox
    Friend WithEvents lstModifiers As System.Windows.Forms.ListBox
    Friend WithEvents fplControls3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbModifies As System.Windows.Forms.ComboBox
    Friend WithEvents gbWeapons As System.Windows.Forms.GroupBox
    Friend WithEvents layoutMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblWorking As System.Windows.Forms.Label

End Class
