Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Public LoggingHandle As ActionLogger
    Private components As System.ComponentModel.IContainer
    Private currentFile As String = ""
    Private lastLevel As Integer

    Public Sub New()
        InitializeComponent()
        SetPaths()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents miFile As System.Windows.Forms.MenuItem
    Friend WithEvents tabControls As System.Windows.Forms.TabControl
    Friend WithEvents tabAttr As System.Windows.Forms.TabPage
    Friend WithEvents tabSkills1 As System.Windows.Forms.TabPage
    Friend WithEvents tabSkills2 As System.Windows.Forms.TabPage
    Friend WithEvents tabSkills3 As System.Windows.Forms.TabPage
    Friend WithEvents tabSkills5 As System.Windows.Forms.TabPage
    Friend WithEvents tabSkills6 As System.Windows.Forms.TabPage
    Friend WithEvents tabSkills7 As System.Windows.Forms.TabPage
    Friend WithEvents tabSkills8 As System.Windows.Forms.TabPage
    Friend WithEvents tabSkills9 As System.Windows.Forms.TabPage
    Friend WithEvents lblAbilitiesEquip As System.Windows.Forms.Label
    Friend WithEvents lblAbilitiesBuff As System.Windows.Forms.Label
    Friend WithEvents lblAbilitiesImp As System.Windows.Forms.Label
    Friend WithEvents lblAbilitiesIP As System.Windows.Forms.Label
    Friend WithEvents tabSkills4 As System.Windows.Forms.TabPage
    Friend WithEvents lblBodyIP As System.Windows.Forms.Label
    Friend WithEvents lblBodyImp As System.Windows.Forms.Label
    Friend WithEvents lblBodyBuff As System.Windows.Forms.Label
    Friend WithEvents lblBodyEquip As System.Windows.Forms.Label
    Friend WithEvents lblMeleeIP As System.Windows.Forms.Label
    Friend WithEvents lblMeleeImp As System.Windows.Forms.Label
    Friend WithEvents lblMeleeBuff As System.Windows.Forms.Label
    Friend WithEvents lblMeleeEquip As System.Windows.Forms.Label
    Friend WithEvents lblMeleeSpecIP As System.Windows.Forms.Label
    Friend WithEvents lblMeleeSpecImp As System.Windows.Forms.Label
    Friend WithEvents lblMeleeSpecBuff As System.Windows.Forms.Label
    Friend WithEvents lblMeleeSpecEquip As System.Windows.Forms.Label
    Friend WithEvents lblRangedIP As System.Windows.Forms.Label
    Friend WithEvents lblRangedImp As System.Windows.Forms.Label
    Friend WithEvents lblRangedBuff As System.Windows.Forms.Label
    Friend WithEvents lblRangedEquip As System.Windows.Forms.Label
    Friend WithEvents lblRangeSpecIP As System.Windows.Forms.Label
    Friend WithEvents lblRangeSpecImp As System.Windows.Forms.Label
    Friend WithEvents lblRangeSpecEquip As System.Windows.Forms.Label
    Friend WithEvents lblNanoIP As System.Windows.Forms.Label
    Friend WithEvents lblNanoImp As System.Windows.Forms.Label
    Friend WithEvents lblNanoBuff As System.Windows.Forms.Label
    Friend WithEvents lblNanoEquip As System.Windows.Forms.Label
    Friend WithEvents lblExploreIP As System.Windows.Forms.Label
    Friend WithEvents lblExploreImp As System.Windows.Forms.Label
    Friend WithEvents lblExploreBuff As System.Windows.Forms.Label
    Friend WithEvents lblExploreEquip As System.Windows.Forms.Label
    Friend WithEvents lblTradeIP As System.Windows.Forms.Label
    Friend WithEvents lblTradeImp As System.Windows.Forms.Label
    Friend WithEvents lblTradeBuff As System.Windows.Forms.Label
    Friend WithEvents lblTradeEquip As System.Windows.Forms.Label
    Friend WithEvents lblCombatIP As System.Windows.Forms.Label
    Friend WithEvents lblCombatImp As System.Windows.Forms.Label
    Friend WithEvents lblCombatBuff As System.Windows.Forms.Label
    Friend WithEvents lblCombatEquip As System.Windows.Forms.Label
    Friend WithEvents miEdit As System.Windows.Forms.MenuItem
    Friend WithEvents meOpen As System.Windows.Forms.MenuItem
    Friend WithEvents meSave As System.Windows.Forms.MenuItem
    Friend WithEvents meSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents mePrint As System.Windows.Forms.MenuItem
    Friend WithEvents meExit As System.Windows.Forms.MenuItem
    Friend WithEvents meReset As System.Windows.Forms.MenuItem
    Friend WithEvents meMaxAttr As System.Windows.Forms.MenuItem
    Friend WithEvents meClearBuff As System.Windows.Forms.MenuItem
    Friend WithEvents miHelp As System.Windows.Forms.MenuItem
    Friend WithEvents meAbout As System.Windows.Forms.MenuItem
    Friend WithEvents lblAbilitiesPerk As System.Windows.Forms.Label
    Friend WithEvents lblBodyPerk As System.Windows.Forms.Label
    Friend WithEvents lblMeleePerk As System.Windows.Forms.Label
    Friend WithEvents lblMeleeSpecPerk As System.Windows.Forms.Label
    Friend WithEvents lblRangedPerk As System.Windows.Forms.Label
    Friend WithEvents lblRangeSpecPerk As System.Windows.Forms.Label
    Friend WithEvents lblNanoPerk As System.Windows.Forms.Label
    Friend WithEvents lblExplorePerk As System.Windows.Forms.Label
    Friend WithEvents lblTradePerk As System.Windows.Forms.Label
    Friend WithEvents lblCombatPerk As System.Windows.Forms.Label
    Friend WithEvents fdOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents fdSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents meClearPerks As System.Windows.Forms.MenuItem
    Friend WithEvents sePrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents mePrintPreview As System.Windows.Forms.MenuItem
    Friend WithEvents meLoadPerks As System.Windows.Forms.MenuItem
    Friend WithEvents fdSaveBuff As System.Windows.Forms.SaveFileDialog
    Friend WithEvents fdOpenImp As System.Windows.Forms.OpenFileDialog
    Friend WithEvents fdSaveImp As System.Windows.Forms.SaveFileDialog
    Friend WithEvents fdOpenEqu As System.Windows.Forms.OpenFileDialog
    Friend WithEvents fdSaveEqu As System.Windows.Forms.SaveFileDialog
    Friend WithEvents fdOpenPerk As System.Windows.Forms.OpenFileDialog
    Friend WithEvents fdSavePerk As System.Windows.Forms.SaveFileDialog
    Friend WithEvents miBuffs As System.Windows.Forms.MenuItem
    Friend WithEvents miEquipment As System.Windows.Forms.MenuItem
    Friend WithEvents miPerks As System.Windows.Forms.MenuItem
    Friend WithEvents lblAbilitiesOrg As System.Windows.Forms.Label
    Friend WithEvents lblBodyOrg As System.Windows.Forms.Label
    Friend WithEvents lblMeleeOrg As System.Windows.Forms.Label
    Friend WithEvents lblMeleeSpecOrg As System.Windows.Forms.Label
    Friend WithEvents lblRangedOrg As System.Windows.Forms.Label
    Friend WithEvents lblRangeSpecOrg As System.Windows.Forms.Label
    Friend WithEvents lblNanoOrg As System.Windows.Forms.Label
    Friend WithEvents lblExploreOrg As System.Windows.Forms.Label
    Friend WithEvents lblCombatOrg As System.Windows.Forms.Label
    Friend WithEvents lblTradeOrg As System.Windows.Forms.Label
    Friend WithEvents meSavePerks As System.Windows.Forms.MenuItem
    Friend WithEvents tabPerks As System.Windows.Forms.TabPage
    Friend WithEvents lblPerkList As System.Windows.Forms.Label
    Friend WithEvents lstPerks As System.Windows.Forms.ListBox
    Friend WithEvents lblPerkPoints As System.Windows.Forms.Label
    Friend WithEvents miOrgs As System.Windows.Forms.MenuItem
    Friend WithEvents meClearMisc As System.Windows.Forms.MenuItem
    Friend WithEvents meLoadMisc As System.Windows.Forms.MenuItem
    Friend WithEvents meSaveMisc As System.Windows.Forms.MenuItem
    Friend WithEvents fdOpenMisc As System.Windows.Forms.OpenFileDialog
    Friend WithEvents fdSaveMisc As System.Windows.Forms.SaveFileDialog
    Friend WithEvents tabAIPerks As System.Windows.Forms.TabPage
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents nudAlienTitle As System.Windows.Forms.NumericUpDown
    Friend WithEvents lstAIPerks As System.Windows.Forms.ListBox
    Friend WithEvents lblAIPerks As System.Windows.Forms.Label
    Friend WithEvents meEquipConfig As System.Windows.Forms.MenuItem
    Friend WithEvents meManageBuffs As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents sbInfo As System.Windows.Forms.StatusBar
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents meManageMisc As System.Windows.Forms.MenuItem
    Friend WithEvents tabResearch As System.Windows.Forms.TabPage
    Friend WithEvents lstResearch As System.Windows.Forms.ListBox
    Friend WithEvents fdOpenRawData As System.Windows.Forms.OpenFileDialog
    Friend WithEvents meOpenRawData As System.Windows.Forms.MenuItem
    Friend WithEvents miLogging As System.Windows.Forms.MenuItem
    Friend WithEvents meLoggingToggle As System.Windows.Forms.MenuItem
    Friend WithEvents lblRangeSpecBuff As System.Windows.Forms.Label
    Friend WithEvents tabOthers As System.Windows.Forms.TabPage
    Friend WithEvents tabSkills10 As System.Windows.Forms.TabPage
    Friend WithEvents lblLegacyOrg As System.Windows.Forms.Label
    Friend WithEvents lblLegacyPerk As System.Windows.Forms.Label
    Friend WithEvents lblLegacyIP As System.Windows.Forms.Label
    Friend WithEvents lblLegacyImp As System.Windows.Forms.Label
    Friend WithEvents lblLegacyBuff As System.Windows.Forms.Label
    Friend WithEvents lblLegacyEquip As System.Windows.Forms.Label
    Friend WithEvents meResetIH As System.Windows.Forms.MenuItem
    Friend WithEvents meResetBC As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents nudLevel As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbProf As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbBreed As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblIP As System.Windows.Forms.Label
    Friend WithEvents meImplantConfig As System.Windows.Forms.MenuItem
End Class
