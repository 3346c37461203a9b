Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            closeConnection()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents mainMenu As System.Windows.Forms.MainMenu

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents mmiFile As System.Windows.Forms.MenuItem
    Friend WithEvents miNew As System.Windows.Forms.MenuItem
    Friend WithEvents miSeperator1 As System.Windows.Forms.MenuItem
    Friend WithEvents miOpen As System.Windows.Forms.MenuItem
    Friend WithEvents miOpenIM As System.Windows.Forms.MenuItem
    Friend WithEvents miSeperator2 As System.Windows.Forms.MenuItem
    Friend WithEvents miSave As System.Windows.Forms.MenuItem
    Friend WithEvents miSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents miSaveAsAOSkills As System.Windows.Forms.MenuItem
    Friend WithEvents miSeperator3 As System.Windows.Forms.MenuItem
    Friend WithEvents miPrintPreview As System.Windows.Forms.MenuItem
    Friend WithEvents miPrint As System.Windows.Forms.MenuItem
    Friend WithEvents miSeperator4 As System.Windows.Forms.MenuItem
    Friend WithEvents miExit As System.Windows.Forms.MenuItem
    Friend WithEvents mmiEdit As System.Windows.Forms.MenuItem
    Friend WithEvents miSetQL1 As System.Windows.Forms.MenuItem
    Friend WithEvents miSetQL100 As System.Windows.Forms.MenuItem
    Friend WithEvents miSetQL200 As System.Windows.Forms.MenuItem
    Friend WithEvents miSetQL250 As System.Windows.Forms.MenuItem
    Friend WithEvents miSetQL300 As System.Windows.Forms.MenuItem
    Friend WithEvents miSeperator5 As System.Windows.Forms.MenuItem
    Friend WithEvents miAllImplants As System.Windows.Forms.MenuItem
    Friend WithEvents miAllSymbs As System.Windows.Forms.MenuItem
    Friend WithEvents mmiHelp As System.Windows.Forms.MenuItem
    Friend WithEvents miAbout As System.Windows.Forms.MenuItem
    Friend WithEvents fdOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents fdSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents fdSaveAOSkills As System.Windows.Forms.SaveFileDialog
    Friend WithEvents fdOpenIM As System.Windows.Forms.OpenFileDialog
    Friend WithEvents sePrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents tpImplants As System.Windows.Forms.TabPage
    Friend WithEvents cmdSet As System.Windows.Forms.Button
    Friend WithEvents lblHAbility As System.Windows.Forms.Label
    Friend WithEvents lblFind As System.Windows.Forms.Label
    Friend WithEvents cmdBuild As System.Windows.Forms.Button
    Friend WithEvents cmbProfession As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFind As System.Windows.Forms.ComboBox
    Friend WithEvents lblProfession As System.Windows.Forms.Label
    Friend WithEvents cmdSetQL As System.Windows.Forms.Button
    Friend WithEvents nudSetQL As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblHQL As System.Windows.Forms.Label
    Friend WithEvents lblHFaded As System.Windows.Forms.Label
    Friend WithEvents lblHBright As System.Windows.Forms.Label
    Friend WithEvents lblHShiny As System.Windows.Forms.Label
    Friend WithEvents lblHType As System.Windows.Forms.Label
    Friend WithEvents lblFeet As System.Windows.Forms.Label
    Friend WithEvents lblRHand As System.Windows.Forms.Label
    Friend WithEvents lblLegs As System.Windows.Forms.Label
    Friend WithEvents lblLHand As System.Windows.Forms.Label
    Friend WithEvents lblRWrist As System.Windows.Forms.Label
    Friend WithEvents lblWaist As System.Windows.Forms.Label
    Friend WithEvents lblLWrist As System.Windows.Forms.Label
    Friend WithEvents lblEar As System.Windows.Forms.Label
    Friend WithEvents lblChest As System.Windows.Forms.Label
    Friend WithEvents lblLArm As System.Windows.Forms.Label
    Friend WithEvents lblRArm As System.Windows.Forms.Label
    Friend WithEvents lblHead As System.Windows.Forms.Label
    Friend WithEvents lblEye As System.Windows.Forms.Label
    Friend WithEvents tpBenefits As System.Windows.Forms.TabPage
    Friend WithEvents lstBenefits As System.Windows.Forms.ListBox
    Friend WithEvents tpRequirements As System.Windows.Forms.TabPage
    Friend WithEvents tpSuggest As System.Windows.Forms.TabPage
    Friend WithEvents cmdSuggest As System.Windows.Forms.Button
    Friend WithEvents gbSuggest As System.Windows.Forms.GroupBox
    Friend WithEvents chkSuggestStr As System.Windows.Forms.CheckBox
    Friend WithEvents chkSuggestAgl As System.Windows.Forms.CheckBox
    Friend WithEvents chkSuggestSta As System.Windows.Forms.CheckBox
    Friend WithEvents chkSuggestInt As System.Windows.Forms.CheckBox
    Friend WithEvents chkSuggestSen As System.Windows.Forms.CheckBox
    Friend WithEvents chkSuggestPsy As System.Windows.Forms.CheckBox
    Friend WithEvents tpShopping As System.Windows.Forms.TabPage
    Friend WithEvents lblFaded As System.Windows.Forms.Label
    Friend WithEvents lblBright As System.Windows.Forms.Label
    Friend WithEvents lblShiny As System.Windows.Forms.Label
    Friend WithEvents tcMain As System.Windows.Forms.TabControl
    Friend WithEvents lblQL As System.Windows.Forms.Label
    Friend WithEvents lvReqs As System.Windows.Forms.ListView
    Friend WithEvents chSlot As System.Windows.Forms.ColumnHeader
    Friend WithEvents chTreatment As System.Windows.Forms.ColumnHeader
    Friend WithEvents chLevel As System.Windows.Forms.ColumnHeader
    Friend WithEvents chAbilities As System.Windows.Forms.ColumnHeader
    Friend WithEvents chBuild As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvBenefit1 As System.Windows.Forms.ListView
    Friend WithEvents lvBenefit2 As System.Windows.Forms.ListView
    Friend WithEvents lvBenefit3 As System.Windows.Forms.ListView
    Friend WithEvents chBenefits1A As System.Windows.Forms.ColumnHeader
    Friend WithEvents chBenefits1B As System.Windows.Forms.ColumnHeader
    Friend WithEvents chBenefits2A As System.Windows.Forms.ColumnHeader
    Friend WithEvents chBenefits2B As System.Windows.Forms.ColumnHeader
    Friend WithEvents chBenefits3A As System.Windows.Forms.ColumnHeader
    Friend WithEvents chBenefits3B As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvSuggest As System.Windows.Forms.ListView
    Friend WithEvents chSuggestCluster As System.Windows.Forms.ColumnHeader
    Friend WithEvents chSuggestSlot As System.Windows.Forms.ColumnHeader
    Friend WithEvents chSuggestClusterType As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblSuggestInfo As System.Windows.Forms.Label
    Friend WithEvents cmdSelect As System.Windows.Forms.Button
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents chResultantAbility As System.Windows.Forms.ColumnHeader
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.mainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.mmiFile = New System.Windows.Forms.MenuItem
        Me.miNew = New System.Windows.Forms.MenuItem
        Me.miSeperator1 = New System.Windows.Forms.MenuItem
        Me.miOpen = New System.Windows.Forms.MenuItem
        Me.miOpenIM = New System.Windows.Forms.MenuItem
        Me.miSeperator2 = New System.Windows.Forms.MenuItem
        Me.miSave = New System.Windows.Forms.MenuItem
        Me.miSaveAs = New System.Windows.Forms.MenuItem
        Me.miSaveAsAOSkills = New System.Windows.Forms.MenuItem
        Me.miSeperator3 = New System.Windows.Forms.MenuItem
        Me.miPrintPreview = New System.Windows.Forms.MenuItem
        Me.miPrint = New System.Windows.Forms.MenuItem
        Me.miSeperator4 = New System.Windows.Forms.MenuItem
        Me.miExit = New System.Windows.Forms.MenuItem
        Me.mmiEdit = New System.Windows.Forms.MenuItem
        Me.miSetQL1 = New System.Windows.Forms.MenuItem
        Me.miSetQL100 = New System.Windows.Forms.MenuItem
        Me.miSetQL200 = New System.Windows.Forms.MenuItem
        Me.miSetQL250 = New System.Windows.Forms.MenuItem
        Me.miSetQL300 = New System.Windows.Forms.MenuItem
        Me.miSeperator5 = New System.Windows.Forms.MenuItem
        Me.miAllImplants = New System.Windows.Forms.MenuItem
        Me.miAllSymbs = New System.Windows.Forms.MenuItem
        Me.mmiHelp = New System.Windows.Forms.MenuItem
        Me.miAbout = New System.Windows.Forms.MenuItem
        Me.fdOpen = New System.Windows.Forms.OpenFileDialog
        Me.fdSave = New System.Windows.Forms.SaveFileDialog
        Me.fdSaveAOSkills = New System.Windows.Forms.SaveFileDialog
        Me.sePrintDocument = New System.Drawing.Printing.PrintDocument
        Me.tpImplants = New System.Windows.Forms.TabPage
        Me.lblQL = New System.Windows.Forms.Label
        Me.cmdSet = New System.Windows.Forms.Button
        Me.lblHAbility = New System.Windows.Forms.Label
        Me.lblFind = New System.Windows.Forms.Label
        Me.cmdBuild = New System.Windows.Forms.Button
        Me.cmbProfession = New System.Windows.Forms.ComboBox
        Me.cmbFind = New System.Windows.Forms.ComboBox
        Me.lblProfession = New System.Windows.Forms.Label
        Me.cmdSetQL = New System.Windows.Forms.Button
        Me.nudSetQL = New System.Windows.Forms.NumericUpDown
        Me.lblHQL = New System.Windows.Forms.Label
        Me.lblHFaded = New System.Windows.Forms.Label
        Me.lblHBright = New System.Windows.Forms.Label
        Me.lblHShiny = New System.Windows.Forms.Label
        Me.lblHType = New System.Windows.Forms.Label
        Me.lblFeet = New System.Windows.Forms.Label
        Me.lblRHand = New System.Windows.Forms.Label
        Me.lblLegs = New System.Windows.Forms.Label
        Me.lblLHand = New System.Windows.Forms.Label
        Me.lblRWrist = New System.Windows.Forms.Label
        Me.lblWaist = New System.Windows.Forms.Label
        Me.lblLWrist = New System.Windows.Forms.Label
        Me.lblEar = New System.Windows.Forms.Label
        Me.lblChest = New System.Windows.Forms.Label
        Me.lblLArm = New System.Windows.Forms.Label
        Me.lblRArm = New System.Windows.Forms.Label
        Me.lblHead = New System.Windows.Forms.Label
        Me.lblEye = New System.Windows.Forms.Label
        Me.tpBenefits = New System.Windows.Forms.TabPage
        Me.lvBenefit3 = New System.Windows.Forms.ListView
        Me.chBenefits3A = New System.Windows.Forms.ColumnHeader
        Me.chBenefits3B = New System.Windows.Forms.ColumnHeader
        Me.lvBenefit2 = New System.Windows.Forms.ListView
        Me.chBenefits2A = New System.Windows.Forms.ColumnHeader
        Me.chBenefits2B = New System.Windows.Forms.ColumnHeader
        Me.lvBenefit1 = New System.Windows.Forms.ListView
        Me.chBenefits1A = New System.Windows.Forms.ColumnHeader
        Me.chBenefits1B = New System.Windows.Forms.ColumnHeader
        Me.lstBenefits = New System.Windows.Forms.ListBox
        Me.tpRequirements = New System.Windows.Forms.TabPage
        Me.lvReqs = New System.Windows.Forms.ListView
        Me.chSlot = New System.Windows.Forms.ColumnHeader
        Me.chTreatment = New System.Windows.Forms.ColumnHeader
        Me.chLevel = New System.Windows.Forms.ColumnHeader
        Me.chAbilities = New System.Windows.Forms.ColumnHeader
        Me.chBuild = New System.Windows.Forms.ColumnHeader
        Me.tpSuggest = New System.Windows.Forms.TabPage
        Me.lblSuggestInfo = New System.Windows.Forms.Label
        Me.lvSuggest = New System.Windows.Forms.ListView
        Me.chSuggestSlot = New System.Windows.Forms.ColumnHeader
        Me.chSuggestClusterType = New System.Windows.Forms.ColumnHeader
        Me.chSuggestCluster = New System.Windows.Forms.ColumnHeader
        Me.chResultantAbility = New System.Windows.Forms.ColumnHeader
        Me.cmdSuggest = New System.Windows.Forms.Button
        Me.gbSuggest = New System.Windows.Forms.GroupBox
        Me.chkSuggestStr = New System.Windows.Forms.CheckBox
        Me.chkSuggestAgl = New System.Windows.Forms.CheckBox
        Me.chkSuggestSta = New System.Windows.Forms.CheckBox
        Me.chkSuggestInt = New System.Windows.Forms.CheckBox
        Me.chkSuggestSen = New System.Windows.Forms.CheckBox
        Me.chkSuggestPsy = New System.Windows.Forms.CheckBox
        Me.cmdSelect = New System.Windows.Forms.Button
        Me.tpShopping = New System.Windows.Forms.TabPage
        Me.lblName = New System.Windows.Forms.Label
        Me.lblFaded = New System.Windows.Forms.Label
        Me.lblBright = New System.Windows.Forms.Label
        Me.lblShiny = New System.Windows.Forms.Label
        Me.tcMain = New System.Windows.Forms.TabControl
        Me.fdOpenIM = New System.Windows.Forms.OpenFileDialog
        Me.tpImplants.SuspendLayout()
        CType(Me.nudSetQL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpBenefits.SuspendLayout()
        Me.tpRequirements.SuspendLayout()
        Me.tpSuggest.SuspendLayout()
        Me.gbSuggest.SuspendLayout()
        Me.tpShopping.SuspendLayout()
        Me.tcMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu
        '
        Me.mainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mmiFile, Me.mmiEdit, Me.mmiHelp})
        '
        'mmiFile
        '
        Me.mmiFile.Index = 0
        Me.mmiFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miNew, Me.miSeperator1, Me.miOpen, Me.miOpenIM, Me.miSeperator2, Me.miSave, Me.miSaveAs, Me.miSaveAsAOSkills, Me.miSeperator3, Me.miPrintPreview, Me.miPrint, Me.miSeperator4, Me.miExit})
        Me.mmiFile.Text = "&File"
        '
        'miNew
        '
        Me.miNew.Index = 0
        Me.miNew.Text = "&New"
        '
        'miSeperator1
        '
        Me.miSeperator1.Index = 1
        Me.miSeperator1.Text = "-"
        '
        'miOpen
        '
        Me.miOpen.Index = 2
        Me.miOpen.Text = "&Open..."
        '
        'miOpenIM
        '
        Me.miOpenIM.Index = 3
        Me.miOpenIM.Text = "Open &IMatrix..."
        '
        'miSeperator2
        '
        Me.miSeperator2.Index = 4
        Me.miSeperator2.Text = "-"
        '
        'miSave
        '
        Me.miSave.Index = 5
        Me.miSave.Text = "&Save"
        '
        'miSaveAs
        '
        Me.miSaveAs.Index = 6
        Me.miSaveAs.Text = "Save &As..."
        '
        'miSaveAsAOSkills
        '
        Me.miSaveAsAOSkills.Enabled = False
        Me.miSaveAsAOSkills.Index = 7
        Me.miSaveAsAOSkills.Text = "Save As AOSkills..."
        '
        'miSeperator3
        '
        Me.miSeperator3.Index = 8
        Me.miSeperator3.Text = "-"
        '
        'miPrintPreview
        '
        Me.miPrintPreview.Index = 9
        Me.miPrintPreview.Text = "Print Pre&view..."
        '
        'miPrint
        '
        Me.miPrint.Index = 10
        Me.miPrint.Text = "&Print..."
        '
        'miSeperator4
        '
        Me.miSeperator4.Index = 11
        Me.miSeperator4.Text = "-"
        '
        'miExit
        '
        Me.miExit.Index = 12
        Me.miExit.Text = "E&xit"
        '
        'mmiEdit
        '
        Me.mmiEdit.Index = 1
        Me.mmiEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miSetQL1, Me.miSetQL100, Me.miSetQL200, Me.miSetQL250, Me.miSetQL300, Me.miSeperator5, Me.miAllImplants, Me.miAllSymbs})
        Me.mmiEdit.Text = "&Edit"
        '
        'miSetQL1
        '
        Me.miSetQL1.Index = 0
        Me.miSetQL1.Text = "Set To QL 1"
        '
        'miSetQL100
        '
        Me.miSetQL100.Index = 1
        Me.miSetQL100.Text = "Set To QL 100"
        '
        'miSetQL200
        '
        Me.miSetQL200.Index = 2
        Me.miSetQL200.Text = "Set To QL 200"
        '
        'miSetQL250
        '
        Me.miSetQL250.Index = 3
        Me.miSetQL250.Text = "Set To QL 250"
        '
        'miSetQL300
        '
        Me.miSetQL300.Index = 4
        Me.miSetQL300.Text = "Set To QL 300"
        '
        'miSeperator5
        '
        Me.miSeperator5.Index = 5
        Me.miSeperator5.Text = "-"
        '
        'miAllImplants
        '
        Me.miAllImplants.Index = 6
        Me.miAllImplants.Text = "All &Implants"
        '
        'miAllSymbs
        '
        Me.miAllSymbs.Enabled = False
        Me.miAllSymbs.Index = 7
        Me.miAllSymbs.Text = "All &Symbs/Spirits"
        '
        'mmiHelp
        '
        Me.mmiHelp.Index = 2
        Me.mmiHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miAbout})
        Me.mmiHelp.Text = "&Help"
        '
        'miAbout
        '
        Me.miAbout.Index = 0
        Me.miAbout.Text = "&About"
        '
        'fdOpen
        '
        Me.fdOpen.DefaultExt = "ih"
        Me.fdOpen.Filter = "implantHelper Files (*.ih)|*.ih"
        Me.fdOpen.InitialDirectory = "implant_layouts"
        Me.fdOpen.RestoreDirectory = True
        '
        'fdSave
        '
        Me.fdSave.DefaultExt = "ih"
        Me.fdSave.Filter = "implantHelper Files (*.ih)|*.ih"
        Me.fdSave.InitialDirectory = "implant_layouts"
        Me.fdSave.RestoreDirectory = True
        '
        'fdSaveAOSkills
        '
        Me.fdSaveAOSkills.DefaultExt = "imps"
        Me.fdSaveAOSkills.Filter = "Character Implants File|*.imps"
        Me.fdSaveAOSkills.InitialDirectory = "implants"
        Me.fdSaveAOSkills.RestoreDirectory = True
        '
        'tpImplants
        '
        Me.tpImplants.Controls.Add(Me.lblQL)
        Me.tpImplants.Controls.Add(Me.cmdSet)
        Me.tpImplants.Controls.Add(Me.lblHAbility)
        Me.tpImplants.Controls.Add(Me.lblFind)
        Me.tpImplants.Controls.Add(Me.cmdBuild)
        Me.tpImplants.Controls.Add(Me.cmbProfession)
        Me.tpImplants.Controls.Add(Me.cmbFind)
        Me.tpImplants.Controls.Add(Me.lblProfession)
        Me.tpImplants.Controls.Add(Me.cmdSetQL)
        Me.tpImplants.Controls.Add(Me.nudSetQL)
        Me.tpImplants.Controls.Add(Me.lblHQL)
        Me.tpImplants.Controls.Add(Me.lblHFaded)
        Me.tpImplants.Controls.Add(Me.lblHBright)
        Me.tpImplants.Controls.Add(Me.lblHShiny)
        Me.tpImplants.Controls.Add(Me.lblHType)
        Me.tpImplants.Controls.Add(Me.lblFeet)
        Me.tpImplants.Controls.Add(Me.lblRHand)
        Me.tpImplants.Controls.Add(Me.lblLegs)
        Me.tpImplants.Controls.Add(Me.lblLHand)
        Me.tpImplants.Controls.Add(Me.lblRWrist)
        Me.tpImplants.Controls.Add(Me.lblWaist)
        Me.tpImplants.Controls.Add(Me.lblLWrist)
        Me.tpImplants.Controls.Add(Me.lblEar)
        Me.tpImplants.Controls.Add(Me.lblChest)
        Me.tpImplants.Controls.Add(Me.lblLArm)
        Me.tpImplants.Controls.Add(Me.lblRArm)
        Me.tpImplants.Controls.Add(Me.lblHead)
        Me.tpImplants.Controls.Add(Me.lblEye)
        Me.tpImplants.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpImplants.Location = New System.Drawing.Point(4, 24)
        Me.tpImplants.Name = "tpImplants"
        Me.tpImplants.Size = New System.Drawing.Size(776, 488)
        Me.tpImplants.TabIndex = 0
        Me.tpImplants.Text = "Implants"
        '
        'lblQL
        '
        Me.lblQL.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQL.Location = New System.Drawing.Point(643, 456)
        Me.lblQL.Name = "lblQL"
        Me.lblQL.Size = New System.Drawing.Size(29, 24)
        Me.lblQL.TabIndex = 27
        Me.lblQL.Text = "QL"
        '
        'cmdSet
        '
        Me.cmdSet.BackColor = System.Drawing.Color.Gray
        Me.cmdSet.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSet.ForeColor = System.Drawing.Color.White
        Me.cmdSet.Location = New System.Drawing.Point(472, 456)
        Me.cmdSet.Name = "cmdSet"
        Me.cmdSet.Size = New System.Drawing.Size(40, 24)
        Me.cmdSet.TabIndex = 3
        Me.cmdSet.Text = "Set"
        Me.cmdSet.UseVisualStyleBackColor = False
        '
        'lblHAbility
        '
        Me.lblHAbility.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHAbility.Location = New System.Drawing.Point(728, 8)
        Me.lblHAbility.Name = "lblHAbility"
        Me.lblHAbility.Size = New System.Drawing.Size(48, 24)
        Me.lblHAbility.TabIndex = 26
        Me.lblHAbility.Text = "Ability"
        '
        'lblFind
        '
        Me.lblFind.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFind.Location = New System.Drawing.Point(238, 456)
        Me.lblFind.Name = "lblFind"
        Me.lblFind.Size = New System.Drawing.Size(42, 24)
        Me.lblFind.TabIndex = 25
        Me.lblFind.Text = "Find"
        '
        'cmdBuild
        '
        Me.cmdBuild.BackColor = System.Drawing.Color.LimeGreen
        Me.cmdBuild.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBuild.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdBuild.Location = New System.Drawing.Point(536, 456)
        Me.cmdBuild.Name = "cmdBuild"
        Me.cmdBuild.Size = New System.Drawing.Size(88, 24)
        Me.cmdBuild.TabIndex = 4
        Me.cmdBuild.Text = "&Build >>"
        Me.cmdBuild.UseVisualStyleBackColor = False
        '
        'cmbProfession
        '
        Me.cmbProfession.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProfession.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbProfession.ItemHeight = 16
        Me.cmbProfession.Location = New System.Drawing.Point(88, 456)
        Me.cmbProfession.MaxDropDownItems = 14
        Me.cmbProfession.Name = "cmbProfession"
        Me.cmbProfession.Size = New System.Drawing.Size(144, 24)
        Me.cmbProfession.TabIndex = 1
        '
        'cmbFind
        '
        Me.cmbFind.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFind.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFind.ItemHeight = 16
        Me.cmbFind.Location = New System.Drawing.Point(280, 456)
        Me.cmbFind.MaxDropDownItems = 16
        Me.cmbFind.Name = "cmbFind"
        Me.cmbFind.Size = New System.Drawing.Size(192, 24)
        Me.cmbFind.TabIndex = 2
        '
        'lblProfession
        '
        Me.lblProfession.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProfession.Location = New System.Drawing.Point(8, 456)
        Me.lblProfession.Name = "lblProfession"
        Me.lblProfession.Size = New System.Drawing.Size(80, 24)
        Me.lblProfession.TabIndex = 23
        Me.lblProfession.Text = "Profession"
        '
        'cmdSetQL
        '
        Me.cmdSetQL.BackColor = System.Drawing.Color.Gray
        Me.cmdSetQL.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetQL.ForeColor = System.Drawing.Color.White
        Me.cmdSetQL.Location = New System.Drawing.Point(720, 456)
        Me.cmdSetQL.Name = "cmdSetQL"
        Me.cmdSetQL.Size = New System.Drawing.Size(40, 24)
        Me.cmdSetQL.TabIndex = 6
        Me.cmdSetQL.Text = "Set"
        Me.cmdSetQL.UseVisualStyleBackColor = False
        '
        'nudSetQL
        '
        Me.nudSetQL.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudSetQL.Location = New System.Drawing.Point(672, 456)
        Me.nudSetQL.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.nudSetQL.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSetQL.Name = "nudSetQL"
        Me.nudSetQL.Size = New System.Drawing.Size(48, 22)
        Me.nudSetQL.TabIndex = 5
        Me.nudSetQL.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblHQL
        '
        Me.lblHQL.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHQL.Location = New System.Drawing.Point(672, 8)
        Me.lblHQL.Name = "lblHQL"
        Me.lblHQL.Size = New System.Drawing.Size(48, 24)
        Me.lblHQL.TabIndex = 17
        Me.lblHQL.Text = "QL"
        '
        'lblHFaded
        '
        Me.lblHFaded.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHFaded.Location = New System.Drawing.Point(488, 8)
        Me.lblHFaded.Name = "lblHFaded"
        Me.lblHFaded.Size = New System.Drawing.Size(160, 24)
        Me.lblHFaded.TabIndex = 16
        Me.lblHFaded.Text = "Faded"
        '
        'lblHBright
        '
        Me.lblHBright.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHBright.Location = New System.Drawing.Point(304, 8)
        Me.lblHBright.Name = "lblHBright"
        Me.lblHBright.Size = New System.Drawing.Size(160, 24)
        Me.lblHBright.TabIndex = 15
        Me.lblHBright.Text = "Bright"
        '
        'lblHShiny
        '
        Me.lblHShiny.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHShiny.Location = New System.Drawing.Point(120, 8)
        Me.lblHShiny.Name = "lblHShiny"
        Me.lblHShiny.Size = New System.Drawing.Size(160, 24)
        Me.lblHShiny.TabIndex = 14
        Me.lblHShiny.Text = "Shiny"
        '
        'lblHType
        '
        Me.lblHType.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHType.Location = New System.Drawing.Point(80, 8)
        Me.lblHType.Name = "lblHType"
        Me.lblHType.Size = New System.Drawing.Size(40, 24)
        Me.lblHType.TabIndex = 13
        Me.lblHType.Text = "Type"
        '
        'lblFeet
        '
        Me.lblFeet.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFeet.Location = New System.Drawing.Point(8, 416)
        Me.lblFeet.Name = "lblFeet"
        Me.lblFeet.Size = New System.Drawing.Size(80, 24)
        Me.lblFeet.TabIndex = 12
        Me.lblFeet.Text = "Feet"
        Me.lblFeet.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRHand
        '
        Me.lblRHand.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRHand.Location = New System.Drawing.Point(8, 320)
        Me.lblRHand.Name = "lblRHand"
        Me.lblRHand.Size = New System.Drawing.Size(80, 24)
        Me.lblRHand.TabIndex = 11
        Me.lblRHand.Text = "Right Hand"
        Me.lblRHand.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLegs
        '
        Me.lblLegs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegs.Location = New System.Drawing.Point(8, 352)
        Me.lblLegs.Name = "lblLegs"
        Me.lblLegs.Size = New System.Drawing.Size(80, 24)
        Me.lblLegs.TabIndex = 10
        Me.lblLegs.Text = "Legs"
        Me.lblLegs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLHand
        '
        Me.lblLHand.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLHand.Location = New System.Drawing.Point(8, 384)
        Me.lblLHand.Name = "lblLHand"
        Me.lblLHand.Size = New System.Drawing.Size(80, 24)
        Me.lblLHand.TabIndex = 9
        Me.lblLHand.Text = "Left Hand"
        Me.lblLHand.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRWrist
        '
        Me.lblRWrist.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRWrist.Location = New System.Drawing.Point(8, 224)
        Me.lblRWrist.Name = "lblRWrist"
        Me.lblRWrist.Size = New System.Drawing.Size(80, 24)
        Me.lblRWrist.TabIndex = 8
        Me.lblRWrist.Text = "Right Wrist"
        Me.lblRWrist.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWaist
        '
        Me.lblWaist.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWaist.Location = New System.Drawing.Point(8, 256)
        Me.lblWaist.Name = "lblWaist"
        Me.lblWaist.Size = New System.Drawing.Size(80, 24)
        Me.lblWaist.TabIndex = 7
        Me.lblWaist.Text = "Waist"
        Me.lblWaist.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLWrist
        '
        Me.lblLWrist.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLWrist.Location = New System.Drawing.Point(8, 288)
        Me.lblLWrist.Name = "lblLWrist"
        Me.lblLWrist.Size = New System.Drawing.Size(80, 24)
        Me.lblLWrist.TabIndex = 6
        Me.lblLWrist.Text = "Left Wrist"
        Me.lblLWrist.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEar
        '
        Me.lblEar.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEar.Location = New System.Drawing.Point(8, 96)
        Me.lblEar.Name = "lblEar"
        Me.lblEar.Size = New System.Drawing.Size(80, 24)
        Me.lblEar.TabIndex = 5
        Me.lblEar.Text = "Ear"
        Me.lblEar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChest
        '
        Me.lblChest.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChest.Location = New System.Drawing.Point(8, 160)
        Me.lblChest.Name = "lblChest"
        Me.lblChest.Size = New System.Drawing.Size(80, 24)
        Me.lblChest.TabIndex = 4
        Me.lblChest.Text = "Chest"
        Me.lblChest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLArm
        '
        Me.lblLArm.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLArm.Location = New System.Drawing.Point(8, 192)
        Me.lblLArm.Name = "lblLArm"
        Me.lblLArm.Size = New System.Drawing.Size(80, 24)
        Me.lblLArm.TabIndex = 3
        Me.lblLArm.Text = "Left Arm"
        Me.lblLArm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRArm
        '
        Me.lblRArm.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRArm.Location = New System.Drawing.Point(8, 128)
        Me.lblRArm.Name = "lblRArm"
        Me.lblRArm.Size = New System.Drawing.Size(80, 24)
        Me.lblRArm.TabIndex = 2
        Me.lblRArm.Text = "Right Arm"
        Me.lblRArm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHead
        '
        Me.lblHead.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHead.Location = New System.Drawing.Point(8, 64)
        Me.lblHead.Name = "lblHead"
        Me.lblHead.Size = New System.Drawing.Size(80, 24)
        Me.lblHead.TabIndex = 1
        Me.lblHead.Text = "Head"
        Me.lblHead.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEye
        '
        Me.lblEye.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEye.Location = New System.Drawing.Point(8, 32)
        Me.lblEye.Name = "lblEye"
        Me.lblEye.Size = New System.Drawing.Size(80, 24)
        Me.lblEye.TabIndex = 0
        Me.lblEye.Text = "Eye"
        Me.lblEye.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpBenefits
        '
        Me.tpBenefits.Controls.Add(Me.lvBenefit3)
        Me.tpBenefits.Controls.Add(Me.lvBenefit2)
        Me.tpBenefits.Controls.Add(Me.lvBenefit1)
        Me.tpBenefits.Controls.Add(Me.lstBenefits)
        Me.tpBenefits.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpBenefits.Location = New System.Drawing.Point(4, 24)
        Me.tpBenefits.Name = "tpBenefits"
        Me.tpBenefits.Size = New System.Drawing.Size(776, 488)
        Me.tpBenefits.TabIndex = 2
        Me.tpBenefits.Text = "Benefits"
        '
        'lvBenefit3
        '
        Me.lvBenefit3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chBenefits3A, Me.chBenefits3B})
        Me.lvBenefit3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvBenefit3.FullRowSelect = True
        Me.lvBenefit3.GridLines = True
        Me.lvBenefit3.Location = New System.Drawing.Point(504, 8)
        Me.lvBenefit3.Name = "lvBenefit3"
        Me.lvBenefit3.Size = New System.Drawing.Size(240, 464)
        Me.lvBenefit3.TabIndex = 3
        Me.lvBenefit3.UseCompatibleStateImageBehavior = False
        Me.lvBenefit3.View = System.Windows.Forms.View.Details
        '
        'chBenefits3A
        '
        Me.chBenefits3A.Width = 160
        '
        'chBenefits3B
        '
        Me.chBenefits3B.Text = "Benefit"
        Me.chBenefits3B.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lvBenefit2
        '
        Me.lvBenefit2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chBenefits2A, Me.chBenefits2B})
        Me.lvBenefit2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvBenefit2.FullRowSelect = True
        Me.lvBenefit2.GridLines = True
        Me.lvBenefit2.Location = New System.Drawing.Point(256, 8)
        Me.lvBenefit2.Name = "lvBenefit2"
        Me.lvBenefit2.Size = New System.Drawing.Size(240, 464)
        Me.lvBenefit2.TabIndex = 2
        Me.lvBenefit2.UseCompatibleStateImageBehavior = False
        Me.lvBenefit2.View = System.Windows.Forms.View.Details
        '
        'chBenefits2A
        '
        Me.chBenefits2A.Width = 160
        '
        'chBenefits2B
        '
        Me.chBenefits2B.Text = "Benefit"
        Me.chBenefits2B.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lvBenefit1
        '
        Me.lvBenefit1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chBenefits1A, Me.chBenefits1B})
        Me.lvBenefit1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvBenefit1.FullRowSelect = True
        Me.lvBenefit1.GridLines = True
        Me.lvBenefit1.Location = New System.Drawing.Point(8, 8)
        Me.lvBenefit1.Name = "lvBenefit1"
        Me.lvBenefit1.Size = New System.Drawing.Size(240, 464)
        Me.lvBenefit1.TabIndex = 1
        Me.lvBenefit1.UseCompatibleStateImageBehavior = False
        Me.lvBenefit1.View = System.Windows.Forms.View.Details
        '
        'chBenefits1A
        '
        Me.chBenefits1A.Width = 160
        '
        'chBenefits1B
        '
        Me.chBenefits1B.Text = "Benefit"
        Me.chBenefits1B.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lstBenefits
        '
        Me.lstBenefits.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstBenefits.ItemHeight = 15
        Me.lstBenefits.Location = New System.Drawing.Point(752, 8)
        Me.lstBenefits.Name = "lstBenefits"
        Me.lstBenefits.Size = New System.Drawing.Size(16, 19)
        Me.lstBenefits.TabIndex = 0
        Me.lstBenefits.Visible = False
        '
        'tpRequirements
        '
        Me.tpRequirements.Controls.Add(Me.lvReqs)
        Me.tpRequirements.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpRequirements.Location = New System.Drawing.Point(4, 24)
        Me.tpRequirements.Name = "tpRequirements"
        Me.tpRequirements.Size = New System.Drawing.Size(776, 488)
        Me.tpRequirements.TabIndex = 1
        Me.tpRequirements.Text = "Requirements"
        '
        'lvReqs
        '
        Me.lvReqs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chSlot, Me.chTreatment, Me.chLevel, Me.chAbilities, Me.chBuild})
        Me.lvReqs.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvReqs.FullRowSelect = True
        Me.lvReqs.GridLines = True
        Me.lvReqs.Location = New System.Drawing.Point(8, 8)
        Me.lvReqs.Name = "lvReqs"
        Me.lvReqs.Size = New System.Drawing.Size(760, 240)
        Me.lvReqs.TabIndex = 1
        Me.lvReqs.UseCompatibleStateImageBehavior = False
        Me.lvReqs.View = System.Windows.Forms.View.Details
        '
        'chSlot
        '
        Me.chSlot.Text = "Implant Slot"
        Me.chSlot.Width = 150
        '
        'chTreatment
        '
        Me.chTreatment.Text = "Treatment"
        Me.chTreatment.Width = 100
        '
        'chLevel
        '
        Me.chLevel.Text = "Level"
        Me.chLevel.Width = 50
        '
        'chAbilities
        '
        Me.chAbilities.Text = "Abilities"
        Me.chAbilities.Width = 280
        '
        'chBuild
        '
        Me.chBuild.Text = "To Build"
        Me.chBuild.Width = 150
        '
        'tpSuggest
        '
        Me.tpSuggest.Controls.Add(Me.lblSuggestInfo)
        Me.tpSuggest.Controls.Add(Me.lvSuggest)
        Me.tpSuggest.Controls.Add(Me.cmdSuggest)
        Me.tpSuggest.Controls.Add(Me.gbSuggest)
        Me.tpSuggest.Controls.Add(Me.cmdSelect)
        Me.tpSuggest.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpSuggest.Location = New System.Drawing.Point(4, 24)
        Me.tpSuggest.Name = "tpSuggest"
        Me.tpSuggest.Size = New System.Drawing.Size(776, 488)
        Me.tpSuggest.TabIndex = 3
        Me.tpSuggest.Text = "Suggest"
        '
        'lblSuggestInfo
        '
        Me.lblSuggestInfo.BackColor = System.Drawing.SystemColors.Window
        Me.lblSuggestInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSuggestInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSuggestInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSuggestInfo.Location = New System.Drawing.Point(8, 224)
        Me.lblSuggestInfo.Name = "lblSuggestInfo"
        Me.lblSuggestInfo.Size = New System.Drawing.Size(144, 224)
        Me.lblSuggestInfo.TabIndex = 10
        '
        'lvSuggest
        '
        Me.lvSuggest.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chSuggestSlot, Me.chSuggestClusterType, Me.chSuggestCluster, Me.chResultantAbility})
        Me.lvSuggest.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvSuggest.FullRowSelect = True
        Me.lvSuggest.GridLines = True
        Me.lvSuggest.Location = New System.Drawing.Point(160, 8)
        Me.lvSuggest.Name = "lvSuggest"
        Me.lvSuggest.Size = New System.Drawing.Size(608, 440)
        Me.lvSuggest.TabIndex = 9
        Me.lvSuggest.UseCompatibleStateImageBehavior = False
        Me.lvSuggest.View = System.Windows.Forms.View.Details
        '
        'chSuggestSlot
        '
        Me.chSuggestSlot.Text = "Implant Slot"
        Me.chSuggestSlot.Width = 100
        '
        'chSuggestClusterType
        '
        Me.chSuggestClusterType.Text = "Cluster Type"
        Me.chSuggestClusterType.Width = 100
        '
        'chSuggestCluster
        '
        Me.chSuggestCluster.Text = "Suggested Skill, Ability or Statistic"
        Me.chSuggestCluster.Width = 210
        '
        'chResultantAbility
        '
        Me.chResultantAbility.Text = "Resultant Ability"
        Me.chResultantAbility.Width = 155
        '
        'cmdSuggest
        '
        Me.cmdSuggest.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSuggest.Location = New System.Drawing.Point(8, 192)
        Me.cmdSuggest.Name = "cmdSuggest"
        Me.cmdSuggest.Size = New System.Drawing.Size(144, 23)
        Me.cmdSuggest.TabIndex = 7
        Me.cmdSuggest.Text = "Suggest"
        '
        'gbSuggest
        '
        Me.gbSuggest.Controls.Add(Me.chkSuggestStr)
        Me.gbSuggest.Controls.Add(Me.chkSuggestAgl)
        Me.gbSuggest.Controls.Add(Me.chkSuggestSta)
        Me.gbSuggest.Controls.Add(Me.chkSuggestInt)
        Me.gbSuggest.Controls.Add(Me.chkSuggestSen)
        Me.gbSuggest.Controls.Add(Me.chkSuggestPsy)
        Me.gbSuggest.Location = New System.Drawing.Point(8, 8)
        Me.gbSuggest.Name = "gbSuggest"
        Me.gbSuggest.Size = New System.Drawing.Size(144, 176)
        Me.gbSuggest.TabIndex = 6
        Me.gbSuggest.TabStop = False
        Me.gbSuggest.Text = "Preferred Abilities"
        '
        'chkSuggestStr
        '
        Me.chkSuggestStr.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSuggestStr.Location = New System.Drawing.Point(24, 24)
        Me.chkSuggestStr.Name = "chkSuggestStr"
        Me.chkSuggestStr.Size = New System.Drawing.Size(104, 24)
        Me.chkSuggestStr.TabIndex = 0
        Me.chkSuggestStr.Text = "Strength"
        '
        'chkSuggestAgl
        '
        Me.chkSuggestAgl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSuggestAgl.Location = New System.Drawing.Point(24, 48)
        Me.chkSuggestAgl.Name = "chkSuggestAgl"
        Me.chkSuggestAgl.Size = New System.Drawing.Size(104, 24)
        Me.chkSuggestAgl.TabIndex = 1
        Me.chkSuggestAgl.Text = "Agility"
        '
        'chkSuggestSta
        '
        Me.chkSuggestSta.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSuggestSta.Location = New System.Drawing.Point(24, 72)
        Me.chkSuggestSta.Name = "chkSuggestSta"
        Me.chkSuggestSta.Size = New System.Drawing.Size(104, 24)
        Me.chkSuggestSta.TabIndex = 2
        Me.chkSuggestSta.Text = "Stamina"
        '
        'chkSuggestInt
        '
        Me.chkSuggestInt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSuggestInt.Location = New System.Drawing.Point(24, 96)
        Me.chkSuggestInt.Name = "chkSuggestInt"
        Me.chkSuggestInt.Size = New System.Drawing.Size(104, 24)
        Me.chkSuggestInt.TabIndex = 3
        Me.chkSuggestInt.Text = "Intelligence"
        '
        'chkSuggestSen
        '
        Me.chkSuggestSen.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSuggestSen.Location = New System.Drawing.Point(24, 120)
        Me.chkSuggestSen.Name = "chkSuggestSen"
        Me.chkSuggestSen.Size = New System.Drawing.Size(104, 24)
        Me.chkSuggestSen.TabIndex = 4
        Me.chkSuggestSen.Text = "Sense"
        '
        'chkSuggestPsy
        '
        Me.chkSuggestPsy.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSuggestPsy.Location = New System.Drawing.Point(24, 144)
        Me.chkSuggestPsy.Name = "chkSuggestPsy"
        Me.chkSuggestPsy.Size = New System.Drawing.Size(104, 24)
        Me.chkSuggestPsy.TabIndex = 5
        Me.chkSuggestPsy.Text = "Psychic"
        '
        'cmdSelect
        '
        Me.cmdSelect.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelect.Location = New System.Drawing.Point(160, 456)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.Size = New System.Drawing.Size(200, 24)
        Me.cmdSelect.TabIndex = 1
        Me.cmdSelect.Text = "Select"
        '
        'tpShopping
        '
        Me.tpShopping.Controls.Add(Me.lblName)
        Me.tpShopping.Controls.Add(Me.lblFaded)
        Me.tpShopping.Controls.Add(Me.lblBright)
        Me.tpShopping.Controls.Add(Me.lblShiny)
        Me.tpShopping.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tpShopping.Location = New System.Drawing.Point(4, 24)
        Me.tpShopping.Name = "tpShopping"
        Me.tpShopping.Size = New System.Drawing.Size(776, 488)
        Me.tpShopping.TabIndex = 4
        Me.tpShopping.Text = "Shopping"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(9, 8)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(83, 15)
        Me.lblName.TabIndex = 27
        Me.lblName.Text = "Implant Slot \/"
        '
        'lblFaded
        '
        Me.lblFaded.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFaded.Location = New System.Drawing.Point(549, 8)
        Me.lblFaded.Name = "lblFaded"
        Me.lblFaded.Size = New System.Drawing.Size(160, 24)
        Me.lblFaded.TabIndex = 26
        Me.lblFaded.Text = "Faded"
        '
        'lblBright
        '
        Me.lblBright.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBright.Location = New System.Drawing.Point(325, 8)
        Me.lblBright.Name = "lblBright"
        Me.lblBright.Size = New System.Drawing.Size(160, 24)
        Me.lblBright.TabIndex = 25
        Me.lblBright.Text = "Bright"
        '
        'lblShiny
        '
        Me.lblShiny.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShiny.Location = New System.Drawing.Point(101, 8)
        Me.lblShiny.Name = "lblShiny"
        Me.lblShiny.Size = New System.Drawing.Size(160, 24)
        Me.lblShiny.TabIndex = 24
        Me.lblShiny.Text = "Shiny"
        '
        'tcMain
        '
        Me.tcMain.Controls.Add(Me.tpImplants)
        Me.tcMain.Controls.Add(Me.tpSuggest)
        Me.tcMain.Controls.Add(Me.tpShopping)
        Me.tcMain.Controls.Add(Me.tpBenefits)
        Me.tcMain.Controls.Add(Me.tpRequirements)
        Me.tcMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcMain.ItemSize = New System.Drawing.Size(67, 20)
        Me.tcMain.Location = New System.Drawing.Point(4, 8)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SelectedIndex = 0
        Me.tcMain.Size = New System.Drawing.Size(784, 516)
        Me.tcMain.TabIndex = 0
        '
        'fdOpenIM
        '
        Me.fdOpenIM.DefaultExt = "mtx"
        Me.fdOpenIM.Filter = "IMatrix File|*.mtx"
        Me.fdOpenIM.InitialDirectory = "im_layouts"
        Me.fdOpenIM.RestoreDirectory = True
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(802, 561)
        Me.Controls.Add(Me.tcMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1050, 730)
        Me.Menu = Me.mainMenu
        Me.MinimumSize = New System.Drawing.Size(810, 590)
        Me.Name = "frmMain"
        Me.Text = "implantHelper"
        Me.tpImplants.ResumeLayout(False)
        CType(Me.nudSetQL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpBenefits.ResumeLayout(False)
        Me.tpRequirements.ResumeLayout(False)
        Me.tpSuggest.ResumeLayout(False)
        Me.gbSuggest.ResumeLayout(False)
        Me.tpShopping.ResumeLayout(False)
        Me.tpShopping.PerformLayout()
        Me.tcMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
