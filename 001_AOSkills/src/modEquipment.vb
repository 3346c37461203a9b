Imports System.Data.SQLite

Module modEquipment

    ''' <summary>
    ''' Second index is the source column: 0 is worn equipment, 1 is clusters and implants, 2 is
    ''' perks. Only columns 0-2 are written or cleared in this module.
    ''' </summary>
    Public combinedSkillMods(68, 4) As Integer
    Public combinedAttributeMods(5, 4) As Integer
    Public combinedHPNPMods(1, 4) As Integer
    ''' <summary>
    ''' Other stats have no source column; every source adds into the same slot. Index i is stat ID
    ''' i + 400.
    ''' </summary>
    Public combinedOtherStats(53) As Integer
    Public objSkillDict As New skillDict


    ''' <summary>
    ''' The first argument is this program's own ID and the third the game's internal ID. Own ID
    ''' ranges 0-68, 100-101, 200-205 and 400-454 must match the tmpMods mapping and
    ''' MapArrayIDToAOSID. The -1 entry with the padded "..." name backs empty UI choices; the same
    ''' padded string is compared in the cluster and symbiant functions.
    ''' </summary>
    Sub initSkillDict(ByVal oSkillDict As skillDict)
        oSkillDict.AddSkill(0, "Body Dev", 152, "Body Development", "Body Development")
        oSkillDict.AddSkill(1, "Nano Pool", 132, "Nano Pool", "Nano Energy Pool")
        oSkillDict.AddSkill(2, "Martial Arts", 100, "Martial Arts", "Martial Arts")
        oSkillDict.AddSkill(3, "Brawling", 142, "Brawling", "Brawling")
        oSkillDict.AddSkill(4, "Dimach", 144, "Dimach", "Dimach (Soul Attack)")
        oSkillDict.AddSkill(5, "Riposte", 143, "Riposte", "Riposte")
        oSkillDict.AddSkill(6, "Adventuring", 137, "Adventuring", "Adventuring")
        oSkillDict.AddSkill(7, "Swimming", 138, "Swimming", "Swimming")
        oSkillDict.AddSkill(8, "1h Blunt", 102, "1 Handed Blunt Weapons", "1 Hand Blunt Weapons")
        oSkillDict.AddSkill(9, "1h Edged", 103, "1 Handed Edged Weapon", "1 Hand Edged Weapons")
        oSkillDict.AddSkill(10, "Piercing", 106, "Piercing", "Piercing Weapons")
        oSkillDict.AddSkill(11, "2h Blunt", 107, "2 Handed Blunt Weapons", "2 Handed Blunt Weapons")
        oSkillDict.AddSkill(12, "2h Edged", 105, "2 Handed Edged Weapons", "2 Handed Edged Weapons")
        oSkillDict.AddSkill(13, "Melee Energy", 104, "Melee Energy Weapons", "Melee Energy Weapons")
        oSkillDict.AddSkill(14, "Parry", 145, "Parry", "Parry")
        oSkillDict.AddSkill(15, "Sneak Attack", 146, "Sneak Attack", "Sneak Attack")
        oSkillDict.AddSkill(16, "Mult. Melee", 101, "Multiple Melee Weapons", "Multiple Melee Weapons")
        oSkillDict.AddSkill(17, "Fast Attack", 147, "Fast Attack", "Fast Attack")
        oSkillDict.AddSkill(18, "Sharp Obj", 108, "Sharp Objects", "Knife or Sharp Object Throwing")
        oSkillDict.AddSkill(19, "Grenade", 109, "Grenade Throwing", "Grenade or Lumping Throwing")
        oSkillDict.AddSkill(20, "Heavy Weapons", 110, "Heavy Weapons", "Operate Heavy Machinery")
        oSkillDict.AddSkill(21, "Bow", 111, "Bow", "Bow")
        oSkillDict.AddSkill(22, "Pistol", 112, "Pistol", "Pistol")
        oSkillDict.AddSkill(23, "Assault Rif", 116, "Assault Rifle", "Assault Rifle")
        oSkillDict.AddSkill(24, "MG/SMG", 114, "MG/SMG", "Machine Guns (MG) and Sub Machine Guns (SMG)")
        oSkillDict.AddSkill(25, "Shotgun", 115, "Shotgun", "Shotgun")
        oSkillDict.AddSkill(26, "Rifle", 113, "Rifle", "Rifle and Sniper-Rifle")
        oSkillDict.AddSkill(27, "Ranged Energy", 133, "Ranged Energy", "Ranged Energy Weapons")
        oSkillDict.AddSkill(28, "Fling Shot", 150, "Fling Shot", "Fling Shot")
        oSkillDict.AddSkill(29, "Aimed Shot", 151, "Aimed Shot", "Aimed Shot")
        oSkillDict.AddSkill(30, "Burst", 148, "Burst", "Burst")
        oSkillDict.AddSkill(31, "Full Auto", 167, "Full Auto", "Full Auto")
        oSkillDict.AddSkill(32, "Bow Spc Att", 121, "Bow Special Attack", "Bow Special Attack")
        oSkillDict.AddSkill(33, "Multi Ranged", 134, "Multiple Ranged Weapons", "Multiple Ranged Weapons")
        oSkillDict.AddSkill(34, "Melee Init", 118, "Melee Weapons Initiative", "Melee Weapons Initiative")
        oSkillDict.AddSkill(35, "Ranged Init", 119, "Ranged Initiative", "Ranged Weapons Initiative")
        oSkillDict.AddSkill(36, "Physical Init", 120, "Physical Initiative", "Physical Prowess and Martial Arts Initiative")
        oSkillDict.AddSkill(37, "NanoC Init.", 149, "Nano Initiative", "Nano Execution Init")
        oSkillDict.AddSkill(38, "Dodge-Rng", 154, "Dodge Ranged Attacks", "Dodge Ranged Attacks")
        oSkillDict.AddSkill(39, "Evade-ClsC", 155, "Evade Close Combat", "Evade Close Combat and Martial Art Attacks")
        oSkillDict.AddSkill(40, "Duck-Exp", 153, "Duck Explosives", "Duck Explosions and Thrown Objects")
        oSkillDict.AddSkill(41, "Nano Resist", 168, "Nano Resistance", "Nano Resistance")
        oSkillDict.AddSkill(42, "Run Speed", 156, "Run Speed", "Run Speed")
        oSkillDict.AddSkill(43, "Mech Eng", 125, "Mechanical Engineering", "Mechanical Enginering")
        oSkillDict.AddSkill(44, "Elec Eng", 126, "Electrical Engineering", "Electrical Engineering")
        oSkillDict.AddSkill(45, "Quantum FT", 157, "Quantum Physics", "Quantum Force field Technology")
        oSkillDict.AddSkill(46, "Weapon Smith", 158, "Weapon Smithing", "Weapon Smithing")
        oSkillDict.AddSkill(47, "Pharma Tech", 159, "Pharmaceuticals", "Pharmacological Technology")
        oSkillDict.AddSkill(48, "Nano Program", 160, "Nano Programming", "Nano-Bot Programming")
        oSkillDict.AddSkill(49, "Comp Lit", 161, "Computer Literacy", "Computer Literacy")
        oSkillDict.AddSkill(50, "Psychology", 162, "Psychology", "Psychology")
        oSkillDict.AddSkill(51, "Chemistry", 163, "Chemistry", "Chemistry")
        oSkillDict.AddSkill(52, "Tutoring", 141, "Tutoring", "Tutoring")
        oSkillDict.AddSkill(53, "Mat Met", 127, "Matter Metamorphosis", "Matter Metamorphoses")
        oSkillDict.AddSkill(54, "Bio Met", 128, "Biological Metamorphosis", "Biological Metamorphoses")
        oSkillDict.AddSkill(55, "Psycho Modi", 129, "Psychological Modifications", "Psychological Modifications")
        oSkillDict.AddSkill(56, "Mat Create", 130, "Matter Creation", "Matter Creations")
        oSkillDict.AddSkill(57, "Time & Space", 131, "Time and Space", "Time and Space Alteration")
        oSkillDict.AddSkill(58, "Sensory Imp", 122, "Sensory Improvement", "Sensory Improvement and Modification")
        oSkillDict.AddSkill(59, "First Aid", 123, "First Aid", "First Aid")
        oSkillDict.AddSkill(60, "Treatment", 124, "Treatment", "Treatment")
        oSkillDict.AddSkill(61, "Concealment", 164, "Concealment", "Concealment")
        oSkillDict.AddSkill(62, "Break & Entry", 165, "Breaking and Entry", "Breaking and Entering")
        oSkillDict.AddSkill(63, "Trap Disarm.", 135, "Trap Disarming", "Trap Disarmament")
        oSkillDict.AddSkill(64, "Perception", 136, "Perception", "Perception and spotting")
        oSkillDict.AddSkill(65, "Vehicle Air", 139, "Vehicle Air", "Vehicle Navigation, Airborne")
        oSkillDict.AddSkill(66, "Vehicle Ground", 166, "Vehicle Ground", "Vehicle Navigation, Ground")
        oSkillDict.AddSkill(67, "Vehicle Water", 117, "Vehicle Water", "Vehicle Navigation, Waterbased")
        oSkillDict.AddSkill(68, "Map Navigation", 140, "Map Navigation", "Map Navigation")
        oSkillDict.AddSkill(100, "Hit Points", 1, "Max Health", "life")
        oSkillDict.AddSkill(101, "Nano Points", 221, "Max Nano", "Max Nano")
        oSkillDict.AddSkill(200, "Strength", 16, "Strength", "Strength")
        oSkillDict.AddSkill(201, "Agility", 17, "Agility", "Agility")
        oSkillDict.AddSkill(202, "Stamina", 18, "Stamina", "Stamina")
        oSkillDict.AddSkill(203, "Intelligence", 19, "Intelligence", "Intelligence")
        oSkillDict.AddSkill(204, "Sense", 20, "Sense", "Sense")
        oSkillDict.AddSkill(205, "Psychic", 21, "Psychic", "Psychic")
        oSkillDict.AddSkill(400, "Chemical AC", 93, "Chemical AC", "Chemical Armor-Class")
        oSkillDict.AddSkill(401, "Cold AC", 95, "Cold AC", "Cold Armor-Class")
        oSkillDict.AddSkill(402, "Poison AC", 96, "Poison AC", "Disease and Poison Armor-Class")
        oSkillDict.AddSkill(403, "Energy AC", 92, "Energy AC", "Energy Attack Armor-Class")
        oSkillDict.AddSkill(404, "Fire AC", 97, "Fire AC", "Fire Armor-Class")
        oSkillDict.AddSkill(405, "Projectile AC", 90, "Projectile AC", "Impact and Projectile Weapon Armor-Class")
        oSkillDict.AddSkill(406, "Melee AC", 91, "Melee AC", "Melee Attacks and Martial Art Armor-Class")
        oSkillDict.AddSkill(407, "Radiation AC", 94, "Radiation AC", "Radiation Armor-Class")
        oSkillDict.AddSkill(408, "Nano Delta*", 364, "Nano Delta*", "")
        oSkillDict.AddSkill(409, "Heal Delta*", 343, "Heal Delta*", "Health Regeneration Add")
        oSkillDict.AddSkill(410, "Add All Defense*", 277, "Add All Defense*", "Percentage Added to all Defencive Rolls")
        oSkillDict.AddSkill(411, "Add All Offense*", 276, "Add All Offense*", "Percentage Added to all Offensive Rolls")
        oSkillDict.AddSkill(412, "Add Max NCU*", 181, "Add Max NCU*", "NCU Count")
        oSkillDict.AddSkill(413, "Add XP (%)*", 319, "Add XP (%)*", "Percentage Additional Experience")
        oSkillDict.AddSkill(414, "Add Weapon Range (%)*", 380, "Add Weapon Range (%)*", "Range Increaser Weapon")
        oSkillDict.AddSkill(415, "Add Nano Range (%)*", 381, "Add Nano Range (%)*", "Range Increaser Nano Formula")
        oSkillDict.AddSkill(416, "Nano Interrupt (%)*", 383, "Nano Interrupt (%)*", "Percentage Change in chance of being interrupted while Executing Nanos")
        oSkillDict.AddSkill(417, "Nano Cost (%)*", 318, "Nano Cost (%)*", "Nano Execution Cost Percentage Change")
        oSkillDict.AddSkill(418, "Skill Lock (%)*", 382, "Skill Lock (%)*", "Percentage Change in Skill Timer Lock")
        oSkillDict.AddSkill(419, "Add Chemical Damage*", 281, "Add Chemical Damage*", "Points Added to Chemical Damage")
        oSkillDict.AddSkill(420, "Add Cold Damage*", 311, "Add Cold Damage*", "NONE001")
        oSkillDict.AddSkill(421, "Add Energy Damage*", 280, "Add Energy Damage*", "Points Added to Energy Damage")
        oSkillDict.AddSkill(422, "Add Fire Damage*", 316, "Add Fire Damage*", "Points Added to Fire Damage")
        oSkillDict.AddSkill(423, "Add Melee Damage*", 279, "Add Melee Damage*", "Points Added to Melee Damage")
        oSkillDict.AddSkill(424, "Add Poison Damage*", 317, "Add Poison Damage*", "Points Added to Poison Damage")
        oSkillDict.AddSkill(425, "Add Projectile Damage*", 278, "Add Projectile Damage*", "Points Added to Projectile Damage")
        oSkillDict.AddSkill(426, "Add Radiation Damage*", 282, "Add Radiation Damage*", "Points Added to Radiation Damage")
        oSkillDict.AddSkill(427, "Chemical Damage Shield*", 229, "Chemical Damage Shield*", "Shield Chemical AC")
        oSkillDict.AddSkill(428, "Cold Damage Shield*", 231, "Cold Damage Shield*", "Shield Cold AC")
        oSkillDict.AddSkill(429, "Energy Damage Shield*", 228, "Energy Damage Shield*", "Shield Energy AC")
        oSkillDict.AddSkill(430, "Fire Damage Shield*", 233, "Fire Damage Shield*", "Shield Fire AC")
        oSkillDict.AddSkill(431, "Melee Damage Shield*", 227, "Melee Damage Shield*", "Shield Melee AC")
        oSkillDict.AddSkill(432, "Poison Damage Shield*", 234, "Poison Damage Shield*", "Shield Poison AC")
        oSkillDict.AddSkill(433, "Projectile Damage Shield*", 226, "Projectile Damage Shield*", "Shield Projectile AC")
        oSkillDict.AddSkill(434, "Radiation Damage Shield*", 230, "Radiation Damage Shield*", "Shield Radiation AC")
        oSkillDict.AddSkill(435, "MaxReflectedMeleeAC", 476, "MaxReflectedMeleeAC", "MaxReflectedMeleeAC")
        oSkillDict.AddSkill(436, "MaxReflectedProjectileAC", 475, "MaxReflectedProjectileAC", "MaxReflectedProjectileAC")
        oSkillDict.AddSkill(437, "MaxReflectedEnergyAC", 477, "MaxReflectedEnergyAC", "MaxReflectedEnergyAC")
        oSkillDict.AddSkill(438, "MaxReflectedChemicalAC", 478, "MaxReflectedChemicalAC", "MaxReflectedChemicalAC")
        oSkillDict.AddSkill(439, "MaxReflectedPoisonAC", 483, "MaxReflectedPoisonAC", "MaxReflectedPoisonAC")
        oSkillDict.AddSkill(440, "MaxReflectedRadiationAC", 479, "MaxReflectedRadiationAC", "MaxReflectedRadiationAC")
        oSkillDict.AddSkill(441, "MaxReflectedColdAC", 480, "MaxReflectedColdAC", "MaxReflectedColdAC")
        oSkillDict.AddSkill(442, "MaxReflectedFireAC", 482, "MaxReflectedFireAC", "MaxReflectedFireAC")
        oSkillDict.AddSkill(443, "ReflectEnergyAC", 207, "ReflectEnergyAC", "ReflectEnergyAC")
        oSkillDict.AddSkill(444, "ReflectMeleeAC", 206, "ReflectMeleeAC", "ReflectMeleeAC")
        oSkillDict.AddSkill(445, "ReflectProjectileAC", 205, "ReflectProjectileAC", "ReflectProjectileAC")
        oSkillDict.AddSkill(446, "ReflectChemicalAC", 208, "ReflectChemicalAC", "ReflectChemicalAC")
        oSkillDict.AddSkill(447, "ReflectPoisonAC", 225, "ReflectPoisonAC", "ReflectPoisonAC")
        oSkillDict.AddSkill(448, "ReflectRadiationAC", 216, "ReflectRadiationAC", "ReflectRadiationAC")
        oSkillDict.AddSkill(449, "ReflectColdAC", 217, "ReflectColdAC", "ReflectColdAC")
        oSkillDict.AddSkill(450, "ReflectFireAC", 219, "ReflectFireAC", "ReflectFireAC")
        oSkillDict.AddSkill(451, "NanoDamageMultiplier", 536, "NanoDamageMultiplier", "NanoDamageMultiplier")
        oSkillDict.AddSkill(452, "CriticalIncrease", 379, "CriticalIncrease", "CriticalIncrease")
        oSkillDict.AddSkill(453, "CriticalResistance", 391, "CriticalResistance", "CriticalResistance")
        oSkillDict.AddSkill(454, "Scale", 360, "Scale", "Scale")

        'Empty skill for blank UI options
        oSkillDict.AddSkill(-1, SEL_STRING, -1, "Empty", "Empty")
    End Sub

    ''' <summary>
    ''' Convert.ToInt32 throws if p_StatNo is not numeric. An unknown ID such as "999" comes back as
    ''' "[999]".
    ''' </summary>
    Function convertKeyToName(ByVal p_StatNo As String) As String
        'If the name to this AO Internal ID is unknown, an empty name is returned.
        'Therefore, we want to alert the user what this ID is they dont know.
        Dim strName As String = objSkillDict.Find_AOSName_From_AOInternalID(Convert.ToInt32(p_StatNo))
        If strName = "" Then
            Return "[" & p_StatNo & "]"
        Else
            Return strName
        End If
    End Function

    ''' <summary>
    ''' Columns 3 and 4 are not cleared. This must run before calculateTotalModifiers, which adds
    ''' onto the existing values.
    ''' </summary>
    Sub resetCombinedModArrays()
        Dim i As Integer

        For i = 0 To NUM_SKILLS - 1
            combinedSkillMods(i, EQUIP_MODS) = 0
            combinedSkillMods(i, IMP_MODS) = 0
            combinedSkillMods(i, PERK_MODS) = 0
        Next

        For i = 0 To NUM_ATTRS - 1
            combinedAttributeMods(i, EQUIP_MODS) = 0
            combinedAttributeMods(i, IMP_MODS) = 0
            combinedAttributeMods(i, PERK_MODS) = 0
        Next

        combinedHPNPMods(0, EQUIP_MODS) = 0
        combinedHPNPMods(0, IMP_MODS) = 0
        combinedHPNPMods(0, PERK_MODS) = 0
        combinedHPNPMods(1, EQUIP_MODS) = 0
        combinedHPNPMods(1, IMP_MODS) = 0
        combinedHPNPMods(1, PERK_MODS) = 0

        For i = 0 To NUM_OTHER_STATS - 1
            combinedOtherStats(i) = 0
        Next
    End Sub

    Sub ResetEquipment()
        Dim i As Integer

        ' noRecalc is held True while the fields are zeroed and then restored to its earlier
        ' value, so a caller that had it set keeps it. recalcIP then runs once at the end.
        Dim FlagNoRecalcChanges As Boolean = noRecalc
        fmPDoll.Reset()
        fmImplant.Reset()
        noRecalc = True
        For i = 0 To NUM_SKILLS - 1
            skillsCA(i).Other = 0
            skillsCA(i).Implant = 0
        Next

        For i = 0 To NUM_ATTRS - 1
            attrCA(i).Other = 0
            attrCA(i).Implant = 0
        Next

        hpCA.Other = 0
        npCA.Other = 0
        hpCA.Implant = 0
        npCA.Implant = 0
        noRecalc = FlagNoRecalcChanges

        modSkills.recalcIP()
    End Sub

    ''' <summary>
    ''' Returns the highest QL whose interpolated requirement does not exceed n_val. The search
    ''' starts at a linear estimate and steps up, so no QL below the estimate is ever tried.
    ''' Example: values 10 at QL 1 and 210 at QL 200 with n_val 110 give med_ql = Floor(100/200 *
    ''' 199 + 1) = 100.
    ''' </summary>
    Function interpolateLimit(ByVal lo_val As Integer, ByVal lo_ql As Integer, ByVal hi_val As Integer, ByVal hi_ql As Integer, ByVal n_val As Integer) As Integer
        Dim i As Integer
        Dim med_ql As Integer
        Dim med_val As Integer
        Dim i_limit As Integer

        ' If no QL in the range exceeds n_val, the loop ends without a hit and hi_ql is the
        ' result.
        i_limit = hi_ql ' if our equation yields that the skill is never too high, then this is our limit

        If hi_val = lo_val Then
            'If the skill value does not change across the QL range, the limit is the highest QL
            i_limit = hi_ql
        Else
            'Rather than starting at lowest value, we start at the first guesstimate
            'and then incrementally increase until we are too high.
            med_ql = Math.Floor((CDbl(n_val - lo_val) / (CDbl(hi_val - lo_val))) * (hi_ql - lo_ql) + lo_ql)
            For i = med_ql To hi_ql
                med_val = interpolate(lo_ql, lo_val, hi_ql, hi_val, i)
                If med_val > n_val Then
                    ' The first QL whose value is too high is excluded, so the one below it is the
                    ' limit.
                    i_limit = i - 1
                    Exit For
                End If
            Next
        End If

        Return i_limit
    End Function

    ''' <summary>
    ''' Adds into tmpMods without clearing it, so the caller owns zeroing between passes.
    ''' </summary>
    Sub getItemModifiers(ByVal lo_aoid As Integer, ByVal hi_aoid As Integer, ByVal ql As Integer, ByRef tmpMods() As Integer)
        Dim lo_mods As String
        Dim hi_mods As String

        lo_mods = getStrModifiersByType(lo_aoid, 1, True)
        hi_mods = getStrModifiersByType(hi_aoid, 1, True)

        ParseInterpolateAndAppend(lo_aoid, hi_aoid, lo_mods, hi_mods, ql, tmpMods)
    End Sub

    ''' <summary>
    ''' Linear interpolation returned unrounded as Double. Equal QLs return lo_val, avoiding a
    ''' divide by zero. Example: (0, 0, 200, 40, 100) gives 20.
    ''' </summary>
    Function InterpolateLevel(ByVal lo_ql As Integer, ByVal lo_val As Integer, ByVal hi_ql As Integer, ByVal hi_val As Integer, ByVal n_ql As Integer) As Double
        If hi_ql = lo_ql Then
            Return lo_val
        Else
            Return CDbl(((CDbl(n_ql - lo_ql) / (hi_ql - lo_ql)) * (hi_val - lo_val)) + lo_val)
        End If
    End Function

    ''' <summary>
    ''' Modifier strings have the form "StatNum=Value,StatNum=Value". The lo and hi lists are paired
    ''' by position, so both must list the same stats in the same order. Results are added into
    ''' tmpMods, never reset here.
    ''' </summary>
    Sub ParseInterpolateAndAppend(ByVal lo_aoid As Integer, ByVal hi_aoid As Integer, ByVal lo_mods As String, ByVal hi_mods As String, ByVal ql As Integer, ByRef tmpMods() As Integer)
        If (lo_mods = "" And hi_mods = "") Then Exit Sub

        Dim lo_items() As String
        Dim hi_items() As String
        Dim lo_ql As Integer
        Dim hi_ql As Integer
        Dim i As Integer
        Dim lo_vals() As String
        Dim hi_vals() As String
        Dim sID As Integer
        Dim sVal As Integer
        Dim bIsSkill As Boolean

        lo_ql = modSQLite.getQL(lo_aoid)
        hi_ql = modSQLite.getQL(hi_aoid)
        lo_items = lo_mods.Split(","c)
        hi_items = hi_mods.Split(","c)
        For i = 0 To lo_items.Length - 1

            'Single modifier has "StatNum=Value" form, so it is split by the "=" character
            lo_vals = lo_items(i).Split("="c)
            hi_vals = hi_items(i).Split("="c)

            'sID holds the StatNum value for lo and hi modifiers.
            If Not lo_vals(0) = "" Then
                ' An "S" prefix marks a modifier scaled by character level. The hi entry is
                ' assumed to carry the same prefix.
                If lo_vals(0).Substring(0, 1) = "S" Then
                    lo_vals(0) = lo_vals(0).Substring(1)        '  Shave of the S
                    hi_vals(0) = hi_vals(0).Substring(1)             ' Shave of the S
                    bIsSkill = True
                Else
                    bIsSkill = False
                End If

                ' Only the lo stat number is used; the hi entry is assumed to name the same stat.
                sID = lo_vals(0)
                'sVal holds the Value value for lo and hi modifiers.
                sVal = interpolate(lo_ql, lo_vals(1), hi_ql, hi_vals(1), ql)

                If bIsSkill Then
                    ' Scales linearly from 0 at level 0 to the full value at level 200. Example:
                    ' 40 at level 150 gives Floor(30) = 30.
                    sVal = Math.Floor(InterpolateLevel(0, 0, 200, sVal, fmMain.nudLevel.Value))
                End If
                'The mod_type (skill, ability, hpnp) is determined by the range of the stat identifier
                If sID >= 0 And sID <= 68 Then
                    ' tmpMods layout: 0-68 skills, 69-74 attributes (IDs 200-205), 75 HP (ID 100),
                    ' 76 NP (ID 101), 77-130 other stats (IDs 400-453). Any other ID, including
                    ' 454, is dropped.
                    tmpMods(sID) += sVal
                ElseIf sID = 100 Then
                    tmpMods(75) += sVal
                ElseIf sID = 101 Then
                    tmpMods(76) += sVal
                ElseIf sID >= 200 And sID <= 205 Then
                    tmpMods(sID - 200 + 69) += sVal
                ElseIf sID >= 400 And sID <= 453 Then
                    tmpMods(sID - 400 + 77) += sVal
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same pairing rules as ParseInterpolateAndAppend, but values are only QL-interpolated and are
    ''' returned as text instead of being summed.
    ''' </summary>
    Function interpolateStrModifiers(ByVal lo_aoid As Integer, ByVal hi_aoid As Integer, ByVal ql As Integer) As String
        Dim lo_mods As String
        Dim hi_mods As String
        Dim lo_ql As Integer
        Dim hi_ql As Integer
        Dim i As Integer
        Dim lo_items() As String
        Dim hi_items() As String
        Dim lo_vals() As String
        Dim hi_vals() As String
        Dim sID As Integer
        Dim sVal As Integer
        Dim tmpMods As String = ""

        lo_mods = getStrModifiersByType(lo_aoid, 1, True)
        hi_mods = getStrModifiersByType(hi_aoid, 1, True)
        ' An item without modifiers gives nothing to interpolate.
        If lo_mods = "" Then Return ""
        lo_ql = modSQLite.getQL(lo_aoid)
        hi_ql = modSQLite.getQL(hi_aoid)
        lo_items = lo_mods.Split(","c)
        hi_items = hi_mods.Split(","c)
        For i = 0 To lo_items.Length - 1
            lo_vals = lo_items(i).Split("="c)
            hi_vals = hi_items(i).Split("="c)
            sID = lo_vals(0)
            sVal = interpolate(lo_ql, lo_vals(1), hi_ql, hi_vals(1), ql)
            tmpMods = tmpMods & "," & sID & "=" & sVal
        Next
        ' Drops the comma added before the first pair. Example: ",17=5,18=3" becomes "17=5,18=3".
        Return tmpMods.Substring(1)
    End Function

    ''' <summary>
    ''' tmpMods must use the 0-130 layout. mod_type picks the column for skills, attributes and
    ''' HP/NP; other stats always add into the single combinedOtherStats slot.
    ''' </summary>
    Sub appendToCombinedModArrays(ByRef tmpMods() As Integer, ByVal mod_type As Integer)
        Dim i As Integer

        For i = 0 To NUM_SKILLS - 1
            combinedSkillMods(i, mod_type) += tmpMods(i)
        Next

        For i = 0 To NUM_ATTRS - 1
            combinedAttributeMods(i, mod_type) += tmpMods(i + NUM_SKILLS)
        Next

        combinedHPNPMods(0, mod_type) += tmpMods(75)
        combinedHPNPMods(1, mod_type) += tmpMods(76)

        For i = 0 To NUM_OTHER_STATS - 1
            ' NUM_SKILLS + NUM_ATTRS + 2 = 77, the first other-stats index.
            combinedOtherStats(i) += tmpMods(i + NUM_SKILLS + NUM_ATTRS + 2)
        Next
    End Sub

    ''' <summary>
    ''' These parameters shadow the module arrays of the same names, and results are added with +=.
    ''' Callers must clear the arrays first, as UpdateStats does through resetCombinedModArrays.
    ''' combinedOtherStats is ByVal, but as an array it still refers to the caller's array, so the
    ''' writes reach it. slotToSkip leaves one equipment slot out; -1 skips none.
    ''' </summary>
    Sub calculateTotalModifiers(ByRef combinedSkillMods(,) As Integer, ByRef combinedAttributeMods(,) As Integer, ByRef combinedHPNPMods(,) As Integer, _
                                ByVal combinedOtherStats() As Integer, Optional ByVal slotToSkip As Integer = -1)
        Dim i As Integer
        Dim j As Integer
        Dim tmpMods(130) As Integer

        'first pass: iterate through equipment and total all non-implant data
        For i = 0 To NUM_EQUIP_SLOTS - 1
            ' All 30 slots add into one tmpMods array before a single append to column 0.
            If Not i = slotToSkip Then getItemModifiers(fmPDoll.Equipment(i).LO_AOID, fmPDoll.Equipment(i).HI_AOID, fmPDoll.Equipment(i).QL, tmpMods)
        Next
        appendToCombinedModArrays(tmpMods, EQUIP_MODS)
        ' A fresh zeroed array keeps equipment values from being counted again with the perks.
        tmpMods = New Integer(130) {}

        'second pass: iterate through clusters and add these mods to the total
        For i = 0 To MAX_IMPS
            ' Implant entries 0-12 use the same 0-130 layout and go straight into column 1 without
            ' tmpMods.
            For j = 0 To NUM_SKILLS - 1
                combinedSkillMods(j, IMP_MODS) += impA(i).TotalMods(j)
            Next

            For j = 0 To NUM_ATTRS - 1
                combinedAttributeMods(j, IMP_MODS) += impA(i).TotalMods(j + NUM_SKILLS)
            Next

            combinedHPNPMods(0, IMP_MODS) += impA(i).TotalMods(75)
            combinedHPNPMods(1, IMP_MODS) += impA(i).TotalMods(76)

            For j = 0 To NUM_OTHER_STATS - 1
                combinedOtherStats(j) += impA(i).TotalMods(j + NUM_SKILLS + NUM_ATTRS + 2)
            Next
        Next
        tmpMods = New Integer(130) {}

        'third pass: iterate through perks and add these mods to the total
        For i = 0 To SLPerks.Count - 1
            ' Passing the same AOID as both ends, at its own QL from the database, gives the
            ' perk's stored values.
            If SLPerks(i).Selected Then getItemModifiers(SLPerks(i).AOID, SLPerks(i).AOID, modSQLite.getQL(SLPerks(i).AOID), tmpMods)
        Next

        For i = 0 To AIPerks.Count - 1
            If AIPerks(i).Selected Then getItemModifiers(AIPerks(i).AOID, AIPerks(i).AOID, modSQLite.getQL(AIPerks(i).AOID), tmpMods)
        Next
        For i = 0 To LEPerks.Count - 1
            If LEPerks(i).Selected Then getItemModifiers(LEPerks(i).AOID, LEPerks(i).AOID, modSQLite.getQL(LEPerks(i).AOID), tmpMods)
        Next

        ' All three perk lists share column 2.
        appendToCombinedModArrays(tmpMods, PERK_MODS)
        tmpMods = New Integer(130) {}

        tmpMods = New Integer(130) {}
    End Sub


    ''' <summary>
    ''' Finds the highest QL between min_ql and max_ql whose requirements the character still meets.
    ''' It starts at max_ql, and each requirement can only lower it. Requirement columns are paired
    ''' by index, up to the smaller of the two column counts.
    ''' </summary>
    Function determineLimit(ByVal min_reqs As Integer(,), ByVal min_ql As Integer, ByVal max_reqs As Integer(,), ByVal max_ql As Integer) As Integer
        Dim ai As Integer
        Dim min_val As Integer
        Dim max_val As Integer
        Dim min_cval As Integer
        Dim max_cval As Integer
        Dim limit As Integer
        Dim skillvalue As Integer
        Dim int_limit As Integer
        Dim i As Integer

        limit = max_ql

        For i = min_reqs.GetLowerBound(1) To Math.Min(min_reqs.GetUpperBound(1), max_reqs.GetUpperBound(1))
            ' Row 0 is the stat ID. max_val holds that stat's value at min_ql and min_cval its
            ' value at max_ql. The value read into max_cval here is overwritten before the skill
            ' branches use it.
            ai = min_reqs(0, i)
            max_val = min_reqs(1, i)
            min_cval = max_reqs(1, i)
            max_cval = min_reqs(2, i)
            Select Case ai
                Case 33 'Fixer Level
                Case 37 'Title Level
                    skillvalue = modSkills.calcTitleLevel(fmMain.nudLevel.Value)
                    If Not (max_val = min_cval) Then
                        ' Passing one less than the current value means the requirement must be
                        ' strictly below the character's value to count as met.
                        int_limit = interpolateLimit(max_val, min_ql, min_cval, max_ql, skillvalue - 1)
                        If int_limit < limit Then limit = int_limit
                    End If
                Case 54 'Level
                    ' A level above the high-QL requirement can never limit the QL, so this
                    ' requirement is skipped.
                    If CInt(fmMain.nudLevel.Value) > min_cval Then Continue For

                    If Not (max_val = min_cval) Then
                        int_limit = interpolateLimit(max_val, min_ql, min_cval, max_ql, CInt(fmMain.nudLevel.Value) - 1)
                        If int_limit < limit Then limit = int_limit
                    End If
                Case 60 'gender
                    Continue For
                Case 368 'Based
                    Continue For
                Case 4 'profession (always false for symbs)
                    Continue For
                ' Select Case takes the first matching case, so IDs 4, 33, 37, 54 and 60 are
                ' handled above even though they fall in this range. An ID missing from
                ' objSkillDict returns -1.
                Case 1 To 224
                    'skill, need to see if this is ability or actual skill
                    skillvalue = objSkillDict.Find_AOSID_From_AOInternalID(ai)
                    If skillvalue = -1 Then
                        'this is affect, not the master.  skip (temporary)
                        Continue For
                    Else
                        ' Own IDs below 100 are skill indexes 0-68. HP and NP (100, 101) match
                        ' neither branch and never limit the QL.
                        If skillvalue < 100 Then
                            min_val = max_val
                            max_cval = min_cval
                            int_limit = interpolateLimit(min_val, _
                                                      min_ql, _
                                                      max_cval, _
                                                      max_ql, _
                                                      CInt(skillsCA(skillvalue).NakedValue) + combinedSkillMods(skillvalue, EQUIP_MODS) + skillsCA(skillvalue).Implant)
                            If int_limit < limit Then
                                limit = int_limit
                            End If
                        ElseIf skillvalue >= 200 And skillvalue <= 205 Then
                            min_val = max_val
                            max_cval = min_cval
                            int_limit = interpolateLimit(min_val, _
                                                      min_ql, _
                                                      max_cval, _
                                                      max_ql, _
                                                      CInt(attrCA(skillvalue - 200).NakedValue) + combinedAttributeMods(skillvalue - 200, EQUIP_MODS) + attrCA(skillvalue - 200).Implant)
                            If int_limit < limit Then
                                limit = int_limit
                            End If
                        End If
                    End If
                Case Else
                    'special conditions, such as quest bits, are not checked
            End Select
        Next

        Return limit
    End Function

    ''' <summary>
    ''' slot 1 is faded, 2 is bright, 3 is shiny; any other slot leaves the name blank. The three
    ''' names are ByRef and come back with the blank UI text replaced by "Empty".
    ''' </summary>
    Function getClusterBonus(ByVal slot As Integer, ByRef fadedName As String, ByRef brightName As String, ByRef shinyName As String, ByVal ql As Integer) As Integer
        Dim tmpClusterName As String = ""
        Dim lowAOID As Integer
        Dim spl() As String
        Dim hiQLhiAOID As Integer
        Dim hiQLlowAOID As Integer
        Dim hiQL As Integer
        Dim loQL As Integer
        Dim loBonus As Integer
        Dim hiBonus As Integer
        Dim actualBonus As Integer

        'Check for empty Cluster slots first
        fadedName = IIf(fadedName = SEL_STRING, "Empty", fadedName).ToString
        brightName = IIf(brightName = SEL_STRING, "Empty", brightName).ToString
        shinyName = IIf(shinyName = SEL_STRING, "Empty", shinyName).ToString
        ' The result is "NOMATCH" or four fields separated by #.
        Dim val As String = modSQLite.findByClusters(shinyName, brightName, fadedName)

        'If no clusters exist with this combination, return zero
        If val = "NOMATCH" Then Return 0

        'Otherwise, we need to do few things.  We will receive a string separated
        'from 4 parts, delimited by #
        '1 = lower ql's AOID that gives this bonus
        '2 = higher ql's AOID that gives this bonus
        '3 = lower ql's minimum value
        '4 = higher ql's minimum value
        spl = Split(val, "#")

        'We should determine if the given ql is in the lower or higher range
        If ql >= 1 And ql <= 200 Then
            ' The code reads fields 0 and 1 as the AOIDs anchoring QL 1 and 200, and fields 2 and
            ' 3 as those anchoring QL 201 and 300. hiQL holds the low end of the band and loQL the
            ' high end.
            hiQLhiAOID = CInt(spl(0))
            hiQLlowAOID = CInt(spl(1))
            hiQL = 1
            loQL = 200
        ElseIf ql >= 201 And ql <= 300 Then
            hiQLhiAOID = CInt(spl(2))
            hiQLlowAOID = CInt(spl(3))
            hiQL = 201
            loQL = 300
        Else
            'Since the given ql wasnt 1-300, return 0
            Return 0
        End If

        'If a slot is empty, that only means that slot is empty.. not that the others
        '(themise) are..
        If slot = 1 Then 'If the slot is the faded, set the tmp name to the faded name
            tmpClusterName = fadedName
        ElseIf slot = 2 Then 'If the slot is the bright, set the tmp name to the bright name
            tmpClusterName = brightName
        ElseIf slot = 3 Then 'If the slot is the shiny, set the tmp name to the shiny name
            tmpClusterName = shinyName
        End If

        'Given the chosen cluster name, determine its AOID.
        lowAOID = objSkillDict.Find_AOInternalID_From_AOInternalName(tmpClusterName)

        'If this AOID was found, the tmpName is valid.  Next, find the bonus values for the
        'given QL from both the lower and higher ql ranges
        If lowAOID <> -1 Then

            'The lower bonus and higher bonus establish the upper and lower bounds of the 
            'given bonus, and we can then find the bonus for the given QL using simple interpolation
            loBonus = getSpecificModifier(hiQLhiAOID, lowAOID)
            hiBonus = getSpecificModifier(hiQLlowAOID, lowAOID)
            actualBonus = interpolate(hiQL, loBonus, loQL, hiBonus, ql)
            Return actualBonus
        Else
            'The cluster name was not found in our database, return 0....
            Return 0
        End If
    End Function


    Function getSymbiantAndSpiritBonuses(ByRef symbiantName As String) As String
        Dim strBen As String
        Dim sbAOID As Integer
        Dim qlPos As Integer
        Dim sbName As String

        'First we need to extract the symbiant name from the names from the frmImplant.  These are
        'usually defined as "Symbiant_Name (QL...)".
        If symbiantName = SEL_STRING Then Return ""

        qlPos = symbiantName.IndexOf("(QL", StringComparison.Ordinal)
        ' The name must contain "(QL" preceded by a space, which qlPos - 1 drops. Without "(QL",
        ' IndexOf returns -1 and Substring throws. Example: "Foo (QL 120)" gives "Foo".
        sbName = symbiantName.Substring(0, qlPos - 1)

        sbAOID = modSQLite.symbGetAOIDByName(sbName)

        strBen = modSQLite.getStrModifiersByType(sbAOID, 1, False)
        ' Turns "16=5,17=3" into "16 : 5#17 : 3".
        strBen = strBen.Replace("=", " : ").Replace(",", "#")

        Return strBen
    End Function

    'This function will return the minimum QL that the given symdin comes
    'in that will meet the clusters ql and the symdin's ql restrictions.
    Function findImplantLimit(ByRef shinyClusterName As String, ByRef brightClusterName As String, ByRef fadedClusterName As String, ByVal ql As Integer) As Integer
        Dim tmpLimitQL As Integer = -1
        Dim tmpLimitQL2 As Integer = -1
        Dim spl() As String
        Dim hiQLhiAOID As Integer
        Dim hiQLlowAOID As Integer
        Dim hiQL As Integer
        Dim loQL As Integer
        Dim hiQLReq(,) As Integer
        Dim loQLReq(,) As Integer

        'Check for empty Cluster slots first
        fadedClusterName = IIf(fadedClusterName = SEL_STRING, "Empty", fadedClusterName).ToString
        brightClusterName = IIf(brightClusterName = SEL_STRING, "Empty", brightClusterName).ToString
        shinyClusterName = IIf(shinyClusterName = SEL_STRING, "Empty", shinyClusterName).ToString
        Dim val As String = modSQLite.findByClusters(shinyClusterName, brightClusterName, fadedClusterName)

        If val = "NOMATCH" Then Return -1
        spl = Split(val, "#")

        'We should determine if the given cluster QL is in the lower or higher range
        If ql >= 1 And ql <= 200 Then
            hiQLhiAOID = CInt(spl(0))
            hiQLlowAOID = CInt(spl(1))
            hiQL = 1
            loQL = 200
        ElseIf ql >= 201 And ql <= 300 Then
            hiQLhiAOID = CInt(spl(2))
            hiQLlowAOID = CInt(spl(3))
            hiQL = 201
            loQL = 300
        Else
            'The given cluster ql is invalid
            Return -1
        End If

        hiQLReq = modSQLite.getRequirements(hiQLhiAOID)
        loQLReq = modSQLite.getRequirements(hiQLlowAOID)

        'Now, using the determineLimit, we pass in the hi values then lo values.
        'hiQLReq are the requirements of the hiQL item, loQLReq are the requirements
        'of the lower ql item
        tmpLimitQL = determineLimit(hiQLReq, hiQL, loQLReq, loQL)

        'Originally, the option of only returning limits that were between the
        'choosen values were okay.. now that we are curious about the cluster
        'max ql 200 and a possible high ql symbiant limit (if the QL 200 cluster is 
        'not capable of being implanted given the clusters ql), we must query the 
        'limit for those later clusters.

        ' Only if the lower range was used AND it returned QL200
        ' do we run the extra code to test whether higher symbs would enable such a cluster.

        If loQL = 200 And tmpLimitQL = 200 Then
            hiQLhiAOID = CInt(spl(2))
            hiQLlowAOID = CInt(spl(3))
            hiQL = 201
            loQL = 300

            hiQLReq = modSQLite.getRequirements(hiQLhiAOID)
            loQLReq = modSQLite.getRequirements(hiQLlowAOID)

            tmpLimitQL2 = determineLimit(hiQLReq, hiQL, loQLReq, loQL)

            If tmpLimitQL2 > tmpLimitQL Then tmpLimitQL = tmpLimitQL2

        End If

        Return tmpLimitQL
    End Function

    Function isSymbSpiritEquipable(ByRef symbiantName As String) As Boolean
        Dim sbAOID As Integer
        Dim tmpReq As Integer(,)

        ' Unlike getSymbiantAndSpiritBonuses, the full name is passed as given, with no "(QL"
        ' stripping.
        sbAOID = modSQLite.symbGetAOIDByName(symbiantName)
        If sbAOID = -1 Then
            Return False
        End If

        tmpReq = modSQLite.getRequirements(sbAOID)

        'Since all we have to do is determine if the Symbiant/Spirit's required to equip stats are valid,
        'we themise pass the values from the getRequirements function directly to modSkills.compareReqToChar
        'without using the determineLimit function or other restrictions.
        Return modSkills.compareReqToChar(tmpReq)
    End Function

    Sub PopulateOtherStats()
        Dim i As Integer
        Dim di As Integer

        For i = 0 To NUM_OTHER_STATS - 1
            ' Stats absent from statDSP are skipped. Stat 417 gets no breed cap here, unlike in
            ' UpdateStats.
            di = statDSP.findById(i + 400)
            If Not di = -1 Then
                statDSP(di).StatValue = combinedOtherStats(i)
            End If
        Next
        fmBene.appliedMods = New Integer(130) {}
    End Sub

    ''' <summary>
    ''' Inverse of the tmpMods layout. Examples: 72 gives 203, 75 gives 100, 87 gives 410. There is
    ''' no upper bound, so 131 gives 454.
    ''' </summary>
    Function MapArrayIDToAOSID(ByVal in_i As Integer) As Integer
        'Receives an integer (0-130) that represents which
        '  1) Map - Skill, Ability, Limit, OtherStats
        '  2) Which stat returned
        'found inside the arrays.

        'Returns the AOSID associated with that modifier found
        'in aos.db

        'To remind:
        'combinedSkillMods(0-68, 0-4),
        'combinedAttributeMods(0-5, 0-4),
        'combinedHPNPMods(0-1, 0-4),
        'combinedOtherStats(0-53)

        'Skills = 0-68
        'Attributes = 69-74
        'Health/Nano = 75-76
        'OtherStats = 77-130
        Dim AOSID As Integer

        If in_i >= 69 And in_i <= 74 Then
            'Given in_i is an attribute, normalize and add 200
            AOSID = in_i + 200 - 69
        ElseIf in_i = 75 Then
            'Given in_i is HP, aosid is 100
            AOSID = 100
        ElseIf in_i = 76 Then
            'Given in_i is NP, aosid is 101
            AOSID = 101
        ElseIf in_i >= 77 Then
            'Given in_i is OS, normalize and add 400
            AOSID = in_i + 400 - 77
        Else
            'Given in_i is a skill, return as is.
            AOSID = in_i
        End If


        Return AOSID
    End Function

    Sub UpdateStats(ByVal idx As Integer)
        'This version calculates the modifiers by proper order, first
        'by the sum of all non-mods, then by the mods to achieve the final
        'values of these stats
        Dim i As Integer

        resetCombinedModArrays()

        calculateTotalModifiers(combinedSkillMods, combinedAttributeMods, combinedHPNPMods, combinedOtherStats)

        'Process final attributes by attrFO results from earlier
        For i = 0 To NUM_ATTRS - 1
            ' Only column 0, worn equipment, goes into the .Other fields.
            attrCA(i).Other = combinedAttributeMods(i, EQUIP_MODS)
        Next
        modSkills.recalcIP()

        'Process final skills by skillFO results from earlier
        For i = 0 To NUM_SKILLS - 1
            skillsCA(i).Other = combinedSkillMods(i, EQUIP_MODS)
        Next
        modSkills.recalcIP()

        'Process final health and nano by results
        ' from earlier
        hpCA.Other = combinedHPNPMods(0, EQUIP_MODS)
        npCA.Other = combinedHPNPMods(1, EQUIP_MODS)

        Dim aosID As Integer

        For i = 0 To NUM_OTHER_STATS - 1
            'Given the index in the statDSP array, convert this index to its
            'associated AOID
            aosID = i + 400
            idx = statDSP.findById(aosID)

            If Not idx = -1 Then
                ' Stat 417 is capped by breed index. Index 0 is caught by the first branch, so the
                ' caps are 50 for 0 and 1, 55 for 2, 45 for 3, and none for others. Example: 60 at
                ' index 2 becomes 55. The cap is also written back into combinedOtherStats.
                If i + 400 = 417 Then
                    If fmMain.cmbBreed.SelectedIndex = 0 Or fmMain.cmbBreed.SelectedIndex = 1 Then
                        combinedOtherStats(i) = Math.Min(combinedOtherStats(i), 50)
                    ElseIf fmMain.cmbBreed.SelectedIndex = 0 Or fmMain.cmbBreed.SelectedIndex = 2 Then
                        combinedOtherStats(i) = Math.Min(combinedOtherStats(i), 55)
                    ElseIf fmMain.cmbBreed.SelectedIndex = 0 Or fmMain.cmbBreed.SelectedIndex = 3 Then
                        combinedOtherStats(i) = Math.Min(combinedOtherStats(i), 45)
                    End If
                End If
                statDSP(idx).StatValue = combinedOtherStats(i)
            End If
        Next
        fmBene.appliedMods = New Integer(130) {}

    End Sub

    Function FindLimit(ByVal min_id As Integer, ByVal max_id As Integer, ByVal min_ql As Integer, ByVal max_ql As Integer, ByVal check_reqs As Boolean) As Integer
        Dim tmpRdr As SQLiteDataReader
        Dim qlLimit As Integer

        ' Distinct AOIDs are needed to interpolate. If the two IDs are equal, or the requirement
        ' box is unchecked, max_ql is returned unchanged.
        If Not min_id = max_id And fmPDoll.chkReqs.Checked Then
            'Get the requirements from our DB
            tmpRdr = getReqs(min_id)
            'Translate the DB results into an array
            Dim tmpMinReq(,) As Integer = modSQLite.reqsToArray(tmpRdr)
            'Same for the other ID
            tmpRdr = getReqs(max_id)
            Dim tmpMaxReq(,) As Integer = modSQLite.reqsToArray(tmpRdr)

            'Given the two req arrays, find the limit
            qlLimit = determineLimit(tmpMinReq, min_ql, tmpMaxReq, max_ql)
        Else
            qlLimit = max_ql
        End If

        Return qlLimit
    End Function

End Module
