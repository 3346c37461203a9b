' Reads a binary character dump field by field, turns it into character, perk, implant-layout,
' equipment-map and org-benefit files, and looks up item names, qualities and stat modifiers in a
' SQLite item database. processFile drives everything on a worker thread: it resets the shared
' module arrays through initAllSkillMods, then calls the section readers in file order on one
' BinaryReader, then reads three optional companion files, and finally writes the character file.
' The readers and writers talk only through module-level state such as skills, abilities,
' equipment_list, implant_list, equip, perk_list and orgBenefitQLs, so each writer must run after
' the readers that fill what it prints. All integers in the dumps are big-endian and most section
' counts go through read3F1Count. Progress and messages reach the form through Invoke-based
' helpers.
Imports System.Xml
Imports System.IO
Imports System.Data.SQLite

Partial Module modMain

    ' Constants for everything 
    Const NUM_SKILLS As Integer = 68
    Const NUM_ABILITIES As Integer = 5
    ''' <summary>
    ''' Matches the number of names in orgBenefitNames; benefit loops run 0 to NUM_BENEFITS - 1.
    ''' </summary>
    Const NUM_BENEFITS As Integer = 57
    ''' <summary>
    ''' writeCharacter subtracts this from every skill value before printing it.
    ''' </summary>
    Const BASE_SKILL As Integer = 5
    ''' <summary>
    ''' Each equipment-map link is this prefix, then the item id, "/", the QL and "/".
    ''' </summary>
    Const ITEM_URL As String = "https://aoitems.com/item/"
    Const MAX_SLOTS As Integer = 31
    Const MAX_IMPS As Integer = 13

    ' Constants for menu_list
    Const ITEM_QL As Integer = 1
    ''' <summary>
    ''' Column indexes into equipment_list and implant_list. Column 0 is never written.
    ''' </summary>
    Const LO_AOID As Integer = 2
    Const HI_AOID As Integer = 3
    Const EQ_NAME As Integer = 4

    Dim xwriter_equip As XmlTextWriter
    ''' <summary>
    ''' Implant XML fragments for writeImplantHelperFile, indexed by slot - 32, so slots 33 to 45
    ''' fill entries 1 to 13. initAllSkillMods seeds each one with a QL 1 I_ITEM, and parseEquip
    ''' overwrites the entry for each implant the dump contains.
    ''' </summary>
    Dim equip(44) As String
    ''' <summary>
    ''' Rows are equipment slot numbers 1 to 31, filled by readEquipment. Slot 0 never passes its
    ''' &gt; 0 test, so row 0 stays empty.
    ''' </summary>
    Dim equipment_list(31, 4) As String
    ''' <summary>
    ''' Rows 1 to 13 hold implant slots 33 to 45 (slot - 32). Unworn rows keep the "0" and "EMPTY"
    ''' values that initAllSkillMods sets.
    ''' </summary>
    Dim implant_list(13, 4) As String
    ''' <summary>
    ''' Columns are perk name, position and type ("SL", "AI" or "LE"). Rows 0 to num_perks - 1 are
    ''' filled by readAndWritePerks and read back by writeCharacter.
    ''' </summary>
    Dim perk_list(200, 3) As String
    Dim num_perks As Integer

    ' Various values from parsefusion mostly needed to parse the chars.xml file
    Dim e_mod_skills(NUM_SKILLS) As Integer
    ''' <summary>
    ''' Running totals of item modifiers, where e_ is worn equipment and i_ is implants, filled by
    ''' appendSkillModsE and appendSkillModsI. Skill indexes follow column 0 of statMap.
    ''' </summary>
    Dim e_mod_abilities(6) As Integer
    Dim e_mod_hps As Integer
    Dim e_mod_nps As Integer

    Dim i_mod_skills(NUM_SKILLS) As Integer
    Dim i_mod_abilities(6) As Integer
    Dim i_mod_hps As Integer
    Dim i_mod_nps As Integer

    ' PERK -> PERK
    ' AIPERK -> AI Perk
    ' LEPERK -> Research Perk

    ' Proper map for converting AO API Perk ids into the perk-map.xml values
    Dim perkmap(1, 4) As String

    ''' <summary>
    ''' processFile sets both paths before the first writeDebug or writeHex call. Both files are
    ''' opened for append, so repeated runs on one dump add to them.
    ''' </summary>
    Dim fn_debug As String
    Dim fn_hex As String

    ' public stuff
    Public objFrmMain As frmMain
    ''' <summary>
    ''' A value of -1 marks "not read yet". initAllSkillMods sets it, and readStatBlocks only
    ''' replaces a -1, so the first value for a stat in the dump is the one kept.
    ''' </summary>
    Public abilities(NUM_ABILITIES) As Integer
    Public skills(NUM_SKILLS) As Integer
    ''' <summary>
    ''' Also start at -1 and are filled once from the second stat block. The writers subtract 1 from
    ''' breed and profession and use them as array indexes.
    ''' </summary>
    Public level As Integer
    Public ai_title As Integer
    Public breed As Integer
    Public profession As Integer
    ''' <summary>
    ''' Order matches the abilities index and stat ids 16 to 21 (id - 16).
    ''' </summary>
    Public attrNames() As String = {"Strength", "Agility", "Stamina", "Intelligence", "Sense", "Psychic"}
    Public skillNames() As String = {"Body Dev", "Nano Pool", "Martial Arts", "Brawling", "Dimach", _
                                     "Riposte", "Adventuring", "Swimming", "1h Blunt", "1h Edged", _
                                     "Piercing", "2h Blunt", "2h Edged", "Melee Energy", "Parry", _
                                     "Sneak Attack", "Mult. Melee", "Fast Attack", "Sharp Obj", "Grenade", _
                                     "Heavy Weapons", "Bow", "Pistol", "Assault Rif", "MG/SMG", _
                                     "Shotgun", "Rifle", "Ranged Energy", "Fling Shot", "Aimed Shot", _
                                     "Burst", "Full Auto", "Bow Spc Att", "Multi Ranged", "Melee Init", _
                                     "Ranged Init", "Physical Init", "NanoC Init.", "Dodge-Rng", "Evade-ClsC", _
                                     "Duck-Exp", "Nano Resist", "Run Speed", "Mech Eng", "Elec Eng", _
                                     "Quantum FT", "Weapon Smith", "Pharma Tech", "Nano Program", "Comp Lit", _
                                     "Psychology", "Chemistry", "Tutoring", "Mat Met", "Bio Met", _
                                     "Psycho Modi", "Mat Create", "Time & Space", "Sensory Imp", "First Aid", _
                                     "Treatment", "Concealment", "Break & Entry", "Trap Disarm.", "Perception", _
                                     "Vehicle Air", "Vehicle Ground", "Vehicle Water", "Map Navigation"}
    ''' <summary>
    ''' Index is a stat id minus 100 and the value is the skills index. For example, id 100 gives
    ''' skillMap(0) = 2, which is skills(2) "Martial Arts", and id 168 gives skillMap(68) = 41,
    ''' "Nano Resist". Rows 0 to 68 of statMap hold the same pairs, such as {2, 100}.
    ''' </summary>
    Public skillMap() As Integer = {2, 16, 8, 9, 13, 12, 10, 11, 18, 19, _
                                    20, 21, 22, 26, 24, 25, 23, 67, 34, 35, _
                                    36, 32, 58, 59, 60, 43, 44, 53, 54, 55, _
                                    56, 57, 1, 27, 33, 63, 64, 6, 7, 65, _
                                    68, 52, 3, 5, 4, 14, 15, 17, 30, 37, _
                                    28, 29, 0, 40, 38, 39, 42, 45, 46, 47, _
                                    48, 49, 50, 51, 61, 62, 66, 31, 41}
    Public mapEquipSlot() As String = {"", "HUD1", "HUD3", "UTILS1", "UTILS2", "UTILS3", "RHAND", "DECK", "LHAND", "DECK1", _
                                       "DECK2", "DECK3", "DECK4", "DECK5", "DECK6", "HUD2", "", "NECK", "HEAD", "BACK", _
                                       "RSHLD", "CHEST", "LSHLD", "RARM", "HANDS", "LARM", "RWRIST", "LEGS", "LWRIST", "RFING", _
                                       "FEET", "LFING", "", "EYES", "HEAD", "EARS", "RARM", "CHEST", "LARM", "RWRIST", _
                                       "WAIST", "LWRIST", "RHAND", "LEGS", "LHAND", "FEET"}
    ''' <summary>
    ''' Maps slot numbers 0 to 31 to the SLOT ID written by writeCharacter. Entries are strings, and
    ''' the "-1" ones (slots 0 and 16) are left out. Slot 1 becomes 0, slot 15 becomes 1, slots 2 to
    ''' 14 keep their number, and slots 17 to 31 drop by 2, so slot 21 becomes 19.
    ''' </summary>
    Public mapWeaponArmorSlot() As String = {"-1", "0", "2", "3", "4", "5", "6", "7", "8", "9", _
                                             "10", "11", "12", "13", "14", "1", "-1", "15", "16", "17", _
                                             "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", _
                                             "28", "29"}
    ''' <summary>
    ''' Label for each slot in the equipment HTML map. "SKIP" at slots 6 and 8 keeps those items out
    ''' of the map.
    ''' </summary>
    Public mapURL() As String = {"", "HUD1", "HUD3", "Util1", "Util2", "Util3", "SKIP", "Belt", "SKIP", "NCU1", _
                                 "NCU2", "NCU3", "NCU4", "NCU5", "NCU6", "HUD2", "", "Neck", "Head", "Back", _
                                 "Right-Shoulder", "Chest", "Left-Shoulder", "Right-Arm", "Hands", "Left-Arm", _
                                 "Right-Wrist", "Legs", "Left-Wrist", "Right-Finger", "Feet", "Left-Finger", _
                                 "", "Eye", "Head", "Ear", "Right-Arm", "Chest", "Left Arm", "Right-Wrist", _
                                 "Waist", "Left-Wrist", "Right-Hand", "Legs", "Left-Hand", "Feet"}

    ' This table is (and must be) sorted 0-31,32+ in order
    Dim statMap(,) As Integer = { _
        {0, 152}, _
        {1, 132}, _
        {2, 100}, _
        {3, 142}, _
        {4, 144}, _
        {5, 143}, _
        {6, 137}, _
        {7, 138}, _
        {8, 102}, _
        {9, 103}, _
        {10, 106}, _
        {11, 107}, _
        {12, 105}, _
        {13, 104}, _
        {14, 145}, _
        {15, 146}, _
        {16, 101}, _
        {17, 147}, _
        {18, 108}, _
        {19, 109}, _
        {20, 110}, _
        {21, 111}, _
        {22, 112}, _
        {23, 116}, _
        {24, 114}, _
        {25, 115}, _
        {26, 113}, _
        {27, 133}, _
        {28, 150}, _
        {29, 151}, _
        {30, 148}, _
        {31, 167}, _
        {32, 121}, _
        {33, 134}, _
        {34, 118}, _
        {35, 119}, _
        {36, 120}, _
        {37, 149}, _
        {38, 154}, _
        {39, 155}, _
        {40, 153}, _
        {41, 168}, _
        {42, 156}, _
        {43, 125}, _
        {44, 126}, _
        {45, 157}, _
        {46, 158}, _
        {47, 159}, _
        {48, 160}, _
        {49, 161}, _
        {50, 162}, _
        {51, 163}, _
        {52, 141}, _
        {53, 127}, _
        {54, 128}, _
        {55, 129}, _
        {56, 130}, _
        {57, 131}, _
        {58, 122}, _
        {59, 123}, _
        {60, 124}, _
        {61, 164}, _
        {62, 165}, _
        {63, 135}, _
        {64, 136}, _
        {65, 139}, _
        {66, 166}, _
        {67, 117}, _
        {68, 140}, _
        {101, 1}, _
        {102, 221}, _
        {200, 16}, _
        {201, 17}, _
        {202, 18}, _
        {203, 19}, _
        {204, 20}, _
        {205, 21} _
    }

    ''' <summary>
    ''' Column 0 is the short cluster name and column 1 the long one. translateClusterName matches
    ''' column 1 and returns column 0, and the "Empty" row becomes "- Empty -", which parseEquip
    ''' treats as no cluster.
    ''' </summary>
    Public clusterMap(,) As String = {
    {"1 Handed Blunt Weapons", "1 Hand Blunt Weapons"},
    {"1 Handed Edged Weapon", "1 Hand Edged Weapons"},
    {"2 Handed Blunt Weapons", "2 Handed Blunt Weapons"},
    {"2 Handed Edged Weapons", "2 Handed Edged Weapons"},
    {"Adventuring", "Adventuring"},
    {"Agility", "Agility"},
    {"Aimed Shot", "Aimed Shot"},
    {"Assault Rifle", "Assault Rifle"},
    {"Biological Metamorphosis", "Biological Metamorphoses"},
    {"Body Development", "Body Development"},
    {"Bow", "Bow"},
    {"Bow Special Attack", "Bow Special Attack"},
    {"Brawling", "Brawling"},
    {"Breaking and Entry", "Breaking and Entering"},
    {"Burst", "Burst"},
    {"Chemical AC", "Chemical Armor-Class"},
    {"Chemistry", "Chemistry"},
    {"Cold AC", "Cold Armor-Class"},
    {"Computer Literacy", "Computer Literacy"},
    {"Concealment", "Concealment"},
    {"Dimach", "Dimach (Soul Attack)"},
    {"Dodge Ranged Attacks", "Dodge Ranged Attacks"},
    {"Duck Explosives", "Duck Explosions and Thrown Objects"},
    {"Electrical Engineering", "Electrical Engineering"},
    {"Energy AC", "Energy Attack Armor-Class"},
    {"Evade Close Combat", "Evade Close Combat and Martial Art Attacks"},
    {"Fast Attack", "Fast Attack"},
    {"Fire AC", "Fire Armor-Class"},
    {"First Aid", "First Aid"},
    {"Fling Shot", "Fling Shot"},
    {"Full Auto", "Full Auto"},
    {"Grenade Throwing", "Grenade or Lumping Throwing"},
    {"Heavy Weapons", "Operate Heavy Machinery"},
    {"Projectile AC", "Impact and Projectile Weapon Armor-Class"},
    {"Intelligence", "Intelligence"},
    {"Map Navigation", "Map Navigation"},
    {"Martial Arts", "Martial Arts"},
    {"Matter Creation", "Matter Creations"},
    {"Matter Metamorphosis", "Matter Metamorphoses"},
    {"Max Health", "life"},
    {"Max Nano", "Max Nano"},
    {"Mechanical Engineering", "Mechanical Enginering"},
    {"Melee Energy Weapons", "Melee Energy Weapons"},
    {"Melee Weapons Initiative", "Melee Weapons Initiative"},
    {"Melee AC", "Melee Attacks and Martial Art Armor-Class"},
    {"MG/SMG", "Machine Guns (MG) and Sub Machine Guns (SMG)"},
    {"Multiple Melee Weapons", "Multiple Melee Weapons"},
    {"Multiple Ranged Weapons", "Multiple Ranged Weapons"},
    {"Nano Initiative", "Nano Execution Init"},
    {"Nano Pool", "Nano Energy Pool"},
    {"Nano Programming", "Nano-Bot Programming"},
    {"Nano Resistance", "Nano Resistance"},
    {"Parry", "Parry"},
    {"Perception", "Perception and spotting"},
    {"Pharmaceuticals", "Pharmacological Technology"},
    {"Physical Initiative", "Physical Prowess and Martial Arts Initiative"},
    {"Piercing", "Piercing Weapons"},
    {"Pistol", "Pistol"},
    {"Psychic", "Psychic"},
    {"Psychological Modifications", "Psychological Modifications"},
    {"Psychology", "Psychology"},
    {"Quantum Physics", "Quantum Force field Technology"},
    {"Radiation AC", "Radiation Armor-Class"},
    {"Ranged Energy", "Ranged Energy Weapons"},
    {"Ranged Initiative", "Ranged Weapons Initiative"},
    {"Rifle", "Rifle and Sniper-Rifle"},
    {"Riposte", "Riposte"},
    {"Run Speed", "Run Speed"},
    {"Sense", "Sense"},
    {"Sensory Improvement", "Sensory Improvement and Modification"},
    {"Sharp Objects", "Knife or Sharp Object Throwing"},
    {"Shotgun", "Shotgun"},
    {"Sneak Attack", "Sneak Attack"},
    {"Stamina", "Stamina"},
    {"Strength", "Strength"},
    {"Swimming", "Swimming"},
    {"Time and Space", "Time and Space Alteration"},
    {"Trap Disarming", "Trap Disarmament"},
    {"Treatment", "Treatment"},
    {"Tutoring", "Tutoring"},
    {"Vehicle Air", "Vehicle Navigation, Airborne"},
    {"Vehicle Ground", "Vehicle Navigation, Ground"},
    {"Vehicle Water", "Vehicle Navigation, Waterbased"},
    {"Weapon Smithing", "Weapon Smithing"},
    {"Nano Delta*", "Nano Delta*"},
    {"Heal Delta*", "Health Regeneration Add"},
    {"Add All Defense*", "Percentage Added to all Defencive Rolls"},
    {"Add All Offense*", "Percentage Added to all Offensive Rolls"},
    {"Add Max NCU*", "NCU Count"},
    {"Add XP (%)*", "Percentage Additional Experience"},
    {"Nano Interrupt (%)*", "Percentage Change in chance of being interrupted while Executing Nanos"},
    {"Add Chemical Damage*", "Points Added to Chemical Damage"},
    {"Add Energy Damage*", "Points Added to Energy Damage"},
    {"Add Fire Damage*", "Points Added to Fire Damage"},
    {"Add Melee Damage*", "Points Added to Melee Damage"},
    {"Add Poison Damage*", "Points Added to Poison Damage"},
    {"Add Projectile Damage*", "Points Added to Projectile Damage"},
    {"Add Radiation Damage*", "Points Added to Radiation Damage"},
    {"Chemical Damage Shield*", "Shield Chemical AC"},
    {"Cold Damage Shield*", "Shield Cold AC"},
    {"Energy Damage Shield*", "Shield Energy AC"},
    {"Fire Damage Shield*", "Shield Fire AC"},
    {"Melee Damage Shield*", "Shield Melee AC"},
    {"Poison Damage Shield*", "Shield Poison AC"},
    {"Projectile Damage Shield*", "Shield Projectile AC"},
    {"Radiation Damage Shield*", "Shield Radiation AC"},
    {"Skill Lock (%)*", "Percentage Change in Skill Timer Lock"},
    {"Nano Cost (%)*", "Nano Execution Cost Percentage Change"},
    {"Add Nano Range (%)*", "Range Increaser Nano Formula"},
    {"Poison AC", "Disease and Poison Armor-Class"},
    {"- Empty -", "Empty"},
    {"Add Weapon Range (%)*", "Range Increaser Weapon"}
    }

    ''' <summary>
    ''' Indexed by profession - 1. For profession 1, professionMap(0) is 13, so the character, data
    ''' and perk files write PROF 12 while the implant layout writes 13.
    ''' </summary>
    Dim professionMap() As Integer = {13, 9, 6, 7, 2, 1, 14, 3, 5, 4, 11, 10, -1, 8, 12}

    ''' <summary>
    ''' Index is the benefit index shared with orgBenefitQLs. lookupName matches database item names
    ''' against these strings exactly, including case and spacing.
    ''' </summary>
    Dim orgBenefitNames() As String = {"Small Org HQ Management Benefit", "Medium Org HQ Management Benefit", "Large Org HQ Management Benefit", "Grid House Computer Literacy", "Landing Pad Vehicle Experience", "Swimming Pool Body Dev", "Mining Operations Nano Powerup", "Universal Advantage - Access", "Universal Advantage - Arcane Aim", "Universal Advantage - Ballistics", "Universal Advantage - Chemicals", "Universal Advantage - Concentration", "Universal Advantage - Energy Expertise", "Universal Advantage - Espionage", "Universal Advantage - Harmony", "Universal Advantage - Heart Pump Boost", "Universal Advantage - Heavy Aim", "Universal Advantage - Heavy Arc", "Universal Advantage - Heavy Balance", "Universal Advantage - Improved Intuition", "Universal Advantage - Improved Movement", "Universal Advantage - Light Aim", "Universal Advantage - Light Arc", "Universal Advantage - Light Balance", "Universal Advantage - Logic", "Universal Advantage - Mechanics", "Universal Advantage - Medical Expertise", "Universal Advantage - Melee Expertise", "Universal Advantage - Metaphysics", "Universal Advantage - Muscular Compactness", "Universal Advantage - Muscular Elasticity", "Universal Advantage - Nano Manipulation", "Universal Advantage - Personae", "Universal Advantage - Physical Expertise", "Universal Advantage - Power", "Universal Advantage - Ranged Expertise", "Universal Advantage - Reaction", "Universal Advantage - Specialist Aim", "Universal Advantage - Thrusting", "Universal Advantage - Transformation", "Universal Advantage - Transportation", "Guardian Conductor of Corruption", "Guardian Conductor of Derivation", "Guardian Conductor of Focus", "Guardian Conductor of Juggling", "Guardian Conductor of Learning", "Guardian Conductor of Life", "Guardian Conductor of Mind", "Guardian Conductor of Plunder", "Guardian Conductor of Ransacking", "Guardian Conductor of Speed", "Guardian Conductor of Tapping", "Guardian Conductor of Will", "Fire Sprouting Turret", "Massive Cannon Turret", "X-11 Ejector Turret", "Universal Advantage - Coordination"}

    ''' <summary>
    ''' QL per benefit index, where 0 means the character does not have it. Only nonzero entries are
    ''' written.
    ''' </summary>
    Dim orgBenefitQLs(NUM_BENEFITS) As Integer

    ''' <summary>
    ''' Short names printed instead of orgBenefitNames for indexes 0 to 6.
    ''' </summary>
    Dim orgCityAOS2Names() As String = {"Small HQ", "Medium HQ", "Large HQ", "Grid House", "Landing Pad", "Swimming Pool", "Mining Operations"}

    ''' <summary>
    ''' Starting attribute values, with rows indexed by breed - 1 and columns in attrNames order.
    ''' writeCharacter subtracts them to get the IP figure.
    ''' </summary>
    Dim breedInit(,) As Integer = {{6, 6, 6, 6, 6, 6}, _
                                   {3, 15, 6, 6, 10, 3}, _
                                   {3, 3, 3, 15, 6, 10}, _
                                   {15, 6, 10, 3, 3, 3}}


    ''' <summary>
    ''' The modal form owns the run, and processFile reaches the UI only through objFrmMain, so it
    ''' has to be assigned before the form can start any processing.
    ''' </summary>
    Sub Main()
        objFrmMain = New frmMain
        objFrmMain.ShowDialog()
    End Sub

    ' processFile runs on a worker thread, so these hand their work to frmMain's UI thread.
    Public Sub updateStatus(ByVal msg As String)
        ' Control.Invoke blocks the worker until the form thread has run the delegate, so messages
        ' appear in call order.
        objFrmMain.Invoke(New frmMain.updateUITextDelegateType(AddressOf objFrmMain.updateStatusD), msg)
    End Sub

    Public Sub showMsgBox(ByVal msg As String)
        objFrmMain.Invoke(New frmMain.updateUITextDelegateType(AddressOf objFrmMain.showMsgBoxD), msg)
    End Sub

    Public Sub enableButton()
        objFrmMain.Invoke(New frmMain.updateUIVoidDelegateType(AddressOf objFrmMain.enableButtonD))
    End Sub

    ''' <summary>
    ''' Reads four bytes as a big-endian Int32. The bytes 00 00 01 02 are reversed to 02 01 00 00,
    ''' which BitConverter on a little-endian machine reads as 258. With fewer than 4 bytes left in
    ''' the stream, BitConverter throws.
    ''' </summary>
    Public Function readInt32(ByVal rdr As BinaryReader) As Int32
        Dim b() As Byte
        Dim n As Integer

        b = rdr.ReadBytes(4)
        Array.Reverse(b)
        n = BitConverter.ToInt32(b, 0)

        Return n
    End Function

    ''' <summary>
    ''' Same byte reversal as readInt32, but read as unsigned.
    ''' </summary>
    Public Function readUInt32(ByVal rdr As BinaryReader) As UInt32
        Dim b() As Byte
        Dim n As UInteger

        b = rdr.ReadBytes(4)
        Array.Reverse(b)
        n = BitConverter.ToUInt32(b, 0)

        Return n
    End Function

    ''' <summary>
    ''' Two-byte big-endian read, used for string lengths. readUInt16 below does the same unsigned.
    ''' </summary>
    Public Function readInt16(ByVal rdr As BinaryReader) As Int16
        Dim b() As Byte
        Dim n As Short

        b = rdr.ReadBytes(2)
        Array.Reverse(b)
        n = BitConverter.ToInt16(b, 0)

        Return n
    End Function

    Public Function readUInt16(ByVal rdr As BinaryReader) As UInt16
        Dim b() As Byte
        Dim n As UShort

        b = rdr.ReadBytes(2)
        Array.Reverse(b)
        n = BitConverter.ToUInt16(b, 0)

        Return n
    End Function

    ''' <summary>
    ''' A raw value of 1009 * (n + 1) yields n. Raw 3027 gives 3.0 - 1 = 2 items, and raw 1009 gives
    ''' 0. The / is floating division, and the Double is rounded to Integer on return.
    ''' </summary>
    Public Function read3F1Count(ByVal rdr As BinaryReader) As Integer
        Return (readInt32(rdr) / 1009) - 1
    End Function

    ''' <summary>
    ''' Runs one complete conversion. basefile is the dump's file name (fullsync_*.bin) and
    ''' home_path is the folder that holds the database and output folders. Every exit path calls
    ''' enableButton, except when the main dump fails to read, in which case the exception is
    ''' rethrown.
    ''' </summary>
    Public Sub processFile(ByVal home_path As String, ByVal basefile As String)
        Dim objDB As SQLiteConnection

        Dim fn_dump As String
        Dim fn_data As String
        Dim fn_equip_map As String
        Dim fn_perks As String
        Dim fn_implant_layout As String
        Dim fn_org_info As String
        Dim fn_character As String
        Dim fn_char_info As String
        Dim fn_org_contracts As String
        Dim fn_org_city As String

        updateStatus("Starting.")

        ' Opened once and passed to every lookup. It must stay open until writeCharacter has
        ' finished.
        objDB = openDB(home_path)

        If IsNothing(objDB) Then
            showMsgBox("Unable to open aoitems.db, Aborting.")
            enableButton()
            Return
        End If

        ' Must run before any reader. The module arrays keep their values between runs, and
        ' readStatBlocks fills only entries still at -1.
        initAllSkillMods()

        ' The dump path comes from the form; the output and org file names are built from
        ' basefile, and the org files are looked for beside the dump.
        fn_dump = objFrmMain.txtCharName.Text
        ' Replace swaps every occurrence, so "fullsync_X.bin" becomes "<home>\rawdata\data_X.xml".
        ' The other outputs follow the same pattern with their own prefix, extension and
        ' subfolder.
        fn_data = home_path & "\rawdata\" & basefile.Replace("fullsync_", "data_").Replace(".bin", ".xml")
        fn_equip_map = home_path & "\rawdata\" & basefile.Replace("fullsync_", "equipment_map_").Replace(".bin", ".html")
        fn_perks = home_path & "\perks\" & basefile.Replace("fullsync_", "perks_").Replace(".bin", ".perk")
        fn_implant_layout = home_path & "\implant_layouts\" & basefile.Replace("fullsync_", "implant_layout_").Replace(".bin", ".ih")
        fn_org_info = home_path & "\org\" & basefile.Replace("fullsync_", "orginfo_").Replace(".bin", ".org")
        fn_character = home_path & "\chars\" & basefile.Replace("fullsync_", "character_").Replace(".bin", ".xml")
        ' The three companion dumps are looked for beside the main dump, under the same base name
        ' with a different prefix and a .dat extension.
        fn_char_info = IO.Path.GetDirectoryName(fn_dump) & "\" & basefile.Replace("fullsync_", "char_info_").Replace(".bin", ".dat")
        fn_org_contracts = IO.Path.GetDirectoryName(fn_dump) & "\" & basefile.Replace("fullsync_", "org_contracts_").Replace(".bin", ".dat")
        fn_org_city = IO.Path.GetDirectoryName(fn_dump) & "\" & basefile.Replace("fullsync_", "org_city_").Replace(".bin", ".dat")

        fn_debug = home_path & "\rawdata\" & basefile.Replace("fullsync_", "debug_").Replace(".bin", ".txt")
        fn_hex = home_path & "\rawdata\" & basefile.Replace("fullsync_", "hex_").Replace(".bin", ".txt")

        writeDebug("====================================================")
        writeDebug("CharacterParser Debug File : " & Date.Now)
        writeDebug("====================================================")

        ' The hex listing opens the dump on its own stream, so it does not move the parse
        ' position.
        If objFrmMain.chkDebug.Checked Then
            writeHex(fn_dump)
        End If


        Dim fs As FileStream
        Dim br As BinaryReader

        fs = New FileStream(fn_dump, FileMode.Open, FileAccess.Read)
        br = New BinaryReader(fs)
        Try
            ' Skips a fixed 33-byte header before the first counted section.
            br.ReadBytes(33)

            ' Each reader consumes exactly its own section from br, with no seeking. The calls
            ' must therefore stay in file order, and a wrong length in one section shifts every
            ' section after it.
            readEquipment(objDB, br, fn_equip_map)

            updateStatus("Read and Process Stats and Perks.")

            readNanosAndUnknownSections(br)
            readStatBlocks(br)


            ' Placed after readStatBlocks because it needs profession, and after readEquipment
            ' because it prints equip. It does not touch br.
            writeImplantHelperFile(fn_implant_layout)
            readUnknownSection(br)
            readTeamBlock(br)
            readUnknownSection2(br)
            readTowersBlock(br)
            ' Needs profession, breed, level and ai_title from readStatBlocks for its header. It
            ' also fills perk_list for writeCharacter.
            readAndWritePerks(br, fn_perks)
            saveData(fn_data)
        Catch
            ' A section that fails to read leaves no connection open behind it.
            closeDB(objDB)
            Throw
        Finally
            br.Close()
            fs.Close()
        End Try


        Dim i As Integer
        Dim write_org_info As Boolean
        write_org_info = False

        ' init Org Benefits QLs to 0
        'start reading char_info.dat
        For i = 0 To NUM_BENEFITS - 1
            orgBenefitQLs(i) = 0
        Next

        ' Each companion file is optional: only FileNotFoundException is caught, and any other
        ' error leaves processFile. All three write into orgBenefitQLs, so for a benefit that
        ' appears in several files, the value read last wins (city, then contracts, then tower
        ' info, in reverse of the read order).
        Try
            fs = New FileStream(fn_char_info, FileMode.Open, FileAccess.Read)
            br = New BinaryReader(fs)

            updateStatus("Read Personal Tower Info")
            readCharInfo(objDB, br)

            br.Close()
            fs.Close()

            ' Set only after a whole file has been read, so the org file is written only when at
            ' least one companion file was found.
            write_org_info = True
        Catch ex As FileNotFoundException
            ' did not read file so no need to close:  skip
        End Try

        Try
            fs = New FileStream(fn_org_contracts, FileMode.Open, FileAccess.Read)
            br = New BinaryReader(fs)

            updateStatus("Read Org Contracts Info")
            readOrgContracts(objDB, br)

            br.Close()
            fs.Close()

            write_org_info = True
        Catch ex As FileNotFoundException
            ' did not read file so no need to close:  skip
        End Try

        Try
            fs = New FileStream(fn_org_city, FileMode.Open, FileAccess.Read)
            br = New BinaryReader(fs)

            updateStatus("Read Org City Info")
            readOrgCity(objDB, br)

            br.Close()
            fs.Close()

            write_org_info = True
        Catch ex As FileNotFoundException
            ' did not read file so no need to close:  skip
        End Try

        'End reading char_info.dat
        If write_org_info Then
            saveData_OrgInfo(fn_org_info)
        End If


        updateStatus("Write Character File.")
        ' Uses the database for implant clusters, so it has to run before closeDB.
        writeCharacter(fn_character, objDB)

        closeDB(objDB)
        updateStatus("Ready.")
        showMsgBox("Processing Complete.")
        enableButton()

    End Sub

    ''' <summary>
    ''' Writes the final character XML from the module state. Attributes are written relative to
    ''' breed start values and skills relative to BASE_SKILL, perks are grouped by type, and org
    ''' benefits, equipment and implants are added with implant clusters looked up in the database.
    ''' </summary>
    Public Sub writeCharacter(ByVal fn_character As String, ByRef db_conn As SQLiteConnection)
        Dim i As Integer
        Dim implantType As String
        Dim qlCluster As String
        Dim clusterNames() As String

        Dim x As String

        clusterNames = New String(3) {}
        Dim xwriter As XmlTextWriter

        xwriter = New XmlTextWriter(fn_character, System.Text.Encoding.UTF8)
        xwriter.Indentation = 4
        xwriter.Formatting = Formatting.Indented

        xwriter.WriteStartDocument(True)

        xwriter.WriteStartElement("CHAR")

        xwriter.WriteElementString("LEVEL", level)
        xwriter.WriteElementString("ALIENTITLE", ai_title)

        ' Example: profession 1 gives professionMap(0) = 13, written as 12. Breed 1 is written as
        ' 0.
        xwriter.WriteElementString("PROF", professionMap(profession - 1) - 1)
        xwriter.WriteElementString("BREED", breed - 1)

        For i = 0 To NUM_ABILITIES
            xwriter.WriteStartElement("ATTR")
            xwriter.WriteAttributeString("ID", i)
            xwriter.WriteAttributeString("NAME", attrNames(i))
            ' Example: breed 2 uses row 1. An Agility of 100 (i = 1) is written as 100 - 15 = 85.
            xwriter.WriteElementString("IP", abilities(i) - breedInit(breed - 1, i))

            xwriter.WriteEndElement()
        Next

        ' A skill read as 305 is written as IP 300. One never found in the dump stays -1 and comes
        ' out as -6.
        For i = 0 To NUM_SKILLS
            xwriter.WriteStartElement("SKILL")
            xwriter.WriteAttributeString("ID", i)
            xwriter.WriteAttributeString("NAME", skillNames(i))
            ' Skills are written relative to BASE_SKILL.
            xwriter.WriteElementString("IP", skills(i) - BASE_SKILL)

            xwriter.WriteEndElement()
        Next

        ' output the perk list
        xwriter.WriteStartElement("PERKS")
        ' The same list is scanned once per type, so each section keeps read order and entries of
        ' other types are skipped.
        For i = 0 To num_perks - 1
            If perk_list(i, 2) = "SL" Then
                xwriter.WriteStartElement("PERK")
                xwriter.WriteAttributeString("NAME", perk_list(i, 0))
                xwriter.WriteAttributeString("NUM", perk_list(i, 1))

                xwriter.WriteEndElement()
            End If
        Next
        xwriter.WriteEndElement()

        xwriter.WriteStartElement("AIPERKS")
        For i = 0 To num_perks - 1
            If perk_list(i, 2) = "AI" Then
                xwriter.WriteStartElement("AIPERK")
                xwriter.WriteAttributeString("NAME", perk_list(i, 0))
                xwriter.WriteAttributeString("NUM", perk_list(i, 1))

                xwriter.WriteEndElement()
            End If
        Next
        xwriter.WriteEndElement()

        'get the research perks
        xwriter.WriteStartElement("RESEARCH")
        For i = 0 To num_perks - 1
            If perk_list(i, 2) = "LE" Then
                xwriter.WriteStartElement("LEPERK")
                xwriter.WriteAttributeString("NAME", perk_list(i, 0))
                xwriter.WriteAttributeString("NUM", perk_list(i, 1))

                xwriter.WriteEndElement()
            End If
        Next
        xwriter.WriteEndElement()

        ' Always written empty.
        xwriter.WriteStartElement("BUFFS")
        xwriter.WriteEndElement()

        xwriter.WriteStartElement("BENEFITS")
        ' Index 3 with QL 150 becomes "Grid House @ QL150", and index 10 uses its full
        ' orgBenefitNames entry.
        For i = 0 To NUM_BENEFITS - 1
            If orgBenefitQLs(i) <> 0 Then
                x = ""
                If i <= 6 Then
                    x = orgCityAOS2Names(i)
                Else
                    x = orgBenefitNames(i)
                End If
                x = x & " @ QL"
                x = x & orgBenefitQLs(i)
                xwriter.WriteElementString("BENEFITNAME", x)
            End If
        Next
        xwriter.WriteEndElement()

        xwriter.WriteStartElement("EQUIPMENT")

        For i = 0 To MAX_SLOTS
            ' The string entry is compared numerically with -1, so slots 0 and 16 get no SLOT
            ' element and slot 15 is written with ID 1.
            If mapWeaponArmorSlot(i) <> -1 Then
                xwriter.WriteStartElement("SLOT")
                xwriter.WriteAttributeString("ID", mapWeaponArmorSlot(i))
                xwriter.WriteAttributeString("LO_AOID", equipment_list(i, LO_AOID))
                xwriter.WriteAttributeString("HI_AOID", equipment_list(i, HI_AOID))
                xwriter.WriteAttributeString("QL", equipment_list(i, ITEM_QL))
                xwriter.WriteEndElement()
            End If

        Next
        xwriter.WriteEndElement()

        xwriter.WriteStartElement("IMPLANTS")
        ' Implant rows 1 to 13 become IDs 0 to 12. Every row is written, including empty ones.
        For i = 1 To MAX_IMPS
            xwriter.WriteStartElement("IMPLANT")
            xwriter.WriteAttributeString("ID", i - 1)

            xwriter.WriteAttributeString("QL", implant_list(i, ITEM_QL))

            ' Type rules in order: "I" by default, "S" if the name holds "Symbiant" or "Spirit",
            ' "A" for the one exact name, and otherwise "S" if the name lacks "Implant". An empty
            ' row named "EMPTY" therefore becomes S with SYMB "EMPTY (QL0)".
            implantType = "I"
            If (implant_list(i, EQ_NAME).IndexOf("Symbiant") <> -1) Or (implant_list(i, EQ_NAME).IndexOf("Spirit") <> -1) Then
                implantType = "S"
            End If
            If implant_list(i, EQ_NAME) = "Exterminator Ocular Enhancement" Then
                implantType = "A"
            ElseIf implant_list(i, EQ_NAME).IndexOf("Implant") = -1 Then
                implantType = "S"
            End If 'else OK
            xwriter.WriteAttributeString("TYPE", implantType)

            If implantType = "I" Then
                ' getClusters returns "faded|bright|shiny", so index 0 is faded and index 2 shiny.
                ' With no matching row it returns "||", which gives three empty names.
                qlCluster = getClusters(db_conn, CInt(implant_list(i, LO_AOID)))
                clusterNames = qlCluster.Split("|")

                xwriter.WriteAttributeString("SHINY", clusterNames(2))
                xwriter.WriteAttributeString("BRIGHT", clusterNames(1))
                xwriter.WriteAttributeString("FADED", clusterNames(0))

            ElseIf implantType = "S" Then
                xwriter.WriteAttributeString("SYMB", implant_list(i, EQ_NAME) & " (QL" & implant_list(i, ITEM_QL) & ")")
            ElseIf implantType = "A" Then
                ' nothing here i guess
            End If

            xwriter.WriteEndElement()
        Next

        xwriter.WriteEndElement()
        xwriter.WriteEndElement()
        xwriter.WriteEndDocument()
        xwriter.Close()

    End Sub

    ''' <summary>
    ''' Reads the equipment section. Each item's modifiers and implant fragment go through
    ''' parseEquip, worn slots and implants are stored in the lists, and an HTML page of item links
    ''' is written to fn_equip_map.
    ''' </summary>
    Public Sub readEquipment(ByRef db_conn As SQLiteConnection, ByRef r2 As BinaryReader, ByVal fn_equip_map As String)
        Dim lowid, highid, ql, slot As Integer
        Dim link_aoid As Integer
        Dim new_name As String
        Dim ln As String
        Dim file_title As String
        Dim num_items As Integer
        Dim item_name As String
        Dim sw As StreamWriter
        item_name = ""


        ' Also used for the status text, which shows each item index as it is read.
        num_items = read3F1Count(r2)
        writeDebug("ReadEquipment: " & num_items)

        For i As Integer = 1 To num_items
            updateStatus("Read Equipment and Implants : " & i)


            ' Item AOID (some are split) WORN, next unknown
            slot = readInt32(r2)
            ' Each item record is 32 bytes: slot, 12 skipped bytes, low id, high id, QL, and 4
            ' skipped bytes.
            r2.ReadBytes(12)
            lowid = readInt32(r2)
            highid = readInt32(r2)
            ql = readInt32(r2)
            r2.ReadBytes(4)


            ' lowid is lo_aoid, highid is hi_aoid, stored in row AOID, ATK DMG also in tblAO
            parseEquip(db_conn, slot, lowid, highid, ql)
            ' The link id may differ from lowid: remapName can rename the item, and getLowAOID
            ' then finds that name's id at or below the worn QL. If the name lookup fails,
            ' remapName returns "" and the raw lowid is linked.
            ln = getName(db_conn, lowid)
            new_name = remapName(ln, slot)
            If new_name <> "" Then
                link_aoid = getLowAOID(db_conn, new_name, ql)
            Else
                link_aoid = lowid
            End If


            writeDebug("  Item [" & i & "] : " & new_name & " @ QL" & ql & "<" & lowid & "/" & highid & ">")
            ' Only slots 1 to 31 go into the HTML map, and mapURL can still drop one through
            ' "SKIP".
            If ((slot > 0) And (slot < 32)) Then
                If mapURL(slot) <> "SKIP" Then
                    item_name = item_name & "<a href=""" & ITEM_URL & link_aoid & "/" & ql & "/"">"
                    item_name = item_name & mapURL(slot) & " : " & new_name & " (AOID: " & link_aoid & ") @ QL: " & ql
                    item_name = item_name & "</a><br>" & vbCrLf
                End If
            End If
            writeDebug("Position: " & slot & " = " & lowid & "->" & highid & "@QL" & ql)

            ' Slots 1 to 31 are equipment and slots 33 to 45 are implants, stored at slot - 32.
            ' Slot 0, slot 32 and anything above 45 are not stored.
            If ((slot > 0) And (slot < 32)) Then
                equipment_list(slot, ITEM_QL) = ql
                equipment_list(slot, LO_AOID) = lowid
                equipment_list(slot, HI_AOID) = highid
                equipment_list(slot, EQ_NAME) = getName(db_conn, lowid)
            ElseIf ((slot > 32) And (slot < 46)) Then
                implant_list(slot - 32, ITEM_QL) = ql
                implant_list(slot - 32, LO_AOID) = lowid
                implant_list(slot - 32, HI_AOID) = highid
                implant_list(slot - 32, EQ_NAME) = getName(db_conn, lowid)
            End If

        Next

        ' Written only after every item has been read. For "...\equipment_map_X.html",
        ' extractBetween gives the page title "X".
        sw = New StreamWriter(fn_equip_map)
        file_title = extractBetween(fn_equip_map, "map_", ".html")
        sw.Write("<!DOCTYPE html PUBLIC ""-//W3C//DTD HTML 4.01//EN"" ""http://www.w3.org/TR/html4/strict.dtd"">" & vbCrLf)
        sw.Write("<html>" & vbCrLf)
        sw.Write("<head><title>" & file_title & "</title></head>" & vbCrLf)
        sw.Write("<body>" & vbCrLf)
        sw.Write(item_name)
        sw.Write("</body>" & vbCrLf)
        sw.Write("</html>" & vbCrLf)
        sw.Close()

    End Sub


    ''' <summary>
    ''' Walks past the nano list and four following blocks, logging their raw bytes and keeping
    ''' nothing. Only the stream position matters to the later readers.
    ''' </summary>
    Public Sub readNanosAndUnknownSections(ByRef r2 As BinaryReader)
        Dim nanos As Integer
        Dim n_u1 As Integer
        Dim n_u2 As Integer
        Dim n_u3 As Integer
        Dim u1(3) As Byte
        Dim u2(20) As Byte

        Dim num_items As Integer

        ' Each nano entry is a single 4-byte id.
        num_items = read3F1Count(r2)
        writeDebug("#Nanos: " & num_items)
        ' Nanos_count x 4 --> nano_aoid
        For i As Integer = 1 To num_items
            nanos = readInt32(r2)
            writeDebug("Nanos(" & i & "): " & nanos)
        Next


        ' U1 entries are 3 bytes each. ReadBytes returns a new array, so the declared sizes of u1
        ' and u2 make no difference.
        num_items = read3F1Count(r2)
        writeDebug("#U1: " & num_items)
        For i As Integer = 1 To num_items
            u1 = r2.ReadBytes(3)
            writeDebug("U1(" & i & "): " & makeStringFromBytes(u1, 3))
        Next

        ' From here on, each block is a 4-byte value that is read and dropped, then a plain count
        ' (not read3F1Count), then count 20-byte entries.
        n_u1 = readInt32(r2)
        num_items = readInt32(r2)
        writeDebug("#U2: " & num_items)

        For i As Integer = 1 To num_items
            u2 = r2.ReadBytes(20)
            writeDebug("U2(" & i & "): " & makeStringFromBytes(u2, 20))
        Next

        n_u2 = readInt32(r2)
        num_items = readInt32(r2)
        writeDebug("#U3: " & num_items)

        For i As Integer = 1 To num_items
            u2 = r2.ReadBytes(20)
            writeDebug("U3(" & i & "): " & makeStringFromBytes(u2, 20))
        Next

        n_u3 = readInt32(r2)
        num_items = readInt32(r2)
        writeDebug("#U4: " & num_items)

        For i As Integer = 1 To num_items
            u2 = r2.ReadBytes(20)
            writeDebug("U4(" & i & "): " & makeStringFromBytes(u2, 20))

        Next

    End Sub

    ''' <summary>
    ''' Reads the two keyed stat blocks into abilities, skills, breed, level, profession and
    ''' ai_title, then steps over two short byte blocks.
    ''' </summary>
    Public Sub readStatBlocks(ByRef r2 As BinaryReader)
        Dim statID2 As Integer
        Dim abilityIndex As Integer
        Dim statID1 As Integer
        Dim statValue1 As Integer
        Dim statValue2 As Integer
        Dim s As Integer
        Dim u1(2) As Byte
        Dim u2(3) As Byte

        Dim num_items As Integer

        num_items = read3F1Count(r2)
        writeDebug("#SB1: " & num_items)

        ' 1st pattern :  { 01 of 01 } <4_byte_key> <4byte_value> ... skill values 
        For i As Integer = 1 To num_items
            ' Each SB1 entry is a 4-byte id followed by a 4-byte value. Only id 168 is kept.
            statID1 = readInt32(r2)
            statValue1 = readInt32(r2)
            ' 168 = HP Nano 
            If (statID1 = 168) Then
                ' Stores into skills(skillMap(68)), which is skills(41). It is set
                ' unconditionally, and because SB1 comes first, SB2's entry for id 168 can no
                ' longer replace it.
                skills(skillMap(NUM_SKILLS)) = statValue1
                writeDebug("SB1:S(" + CStr(skillMap(NUM_SKILLS)) & ") = " + CStr(statValue1))
            Else
                writeDebug("SB1(" + CStr(statID1) & ") = " & CStr(statValue1))
            End If
        Next

        num_items = read3F1Count(r2)
        writeDebug("#SB2: " & num_items)

        ' 2nd pattern :   { 01 of 02 } <4_byte_key> <4byte_value> ... player values
        For i As Integer = 1 To num_items
            statID2 = readInt32(r2)
            statValue2 = readInt32(r2)

            ' Ids 16 to 21 are attributes, 100 to 168 are skills through skillMap, and 4, 54, 60
            ' and 169 are breed, level, profession and title. Other ids are only logged.
            If ((statID2 >= 16) And (statID2 <= 21)) Then
                abilityIndex = statID2 - 16
                ' IIf evaluates both arguments, and the old value is kept unless it is still -1. A
                ' duplicate id later in the block is therefore ignored.
                abilities(abilityIndex) = IIf(abilities(abilityIndex) = -1, statValue2, abilities(abilityIndex))
                writeDebug("SB2:A(" + CStr(abilityIndex) & ") = " + CStr(statValue2))
            ElseIf ((statID2 >= 100) And (statID2 <= 168)) Then
                ' Example: id 123 gives skillMap(23) = 59, so the value goes into skills(59),
                ' "Treatment".
                s = skillMap(statID2 - 100)
                skills(s) = IIf(skills(s) = -1, statValue2, skills(s))
                writeDebug("SB2:S(" + CStr(s) & ") = " + CStr(statValue2))
            ElseIf (statID2 = 4) Then
                breed = IIf(breed = -1, statValue2, breed)
                writeDebug("SB2:B(n/a) = " + CStr(statValue2))
            ElseIf (statID2 = 54) Then
                level = IIf(level = -1, statValue2, level)
                writeDebug("SB2:L(n/a) = " + CStr(statValue2))
            ElseIf (statID2 = 60) Then
                profession = IIf(profession = -1, statValue2, profession)
                writeDebug("SB2:P(n/a) = " + CStr(statValue2))
            ElseIf (statID2 = 169) Then
                ai_title = IIf(ai_title = -1, statValue2, ai_title)
                writeDebug("SB2:T(n/a) = " + CStr(statValue2))
            Else
                writeDebug("SB2(" & statID2 & ") = " & CStr(statValue2))
            End If
        Next

        'First one always (xx 17 05 FC, xx, xx 17 05 00) there can be more than one entry
        num_items = read3F1Count(r2)
        ' SB3 entries are 2 bytes each and SB4 entries 3 bytes each. Both are only logged.
        writeDebug("#SB3: " & num_items)

        For i As Integer = 1 To num_items
            u1 = r2.ReadBytes(2)
            writeDebug("SB3(" + CStr(i) + ") = " + makeStringFromBytes(u1, 2))

        Next
        'not sure of anything about this sequence
        num_items = read3F1Count(r2)
        writeDebug("#SB4: " & num_items)

        For i As Integer = 1 To num_items
            u2 = r2.ReadBytes(3)
            writeDebug("SB4(" + CStr(i) + ") = " + makeStringFromBytes(u2, 3))
        Next

    End Sub

    ''' <summary>
    ''' Unlike most sections, the count here is used as read, not passed through read3F1Count.
    ''' Entries are 8 bytes.
    ''' </summary>
    Public Sub readUnknownSection(ByRef r2 As BinaryReader)
        'not sure of anything about this sequence
        Dim n_u5 As Integer
        Dim u3(8) As Byte

        n_u5 = readInt32(r2)
        writeDebug("#U5: " & n_u5)
        For i As Integer = 1 To n_u5
            u3 = r2.ReadBytes(8)
            writeDebug("U5(" & i & "): " & makeStringFromBytes(u3, 8))
        Next

    End Sub

    ''' <summary>
    ''' Writes the implant layout file as hand-built XML text: profession, the 13 fragments in equip
    ''' in slot order, and a shopping block with one fixed NNN status per implant.
    ''' </summary>
    Public Sub writeImplantHelperFile(ByVal fn_implant_layout As String)
        Dim fs As FileStream
        Dim xwriter As StreamWriter
        Dim i As Integer
        Dim j As Integer

        writeDebug("start: writeImplantHelperFile")
        ' 1st attempt at creating implant helper files
        fs = New FileStream(fn_implant_layout, FileMode.Create, FileAccess.Write, FileShare.None)
        xwriter = New StreamWriter(fs, System.Text.Encoding.UTF8)

        xwriter.WriteLine("<?xml version=""1.0"" encoding=""utf-8"" standalone=""yes""?>")
        xwriter.WriteLine("<IMPLANTS>")
        ' Unlike the other outputs, PROF is written without the - 1, so profession 1 prints 13.
        xwriter.WriteLine("    <PROF>" & professionMap(profession - 1) & "</PROF>")

        For i = 1 To MAX_IMPS
            ' Each fragment already carries its own indentation and line breaks from parseEquip or
            ' initAllSkillMods.
            xwriter.Write(equip(i))
        Next

        xwriter.WriteLine("    <SHOPPING>")
        For j = 1 To MAX_IMPS
            xwriter.WriteLine("        <STATUS>NNN</STATUS>")
        Next
        xwriter.WriteLine("    </SHOPPING>")
        xwriter.WriteLine("</IMPLANTS>")

        xwriter.Close()
        writeDebug("end: writeImplantHelperFile")

    End Sub

    ''' <summary>
    ''' Steps over the team data so that later sections start at the right offset. No team values
    ''' are kept.
    ''' </summary>
    Public Sub readTeamBlock(ByRef r2 As BinaryReader)
        Dim teamFlags As Integer
        Dim n_teammate_name As Integer
        Dim u4_1 As Integer
        Dim u4_2 As Integer
        Dim u4_3 As Integer
        Dim teammate_name() As Byte
        Dim u4_5 As Integer
        Dim u4_6 As Byte
        Dim u4_7 As Int16
        Dim u4_8 As Int16

        teamFlags = readInt32(r2)

        writeDebug("teamFlags: " & teamFlags)
        ' A flag of 1 means one team list, greater than 1 means six raid groups, and 0 or less
        ' means nothing follows.
        If teamFlags = 1 Then
            ' u4_1 team leader flag? (0,1)
            ' teammate_name_count based on u4_1 (u4_23, 0 starting number)
            ' teammate AOID=female(0x5cca) | male(0x5cc2) - can be used to lookup race/sex try ranges starting with this as low
            u4_1 = readInt32(r2)
            u4_2 = readInt32(r2)
            n_teammate_name = read3F1Count(r2)
            writeDebug("#TEAM: " & n_teammate_name)
            ' Each member record is int, int, 2-byte name length, the name bytes, int, one byte,
            ' int16, int16, which is 19 bytes plus the name.
            For i As Integer = 1 To n_teammate_name
                u4_1 = readInt32(r2)
                u4_2 = readInt32(r2)
                u4_3 = readInt16(r2)
                teammate_name = r2.ReadBytes(u4_3)
                u4_5 = readInt32(r2)
                u4_6 = r2.ReadByte
                u4_7 = readInt16(r2)
                u4_8 = readInt16(r2)
            Next


        ElseIf teamFlags > 1 Then
            ' Number of Raids??? seen 2, assuming any live value 1 - 6???
            u4_1 = readInt32(r2)
            u4_2 = readInt32(r2)
            u4_3 = readInt32(r2)


            ' Always reads exactly six groups, each with its own counted member list.
            For j As Integer = 1 To 6
                ' NUMBER TOTAL PLAYERS IN RAID 02 00 00 00 = 2 players
                n_teammate_name = read3F1Count(r2)
                writeDebug("#RAID[" & j & "]: " & n_teammate_name)
                For i As Integer = 1 To n_teammate_name
                    u4_1 = readInt32(r2)
                    u4_2 = readInt32(r2)
                    u4_3 = readInt16(r2)
                    teammate_name = r2.ReadBytes(u4_3)
                    u4_5 = readInt32(r2)
                    u4_6 = r2.ReadByte
                    u4_7 = readInt16(r2)
                    u4_8 = readInt16(r2)
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Counted section of 8-byte entries, only logged.
    ''' </summary>
    Public Sub readUnknownSection2(ByRef r2 As BinaryReader)
        Dim n_u6 As Integer
        Dim u6(8) As Byte

        n_u6 = read3F1Count(r2)
        writeDebug("#U6: " & n_u6)
        For i As Integer = 1 To n_u6
            u6 = r2.ReadBytes(8)
            writeDebug("U6(" & i & "): " & makeStringFromBytes(u6, 8))
        Next

    End Sub

    ''' <summary>
    ''' Counted section of 40-byte entries, only logged.
    ''' </summary>
    Public Sub readTowersBlock(ByRef r2 As BinaryReader)
        Dim towers As Integer
        Dim towers_block(40) As Byte

        towers = read3F1Count(r2)
        writeDebug("#TOWER: " & towers)


        For h As Integer = 1 To towers

            towers_block = r2.ReadBytes(40)


            writeDebug("TOWER(" & h & "): " & makeStringFromBytes(towers_block, 40))

        Next
    End Sub


    ''' <summary>
    ''' Parses the personal info file. It skips name and title strings, and when flag bits 0x1 and
    ''' 0x4 are both set it reads the tower list and records each recognised tower's QL in
    ''' orgBenefitQLs.
    ''' </summary>
    Public Sub readCharInfo(ByRef db_conn As SQLiteConnection, ByRef r2 As BinaryReader)
        Dim num_LCA As Integer
        Dim num_TOWER As Integer
        Dim flags As Byte
        Dim name_length As Int16
        Dim u2_4 As Byte
        Dim u2_5 As Byte
        Dim tower_aoid As Integer
        Dim tower_entity As Integer
        Dim tower_ql As Integer
        Dim tower_name As String
        Dim benefit_index As Integer

        writeDebug("start: readCharInfo")

        ' A 29-byte header comes before the flags byte. The same header length is skipped in the
        ' other two companion files.
        r2.ReadBytes(29)
        flags = r2.ReadByte

        writeDebug("flags: " & CStr(flags))

        ' Org name? (if flags & 0x40)
        If (flags And &H40) = &H40 Then
            ' When bit 0x40 is clear, u2_4 is 0 and the optional byte below is read. When it is
            ' set, that byte decides.
            u2_4 = r2.ReadByte
        Else
            u2_4 = 0
        End If

        ' unknown
        r2.ReadBytes(3)

        ' rank (if u2_4 < 1)
        If u2_4 < 1 Then
            u2_5 = r2.ReadByte
        End If

        ' unknown
        r2.ReadBytes(19)

        ' Each string is a 2-byte big-endian length followed by that many bytes. They are skipped,
        ' not decoded.
        name_length = readInt16(r2) ' first name
        writeDebug("first name length: " + CStr(name_length))
        r2.ReadBytes(name_length)

        name_length = readInt16(r2) ' last name
        writeDebug("last name length: " + CStr(name_length))
        r2.ReadBytes(name_length)

        name_length = readInt16(r2) ' title 1
        writeDebug("title 1 length: " + CStr(name_length))
        r2.ReadBytes(name_length)

        name_length = readInt16(r2) ' title 2
        writeDebug("title 2 length: " + CStr(name_length))
        r2.ReadBytes(name_length)

        If (flags And &H1) = &H1 Then
            ' +2 byte title length + string - org rank
            name_length = readInt16(r2)
            writeDebug("org rank length: " + CStr(name_length))
            r2.ReadBytes(name_length)

            ' do we have lca and towers?
            If (flags And &H4) = &H4 Then
                ' LCA entries are 12 bytes, a length-prefixed string, and 8 bytes. A fixed 4 bytes
                ' then comes before the tower count.
                num_LCA = read3F1Count(r2)
                writeDebug("#LCA " & CStr(num_LCA))
                For i As Integer = 1 To num_LCA
                    r2.ReadBytes(12)
                    name_length = readInt16(r2)
                    r2.ReadBytes(name_length)
                    r2.ReadBytes(8)
                Next

                r2.ReadBytes(4)

                num_TOWER = read3F1Count(r2)
                writeDebug("#TOWERS " & CStr(num_TOWER))
                For i As Integer = 1 To num_TOWER
                    ' lowid/highid/QL
                    tower_aoid = readInt32(r2)
                    tower_entity = readInt32(r2)
                    tower_ql = readInt32(r2)
                    r2.ReadBytes(4)

                    tower_name = getName(db_conn, tower_aoid)
                    ' A tower whose name is not an exact orgBenefitNames entry is dropped. A name
                    ' lookup that fails gives "", which lookupName also rejects.
                    benefit_index = lookupName(tower_name)
                    If benefit_index <> -1 Then
                        orgBenefitQLs(benefit_index) = tower_ql
                    End If
                Next
            Else
                writeDebug("No LCAs found")
            End If
        End If

        writeDebug("end: readCharInfo")

    End Sub

    ''' <summary>
    ''' Reads org contract records and records the QL of each recognised benefit whose flags have
    ''' bit 0x40 clear. A holder flag of 2 abandons the file after showing a message.
    ''' </summary>
    Public Sub readOrgContracts(ByRef db_conn As SQLiteConnection, ByRef r2 As BinaryReader)
        Dim num_contracts As Integer
        Dim holder_flag As Byte
        Dim contract_flags As Int16
        Dim contract_aoid As Integer
        Dim contract_identity As Integer
        Dim contract_ql As Integer
        Dim tower_name As String
        Dim benefit_index As Integer

        r2.ReadBytes(29)
        holder_flag = r2.ReadByte
        'contract holder (char) flag.
        If holder_flag = 2 Then
            MsgBox("Bad Org Contract Packet, skipping...", MsgBoxStyle.OkOnly, "CharacterParser")
            writeDebug("Bad Org Contract Packet")
            Return
        End If

        ' 16 bytes come between the holder flag and the contract count.
        r2.ReadBytes(16)

        num_contracts = read3F1Count(r2)
        writeDebug("#ORGCON: " & num_contracts)

        ' Each contract record is 32 bytes: 4 skipped, 2-byte flags, 10 skipped, id, identity, QL
        ' and 4 skipped.
        For i As Integer = 1 To num_contracts
            r2.ReadBytes(4)
            contract_flags = readInt16(r2)
            r2.ReadBytes(10)
            contract_aoid = readInt32(r2)
            contract_identity = readInt32(r2)
            contract_ql = readInt32(r2)
            r2.ReadBytes(4)

            tower_name = getName(db_conn, contract_aoid)
            benefit_index = lookupName(tower_name)
            ' Example: flags 0x0041 have bit 0x40 set, so that contract is skipped even when its
            ' name matches.
            If benefit_index <> -1 And (contract_flags And &H40) = 0 Then
                ' We only do the tower cities from the org contracts, the rest of them come from the tower or city info.
                orgBenefitQLs(benefit_index) = contract_ql
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reads the org city list and records the QL of each city item whose name matches an org
    ''' benefit.
    ''' </summary>
    Public Sub readOrgCity(ByRef db_conn As SQLiteConnection, ByRef r2 As BinaryReader)
        r2.ReadBytes(29)

        Dim org_num_city As Integer
        Dim city_aoid As Integer
        Dim city_entity As Integer
        Dim city_ql As Integer
        Dim city_name As String
        Dim benefit_index As Integer

        ' This count is read as a plain Int32, not through read3F1Count. Records are 16 bytes: id,
        ' entity, QL and 4 skipped.
        org_num_city = readInt32(r2)
        writeDebug("#ORGCITY: " & org_num_city)

        For i As Integer = 1 To org_num_city
            city_aoid = readInt32(r2)
            city_entity = readInt32(r2)
            city_ql = readInt32(r2)
            r2.ReadBytes(4)

            city_name = getName(db_conn, city_aoid)
            benefit_index = lookupName(city_name)
            If benefit_index <> -1 Then
                orgBenefitQLs(benefit_index) = city_ql
            End If

        Next


    End Sub


    ''' <summary>
    ''' Returns the first index whose name matches exactly, or -1 for an empty or unknown name. This
    ''' keeps database names that are not benefits out of orgBenefitQLs.
    ''' </summary>
    Public Function lookupName(ByRef nm As String) As Integer
        If nm = "" Then Return -1

        For f As Integer = 0 To NUM_BENEFITS - 1
            If nm = orgBenefitNames(f) Then
                Return f
            End If
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Writes the perk file while reading the perk section. Each active perk found in perkmap
    ''' becomes an element and is also kept in perk_list for writeCharacter.
    ''' </summary>
    Public Sub readAndWritePerks(ByRef r2 As BinaryReader, ByVal fn_perks As String)
        Dim ID As Integer
        Dim value As Integer
        Dim xwriter As XmlTextWriter
        Dim num_items As Integer
        Dim pmi As Integer

        xwriter = New XmlTextWriter(fn_perks, System.Text.Encoding.UTF8)
        xwriter.Indentation = 4
        xwriter.Formatting = Formatting.Indented

        xwriter.WriteStartDocument(True)

        xwriter.WriteStartElement("PERKLIST")

        ' The subtraction turns the CStr result back into a number, so PROF matches the value
        ' saveData writes.
        xwriter.WriteElementString("PROF", CStr(professionMap(profession - 1)) - 1)
        xwriter.WriteElementString("BREED", breed - 1)

        'not sure about these numbers, but will go with them anyway
        xwriter.WriteElementString("LEVEL", level)
        xwriter.WriteElementString("AILEVEL", ai_title)

        num_items = read3F1Count(r2)
        ' Reset on each call, so the perk list from a previous run is overwritten from row 0.
        num_perks = 0

        writeDebug("#PERKS: " & num_items)

        For i As Integer = 1 To num_items
            ' Each perk record is 16 bytes: id, two ignored ints, and a value.
            ID = readInt32(r2)
            readInt32(r2)
            readInt32(r2)
            value = readInt32(r2)
            writeDebug("PERK [" + CStr(ID) + "] = " & CStr(value))
            ' Only records with value 0 are mapped and written. Every other value is logged and
            ' skipped.
            If value = 0 Then
                pmi = GetPerkIndex(ID)


                If pmi <> -1 Then
                    ' Entries of any other type in perkmap are skipped, both here and in
                    ' perk_list.
                    If (perkmap(pmi, 4) = "SL") Or (perkmap(pmi, 4) = "AI") Or (perkmap(pmi, 4) = "LE") Then
                        If perkmap(pmi, 4) = "SL" Then
                            xwriter.WriteStartElement("PERK")
                        ElseIf perkmap(pmi, 4) = "AI" Then
                            xwriter.WriteStartElement("AIPERK")
                        ElseIf (perkmap(pmi, 4) = "LE") Then
                            xwriter.WriteStartElement("RESEARCH")
                        End If

                        ' NAME comes from perkmap column 2, and the element text is column 3.
                        xwriter.WriteStartAttribute("NAME", "")
                        xwriter.WriteString(perkmap(pmi, 2))
                        xwriter.WriteEndAttribute()

                        xwriter.WriteString(perkmap(pmi, 3))

                        xwriter.WriteEndElement()

                        ' Stored with the same columns writeCharacter reads: name, position and
                        ' type.
                        perk_list(num_perks, 0) = perkmap(pmi, 2)
                        perk_list(num_perks, 1) = perkmap(pmi, 3)
                        perk_list(num_perks, 2) = perkmap(pmi, 4)
                        num_perks += 1
                    End If

                Else
                    ' map did not find this perk inside the xml file, in other words you have leveled that 
                    ' is greater than what the current map data supports.  Lets ignore the perk.
                End If
            End If

        Next

        ' end the perks section

        xwriter.WriteEndElement()
        xwriter.WriteEndDocument()

        xwriter.Close()

    End Sub


    Public Function extractBetween(ByVal base_str As String, ByVal start_str As String, ByVal end_str As String) As String
        Dim lfound As Integer
        Dim rfound As Integer

        lfound = base_str.IndexOf(start_str)
        ' The end marker is searched from the start marker's position, not after it, or from the
        ' beginning when there is no start marker. "equipment_map_X.html" with "map_" and ".html"
        ' returns "X". With no end marker, the result stops before the last character.
        rfound = base_str.IndexOf(end_str, Math.Max(lfound, 0))

        ' Example with no end marker: "abc_map_X" with "map_" and ".html" gives a start of 8 and
        ' an end of 8, so the result is "". With a start marker only at the end, the result is
        ' empty rather than a failure.
        lfound = IIf(lfound = -1, 0, lfound + start_str.Length)
        rfound = IIf(rfound = -1, base_str.Length - 1, rfound)

        Return base_str.Substring(lfound, rfound - lfound)
    End Function

    ' clusterMap(max, max)
    ' clusterMap(,0) = cluster name in orginal aoitems tekno eidetic
    ' clusterMap(,1) = cluster name in native perks
    ' use to map names
    Public Function translateClusterName(ByVal in_name As String) As String
        Dim li As Integer

        li = 0
        ' Linear scan of the table's rows by long name. Any text not found, including "", comes
        ' back as "- Empty -".
        While (li < 112)
            If (clusterMap(li, 1) = in_name) Then
                Return clusterMap(li, 0)
            End If
            li = li + 1
        End While


        Return "- Empty -"
    End Function

    ''' <summary>
    ''' Takes one item from readEquipment. It works out the item's modifiers, adds them to the
    ''' equipment or implant totals, and for implant slots builds the XML fragment stored in
    ''' equip(slot - 32).
    ''' </summary>
    Public Sub parseEquip(ByRef db_conn As SQLiteConnection, ByVal slot As Integer, ByVal l_aoid As Integer, ByVal h_aoid As Integer, ByVal ql As Integer)
        Dim hi_mods As String
        Dim image As String
        Dim faded As String
        Dim bright As String
        Dim shiny As String
        Dim desc As String
        Dim implant_name As String
        Dim final_mods As String

        ' Items with two different ids get their values interpolated to the worn QL. Items with
        ' one id use its values directly.
        If l_aoid = h_aoid Then
            final_mods = getModifiers(db_conn, l_aoid)
        Else
            final_mods = getModifiers(db_conn, l_aoid)
            hi_mods = getModifiers(db_conn, h_aoid)
            final_mods = parseAndExtrapolate(db_conn, l_aoid, h_aoid, final_mods, hi_mods, ql)
        End If

        ' Slots 0 to 31 count as equipment. Slot 32 and higher than 45 add to neither total.
        If ((slot <= MAX_SLOTS) And (final_mods <> "")) Then
            ' parse the skill modifiers of the equipment worn
            appendSkillModsE(final_mods)
        End If

        If ((slot >= 33) And (slot <= 45)) Then
            ' implant
            ' parse the skill mods of the implants
            If (final_mods <> "") Then
                appendSkillModsI(final_mods)
            End If
            implant_name = getName(db_conn, l_aoid).Trim
            desc = getDescription(db_conn, l_aoid).Trim

            ' Only an "Implant" name whose description contains "augmentation(s)." is treated as a
            ' cluster implant. Anything else, such as a symbiant, becomes an S_ITEM with its name
            ' and QL.
            If ((implant_name.IndexOf("Implant") <> -1) And (desc.IndexOf("augmentation(s).") <> -1)) Then
                ' Each cluster name runs from its marker to the next CR LF. It is then mapped to
                ' the short name, and "- Empty -" means the element is left out.
                faded = extractBetween(desc, "Faded NanoCluster: ", vbCrLf)
                bright = extractBetween(desc, "Bright NanoCluster: ", vbCrLf)
                shiny = extractBetween(desc, "Shining NanoCluster: ", vbCrLf)

                faded = translateClusterName(faded)
                bright = translateClusterName(bright)
                shiny = translateClusterName(shiny)

                image = "    <I_ITEM>" & ControlChars.NewLine & _
                        "        <QL>" & CStr(ql).Trim & "</QL>" & ControlChars.NewLine

                If faded <> "- Empty -" Then
                    image = image & "        <FADED>" & faded.Trim & "</FADED>" & ControlChars.NewLine
                End If
                If bright <> "- Empty -" Then
                    image = image & "        <BRIGHT>" & bright.Trim & "</BRIGHT>" & ControlChars.NewLine
                End If
                If shiny <> "- Empty -" Then
                    image = image & "        <SHINY>" & shiny.Trim & "</SHINY>" & ControlChars.NewLine
                End If

                image = image & "    </I_ITEM>" & ControlChars.NewLine

            Else
                ' Apostrophes become character code 180 before the name is placed in the
                ' hand-built XML text.
                implant_name = implant_name.Replace("'", Chr(180))
                image = "    <S_ITEM>" & ControlChars.NewLine & _
                        "        <NAME>" & implant_name & " (QL" & CStr(ql).Trim & ")</NAME>" & _
                        ControlChars.NewLine & "    </S_ITEM>" & ControlChars.NewLine
            End If
            equip(slot - 32) = image
        End If

    End Sub

    ''' <summary>
    ''' Combines two modifier strings ("id=value,id=value") into one at the worn QL, pairing values
    ''' by stat id. The result keeps the first-seen order of ids.
    ''' </summary>
    Public Function parseAndExtrapolate(ByRef db_conn As SQLiteConnection, ByVal lo_aoid As Integer, ByVal hi_aoid As Integer, ByVal lo_mods As String, ByVal hi_mods As String, ByVal ql As Integer) As String
        Dim mods() As String
        Dim mods2() As String
        Dim data1() As String
        Dim data2() As String
        Dim result As String = ""
        Dim lo_ql As Integer
        Dim hi_ql As Integer

        ' Returns at once when neither end has modifiers. If only one end has them, each stat is
        ' interpolated against 0 at the other end.
        If lo_mods = "" And hi_mods = "" Then
            Return ""
        End If

        ' When both ids have the same QL, or both lookups fail with -1, extrapolate returns the
        ' low value unchanged.
        lo_ql = getQL(db_conn, lo_aoid)
        hi_ql = getQL(db_conn, hi_aoid)

        mods = lo_mods.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
        mods2 = hi_mods.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)

        ' Low and high values are paired by stat id, in whatever order the rows came. A stat that
        ' only one end lists counts as 0 at the other.
        For Each id As String In mods.Concat(mods2).Select(Function(m) m.Split("=")(0)).Distinct()
            ' Matching on id & "=" keeps id 1 from picking up "10=...". A missing id gives
            ' Nothing, which If replaces with "id=0".
            data1 = If(mods.FirstOrDefault(Function(m) m.StartsWith(id & "=")), id & "=0").Split("=")
            data2 = If(mods2.FirstOrDefault(Function(m) m.StartsWith(id & "=")), id & "=0").Split("=")

            result = result & "," & data1(0) & "=" & extrapolate(lo_ql, CInt(data1(1)), hi_ql, CInt(data2(1)), ql)
        Next

        If result = "" Then
            Return result
        Else
            ' Drops the leading comma added by the first pair.
            Return result.Substring(1)
        End If
    End Function

    ''' <summary>
    ''' Linear interpolation between (lo_nq, lo_nv) and (hi_nq, hi_nv) at n. Example: QL 1 with 10
    ''' and QL 200 with 209 give 99/199 * 199 + 10 = 109 at QL 100.
    ''' </summary>
    Public Function extrapolate(ByVal lo_nq As Integer, ByVal lo_nv As Integer, ByVal hi_nq As Integer, ByVal hi_nv As Integer, ByVal n As Integer) As Integer
        Dim x As Integer

        If hi_nq = lo_nq Then
            x = lo_nv
        Else
            ' Math.Round rounds halves to even. Values 0 at QL 1 and 1 at QL 3 give 0.5 at QL 2,
            ' which rounds to 0.
            x = Math.Round((CDbl(n - lo_nq) / CDbl(hi_nq - lo_nq)) * CDbl((hi_nv - lo_nv)) + CDbl(lo_nv))
        End If

        Return x
    End Function

    ' save off the XML version of chars.xml 
    Public Sub saveData(ByVal filename As String)
        Dim xwriter As XmlTextWriter
        Dim i As Integer

        'writing out the contents of chars.xml
        xwriter = New XmlTextWriter(filename, System.Text.Encoding.UTF8)
        xwriter.Indentation = 4
        xwriter.Formatting = Formatting.Indented
        xwriter.WriteStartDocument(True)
        xwriter.WriteStartElement("CHAR")
        ' Writes raw values: attributes and skills as read, without the breed or BASE_SKILL
        ' offsets, and every equipment slot 1 to 31 with its number as ID.
        xwriter.WriteElementString("LEVEL", level)
        xwriter.WriteElementString("AILEVEL", ai_title)

        xwriter.WriteElementString("PROF", professionMap(profession - 1) - 1)
        xwriter.WriteElementString("BREED", breed - 1)

        'output the attributes
        For i = 0 To NUM_ABILITIES
            xwriter.WriteStartElement("ATTR")
            xwriter.WriteAttributeString("ID", i)
            xwriter.WriteAttributeString("NAME", attrNames(i))
            xwriter.WriteElementString("IP", abilities(i))
            xwriter.WriteEndElement()
        Next

        'output the skills
        For i = 0 To NUM_SKILLS
            xwriter.WriteStartElement("SKILL")
            xwriter.WriteAttributeString("ID", i)
            xwriter.WriteAttributeString("NAME", skillNames(i))
            xwriter.WriteElementString("IP", skills(i))
            xwriter.WriteEndElement()
        Next

        'output the equipment
        xwriter.WriteStartElement("EQUIPMENT")
        For i = 1 To MAX_SLOTS
            xwriter.WriteStartElement("SLOT")
            xwriter.WriteAttributeString("ID", i)
            xwriter.WriteAttributeString("QL", equipment_list(i, ITEM_QL))
            xwriter.WriteAttributeString("LO_AOID", equipment_list(i, LO_AOID))
            xwriter.WriteAttributeString("HI_AOID", equipment_list(i, HI_AOID))

            xwriter.WriteString(equipment_list(i, EQ_NAME))
            xwriter.WriteEndElement()
        Next

        xwriter.WriteEndElement()
        xwriter.WriteStartElement("IMPLANTS")
        xwriter.WriteEndElement()
        xwriter.WriteEndElement()
        xwriter.WriteEndDocument()
        xwriter.Close()

    End Sub

    ''' <summary>
    ''' Returns Nothing on any failure to create or open the connection. processFile checks for this
    ''' and aborts the run.
    ''' </summary>
    Public Function openDB(ByVal home_path As String) As SQLiteConnection
        Dim db_conn As SQLiteConnection

        Try
            db_conn = New SQLiteConnection("Data Source=" & home_path & "\aoitems.db;Version=3;New=false;")
            db_conn.Open()
        Catch ex As Exception
            Return Nothing
        End Try
        Return db_conn
    End Function

    ''' <summary>
    ''' ByRef, so the caller's variable is set to Nothing as well.
    ''' </summary>
    Public Sub closeDB(ByRef db_conn As SQLiteConnection)
        db_conn.Close()
        db_conn = Nothing
    End Sub


    ''' <summary>
    ''' Returns the id of the named item at the highest QL not above l_ql, -1 when no row qualifies,
    ''' or -2 on a query error. Example: rows at QL 1, 100 and 200 with l_ql 150 give the QL 100
    ''' row.
    ''' </summary>
    Public Function getLowAOID(ByRef db_conn As SQLiteConnection, ByVal l_name As String, ByVal l_ql As Integer) As Integer
        Dim lowID As SQLiteCommand
        Dim o As SQLiteDataReader
        Dim i As Integer

        Try
            lowID = db_conn.CreateCommand()
            lowID.CommandText = "SELECT aoid FROM tblAO WHERE name = @name AND ql <= @ql ORDER BY ql DESC"
            lowID.Parameters.AddWithValue("@name", l_name)
            lowID.Parameters.AddWithValue("@ql", l_ql)
            o = lowID.ExecuteReader()

            If o.Read() Then
                i = CInt(o!aoid)
            Else
                i = -1
            End If
            o.Close()
            lowID.Dispose()

        Catch ex As Exception
            i = -2
        End Try

        Return i
    End Function

    ''' <summary>
    ''' Returns "" both for an unknown id and on error, so callers cannot tell the two apart.
    ''' </summary>
    Public Function getName(ByRef db_conn As SQLiteConnection, ByVal lowid As Integer) As String
        Dim command As SQLiteCommand
        Dim o As SQLiteDataReader
        Dim s As String

        Try
            command = db_conn.CreateCommand()
            command.CommandText = "SELECT name FROM tblAO WHERE aoid = @aoid"
            command.Parameters.AddWithValue("@aoid", lowid)
            o = command.ExecuteReader()

            If o.Read() Then
                s = o!name
            Else
                s = ""
            End If
            o.Close()
            command.Dispose()
        Catch ex As Exception
            s = ""
        End Try

        Return s
    End Function

    ''' <summary>
    ''' Same "" result for a missing row or an error, which parseEquip then treats as having no
    ''' cluster text.
    ''' </summary>
    Public Function getDescription(ByRef db_conn As SQLiteConnection, ByVal lowid As Integer) As String
        Dim command As SQLiteCommand
        Dim o As SQLiteDataReader
        Dim s As String

        Try
            command = db_conn.CreateCommand()
            command.CommandText = "SELECT description FROM tblAO WHERE aoid = @aoid"
            command.Parameters.AddWithValue("@aoid", lowid)
            o = command.ExecuteReader()

            If o.Read() Then
                s = o!description
            Else
                s = ""
            End If
            o.Close()
            command.Dispose()
        Catch ex As Exception
            s = ""
        End Try

        Return s
    End Function

    ''' <summary>
    ''' -1 for a missing row or an error.
    ''' </summary>
    Public Function getQL(ByRef db_conn As SQLiteConnection, ByVal aoid As Integer) As Integer
        Dim command As SQLiteCommand
        Dim o As SQLiteDataReader
        Dim lowql As Integer

        Try
            command = db_conn.CreateCommand()
            command.CommandText = "SELECT ql FROM tblAO WHERE aoid = @aoid"
            command.Parameters.AddWithValue("@aoid", aoid)
            o = command.ExecuteReader()

            If o.Read() Then
                lowql = CInt(o!ql)
            Else
                lowql = -1
            End If
            o.Close()
            command.Dispose()
        Catch ex As Exception
            lowql = -1
        End Try

        Return lowql
    End Function

    ''' <summary>
    ''' Returns "faded|bright|shiny" for the row that has the id in any of its four QL columns. With
    ''' several matching rows, the last one read wins. On a query error it returns "".
    ''' </summary>
    Public Function getClusters(ByRef db_conn As SQLiteConnection, ByVal aoid As Integer) As String
        Dim command As SQLiteCommand
        Dim o As SQLiteDataReader
        Dim s As String

        Dim faded = ""
        Dim bright = ""
        Dim shiny = ""


        Try
            command = db_conn.CreateCommand()
            command.CommandText = "SELECT faded_cluster, bright_cluster, shiny_cluster FROM tblImplantHelper WHERE (aoid_ql001 = @aoid OR aoid_ql200 = @aoid OR aoid_ql201 = @aoid OR aoid_ql300 = @aoid)"
            command.Parameters.AddWithValue("@aoid", aoid)
            o = command.ExecuteReader()

            While o.Read()
                faded = o!faded_cluster
                bright = o!bright_cluster
                shiny = o!shiny_cluster
            End While
            o.Close()
            command.Dispose()

            s = faded & "|" & bright & "|" & shiny
        Catch ex As Exception
            s = ""
        End Try

        Return s
    End Function

    ''' <summary>
    ''' Builds "index=value" pairs from an item's stat effects. Each database stat id is turned into
    ''' a module index through statMap, for example stat 152 becomes 0, stat 1 becomes 101, stat 221
    ''' becomes 102, and stat 16 becomes 200. appendSkillModsE and appendSkillModsI route these
    ''' indexes.
    ''' </summary>
    Public Function getModifiers(ByRef db_conn As SQLiteConnection, ByVal aoid As Integer) As String
        Dim command As SQLiteCommand
        Dim o As SQLiteDataReader
        Dim s As String
        Dim u As Integer
        Dim i As Integer
        Dim val As Long

        Try
            command = db_conn.CreateCommand()
            ' DISTINCT collapses identical (stat, value) rows. The filter keeps only the stat ids
            ' that statMap's column 1 lists.
            command.CommandText = "SELECT DISTINCT value1, value2 FROM tblItemEffects WHERE hook = 14 AND type = 53 AND (value1 = 1 OR value1 = 221 OR value1 BETWEEN 16 AND 21 OR value1 BETWEEN 100 AND 168) AND aoid = @aoid"
            command.Parameters.AddWithValue("@aoid", aoid)
            o = command.ExecuteReader()

            s = ""
            While o.Read()
                i = -1
                ' NUM_SKILLS + 8 = 76 covers every statMap row: 69 skill rows plus 8 others.
                For u = 0 To NUM_SKILLS + 8
                    If o!value1 = statMap(u, 1) Then
                        i = statMap(u, 0)
                        Exit For
                    End If
                Next

                ' A stat id missing from statMap becomes id + 1000, which the append routines then
                ' ignore.
                If i = -1 Then
                    i = o!value1 + 1000
                End If

                val = o!value2
                ' A value above Int32.MaxValue is read as unsigned 32-bit and moved into signed
                ' range: 4294967291 becomes -5.
                If val > 2147483647 Then
                    val = val - 4294967296.0
                End If

                s = s & "," & i & "=" & val
            End While
            o.Close()
            command.Dispose()

            If s = "" Then
                Return s
            Else
                Return s.Substring(1)
            End If
        Catch ex As Exception
            s = ""
        End Try

        Return s
    End Function

    ''' <summary>
    ''' Changes some item names in slots 17 to 31 by their leading word, so getLowAOID can find the
    ''' linked item. Example: "Enhanced Foo" becomes "Battered Foo", while the three listed
    ''' "Enhanced" names are kept as they are.
    ''' </summary>
    Public Function remapName(ByVal old_name As String, ByVal position As Integer) As String
        Dim name_new As String

        name_new = old_name
        If ((position >= 17) And (position <= 31)) Then
            ' change "Enhanced" to "Battered
            If old_name.IndexOf("Enhanced Dustbrigade") = 0 Then
                name_new = old_name
            ElseIf old_name.IndexOf("Enhanced Jathos") = 0 Then
                name_new = old_name
            ElseIf old_name.IndexOf("Enhanced Kegern") = 0 Then
                name_new = old_name
            ElseIf (old_name.IndexOf("Overtuned High-Quality") = 0) Or (old_name.IndexOf("High-Quality") = 0) Then
                name_new = old_name.Replace("High-Quality", "Worn")
            ElseIf old_name.IndexOf("Enhanced") = 0 Then
                name_new = old_name.Replace("Enhanced", "Battered")
            ElseIf old_name.IndexOf("Flawless") = 0 Then
                name_new = old_name.Replace("Flawless", "Inferior")
            ElseIf old_name.IndexOf("Augmented") = 0 Then
                name_new = old_name.Replace("Augmented", "Basic")
            ElseIf old_name.IndexOf("Senpai") = 0 Then
                name_new = old_name.Replace("Senpai", "Hanshi")
            ElseIf old_name.IndexOf("Assault-Issue") = 0 Then
                name_new = old_name.Replace("Assault-Issue", "Recruit-Issue")
            End If
        End If
        ' Applies in any slot and replaces any rename made above.
        If old_name = "Hardcore CPU Upgrade" Then
            name_new = "CPU Upgrade"
        End If

        Return name_new
    End Function

    ''' <summary>
    ''' Resets all per-run module state to its starting markers: totals to 0, stats to -1, implant
    ''' fragments to a QL 1 placeholder, and list rows to "0" and "EMPTY". perk_list and
    ''' orgBenefitQLs are reset elsewhere.
    ''' </summary>
    Public Sub initAllSkillMods()
        Dim i As Integer
        For i = 0 To NUM_SKILLS
            e_mod_skills(i) = 0

            i_mod_skills(i) = 0

            skills(i) = -1
        Next

        For i = 0 To NUM_ABILITIES
            e_mod_abilities(i) = 0
            i_mod_abilities(i) = 0

            abilities(i) = -1
        Next

        e_mod_hps = 0
        e_mod_nps = 0

        i_mod_hps = 0
        i_mod_nps = 0

        level = -1
        ai_title = -1
        breed = -1
        profession = -1

        'reset the implants
        For i = 1 To MAX_IMPS
            ' A placeholder fragment, so an implant slot the dump does not fill still writes a
            ' valid QL 1 I_ITEM in the layout file.
            equip(i) = "    <I_ITEM>" & ControlChars.NewLine & "        <QL>1</QL>" & ControlChars.NewLine & "    </I_ITEM>" & ControlChars.NewLine
        Next

        'reset the implants the same way, so an empty implant slot has a name and a second dump
        'starts from empty slots
        For i = 1 To MAX_IMPS
            implant_list(i, ITEM_QL) = "0"
            implant_list(i, LO_AOID) = "0"
            implant_list(i, HI_AOID) = "0"
            implant_list(i, EQ_NAME) = "EMPTY"
        Next

        'reset the equipment
        For i = 1 To MAX_SLOTS
            equipment_list(i, ITEM_QL) = "0"
            equipment_list(i, LO_AOID) = "0"
            equipment_list(i, HI_AOID) = "0"
            equipment_list(i, EQ_NAME) = "EMPTY"
        Next
    End Sub


    ''' <summary>
    ''' Adds each "index=value" pair to the equipment totals. Example: "0=5,101=20,1016=3" adds 5 to
    ''' skill 0 and 20 to hit points, and ignores 1016.
    ''' </summary>
    Public Sub appendSkillModsE(ByVal mods As String)
        Dim part() As String
        Dim data() As String
        Dim i As Integer
        Dim p1 As Integer
        Dim p2 As Integer

        part = mods.Split(",")
        For i = 0 To part.Length - 1
            data = part(i).Split("=")
            p1 = CInt(data(0))
            p2 = CInt(data(1))

            ' Indexes 0 to 68 are skills, 101 and 102 are the two pools, and 200 to 205 are
            ' attributes 0 to 5. Anything else is ignored.
            If ((p1 >= 0) And (p1 <= NUM_SKILLS)) Then
                e_mod_skills(p1) = e_mod_skills(p1) + p2
            ElseIf p1 = 101 Then
                e_mod_hps = e_mod_hps + p2
            ElseIf p1 = 102 Then
                e_mod_nps = e_mod_nps + p2
            ElseIf ((p1 >= 200) And (p1 <= 205)) Then
                e_mod_abilities(p1 - 200) = e_mod_abilities(p1 - 200) + p2
            End If
        Next
    End Sub


    ''' <summary>
    ''' Same routing as appendSkillModsE, but into the implant totals.
    ''' </summary>
    Public Sub appendSkillModsI(ByVal mods As String)
        Dim part() As String
        Dim data() As String
        Dim i As Integer
        Dim p1 As Integer
        Dim p2 As Integer

        part = mods.Split(",")
        For i = 0 To part.Length - 1
            data = part(i).Split("=")
            p1 = CInt(data(0))
            p2 = CInt(data(1))

            If ((p1 >= 0) And (p1 <= NUM_SKILLS)) Then
                i_mod_skills(p1) = i_mod_skills(p1) + p2
            ElseIf p1 = 101 Then
                i_mod_hps = i_mod_hps + p2
            ElseIf p1 = 102 Then
                i_mod_nps = i_mod_nps + p2
            ElseIf ((p1 >= 200) And (p1 <= 205)) Then
                i_mod_abilities(p1 - 200) = i_mod_abilities(p1 - 200) + p2
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills perkmap from perk-map.xml, opened by relative path from the current directory. Every
    ''' row must follow the exact element order, or the read fails.
    ''' </summary>
    Public Sub loadPerkMapXML()
        Dim i As Integer
        Dim str_msg As String

        str_msg = ""

        Try

            Dim reader As XmlTextReader = New XmlTextReader("perk-map.xml")
            ' Without a resolver, DTDs and external entities are not fetched.
            reader.XmlResolver = Nothing

            reader.Read()

            reader.ReadStartElement("PERKMAP")
            Dim mi As Integer

            ' The row count is fixed. A file with fewer PERK elements throws and ends the program
            ' through the Catch. Extra elements are never read.
            mi = 1972 'heaven/hell is left out, it is not reachable 
            ReDim perkmap(mi, 4)


            ' Exactly mi PERK elements are read into rows 1 to mi, with children in the order
            ' ID, NAME, POS, TYPE. Row 0 stays empty, and GetPerkIndex starts at 1.
            For i = 1 To mi
                reader.ReadStartElement("PERK")
                reader.ReadStartElement("ID")
                perkmap(i, 1) = reader.ReadString
                reader.ReadEndElement()

                reader.ReadStartElement("NAME")
                perkmap(i, 2) = reader.ReadString
                reader.ReadEndElement()

                reader.ReadStartElement("POS")
                perkmap(i, 3) = reader.ReadString
                reader.ReadEndElement()

                reader.ReadStartElement("TYPE")
                perkmap(i, 4) = reader.ReadString
                reader.ReadEndElement()

                reader.ReadEndElement()

            Next

            reader.ReadEndElement()
            reader.Close()
        Catch ex As Exception
            ' End stops the whole process after the message, so the caller never runs with a
            ' partly filled perkmap.
            MsgBox("An error occured reading perk-map.xml, exiting...", MsgBoxStyle.Critical, "CharacterParser")
            End
        End Try


    End Sub

    ''' <summary>
    ''' Writes one ITEM per benefit with a nonzero QL, giving its QL, display name and benefit
    ''' index. processFile calls it only when at least one companion file was read.
    ''' </summary>
    Public Sub saveData_OrgInfo(ByVal filename As String)
        Dim xwriter As XmlTextWriter
        Dim i As Integer

        'writing out the contents of org.xml
        xwriter = New XmlTextWriter(filename, System.Text.Encoding.UTF8)
        xwriter.Indentation = 4
        xwriter.Formatting = Formatting.Indented
        xwriter.WriteStartDocument(True)
        xwriter.WriteStartElement("ORGBENEFIT")

        For i = 0 To NUM_BENEFITS - 1
            If orgBenefitQLs(i) <> 0 Then
                xwriter.WriteStartElement("ITEM")
                xwriter.WriteAttributeString("QL", orgBenefitQLs(i))
                ' Indexes 0 to 6 use the short city names, as in writeCharacter.
                If i <= 6 Then
                    xwriter.WriteAttributeString("NAME", orgCityAOS2Names(i))
                Else
                    xwriter.WriteAttributeString("NAME", orgBenefitNames(i))
                End If
                xwriter.WriteAttributeString("ID", i)
                xwriter.WriteEndElement()
            End If
        Next

        xwriter.WriteEndElement()
        xwriter.WriteEndDocument()
        xwriter.Close()
    End Sub

    ''' <summary>
    ''' Linear search from row 1, since row 0 is empty. It returns the first row with a matching id,
    ''' or -1.
    ''' </summary>
    Public Function GetPerkIndex(ByVal internal_id As Integer) As Integer
        Dim perkLocator As Integer

        For perkLocator = 1 To perkmap.GetUpperBound(0)
            ' Val parses the stored id text as a number. Text that does not start with digits
            ' gives 0.
            If Val(perkmap(perkLocator, 1)) = internal_id Then
                Return perkLocator
            End If
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Formats the first n bytes as comma-separated decimals. The bytes {1, 2, 255} give "1, 2,
    ''' 255". ba must hold at least n bytes.
    ''' </summary>
    Public Function makeStringFromBytes(ByRef ba() As Byte, ByVal n As Integer) As String
        Dim s As String
        Dim i As Integer

        s = ba(0)

        For i = 1 To n - 1
            s = s & ", " & CStr(ba(i))
        Next

        Return s
    End Function

    ''' <summary>
    ''' Does nothing unless the debug box is ticked. Otherwise it opens, appends one line and
    ''' closes, so each line is on disk as soon as it is written.
    ''' </summary>
    Public Sub writeDebug(ByRef info As String)
        Dim sw As StreamWriter

        If Not objFrmMain.chkDebug.Checked Then
            Return
        End If

        sw = New StreamWriter(fn_debug, True, System.Text.Encoding.UTF8)
        sw.WriteLine(info)
        sw.Close()
    End Sub

    ''' <summary>
    ''' Appends a hex listing of the dump to fn_hex: 32 bytes per line, each line prefixed by its
    ''' offset, with a space after every 8 bytes. An empty file gets only the header.
    ''' </summary>
    Public Sub writeHex(ByRef fn_dump As String)
        Dim fs As FileStream
        Dim br As BinaryReader
        Dim i As Integer
        Dim ba() As Byte
        Dim sw As StreamWriter
        Dim lineOut As String

        fs = New FileStream(fn_dump, FileMode.Open, FileAccess.Read)
        br = New BinaryReader(fs)

        sw = New StreamWriter(fn_hex, True, System.Text.Encoding.UTF8)
        sw.WriteLine("===================================================")
        sw.WriteLine("Generated At : " + CStr(Date.Now))
        sw.WriteLine("===================================================")

        i = 0
        lineOut = ""
        Do
            ba = br.ReadBytes(1)
            ' At the end a partial last line goes on to be written below; a full one already was.
            If (ba.Length = 0) And (i Mod 32 = 0) Then
                Exit Do
            End If
            If (i Mod 32 = 0) Then
                ' The offset is 8 hex digits, so the second line starts "00000020: ".
                lineOut = i.ToString("X8") & ": "
            End If
            If (ba.Length = 0) Then
                sw.WriteLine(lineOut)
                Exit Do
            End If
            lineOut = lineOut & ba(0).ToString("X2")
            ' Bytes 7, 15, 23 and 31 of each line are followed by a space, and line breaks come
            ' after byte 31.
            If (i Mod 8) = 7 Then
                lineOut = lineOut & " "
            End If

            If i Mod 32 = 31 Then
                sw.WriteLine(lineOut)
            End If
            i = i + 1
        Loop

        sw.Close()
        br.Close()
    End Sub


End Module
