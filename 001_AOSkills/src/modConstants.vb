''' <summary>
''' Holds the fixed sizes, starting values and index codes the other code relies on. There are 69
''' skills followed by 6 attributes, so attribute i of a combined modifier array sits at 69 + i.
''' Loops run from 0 to count minus 1 for skills, attributes and the 30 equipment slots. MAX_IMPS is
''' the last implant index, so 0 to 12 covers 13 implants. The remaining codes name modifier
''' sources, form numbers and the four position and size fields kept for each form.
''' </summary>
Module modConstants
    Public Const BASE_SKILL As Integer = 5
    Public Const NUM_SKILLS As Integer = 69
    Public Const NUM_ATTRS As Integer = 6
    Public Const NUM_PROFS As Integer = 14  '14 now, 16 w/MA^
    Public Const NUM_BREEDS As Integer = 4
    Public Const NUM_OTHER_STATS As Integer = 54
    Public Const INIT_MAX_IMPROVE As Integer = 3
    Public Const INIT_AVAIL_IP As Integer = 1500
    Public Const ATROX_ID As Integer = 3
    Public Const SHADE_ID As Integer = 11
    Public Const NUM_EQUIP_SLOTS As Integer = 30
    Public Const MAX_IMPS As Integer = 12
    Public Const NUM_OB_BONUSES As Integer = 12
    Public Const EQUIP_MODS As Integer = 0       'equip.dbase
    Public Const IMP_MODS As Integer = 1         'implant.dbase
    Public Const PERK_MODS As Integer = 2        'perk.dbase
    Public Const BUFF_MODS As Integer = 3        'constant modifiers from buffs
    Public Const ORG_MODS As Integer = 4
    Public Const SEL_STRING As String = "                   ..." & _
                                                "                   "
    Public Const FORM_MAIN As Integer = 0
    Public Const FORM_EQUP As Integer = 1
    Public Const FORM_IMPLANT As Integer = 2
    Public Const FORM_BUFF As Integer = 3
    Public Const FORM_ORG As Integer = 4
    Public Const FORM_TOP As Integer = 0
    Public Const FORM_LEFT As Integer = 1
    Public Const FORM_WIDTH As Integer = 2
    Public Const FORM_HEIGHT As Integer = 3
    Public Const CHECK_EQUIP As Integer = 0
    Public Const CHECK_IMPLANT As Integer = 1
    Public Const MOD_EQUIP As Integer = 1
    Public Const MOD_BUFFS As Integer = 2
    Public Const MOD_BENEFITS As Integer = 3

End Module
