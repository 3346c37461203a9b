Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.tabControls = New System.Windows.Forms.TabControl()
        Me.tabAttr = New System.Windows.Forms.TabPage()
        Me.lblAbilitiesOrg = New System.Windows.Forms.Label()
        Me.lblAbilitiesPerk = New System.Windows.Forms.Label()
        Me.lblAbilitiesIP = New System.Windows.Forms.Label()
        Me.lblAbilitiesImp = New System.Windows.Forms.Label()
        Me.lblAbilitiesBuff = New System.Windows.Forms.Label()
        Me.lblAbilitiesEquip = New System.Windows.Forms.Label()
        Me.tabSkills1 = New System.Windows.Forms.TabPage()
        Me.lblBodyOrg = New System.Windows.Forms.Label()
        Me.lblBodyPerk = New System.Windows.Forms.Label()
        Me.lblBodyIP = New System.Windows.Forms.Label()
        Me.lblBodyImp = New System.Windows.Forms.Label()
        Me.lblBodyBuff = New System.Windows.Forms.Label()
        Me.lblBodyEquip = New System.Windows.Forms.Label()
        Me.tabSkills2 = New System.Windows.Forms.TabPage()
        Me.lblMeleeOrg = New System.Windows.Forms.Label()
        Me.lblMeleePerk = New System.Windows.Forms.Label()
        Me.lblMeleeIP = New System.Windows.Forms.Label()
        Me.lblMeleeImp = New System.Windows.Forms.Label()
        Me.lblMeleeBuff = New System.Windows.Forms.Label()
        Me.lblMeleeEquip = New System.Windows.Forms.Label()
        Me.tabSkills3 = New System.Windows.Forms.TabPage()
        Me.lblMeleeSpecOrg = New System.Windows.Forms.Label()
        Me.lblMeleeSpecPerk = New System.Windows.Forms.Label()
        Me.lblMeleeSpecIP = New System.Windows.Forms.Label()
        Me.lblMeleeSpecImp = New System.Windows.Forms.Label()
        Me.lblMeleeSpecBuff = New System.Windows.Forms.Label()
        Me.lblMeleeSpecEquip = New System.Windows.Forms.Label()
        Me.tabSkills4 = New System.Windows.Forms.TabPage()
        Me.lblRangedOrg = New System.Windows.Forms.Label()
        Me.lblRangedPerk = New System.Windows.Forms.Label()
        Me.lblRangedIP = New System.Windows.Forms.Label()
        Me.lblRangedImp = New System.Windows.Forms.Label()
        Me.lblRangedBuff = New System.Windows.Forms.Label()
        Me.lblRangedEquip = New System.Windows.Forms.Label()
        Me.tabSkills5 = New System.Windows.Forms.TabPage()
        Me.lblRangeSpecOrg = New System.Windows.Forms.Label()
        Me.lblRangeSpecPerk = New System.Windows.Forms.Label()
        Me.lblRangeSpecIP = New System.Windows.Forms.Label()
        Me.lblRangeSpecImp = New System.Windows.Forms.Label()
        Me.lblRangeSpecBuff = New System.Windows.Forms.Label()
        Me.lblRangeSpecEquip = New System.Windows.Forms.Label()
        Me.tabSkills6 = New System.Windows.Forms.TabPage()
        Me.lblNanoOrg = New System.Windows.Forms.Label()
        Me.lblNanoPerk = New System.Windows.Forms.Label()
        Me.lblNanoIP = New System.Windows.Forms.Label()
        Me.lblNanoImp = New System.Windows.Forms.Label()
        Me.lblNanoBuff = New System.Windows.Forms.Label()
        Me.lblNanoEquip = New System.Windows.Forms.Label()
        Me.tabSkills7 = New System.Windows.Forms.TabPage()
        Me.lblExploreOrg = New System.Windows.Forms.Label()
        Me.lblExplorePerk = New System.Windows.Forms.Label()
        Me.lblExploreIP = New System.Windows.Forms.Label()
        Me.lblExploreImp = New System.Windows.Forms.Label()
        Me.lblExploreBuff = New System.Windows.Forms.Label()
        Me.lblExploreEquip = New System.Windows.Forms.Label()
        Me.tabSkills8 = New System.Windows.Forms.TabPage()
        Me.lblCombatOrg = New System.Windows.Forms.Label()
        Me.lblCombatPerk = New System.Windows.Forms.Label()
        Me.lblCombatIP = New System.Windows.Forms.Label()
        Me.lblCombatImp = New System.Windows.Forms.Label()
        Me.lblCombatBuff = New System.Windows.Forms.Label()
        Me.lblCombatEquip = New System.Windows.Forms.Label()
        Me.tabSkills9 = New System.Windows.Forms.TabPage()
        Me.lblTradeOrg = New System.Windows.Forms.Label()
        Me.lblTradePerk = New System.Windows.Forms.Label()
        Me.lblTradeIP = New System.Windows.Forms.Label()
        Me.lblTradeImp = New System.Windows.Forms.Label()
        Me.lblTradeBuff = New System.Windows.Forms.Label()
        Me.lblTradeEquip = New System.Windows.Forms.Label()
        Me.tabSkills10 = New System.Windows.Forms.TabPage()
        Me.lblLegacyOrg = New System.Windows.Forms.Label()
        Me.lblLegacyPerk = New System.Windows.Forms.Label()
        Me.lblLegacyIP = New System.Windows.Forms.Label()
        Me.lblLegacyImp = New System.Windows.Forms.Label()
        Me.lblLegacyBuff = New System.Windows.Forms.Label()
        Me.lblLegacyEquip = New System.Windows.Forms.Label()
        Me.tabPerks = New System.Windows.Forms.TabPage()
        Me.lblPerkPoints = New System.Windows.Forms.Label()
        Me.lblPerkList = New System.Windows.Forms.Label()
        Me.lstPerks = New System.Windows.Forms.ListBox()
        Me.tabAIPerks = New System.Windows.Forms.TabPage()
        Me.lblAIPerks = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.nudAlienTitle = New System.Windows.Forms.NumericUpDown()
        Me.lstAIPerks = New System.Windows.Forms.ListBox()
        Me.tabResearch = New System.Windows.Forms.TabPage()
        Me.lstResearch = New System.Windows.Forms.ListBox()
        Me.tabOthers = New System.Windows.Forms.TabPage()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.miFile = New System.Windows.Forms.MenuItem()
        Me.meOpen = New System.Windows.Forms.MenuItem()
        Me.meOpenRawData = New System.Windows.Forms.MenuItem()
        Me.meSave = New System.Windows.Forms.MenuItem()
        Me.meSaveAs = New System.Windows.Forms.MenuItem()
        Me.mePrintPreview = New System.Windows.Forms.MenuItem()
        Me.mePrint = New System.Windows.Forms.MenuItem()
        Me.meExit = New System.Windows.Forms.MenuItem()
        Me.miEdit = New System.Windows.Forms.MenuItem()
        Me.meReset = New System.Windows.Forms.MenuItem()
        Me.meMaxAttr = New System.Windows.Forms.MenuItem()
        Me.miLogging = New System.Windows.Forms.MenuItem()
        Me.meLoggingToggle = New System.Windows.Forms.MenuItem()
        Me.miBuffs = New System.Windows.Forms.MenuItem()
        Me.meClearBuff = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.meManageBuffs = New System.Windows.Forms.MenuItem()
        Me.miPerks = New System.Windows.Forms.MenuItem()
        Me.meClearPerks = New System.Windows.Forms.MenuItem()
        Me.meLoadPerks = New System.Windows.Forms.MenuItem()
        Me.meSavePerks = New System.Windows.Forms.MenuItem()
        Me.miEquipment = New System.Windows.Forms.MenuItem()
        Me.meEquipConfig = New System.Windows.Forms.MenuItem()
        Me.meImplantConfig = New System.Windows.Forms.MenuItem()
        Me.miOrgs = New System.Windows.Forms.MenuItem()
        Me.meClearMisc = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.meManageMisc = New System.Windows.Forms.MenuItem()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.meLoadMisc = New System.Windows.Forms.MenuItem()
        Me.meSaveMisc = New System.Windows.Forms.MenuItem()
        Me.miHelp = New System.Windows.Forms.MenuItem()
        Me.meAbout = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.meResetIH = New System.Windows.Forms.MenuItem()
        Me.meResetBC = New System.Windows.Forms.MenuItem()
        Me.fdOpen = New System.Windows.Forms.OpenFileDialog()
        Me.fdSave = New System.Windows.Forms.SaveFileDialog()
        Me.sePrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.fdSaveBuff = New System.Windows.Forms.SaveFileDialog()
        Me.fdOpenImp = New System.Windows.Forms.OpenFileDialog()
        Me.fdSaveImp = New System.Windows.Forms.SaveFileDialog()
        Me.fdOpenEqu = New System.Windows.Forms.OpenFileDialog()
        Me.fdSaveEqu = New System.Windows.Forms.SaveFileDialog()
        Me.fdOpenPerk = New System.Windows.Forms.OpenFileDialog()
        Me.fdSavePerk = New System.Windows.Forms.SaveFileDialog()
        Me.fdOpenMisc = New System.Windows.Forms.OpenFileDialog()
        Me.fdSaveMisc = New System.Windows.Forms.SaveFileDialog()
        Me.sbInfo = New System.Windows.Forms.StatusBar()
        Me.fdOpenRawData = New System.Windows.Forms.OpenFileDialog()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudLevel = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbProf = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbBreed = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblIP = New System.Windows.Forms.Label()
        Me.tabControls.SuspendLayout()
        Me.tabAttr.SuspendLayout()
        Me.tabSkills1.SuspendLayout()
        Me.tabSkills2.SuspendLayout()
        Me.tabSkills3.SuspendLayout()
        Me.tabSkills4.SuspendLayout()
        Me.tabSkills5.SuspendLayout()
        Me.tabSkills6.SuspendLayout()
        Me.tabSkills7.SuspendLayout()
        Me.tabSkills8.SuspendLayout()
        Me.tabSkills9.SuspendLayout()
        Me.tabSkills10.SuspendLayout()
        Me.tabPerks.SuspendLayout()
        Me.tabAIPerks.SuspendLayout()
        CType(Me.nudAlienTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabResearch.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.nudLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabControls
        '
        Me.tabControls.Controls.Add(Me.tabAttr)
        Me.tabControls.Controls.Add(Me.tabSkills1)
        Me.tabControls.Controls.Add(Me.tabSkills2)
        Me.tabControls.Controls.Add(Me.tabSkills3)
        Me.tabControls.Controls.Add(Me.tabSkills4)
        Me.tabControls.Controls.Add(Me.tabSkills5)
        Me.tabControls.Controls.Add(Me.tabSkills6)
        Me.tabControls.Controls.Add(Me.tabSkills7)
        Me.tabControls.Controls.Add(Me.tabSkills8)
        Me.tabControls.Controls.Add(Me.tabSkills9)
        Me.tabControls.Controls.Add(Me.tabSkills10)
        Me.tabControls.Controls.Add(Me.tabPerks)
        Me.tabControls.Controls.Add(Me.tabAIPerks)
        Me.tabControls.Controls.Add(Me.tabResearch)
        Me.tabControls.Controls.Add(Me.tabOthers)
        Me.tabControls.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabControls.Location = New System.Drawing.Point(8, 40)
        Me.tabControls.Name = "tabControls"
        Me.tabControls.SelectedIndex = 0
        Me.tabControls.Size = New System.Drawing.Size(912, 456)
        Me.tabControls.TabIndex = 0
        '
        'tabAttr
        '
        Me.tabAttr.Controls.Add(Me.lblAbilitiesOrg)
        Me.tabAttr.Controls.Add(Me.lblAbilitiesPerk)
        Me.tabAttr.Controls.Add(Me.lblAbilitiesIP)
        Me.tabAttr.Controls.Add(Me.lblAbilitiesImp)
        Me.tabAttr.Controls.Add(Me.lblAbilitiesBuff)
        Me.tabAttr.Controls.Add(Me.lblAbilitiesEquip)
        Me.tabAttr.Location = New System.Drawing.Point(4, 23)
        Me.tabAttr.Name = "tabAttr"
        Me.tabAttr.Size = New System.Drawing.Size(904, 429)
        Me.tabAttr.TabIndex = 0
        Me.tabAttr.Text = "Abilities"
        '
        'lblAbilitiesOrg
        '
        Me.lblAbilitiesOrg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbilitiesOrg.Location = New System.Drawing.Point(552, 4)
        Me.lblAbilitiesOrg.Name = "lblAbilitiesOrg"
        Me.lblAbilitiesOrg.Size = New System.Drawing.Size(44, 26)
        Me.lblAbilitiesOrg.TabIndex = 12
        Me.lblAbilitiesOrg.Text = "Org"
        Me.lblAbilitiesOrg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAbilitiesPerk
        '
        Me.lblAbilitiesPerk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbilitiesPerk.Location = New System.Drawing.Point(496, 4)
        Me.lblAbilitiesPerk.Name = "lblAbilitiesPerk"
        Me.lblAbilitiesPerk.Size = New System.Drawing.Size(44, 26)
        Me.lblAbilitiesPerk.TabIndex = 11
        Me.lblAbilitiesPerk.Text = "Perk"
        Me.lblAbilitiesPerk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAbilitiesIP
        '
        Me.lblAbilitiesIP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbilitiesIP.Location = New System.Drawing.Point(272, 4)
        Me.lblAbilitiesIP.Name = "lblAbilitiesIP"
        Me.lblAbilitiesIP.Size = New System.Drawing.Size(44, 26)
        Me.lblAbilitiesIP.TabIndex = 6
        Me.lblAbilitiesIP.Text = "IP"
        Me.lblAbilitiesIP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAbilitiesImp
        '
        Me.lblAbilitiesImp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbilitiesImp.Location = New System.Drawing.Point(328, 4)
        Me.lblAbilitiesImp.Name = "lblAbilitiesImp"
        Me.lblAbilitiesImp.Size = New System.Drawing.Size(44, 26)
        Me.lblAbilitiesImp.TabIndex = 5
        Me.lblAbilitiesImp.Text = "Imp"
        Me.lblAbilitiesImp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAbilitiesBuff
        '
        Me.lblAbilitiesBuff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbilitiesBuff.Location = New System.Drawing.Point(384, 4)
        Me.lblAbilitiesBuff.Name = "lblAbilitiesBuff"
        Me.lblAbilitiesBuff.Size = New System.Drawing.Size(44, 26)
        Me.lblAbilitiesBuff.TabIndex = 4
        Me.lblAbilitiesBuff.Text = "Buff"
        Me.lblAbilitiesBuff.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAbilitiesEquip
        '
        Me.lblAbilitiesEquip.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbilitiesEquip.Location = New System.Drawing.Point(440, 4)
        Me.lblAbilitiesEquip.Name = "lblAbilitiesEquip"
        Me.lblAbilitiesEquip.Size = New System.Drawing.Size(44, 26)
        Me.lblAbilitiesEquip.TabIndex = 3
        Me.lblAbilitiesEquip.Text = "Equip"
        Me.lblAbilitiesEquip.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tabSkills1
        '
        Me.tabSkills1.Controls.Add(Me.lblBodyOrg)
        Me.tabSkills1.Controls.Add(Me.lblBodyPerk)
        Me.tabSkills1.Controls.Add(Me.lblBodyIP)
        Me.tabSkills1.Controls.Add(Me.lblBodyImp)
        Me.tabSkills1.Controls.Add(Me.lblBodyBuff)
        Me.tabSkills1.Controls.Add(Me.lblBodyEquip)
        Me.tabSkills1.Location = New System.Drawing.Point(4, 23)
        Me.tabSkills1.Name = "tabSkills1"
        Me.tabSkills1.Size = New System.Drawing.Size(904, 429)
        Me.tabSkills1.TabIndex = 1
        Me.tabSkills1.Text = "Body & Def."
        '
        'lblBodyOrg
        '
        Me.lblBodyOrg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBodyOrg.Location = New System.Drawing.Point(552, 4)
        Me.lblBodyOrg.Name = "lblBodyOrg"
        Me.lblBodyOrg.Size = New System.Drawing.Size(44, 26)
        Me.lblBodyOrg.TabIndex = 13
        Me.lblBodyOrg.Text = "Org"
        Me.lblBodyOrg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBodyPerk
        '
        Me.lblBodyPerk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBodyPerk.Location = New System.Drawing.Point(496, 4)
        Me.lblBodyPerk.Name = "lblBodyPerk"
        Me.lblBodyPerk.Size = New System.Drawing.Size(44, 26)
        Me.lblBodyPerk.TabIndex = 12
        Me.lblBodyPerk.Text = "Perk"
        Me.lblBodyPerk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBodyIP
        '
        Me.lblBodyIP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBodyIP.Location = New System.Drawing.Point(272, 4)
        Me.lblBodyIP.Name = "lblBodyIP"
        Me.lblBodyIP.Size = New System.Drawing.Size(44, 26)
        Me.lblBodyIP.TabIndex = 10
        Me.lblBodyIP.Text = "IP"
        Me.lblBodyIP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBodyImp
        '
        Me.lblBodyImp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBodyImp.Location = New System.Drawing.Point(328, 4)
        Me.lblBodyImp.Name = "lblBodyImp"
        Me.lblBodyImp.Size = New System.Drawing.Size(44, 26)
        Me.lblBodyImp.TabIndex = 9
        Me.lblBodyImp.Text = "Imp"
        Me.lblBodyImp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBodyBuff
        '
        Me.lblBodyBuff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBodyBuff.Location = New System.Drawing.Point(384, 4)
        Me.lblBodyBuff.Name = "lblBodyBuff"
        Me.lblBodyBuff.Size = New System.Drawing.Size(44, 26)
        Me.lblBodyBuff.TabIndex = 8
        Me.lblBodyBuff.Text = "Buff"
        Me.lblBodyBuff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBodyEquip
        '
        Me.lblBodyEquip.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBodyEquip.Location = New System.Drawing.Point(440, 4)
        Me.lblBodyEquip.Name = "lblBodyEquip"
        Me.lblBodyEquip.Size = New System.Drawing.Size(44, 26)
        Me.lblBodyEquip.TabIndex = 7
        Me.lblBodyEquip.Text = "Equip"
        Me.lblBodyEquip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabSkills2
        '
        Me.tabSkills2.Controls.Add(Me.lblMeleeOrg)
        Me.tabSkills2.Controls.Add(Me.lblMeleePerk)
        Me.tabSkills2.Controls.Add(Me.lblMeleeIP)
        Me.tabSkills2.Controls.Add(Me.lblMeleeImp)
        Me.tabSkills2.Controls.Add(Me.lblMeleeBuff)
        Me.tabSkills2.Controls.Add(Me.lblMeleeEquip)
        Me.tabSkills2.Location = New System.Drawing.Point(4, 23)
        Me.tabSkills2.Name = "tabSkills2"
        Me.tabSkills2.Size = New System.Drawing.Size(904, 429)
        Me.tabSkills2.TabIndex = 2
        Me.tabSkills2.Text = "Melee Wpns."
        '
        'lblMeleeOrg
        '
        Me.lblMeleeOrg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeleeOrg.Location = New System.Drawing.Point(552, 4)
        Me.lblMeleeOrg.Name = "lblMeleeOrg"
        Me.lblMeleeOrg.Size = New System.Drawing.Size(44, 26)
        Me.lblMeleeOrg.TabIndex = 14
        Me.lblMeleeOrg.Text = "Org"
        Me.lblMeleeOrg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMeleePerk
        '
        Me.lblMeleePerk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeleePerk.Location = New System.Drawing.Point(496, 4)
        Me.lblMeleePerk.Name = "lblMeleePerk"
        Me.lblMeleePerk.Size = New System.Drawing.Size(44, 26)
        Me.lblMeleePerk.TabIndex = 12
        Me.lblMeleePerk.Text = "Perk"
        Me.lblMeleePerk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMeleeIP
        '
        Me.lblMeleeIP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeleeIP.Location = New System.Drawing.Point(272, 4)
        Me.lblMeleeIP.Name = "lblMeleeIP"
        Me.lblMeleeIP.Size = New System.Drawing.Size(44, 26)
        Me.lblMeleeIP.TabIndex = 10
        Me.lblMeleeIP.Text = "IP"
        Me.lblMeleeIP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMeleeImp
        '
        Me.lblMeleeImp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeleeImp.Location = New System.Drawing.Point(328, 4)
        Me.lblMeleeImp.Name = "lblMeleeImp"
        Me.lblMeleeImp.Size = New System.Drawing.Size(44, 26)
        Me.lblMeleeImp.TabIndex = 9
        Me.lblMeleeImp.Text = "Imp"
        Me.lblMeleeImp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMeleeBuff
        '
        Me.lblMeleeBuff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeleeBuff.Location = New System.Drawing.Point(384, 4)
        Me.lblMeleeBuff.Name = "lblMeleeBuff"
        Me.lblMeleeBuff.Size = New System.Drawing.Size(44, 26)
        Me.lblMeleeBuff.TabIndex = 8
        Me.lblMeleeBuff.Text = "Buff"
        Me.lblMeleeBuff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMeleeEquip
        '
        Me.lblMeleeEquip.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeleeEquip.Location = New System.Drawing.Point(440, 4)
        Me.lblMeleeEquip.Name = "lblMeleeEquip"
        Me.lblMeleeEquip.Size = New System.Drawing.Size(44, 26)
        Me.lblMeleeEquip.TabIndex = 7
        Me.lblMeleeEquip.Text = "Equip"
        Me.lblMeleeEquip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabSkills3
        '
        Me.tabSkills3.Controls.Add(Me.lblMeleeSpecOrg)
        Me.tabSkills3.Controls.Add(Me.lblMeleeSpecPerk)
        Me.tabSkills3.Controls.Add(Me.lblMeleeSpecIP)
        Me.tabSkills3.Controls.Add(Me.lblMeleeSpecImp)
        Me.tabSkills3.Controls.Add(Me.lblMeleeSpecBuff)
        Me.tabSkills3.Controls.Add(Me.lblMeleeSpecEquip)
        Me.tabSkills3.Location = New System.Drawing.Point(4, 23)
        Me.tabSkills3.Name = "tabSkills3"
        Me.tabSkills3.Size = New System.Drawing.Size(904, 429)
        Me.tabSkills3.TabIndex = 3
        Me.tabSkills3.Text = "Melee Spec."
        '
        'lblMeleeSpecOrg
        '
        Me.lblMeleeSpecOrg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeleeSpecOrg.Location = New System.Drawing.Point(552, 4)
        Me.lblMeleeSpecOrg.Name = "lblMeleeSpecOrg"
        Me.lblMeleeSpecOrg.Size = New System.Drawing.Size(44, 26)
        Me.lblMeleeSpecOrg.TabIndex = 16
        Me.lblMeleeSpecOrg.Text = "Org"
        Me.lblMeleeSpecOrg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMeleeSpecPerk
        '
        Me.lblMeleeSpecPerk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeleeSpecPerk.Location = New System.Drawing.Point(496, 4)
        Me.lblMeleeSpecPerk.Name = "lblMeleeSpecPerk"
        Me.lblMeleeSpecPerk.Size = New System.Drawing.Size(44, 26)
        Me.lblMeleeSpecPerk.TabIndex = 15
        Me.lblMeleeSpecPerk.Text = "Perk"
        Me.lblMeleeSpecPerk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMeleeSpecIP
        '
        Me.lblMeleeSpecIP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeleeSpecIP.Location = New System.Drawing.Point(272, 4)
        Me.lblMeleeSpecIP.Name = "lblMeleeSpecIP"
        Me.lblMeleeSpecIP.Size = New System.Drawing.Size(44, 26)
        Me.lblMeleeSpecIP.TabIndex = 14
        Me.lblMeleeSpecIP.Text = "IP"
        Me.lblMeleeSpecIP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMeleeSpecImp
        '
        Me.lblMeleeSpecImp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeleeSpecImp.Location = New System.Drawing.Point(328, 4)
        Me.lblMeleeSpecImp.Name = "lblMeleeSpecImp"
        Me.lblMeleeSpecImp.Size = New System.Drawing.Size(44, 26)
        Me.lblMeleeSpecImp.TabIndex = 13
        Me.lblMeleeSpecImp.Text = "Imp"
        Me.lblMeleeSpecImp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMeleeSpecBuff
        '
        Me.lblMeleeSpecBuff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeleeSpecBuff.Location = New System.Drawing.Point(384, 4)
        Me.lblMeleeSpecBuff.Name = "lblMeleeSpecBuff"
        Me.lblMeleeSpecBuff.Size = New System.Drawing.Size(44, 26)
        Me.lblMeleeSpecBuff.TabIndex = 12
        Me.lblMeleeSpecBuff.Text = "Buff"
        Me.lblMeleeSpecBuff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMeleeSpecEquip
        '
        Me.lblMeleeSpecEquip.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeleeSpecEquip.Location = New System.Drawing.Point(440, 4)
        Me.lblMeleeSpecEquip.Name = "lblMeleeSpecEquip"
        Me.lblMeleeSpecEquip.Size = New System.Drawing.Size(44, 26)
        Me.lblMeleeSpecEquip.TabIndex = 11
        Me.lblMeleeSpecEquip.Text = "Equip"
        Me.lblMeleeSpecEquip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabSkills4
        '
        Me.tabSkills4.Controls.Add(Me.lblRangedOrg)
        Me.tabSkills4.Controls.Add(Me.lblRangedPerk)
        Me.tabSkills4.Controls.Add(Me.lblRangedIP)
        Me.tabSkills4.Controls.Add(Me.lblRangedImp)
        Me.tabSkills4.Controls.Add(Me.lblRangedBuff)
        Me.tabSkills4.Controls.Add(Me.lblRangedEquip)
        Me.tabSkills4.Location = New System.Drawing.Point(4, 23)
        Me.tabSkills4.Name = "tabSkills4"
        Me.tabSkills4.Size = New System.Drawing.Size(904, 429)
        Me.tabSkills4.TabIndex = 4
        Me.tabSkills4.Text = "Ranged Wpns."
        '
        'lblRangedOrg
        '
        Me.lblRangedOrg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangedOrg.Location = New System.Drawing.Point(552, 4)
        Me.lblRangedOrg.Name = "lblRangedOrg"
        Me.lblRangedOrg.Size = New System.Drawing.Size(44, 26)
        Me.lblRangedOrg.TabIndex = 16
        Me.lblRangedOrg.Text = "Org"
        Me.lblRangedOrg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRangedPerk
        '
        Me.lblRangedPerk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangedPerk.Location = New System.Drawing.Point(496, 4)
        Me.lblRangedPerk.Name = "lblRangedPerk"
        Me.lblRangedPerk.Size = New System.Drawing.Size(44, 26)
        Me.lblRangedPerk.TabIndex = 15
        Me.lblRangedPerk.Text = "Perk"
        Me.lblRangedPerk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRangedIP
        '
        Me.lblRangedIP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangedIP.Location = New System.Drawing.Point(272, 4)
        Me.lblRangedIP.Name = "lblRangedIP"
        Me.lblRangedIP.Size = New System.Drawing.Size(44, 26)
        Me.lblRangedIP.TabIndex = 14
        Me.lblRangedIP.Text = "IP"
        Me.lblRangedIP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRangedImp
        '
        Me.lblRangedImp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangedImp.Location = New System.Drawing.Point(328, 4)
        Me.lblRangedImp.Name = "lblRangedImp"
        Me.lblRangedImp.Size = New System.Drawing.Size(44, 26)
        Me.lblRangedImp.TabIndex = 13
        Me.lblRangedImp.Text = "Imp"
        Me.lblRangedImp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRangedBuff
        '
        Me.lblRangedBuff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangedBuff.Location = New System.Drawing.Point(384, 4)
        Me.lblRangedBuff.Name = "lblRangedBuff"
        Me.lblRangedBuff.Size = New System.Drawing.Size(44, 26)
        Me.lblRangedBuff.TabIndex = 12
        Me.lblRangedBuff.Text = "Buff"
        Me.lblRangedBuff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRangedEquip
        '
        Me.lblRangedEquip.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangedEquip.Location = New System.Drawing.Point(440, 4)
        Me.lblRangedEquip.Name = "lblRangedEquip"
        Me.lblRangedEquip.Size = New System.Drawing.Size(44, 26)
        Me.lblRangedEquip.TabIndex = 11
        Me.lblRangedEquip.Text = "Equip"
        Me.lblRangedEquip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabSkills5
        '
        Me.tabSkills5.Controls.Add(Me.lblRangeSpecOrg)
        Me.tabSkills5.Controls.Add(Me.lblRangeSpecPerk)
        Me.tabSkills5.Controls.Add(Me.lblRangeSpecIP)
        Me.tabSkills5.Controls.Add(Me.lblRangeSpecImp)
        Me.tabSkills5.Controls.Add(Me.lblRangeSpecBuff)
        Me.tabSkills5.Controls.Add(Me.lblRangeSpecEquip)
        Me.tabSkills5.Location = New System.Drawing.Point(4, 23)
        Me.tabSkills5.Name = "tabSkills5"
        Me.tabSkills5.Size = New System.Drawing.Size(904, 429)
        Me.tabSkills5.TabIndex = 5
        Me.tabSkills5.Text = "Ranged Spec."
        '
        'lblRangeSpecOrg
        '
        Me.lblRangeSpecOrg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangeSpecOrg.Location = New System.Drawing.Point(552, 4)
        Me.lblRangeSpecOrg.Name = "lblRangeSpecOrg"
        Me.lblRangeSpecOrg.Size = New System.Drawing.Size(44, 26)
        Me.lblRangeSpecOrg.TabIndex = 16
        Me.lblRangeSpecOrg.Text = "Org"
        Me.lblRangeSpecOrg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRangeSpecPerk
        '
        Me.lblRangeSpecPerk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangeSpecPerk.Location = New System.Drawing.Point(496, 4)
        Me.lblRangeSpecPerk.Name = "lblRangeSpecPerk"
        Me.lblRangeSpecPerk.Size = New System.Drawing.Size(44, 26)
        Me.lblRangeSpecPerk.TabIndex = 15
        Me.lblRangeSpecPerk.Text = "Perk"
        Me.lblRangeSpecPerk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRangeSpecIP
        '
        Me.lblRangeSpecIP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangeSpecIP.Location = New System.Drawing.Point(272, 4)
        Me.lblRangeSpecIP.Name = "lblRangeSpecIP"
        Me.lblRangeSpecIP.Size = New System.Drawing.Size(44, 26)
        Me.lblRangeSpecIP.TabIndex = 14
        Me.lblRangeSpecIP.Text = "IP"
        Me.lblRangeSpecIP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRangeSpecImp
        '
        Me.lblRangeSpecImp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangeSpecImp.Location = New System.Drawing.Point(328, 4)
        Me.lblRangeSpecImp.Name = "lblRangeSpecImp"
        Me.lblRangeSpecImp.Size = New System.Drawing.Size(44, 26)
        Me.lblRangeSpecImp.TabIndex = 13
        Me.lblRangeSpecImp.Text = "Imp"
        Me.lblRangeSpecImp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRangeSpecBuff
        '
        Me.lblRangeSpecBuff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangeSpecBuff.Location = New System.Drawing.Point(384, 4)
        Me.lblRangeSpecBuff.Name = "lblRangeSpecBuff"
        Me.lblRangeSpecBuff.Size = New System.Drawing.Size(44, 26)
        Me.lblRangeSpecBuff.TabIndex = 12
        Me.lblRangeSpecBuff.Text = "Buff"
        Me.lblRangeSpecBuff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRangeSpecEquip
        '
        Me.lblRangeSpecEquip.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRangeSpecEquip.Location = New System.Drawing.Point(440, 4)
        Me.lblRangeSpecEquip.Name = "lblRangeSpecEquip"
        Me.lblRangeSpecEquip.Size = New System.Drawing.Size(44, 26)
        Me.lblRangeSpecEquip.TabIndex = 11
        Me.lblRangeSpecEquip.Text = "Equip"
        Me.lblRangeSpecEquip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabSkills6
        '
        Me.tabSkills6.Controls.Add(Me.lblNanoOrg)
        Me.tabSkills6.Controls.Add(Me.lblNanoPerk)
        Me.tabSkills6.Controls.Add(Me.lblNanoIP)
        Me.tabSkills6.Controls.Add(Me.lblNanoImp)
        Me.tabSkills6.Controls.Add(Me.lblNanoBuff)
        Me.tabSkills6.Controls.Add(Me.lblNanoEquip)
        Me.tabSkills6.Location = New System.Drawing.Point(4, 23)
        Me.tabSkills6.Name = "tabSkills6"
        Me.tabSkills6.Size = New System.Drawing.Size(904, 429)
        Me.tabSkills6.TabIndex = 6
        Me.tabSkills6.Text = "Nano & Casting"
        '
        'lblNanoOrg
        '
        Me.lblNanoOrg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNanoOrg.Location = New System.Drawing.Point(552, 4)
        Me.lblNanoOrg.Name = "lblNanoOrg"
        Me.lblNanoOrg.Size = New System.Drawing.Size(44, 26)
        Me.lblNanoOrg.TabIndex = 16
        Me.lblNanoOrg.Text = "Org"
        Me.lblNanoOrg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNanoPerk
        '
        Me.lblNanoPerk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNanoPerk.Location = New System.Drawing.Point(496, 4)
        Me.lblNanoPerk.Name = "lblNanoPerk"
        Me.lblNanoPerk.Size = New System.Drawing.Size(44, 26)
        Me.lblNanoPerk.TabIndex = 15
        Me.lblNanoPerk.Text = "Perk"
        Me.lblNanoPerk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNanoIP
        '
        Me.lblNanoIP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNanoIP.Location = New System.Drawing.Point(272, 4)
        Me.lblNanoIP.Name = "lblNanoIP"
        Me.lblNanoIP.Size = New System.Drawing.Size(44, 26)
        Me.lblNanoIP.TabIndex = 14
        Me.lblNanoIP.Text = "IP"
        Me.lblNanoIP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNanoImp
        '
        Me.lblNanoImp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNanoImp.Location = New System.Drawing.Point(328, 4)
        Me.lblNanoImp.Name = "lblNanoImp"
        Me.lblNanoImp.Size = New System.Drawing.Size(44, 26)
        Me.lblNanoImp.TabIndex = 13
        Me.lblNanoImp.Text = "Imp"
        Me.lblNanoImp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNanoBuff
        '
        Me.lblNanoBuff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNanoBuff.Location = New System.Drawing.Point(384, 4)
        Me.lblNanoBuff.Name = "lblNanoBuff"
        Me.lblNanoBuff.Size = New System.Drawing.Size(44, 26)
        Me.lblNanoBuff.TabIndex = 12
        Me.lblNanoBuff.Text = "Buff"
        Me.lblNanoBuff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNanoEquip
        '
        Me.lblNanoEquip.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNanoEquip.Location = New System.Drawing.Point(440, 4)
        Me.lblNanoEquip.Name = "lblNanoEquip"
        Me.lblNanoEquip.Size = New System.Drawing.Size(44, 26)
        Me.lblNanoEquip.TabIndex = 11
        Me.lblNanoEquip.Text = "Equip"
        Me.lblNanoEquip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabSkills7
        '
        Me.tabSkills7.Controls.Add(Me.lblExploreOrg)
        Me.tabSkills7.Controls.Add(Me.lblExplorePerk)
        Me.tabSkills7.Controls.Add(Me.lblExploreIP)
        Me.tabSkills7.Controls.Add(Me.lblExploreImp)
        Me.tabSkills7.Controls.Add(Me.lblExploreBuff)
        Me.tabSkills7.Controls.Add(Me.lblExploreEquip)
        Me.tabSkills7.Location = New System.Drawing.Point(4, 23)
        Me.tabSkills7.Name = "tabSkills7"
        Me.tabSkills7.Size = New System.Drawing.Size(904, 429)
        Me.tabSkills7.TabIndex = 7
        Me.tabSkills7.Text = "Exploring"
        '
        'lblExploreOrg
        '
        Me.lblExploreOrg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExploreOrg.Location = New System.Drawing.Point(552, 4)
        Me.lblExploreOrg.Name = "lblExploreOrg"
        Me.lblExploreOrg.Size = New System.Drawing.Size(44, 26)
        Me.lblExploreOrg.TabIndex = 16
        Me.lblExploreOrg.Text = "Org"
        Me.lblExploreOrg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblExplorePerk
        '
        Me.lblExplorePerk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExplorePerk.Location = New System.Drawing.Point(496, 4)
        Me.lblExplorePerk.Name = "lblExplorePerk"
        Me.lblExplorePerk.Size = New System.Drawing.Size(44, 26)
        Me.lblExplorePerk.TabIndex = 15
        Me.lblExplorePerk.Text = "Perk"
        Me.lblExplorePerk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblExploreIP
        '
        Me.lblExploreIP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExploreIP.Location = New System.Drawing.Point(272, 4)
        Me.lblExploreIP.Name = "lblExploreIP"
        Me.lblExploreIP.Size = New System.Drawing.Size(44, 26)
        Me.lblExploreIP.TabIndex = 14
        Me.lblExploreIP.Text = "IP"
        Me.lblExploreIP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblExploreImp
        '
        Me.lblExploreImp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExploreImp.Location = New System.Drawing.Point(328, 4)
        Me.lblExploreImp.Name = "lblExploreImp"
        Me.lblExploreImp.Size = New System.Drawing.Size(44, 26)
        Me.lblExploreImp.TabIndex = 13
        Me.lblExploreImp.Text = "Imp"
        Me.lblExploreImp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblExploreBuff
        '
        Me.lblExploreBuff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExploreBuff.Location = New System.Drawing.Point(384, 4)
        Me.lblExploreBuff.Name = "lblExploreBuff"
        Me.lblExploreBuff.Size = New System.Drawing.Size(44, 26)
        Me.lblExploreBuff.TabIndex = 12
        Me.lblExploreBuff.Text = "Buff"
        Me.lblExploreBuff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblExploreEquip
        '
        Me.lblExploreEquip.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExploreEquip.Location = New System.Drawing.Point(440, 4)
        Me.lblExploreEquip.Name = "lblExploreEquip"
        Me.lblExploreEquip.Size = New System.Drawing.Size(44, 26)
        Me.lblExploreEquip.TabIndex = 11
        Me.lblExploreEquip.Text = "Equip"
        Me.lblExploreEquip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabSkills8
        '
        Me.tabSkills8.Controls.Add(Me.lblCombatOrg)
        Me.tabSkills8.Controls.Add(Me.lblCombatPerk)
        Me.tabSkills8.Controls.Add(Me.lblCombatIP)
        Me.tabSkills8.Controls.Add(Me.lblCombatImp)
        Me.tabSkills8.Controls.Add(Me.lblCombatBuff)
        Me.tabSkills8.Controls.Add(Me.lblCombatEquip)
        Me.tabSkills8.Location = New System.Drawing.Point(4, 23)
        Me.tabSkills8.Name = "tabSkills8"
        Me.tabSkills8.Size = New System.Drawing.Size(904, 429)
        Me.tabSkills8.TabIndex = 8
        Me.tabSkills8.Text = "Combat & Healing"
        '
        'lblCombatOrg
        '
        Me.lblCombatOrg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCombatOrg.Location = New System.Drawing.Point(552, 4)
        Me.lblCombatOrg.Name = "lblCombatOrg"
        Me.lblCombatOrg.Size = New System.Drawing.Size(44, 26)
        Me.lblCombatOrg.TabIndex = 17
        Me.lblCombatOrg.Text = "Org"
        Me.lblCombatOrg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCombatPerk
        '
        Me.lblCombatPerk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCombatPerk.Location = New System.Drawing.Point(496, 4)
        Me.lblCombatPerk.Name = "lblCombatPerk"
        Me.lblCombatPerk.Size = New System.Drawing.Size(44, 26)
        Me.lblCombatPerk.TabIndex = 15
        Me.lblCombatPerk.Text = "Perk"
        Me.lblCombatPerk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCombatIP
        '
        Me.lblCombatIP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCombatIP.Location = New System.Drawing.Point(272, 4)
        Me.lblCombatIP.Name = "lblCombatIP"
        Me.lblCombatIP.Size = New System.Drawing.Size(44, 26)
        Me.lblCombatIP.TabIndex = 14
        Me.lblCombatIP.Text = "IP"
        Me.lblCombatIP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCombatImp
        '
        Me.lblCombatImp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCombatImp.Location = New System.Drawing.Point(328, 4)
        Me.lblCombatImp.Name = "lblCombatImp"
        Me.lblCombatImp.Size = New System.Drawing.Size(44, 26)
        Me.lblCombatImp.TabIndex = 13
        Me.lblCombatImp.Text = "Imp"
        Me.lblCombatImp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCombatBuff
        '
        Me.lblCombatBuff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCombatBuff.Location = New System.Drawing.Point(384, 4)
        Me.lblCombatBuff.Name = "lblCombatBuff"
        Me.lblCombatBuff.Size = New System.Drawing.Size(44, 26)
        Me.lblCombatBuff.TabIndex = 12
        Me.lblCombatBuff.Text = "Buff"
        Me.lblCombatBuff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCombatEquip
        '
        Me.lblCombatEquip.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCombatEquip.Location = New System.Drawing.Point(440, 4)
        Me.lblCombatEquip.Name = "lblCombatEquip"
        Me.lblCombatEquip.Size = New System.Drawing.Size(44, 26)
        Me.lblCombatEquip.TabIndex = 11
        Me.lblCombatEquip.Text = "Equip"
        Me.lblCombatEquip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabSkills9
        '
        Me.tabSkills9.Controls.Add(Me.lblTradeOrg)
        Me.tabSkills9.Controls.Add(Me.lblTradePerk)
        Me.tabSkills9.Controls.Add(Me.lblTradeIP)
        Me.tabSkills9.Controls.Add(Me.lblTradeImp)
        Me.tabSkills9.Controls.Add(Me.lblTradeBuff)
        Me.tabSkills9.Controls.Add(Me.lblTradeEquip)
        Me.tabSkills9.Location = New System.Drawing.Point(4, 23)
        Me.tabSkills9.Name = "tabSkills9"
        Me.tabSkills9.Size = New System.Drawing.Size(904, 429)
        Me.tabSkills9.TabIndex = 9
        Me.tabSkills9.Text = "Trade & Repair"
        '
        'lblTradeOrg
        '
        Me.lblTradeOrg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTradeOrg.Location = New System.Drawing.Point(552, 4)
        Me.lblTradeOrg.Name = "lblTradeOrg"
        Me.lblTradeOrg.Size = New System.Drawing.Size(44, 26)
        Me.lblTradeOrg.TabIndex = 18
        Me.lblTradeOrg.Text = "Org"
        Me.lblTradeOrg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTradePerk
        '
        Me.lblTradePerk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTradePerk.Location = New System.Drawing.Point(496, 4)
        Me.lblTradePerk.Name = "lblTradePerk"
        Me.lblTradePerk.Size = New System.Drawing.Size(44, 26)
        Me.lblTradePerk.TabIndex = 15
        Me.lblTradePerk.Text = "Perk"
        Me.lblTradePerk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTradeIP
        '
        Me.lblTradeIP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTradeIP.Location = New System.Drawing.Point(272, 4)
        Me.lblTradeIP.Name = "lblTradeIP"
        Me.lblTradeIP.Size = New System.Drawing.Size(44, 26)
        Me.lblTradeIP.TabIndex = 14
        Me.lblTradeIP.Text = "IP"
        Me.lblTradeIP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTradeImp
        '
        Me.lblTradeImp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTradeImp.Location = New System.Drawing.Point(328, 4)
        Me.lblTradeImp.Name = "lblTradeImp"
        Me.lblTradeImp.Size = New System.Drawing.Size(44, 26)
        Me.lblTradeImp.TabIndex = 13
        Me.lblTradeImp.Text = "Imp"
        Me.lblTradeImp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTradeBuff
        '
        Me.lblTradeBuff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTradeBuff.Location = New System.Drawing.Point(384, 4)
        Me.lblTradeBuff.Name = "lblTradeBuff"
        Me.lblTradeBuff.Size = New System.Drawing.Size(44, 26)
        Me.lblTradeBuff.TabIndex = 12
        Me.lblTradeBuff.Text = "Buff"
        Me.lblTradeBuff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTradeEquip
        '
        Me.lblTradeEquip.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTradeEquip.Location = New System.Drawing.Point(440, 4)
        Me.lblTradeEquip.Name = "lblTradeEquip"
        Me.lblTradeEquip.Size = New System.Drawing.Size(44, 26)
        Me.lblTradeEquip.TabIndex = 11
        Me.lblTradeEquip.Text = "Equip"
        Me.lblTradeEquip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabSkills10
        '
        Me.tabSkills10.Controls.Add(Me.lblLegacyOrg)
        Me.tabSkills10.Controls.Add(Me.lblLegacyPerk)
        Me.tabSkills10.Controls.Add(Me.lblLegacyIP)
        Me.tabSkills10.Controls.Add(Me.lblLegacyImp)
        Me.tabSkills10.Controls.Add(Me.lblLegacyBuff)
        Me.tabSkills10.Controls.Add(Me.lblLegacyEquip)
        Me.tabSkills10.Location = New System.Drawing.Point(4, 23)
        Me.tabSkills10.Name = "tabSkills10"
        Me.tabSkills10.Size = New System.Drawing.Size(904, 429)
        Me.tabSkills10.TabIndex = 14
        Me.tabSkills10.Text = "Legacy"
        Me.tabSkills10.UseVisualStyleBackColor = True
        '
        'lblLegacyOrg
        '
        Me.lblLegacyOrg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegacyOrg.Location = New System.Drawing.Point(570, 4)
        Me.lblLegacyOrg.Name = "lblLegacyOrg"
        Me.lblLegacyOrg.Size = New System.Drawing.Size(44, 26)
        Me.lblLegacyOrg.TabIndex = 24
        Me.lblLegacyOrg.Text = "Org"
        Me.lblLegacyOrg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLegacyPerk
        '
        Me.lblLegacyPerk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegacyPerk.Location = New System.Drawing.Point(514, 4)
        Me.lblLegacyPerk.Name = "lblLegacyPerk"
        Me.lblLegacyPerk.Size = New System.Drawing.Size(44, 26)
        Me.lblLegacyPerk.TabIndex = 23
        Me.lblLegacyPerk.Text = "Perk"
        Me.lblLegacyPerk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLegacyIP
        '
        Me.lblLegacyIP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegacyIP.Location = New System.Drawing.Point(290, 4)
        Me.lblLegacyIP.Name = "lblLegacyIP"
        Me.lblLegacyIP.Size = New System.Drawing.Size(44, 26)
        Me.lblLegacyIP.TabIndex = 22
        Me.lblLegacyIP.Text = "IP"
        Me.lblLegacyIP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLegacyImp
        '
        Me.lblLegacyImp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegacyImp.Location = New System.Drawing.Point(346, 4)
        Me.lblLegacyImp.Name = "lblLegacyImp"
        Me.lblLegacyImp.Size = New System.Drawing.Size(44, 26)
        Me.lblLegacyImp.TabIndex = 21
        Me.lblLegacyImp.Text = "Imp"
        Me.lblLegacyImp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLegacyBuff
        '
        Me.lblLegacyBuff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegacyBuff.Location = New System.Drawing.Point(402, 4)
        Me.lblLegacyBuff.Name = "lblLegacyBuff"
        Me.lblLegacyBuff.Size = New System.Drawing.Size(44, 26)
        Me.lblLegacyBuff.TabIndex = 20
        Me.lblLegacyBuff.Text = "Buff"
        Me.lblLegacyBuff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLegacyEquip
        '
        Me.lblLegacyEquip.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegacyEquip.Location = New System.Drawing.Point(458, 4)
        Me.lblLegacyEquip.Name = "lblLegacyEquip"
        Me.lblLegacyEquip.Size = New System.Drawing.Size(44, 26)
        Me.lblLegacyEquip.TabIndex = 19
        Me.lblLegacyEquip.Text = "Equip"
        Me.lblLegacyEquip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabPerks
        '
        Me.tabPerks.Controls.Add(Me.lblPerkPoints)
        Me.tabPerks.Controls.Add(Me.lblPerkList)
        Me.tabPerks.Controls.Add(Me.lstPerks)
        Me.tabPerks.Location = New System.Drawing.Point(4, 23)
        Me.tabPerks.Name = "tabPerks"
        Me.tabPerks.Size = New System.Drawing.Size(904, 429)
        Me.tabPerks.TabIndex = 10
        Me.tabPerks.Text = "Perks"
        '
        'lblPerkPoints
        '
        Me.lblPerkPoints.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPerkPoints.Location = New System.Drawing.Point(108, 8)
        Me.lblPerkPoints.Name = "lblPerkPoints"
        Me.lblPerkPoints.Size = New System.Drawing.Size(84, 16)
        Me.lblPerkPoints.TabIndex = 2
        Me.lblPerkPoints.Text = ": 0/0"
        '
        'lblPerkList
        '
        Me.lblPerkList.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPerkList.Location = New System.Drawing.Point(8, 8)
        Me.lblPerkList.Name = "lblPerkList"
        Me.lblPerkList.Size = New System.Drawing.Size(100, 16)
        Me.lblPerkList.TabIndex = 1
        Me.lblPerkList.Text = "Available Perks"
        '
        'lstPerks
        '
        Me.lstPerks.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPerks.ItemHeight = 15
        Me.lstPerks.Location = New System.Drawing.Point(8, 28)
        Me.lstPerks.Name = "lstPerks"
        Me.lstPerks.ScrollAlwaysVisible = True
        Me.lstPerks.Size = New System.Drawing.Size(320, 349)
        Me.lstPerks.TabIndex = 0
        '
        'tabAIPerks
        '
        Me.tabAIPerks.Controls.Add(Me.lblAIPerks)
        Me.tabAIPerks.Controls.Add(Me.Label67)
        Me.tabAIPerks.Controls.Add(Me.nudAlienTitle)
        Me.tabAIPerks.Controls.Add(Me.lstAIPerks)
        Me.tabAIPerks.Location = New System.Drawing.Point(4, 23)
        Me.tabAIPerks.Name = "tabAIPerks"
        Me.tabAIPerks.Size = New System.Drawing.Size(904, 429)
        Me.tabAIPerks.TabIndex = 11
        Me.tabAIPerks.Text = "AI Perks"
        '
        'lblAIPerks
        '
        Me.lblAIPerks.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAIPerks.Location = New System.Drawing.Point(172, 8)
        Me.lblAIPerks.Name = "lblAIPerks"
        Me.lblAIPerks.Size = New System.Drawing.Size(56, 16)
        Me.lblAIPerks.TabIndex = 11
        Me.lblAIPerks.Text = "used 0"
        '
        'Label67
        '
        Me.Label67.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(8, 8)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(100, 16)
        Me.Label67.TabIndex = 10
        Me.Label67.Text = "Alien Title Level"
        '
        'nudAlienTitle
        '
        Me.nudAlienTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudAlienTitle.Location = New System.Drawing.Point(112, 4)
        Me.nudAlienTitle.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nudAlienTitle.Name = "nudAlienTitle"
        Me.nudAlienTitle.Size = New System.Drawing.Size(56, 21)
        Me.nudAlienTitle.TabIndex = 9
        Me.nudAlienTitle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lstAIPerks
        '
        Me.lstAIPerks.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstAIPerks.ItemHeight = 15
        Me.lstAIPerks.Location = New System.Drawing.Point(8, 28)
        Me.lstAIPerks.Name = "lstAIPerks"
        Me.lstAIPerks.ScrollAlwaysVisible = True
        Me.lstAIPerks.Size = New System.Drawing.Size(320, 349)
        Me.lstAIPerks.TabIndex = 8
        '
        'tabResearch
        '
        Me.tabResearch.Controls.Add(Me.lstResearch)
        Me.tabResearch.Location = New System.Drawing.Point(4, 23)
        Me.tabResearch.Name = "tabResearch"
        Me.tabResearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tabResearch.Size = New System.Drawing.Size(904, 429)
        Me.tabResearch.TabIndex = 12
        Me.tabResearch.Text = "Research"
        '
        'lstResearch
        '
        Me.lstResearch.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstResearch.ItemHeight = 15
        Me.lstResearch.Location = New System.Drawing.Point(8, 28)
        Me.lstResearch.Name = "lstResearch"
        Me.lstResearch.ScrollAlwaysVisible = True
        Me.lstResearch.Size = New System.Drawing.Size(320, 349)
        Me.lstResearch.TabIndex = 1
        '
        'tabOthers
        '
        Me.tabOthers.BackColor = System.Drawing.SystemColors.Control
        Me.tabOthers.Location = New System.Drawing.Point(4, 23)
        Me.tabOthers.Name = "tabOthers"
        Me.tabOthers.Size = New System.Drawing.Size(904, 429)
        Me.tabOthers.TabIndex = 13
        Me.tabOthers.Text = "Other Stats"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miFile, Me.miEdit, Me.miLogging, Me.miBuffs, Me.miPerks, Me.miEquipment, Me.miOrgs, Me.miHelp})
        '
        'miFile
        '
        Me.miFile.Index = 0
        Me.miFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.meOpen, Me.meOpenRawData, Me.meSave, Me.meSaveAs, Me.mePrintPreview, Me.mePrint, Me.meExit})
        Me.miFile.Text = "&File"
        '
        'meOpen
        '
        Me.meOpen.Index = 0
        Me.meOpen.Text = "&Open..."
        '
        'meOpenRawData
        '
        Me.meOpenRawData.Index = 1
        Me.meOpenRawData.Text = "Open &Raw Data..."
        '
        'meSave
        '
        Me.meSave.Index = 2
        Me.meSave.Text = "&Save..."
        '
        'meSaveAs
        '
        Me.meSaveAs.Index = 3
        Me.meSaveAs.Text = "Save &As..."
        '
        'mePrintPreview
        '
        Me.mePrintPreview.Index = 4
        Me.mePrintPreview.Text = "Print Pre&view"
        '
        'mePrint
        '
        Me.mePrint.Index = 5
        Me.mePrint.Text = "&Print"
        '
        'meExit
        '
        Me.meExit.Index = 6
        Me.meExit.Text = "E&xit"
        '
        'miEdit
        '
        Me.miEdit.Index = 1
        Me.miEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.meReset, Me.meMaxAttr})
        Me.miEdit.Text = "&Edit"
        '
        'meReset
        '
        Me.meReset.Index = 0
        Me.meReset.Text = "&Reset"
        '
        'meMaxAttr
        '
        Me.meMaxAttr.Index = 1
        Me.meMaxAttr.Text = "Max &Abilities"
        '
        'miLogging
        '
        Me.miLogging.Index = 2
        Me.miLogging.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.meLoggingToggle})
        Me.miLogging.Text = "Logging"
        '
        'meLoggingToggle
        '
        Me.meLoggingToggle.Index = 0
        Me.meLoggingToggle.Text = "Enable Logging"
        '
        'miBuffs
        '
        Me.miBuffs.Index = 3
        Me.miBuffs.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.meClearBuff, Me.MenuItem10, Me.meManageBuffs})
        Me.miBuffs.Text = "&Buffs"
        '
        'meClearBuff
        '
        Me.meClearBuff.Index = 0
        Me.meClearBuff.Text = "&Clear Buffs"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 1
        Me.MenuItem10.Text = "-"
        '
        'meManageBuffs
        '
        Me.meManageBuffs.Index = 2
        Me.meManageBuffs.Text = "Manage Buffs"
        '
        'miPerks
        '
        Me.miPerks.Index = 4
        Me.miPerks.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.meClearPerks, Me.meLoadPerks, Me.meSavePerks})
        Me.miPerks.Text = "&Perks"
        '
        'meClearPerks
        '
        Me.meClearPerks.Index = 0
        Me.meClearPerks.Text = "&Clear Perks"
        '
        'meLoadPerks
        '
        Me.meLoadPerks.Index = 1
        Me.meLoadPerks.Text = "&Load Perks"
        '
        'meSavePerks
        '
        Me.meSavePerks.Index = 2
        Me.meSavePerks.Text = "&Save Perks"
        '
        'miEquipment
        '
        Me.miEquipment.Index = 5
        Me.miEquipment.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.meEquipConfig, Me.meImplantConfig})
        Me.miEquipment.Text = "E&quipment"
        '
        'meEquipConfig
        '
        Me.meEquipConfig.Index = 0
        Me.meEquipConfig.Text = "&Equipment Configurator"
        '
        'meImplantConfig
        '
        Me.meImplantConfig.Index = 1
        Me.meImplantConfig.Text = "Implant Configurator"
        '
        'miOrgs
        '
        Me.miOrgs.Index = 6
        Me.miOrgs.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.meClearMisc, Me.MenuItem13, Me.meManageMisc, Me.MenuItem14, Me.meLoadMisc, Me.meSaveMisc})
        Me.miOrgs.Text = "Org Benefits"
        '
        'meClearMisc
        '
        Me.meClearMisc.Index = 0
        Me.meClearMisc.Text = "Clear Benefits"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 1
        Me.MenuItem13.Text = "-"
        '
        'meManageMisc
        '
        Me.meManageMisc.Index = 2
        Me.meManageMisc.Text = "Manage Benefits"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 3
        Me.MenuItem14.Text = "-"
        '
        'meLoadMisc
        '
        Me.meLoadMisc.Index = 4
        Me.meLoadMisc.Text = "Load Benefits"
        '
        'meSaveMisc
        '
        Me.meSaveMisc.Index = 5
        Me.meSaveMisc.Text = "Save Benefits"
        '
        'miHelp
        '
        Me.miHelp.Index = 7
        Me.miHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.meAbout, Me.MenuItem1, Me.meResetIH, Me.meResetBC})
        Me.miHelp.Text = "&Help"
        '
        'meAbout
        '
        Me.meAbout.Index = 0
        Me.meAbout.Text = "&About"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "-"
        '
        'meResetIH
        '
        Me.meResetIH.Index = 2
        Me.meResetIH.Text = "Reset Implant Helper Table"
        '
        'meResetBC
        '
        Me.meResetBC.Index = 3
        Me.meResetBC.Text = "Reset Buff Cache"
        '
        'fdOpen
        '
        Me.fdOpen.DefaultExt = "xml"
        Me.fdOpen.Filter = "XML Character File|*.xml"
        Me.fdOpen.InitialDirectory = "chars"
        Me.fdOpen.RestoreDirectory = True
        '
        'fdSave
        '
        Me.fdSave.DefaultExt = "xml"
        Me.fdSave.Filter = "XML Character File|*.xml"
        Me.fdSave.InitialDirectory = "chars"
        Me.fdSave.RestoreDirectory = True
        '
        'fdSaveBuff
        '
        Me.fdSaveBuff.DefaultExt = "buff"
        Me.fdSaveBuff.Filter = "Character Buff File|*.buff"
        Me.fdSaveBuff.InitialDirectory = "buffs"
        Me.fdSaveBuff.RestoreDirectory = True
        '
        'fdOpenImp
        '
        Me.fdOpenImp.DefaultExt = "imps"
        Me.fdOpenImp.Filter = "Character Implants File|*.imps"
        Me.fdOpenImp.InitialDirectory = "implants"
        Me.fdOpenImp.RestoreDirectory = True
        '
        'fdSaveImp
        '
        Me.fdSaveImp.DefaultExt = "imps"
        Me.fdSaveImp.Filter = "Character Implants File|*.imps"
        Me.fdSaveImp.InitialDirectory = "implants"
        Me.fdSaveImp.RestoreDirectory = True
        '
        'fdOpenEqu
        '
        Me.fdOpenEqu.DefaultExt = "equp"
        Me.fdOpenEqu.Filter = "Character Equipment File|*.equp"
        Me.fdOpenEqu.InitialDirectory = "equipment"
        Me.fdOpenEqu.RestoreDirectory = True
        '
        'fdSaveEqu
        '
        Me.fdSaveEqu.DefaultExt = "equp"
        Me.fdSaveEqu.Filter = "Character Equipment File|*.equp"
        Me.fdSaveEqu.InitialDirectory = "equipment"
        Me.fdSaveEqu.RestoreDirectory = True
        '
        'fdOpenPerk
        '
        Me.fdOpenPerk.DefaultExt = "perk"
        Me.fdOpenPerk.Filter = "Character Perk File|*.perk"
        Me.fdOpenPerk.InitialDirectory = "perks"
        Me.fdOpenPerk.RestoreDirectory = True
        '
        'fdSavePerk
        '
        Me.fdSavePerk.DefaultExt = "perk"
        Me.fdSavePerk.Filter = "Character Perk File|*.perk"
        Me.fdSavePerk.InitialDirectory = "perks"
        Me.fdSavePerk.RestoreDirectory = True
        '
        'fdOpenMisc
        '
        Me.fdOpenMisc.DefaultExt = "org"
        Me.fdOpenMisc.Filter = "Character Org Benefitc File|*.org"
        Me.fdOpenMisc.InitialDirectory = "org"
        Me.fdOpenMisc.RestoreDirectory = True
        '
        'fdSaveMisc
        '
        Me.fdSaveMisc.DefaultExt = "org"
        Me.fdSaveMisc.Filter = "Character Org Benefitc File|*.org"
        Me.fdSaveMisc.InitialDirectory = "org"
        Me.fdSaveMisc.RestoreDirectory = True
        '
        'sbInfo
        '
        Me.sbInfo.Location = New System.Drawing.Point(0, 502)
        Me.sbInfo.Name = "sbInfo"
        Me.sbInfo.Size = New System.Drawing.Size(932, 22)
        Me.sbInfo.TabIndex = 35
        '
        'fdOpenRawData
        '
        Me.fdOpenRawData.DefaultExt = "xml"
        Me.fdOpenRawData.Filter = "Raw Character Data|*.xml"
        Me.fdOpenRawData.InitialDirectory = "rawdata"
        Me.fdOpenRawData.RestoreDirectory = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.Label7)
        Me.FlowLayoutPanel1.Controls.Add(Me.nudLevel)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label1)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmbProf)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label9)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmbBreed)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label12)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblIP)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(8, 2)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(802, 32)
        Me.FlowLayoutPanel1.TabIndex = 36
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 24)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Level"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudLevel
        '
        Me.nudLevel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLevel.Location = New System.Drawing.Point(49, 3)
        Me.nudLevel.Maximum = New Decimal(New Integer() {220, 0, 0, 0})
        Me.nudLevel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLevel.Name = "nudLevel"
        Me.nudLevel.Size = New System.Drawing.Size(52, 21)
        Me.nudLevel.TabIndex = 28
        Me.nudLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudLevel.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(116, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(12, 0, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 24)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Profession"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbProf
        '
        Me.cmbProf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProf.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbProf.Location = New System.Drawing.Point(190, 3)
        Me.cmbProf.MaxDropDownItems = 14
        Me.cmbProf.Name = "cmbProf"
        Me.cmbProf.Size = New System.Drawing.Size(152, 23)
        Me.cmbProf.TabIndex = 31
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(357, 0)
        Me.Label9.Margin = New System.Windows.Forms.Padding(12, 0, 3, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 24)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Breed"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbBreed
        '
        Me.cmbBreed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBreed.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBreed.Location = New System.Drawing.Point(403, 3)
        Me.cmbBreed.Name = "cmbBreed"
        Me.cmbBreed.Size = New System.Drawing.Size(152, 23)
        Me.cmbBreed.TabIndex = 33
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(570, 0)
        Me.Label12.Margin = New System.Windows.Forms.Padding(12, 0, 3, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(20, 24)
        Me.Label12.TabIndex = 34
        Me.Label12.Text = "IP"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIP
        '
        Me.lblIP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIP.Location = New System.Drawing.Point(596, 3)
        Me.lblIP.Margin = New System.Windows.Forms.Padding(3)
        Me.lblIP.Name = "lblIP"
        Me.lblIP.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblIP.Size = New System.Drawing.Size(136, 20)
        Me.lblIP.TabIndex = 35
        Me.lblIP.Text = "1500"
        Me.lblIP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(932, 524)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.sbInfo)
        Me.Controls.Add(Me.tabControls)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1298, 797)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmMain"
        Me.tabControls.ResumeLayout(False)
        Me.tabAttr.ResumeLayout(False)
        Me.tabSkills1.ResumeLayout(False)
        Me.tabSkills2.ResumeLayout(False)
        Me.tabSkills3.ResumeLayout(False)
        Me.tabSkills4.ResumeLayout(False)
        Me.tabSkills5.ResumeLayout(False)
        Me.tabSkills6.ResumeLayout(False)
        Me.tabSkills7.ResumeLayout(False)
        Me.tabSkills8.ResumeLayout(False)
        Me.tabSkills9.ResumeLayout(False)
        Me.tabSkills10.ResumeLayout(False)
        Me.tabPerks.ResumeLayout(False)
        Me.tabAIPerks.ResumeLayout(False)
        CType(Me.nudAlienTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabResearch.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        CType(Me.nudLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
