Imports System.Xml

''' <summary>
''' The File, Perks and Org Benefits menus' files: the character file (File > Open / Save), the raw
''' data CharacterParser writes, the perk list and the org benefit list. Each saver writes what its
''' loader reads.
''' </summary>
Module modCharacterFiles

    ''' <summary>
    ''' Raw data SLOT IDs are dump slots 1 to 31; this gives the paper-doll index for each, and -1
    ''' for the slots the paper doll has no place for.
    ''' </summary>
    Private rawSlotToEquipment() As Integer = {-1, 0, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 1, -1, 15, 16, 17, _
                                               18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28, 29}

    ''' <summary>
    ''' Every file this module saves starts here: UTF-8, indented four spaces, a standalone XML
    ''' declaration, then the root element left open. Each caller ends with closeWriter, which
    ''' closes that root.
    ''' </summary>
    Private Function newWriter(ByVal filename As String, ByVal root As String) As XmlTextWriter
        Dim xwriter As New XmlTextWriter(filename, System.Text.Encoding.UTF8)
        xwriter.Indentation = 4
        xwriter.Formatting = Formatting.Indented
        xwriter.WriteStartDocument(True)
        xwriter.WriteStartElement(root)
        Return xwriter
    End Function

    ''' <summary>
    ''' The first WriteEndElement closes the root opened by newWriter. Close then releases the file,
    ''' so every save must end with this call.
    ''' </summary>
    Private Sub closeWriter(ByVal xwriter As XmlTextWriter)
        xwriter.WriteEndElement()
        xwriter.WriteEndDocument()
        xwriter.Close()
    End Sub

    ''' <summary>
    ''' Gathers the text of each node that matches the XPath relative to root, in document order. If
    ''' nothing matches, the list is empty.
    ''' </summary>
    Private Function texts(ByVal root As XmlElement, ByVal path As String) As ArrayList
        Dim list As New ArrayList
        For Each n As XmlNode In root.SelectNodes(path)
            list.Add(n.InnerText)
        Next
        Return list
    End Function

    ''' <summary>
    ''' Loads the whole file at once. A missing file or malformed XML makes doc.Load throw, and
    ''' nothing in this module catches it.
    ''' </summary>
    Private Function openRoot(ByVal filename As String) As XmlElement
        Dim doc As New XmlDocument
        doc.Load(filename)
        Return doc.DocumentElement
    End Function

    ''' <summary>
    ''' Level, profession and breed come first, since a profession or breed change rebuilds the perk
    ''' lists and the level caps every improvement. loadingData keeps those changes from clearing
    ''' the perks that are loaded next.
    ''' </summary>
    Private Sub loadCharacterBase(ByVal root As XmlElement, ByVal ai_title As String)
        ' loadingData stays True when this returns. Every caller clears it after its perks and
        ' stats are loaded. If an element is missing, root(...) is Nothing and reading InnerText
        ' throws.
        loadingData = True
        fmMain.NudLevelValue = CInt(root("LEVEL").InnerText)
        fmMain.NudAlienTitleValue = CInt(root(ai_title).InnerText)
        fmMain.ProfIndex = CInt(root("PROF").InnerText)
        fmMain.BreedIndex = CInt(root("BREED").InnerText)
    End Sub

    ''' <summary>
    ''' The perk is looked up by name and rank. A result of -1 is skipped without a message, so
    ''' perks the current lists don't offer are dropped. A rank that isn't numeric makes CInt throw.
    ''' </summary>
    Private Sub selectPerk(ByRef perk_array As PerkArray, ByVal perk_name As String, ByVal perk_num As String)
        Dim idx As Integer = GetPerkIndex(perk_array, perk_name, CInt(perk_num))
        If idx <> -1 Then AddPerk(perk_array, idx)
    End Sub

    ''' <summary>
    ''' ConfigurePerks runs before the three lists are redrawn, so the check boxes show the perks
    ''' just selected.
    ''' </summary>
    Private Sub showPerks()
        ConfigurePerks()
        UpdateCheckboxes(fmMain.lstPerks, perkCA, SLPerks)
        UpdateCheckboxes(fmMain.lstAIPerks, aiperkCA, AIPerks)
        UpdateCheckboxes(fmMain.lstResearch, leperkCA, LEPerks)
    End Sub

    ''' <summary>
    ''' A slot of -1 means the raw data slot has no paper-doll place. QL 0 marks an empty slot, as
    ''' saveDataNew writes it. And does not short-circuit, so QL is parsed even when slot is -1.
    ''' </summary>
    Private Sub setEquipment(ByVal slot As Integer, ByVal e As XmlElement)
        If slot <> -1 And CInt(e.GetAttribute("QL")) > 0 Then
            fmPDoll.Equipment(slot).SetItem(CInt(e.GetAttribute("LO_AOID")), CInt(e.GetAttribute("HI_AOID")), CInt(e.GetAttribute("QL")))
        End If
    End Sub

    ''' <summary>
    ''' Only selected perks are written. The rank is stored as element text for perk list files,
    ''' e.g. a PERK element containing 3, which loadData_Perk reads through InnerText. The character
    ''' file stores it as a NUM attribute instead, which loadDataNew reads.
    ''' </summary>
    Private Sub writePerks(ByVal xwriter As XmlTextWriter, ByVal perk_array As PerkArray, ByVal element As String, ByVal rank_as_text As Boolean)
        For i As Integer = 0 To perk_array.Count - 1
            If perk_array(i).Selected Then
                xwriter.WriteStartElement(element)
                xwriter.WriteAttributeString("NAME", perk_array(i).Name)
                If rank_as_text Then
                    xwriter.WriteString(perk_array(i).Number)
                Else
                    xwriter.WriteAttributeString("NUM", perk_array(i).Number)
                End If
                xwriter.WriteEndElement()
            End If
        Next
    End Sub

    ''' <summary>
    ''' The file comes from saveDataNew. Attribute and skill IDs index attrCA and skillsCA directly,
    ''' so an ID out of range throws.
    ''' </summary>
    Public Sub loadDataNew(ByVal filename As String)
        Dim root As XmlElement = openRoot(filename)

        ResetChar()
        loadCharacterBase(root, "ALIENTITLE")
        For Each a As XmlElement In root.SelectNodes("ATTR")
            attrCA(CInt(a.GetAttribute("ID"))).Improvement = CInt(a("IP").InnerText)
        Next
        For Each s As XmlElement In root.SelectNodes("SKILL")
            skillsCA(CInt(s.GetAttribute("ID"))).Improvement = CInt(s("IP").InnerText)
        Next

        ' Perks sit in wrapper elements here and carry NUM attributes. The perk list file puts
        ' them under the root with the rank as text.
        For Each p As XmlElement In root.SelectNodes("PERKS/PERK")
            selectPerk(SLPerks, p.GetAttribute("NAME"), p.GetAttribute("NUM"))
        Next
        For Each p As XmlElement In root.SelectNodes("AIPERKS/AIPERK")
            selectPerk(AIPerks, p.GetAttribute("NAME"), p.GetAttribute("NUM"))
        Next
        For Each p As XmlElement In root.SelectNodes("RESEARCH/LEPERK")
            selectPerk(LEPerks, p.GetAttribute("NAME"), p.GetAttribute("NUM"))
        Next

        ' Benefits are read back as the "name @ QL n" strings saveDataNew writes.
        fmBuff.SetBuffs(texts(root, "BUFFS/BUFF"))
        fmBene.SetBenefits(texts(root, "BENEFITS/BENEFITNAME"))

        ' Slot IDs here are already paper-doll indices, so no mapping is needed, unlike in
        ' loadRawData.
        For Each e As XmlElement In root.SelectNodes("EQUIPMENT/SLOT")
            setEquipment(CInt(e.GetAttribute("ID")), e)
        Next
        UpdateStats(0)

        For Each imp As XmlElement In root.SelectNodes("IMPLANTS/IMPLANT")
            Dim item As aosImplantItem = impA(CInt(imp.GetAttribute("ID")))
            Select Case imp.GetAttribute("TYPE")
                Case "I"
                    item.setElement("Shiny", imp.GetAttribute("SHINY"))
                    item.setElement("Bright", imp.GetAttribute("BRIGHT"))
                    item.setElement("Faded", imp.GetAttribute("FADED"))
                Case "A"
                    item.setElement("EOE", "")
                Case "C"
                    item.setElement("CI", "")
                Case Else
                    item.setElement("", imp.GetAttribute("SYMB"))
            End Select
            ' The elements set the highest QL the character can wear; the QL stays within it.
            If imp.GetAttribute("TYPE") <> "S" Then item.QL = Math.Min(CInt(imp.GetAttribute("QL")), item.MaxQL)
        Next

        ' Cleared only after every part is loaded. showPerks then rebuilds and redraws the perk
        ' lists once.
        loadingData = False
        showPerks()
    End Sub

    Public Sub saveDataNew(ByVal filename As String)
        ' loadDataNew finds top-level parts by element name, so their order under CHAR doesn't
        ' matter. Nested paths such as PERKS/PERK must match.
        Dim xwriter As XmlTextWriter = newWriter(filename, "CHAR")
        Dim i As Integer

        xwriter.WriteElementString("LEVEL", fmMain.NudLevelValue)
        xwriter.WriteElementString("ALIENTITLE", fmMain.NudAlienTitleValue)
        xwriter.WriteElementString("PROF", fmMain.ProfIndex)
        xwriter.WriteElementString("BREED", fmMain.BreedIndex)

        ' Every attribute and skill is written, even with zero IP. The NAME attribute is not read
        ' by loadDataNew, which uses only ID.
        For i = 0 To NUM_ATTRS - 1
            xwriter.WriteStartElement("ATTR")
            xwriter.WriteAttributeString("ID", i)
            xwriter.WriteAttributeString("NAME", attrNames(i))
            xwriter.WriteElementString("IP", attrCA(i).Improvement)
            xwriter.WriteEndElement()
        Next
        For i = 0 To NUM_SKILLS - 1
            xwriter.WriteStartElement("SKILL")
            xwriter.WriteAttributeString("ID", i)
            xwriter.WriteAttributeString("NAME", skillNames(i))
            xwriter.WriteElementString("IP", skillsCA(i).Improvement)
            xwriter.WriteEndElement()
        Next

        xwriter.WriteStartElement("PERKS")
        writePerks(xwriter, SLPerks, "PERK", False)
        xwriter.WriteEndElement()
        xwriter.WriteStartElement("AIPERKS")
        writePerks(xwriter, AIPerks, "AIPERK", False)
        xwriter.WriteEndElement()
        xwriter.WriteStartElement("RESEARCH")
        writePerks(xwriter, LEPerks, "LEPERK", False)
        xwriter.WriteEndElement()

        xwriter.WriteStartElement("BUFFS")
        For Each buff As clsBuffListItem In fmBuff.lstSelected.Items
            xwriter.WriteElementString("BUFF", buff.Name)
        Next
        xwriter.WriteEndElement()

        xwriter.WriteStartElement("BENEFITS")
        For Each ob As clsOrgBenefitListItem In fmBene.lstSelected.Items
            ' Stored in the same "name @ QL n" form that loadData_Misc builds, so both go straight
            ' to SetBenefits.
            xwriter.WriteElementString("BENEFITNAME", ob.Name & " @ QL" & ob.QL)
        Next
        xwriter.WriteEndElement()

        xwriter.WriteStartElement("EQUIPMENT")
        ' Every slot is written, empty ones with QL 0, which setEquipment skips on load.
        For i = 0 To NUM_EQUIP_SLOTS - 1
            xwriter.WriteStartElement("SLOT")
            xwriter.WriteAttributeString("ID", i)
            xwriter.WriteAttributeString("LO_AOID", fmPDoll.Equipment(i).LO_AOID)
            xwriter.WriteAttributeString("HI_AOID", fmPDoll.Equipment(i).HI_AOID)
            xwriter.WriteAttributeString("QL", fmPDoll.Equipment(i).QL)
            xwriter.WriteEndElement()
        Next
        xwriter.WriteEndElement()

        xwriter.WriteStartElement("IMPLANTS")
        ' MAX_IMPS is inclusive, so 0 to 12 writes 13 implants.
        For i = 0 To MAX_IMPS
            xwriter.WriteStartElement("IMPLANT")
            xwriter.WriteAttributeString("ID", i)
            xwriter.WriteAttributeString("QL", impA(i).QL)
            xwriter.WriteAttributeString("TYPE", impA(i).SorI)
            ' A and C implants carry only ID, QL and TYPE. The loader needs nothing more for them.
            If impA(i).SorI = "I" Then
                xwriter.WriteAttributeString("SHINY", impA(i).ShinyCluster)
                xwriter.WriteAttributeString("BRIGHT", impA(i).BrightCluster)
                xwriter.WriteAttributeString("FADED", impA(i).FadedCluster)
            ElseIf impA(i).SorI = "S" Then
                xwriter.WriteAttributeString("SYMB", impA(i).SymbiantOrSpirit)
            End If
            xwriter.WriteEndElement()
        Next
        xwriter.WriteEndElement()

        closeWriter(xwriter)
    End Sub

    ''' <summary>
    ''' Raw data holds absolute values; the trained part is what is left after the base and the
    ''' trickle-down, which follows the attributes, so attributes go first.
    ''' </summary>
    Public Sub loadRawData(ByVal filename As String)
        Dim root As XmlElement = openRoot(filename)

        ResetChar()
        ' Raw data stores the alien level as AILEVEL, not ALIENTITLE.
        loadCharacterBase(root, "AILEVEL")
        For Each a As XmlElement In root.SelectNodes("ATTR")
            Dim i As Integer = CInt(a.GetAttribute("ID"))
            ' The file holds the total, so only the part above the base is stored. For example, a
            ' raw 120 with BaseValue 6 gives Improvement 114.
            attrCA(i).Improvement = CInt(a("IP").InnerText) - attrCA(i).BaseValue
        Next
        ' Runs between the two loops, so the skill step below works on the attribute values just
        ' set.
        recalcIP()
        For Each s As XmlElement In root.SelectNodes("SKILL")
            Dim i As Integer = CInt(s.GetAttribute("ID"))
            ' Both the base and the trickle-down are removed. For example, a raw 200 with
            ' BaseValue 5 and TrickleDown 45 gives Improvement 150.
            skillsCA(i).Improvement = CInt(s("IP").InnerText) - skillsCA(i).BaseValue - skillsCA(i).TrickleDown
        Next

        For Each e As XmlElement In root.SelectNodes("EQUIPMENT/SLOT")
            ' Dump IDs are mapped first. IDs 0 and 16 map to -1 and are skipped, and an ID above
            ' 31 is outside rawSlotToEquipment and throws.
            setEquipment(rawSlotToEquipment(CInt(e.GetAttribute("ID"))), e)
        Next
        UpdateStats(0)

        loadingData = False
        recalcIP()
    End Sub

    Public Sub loadData_Perk(ByVal filename As String)
        Dim root As XmlElement = openRoot(filename)

        ' There is no ResetChar here, so stats, equipment and implants stay. ClearPerks comes
        ' after the profession and breed change, so only this file's perks end up selected.
        loadCharacterBase(root, "AILEVEL")
        ClearPerks()
        For Each p As XmlElement In root.SelectNodes("PERK")
            selectPerk(SLPerks, p.GetAttribute("NAME"), p.InnerText)
        Next
        For Each p As XmlElement In root.SelectNodes("AIPERK")
            selectPerk(AIPerks, p.GetAttribute("NAME"), p.InnerText)
        Next
        ' In the perk list file, research perks are RESEARCH elements directly under the root.
        For Each p As XmlElement In root.SelectNodes("RESEARCH")
            selectPerk(LEPerks, p.GetAttribute("NAME"), p.InnerText)
        Next
        loadingData = False
        ' Only ConfigurePerks runs here. The menu handler that calls this redraws the three
        ' check-box lists.
        ConfigurePerks()
    End Sub

    Public Sub saveData_Perk(ByVal filename As String)
        ' The header uses AILEVEL so that loadData_Perk, through loadCharacterBase, reads it back.
        Dim xwriter As XmlTextWriter = newWriter(filename, "PERKLIST")

        xwriter.WriteElementString("PROF", fmMain.ProfIndex)
        xwriter.WriteElementString("BREED", fmMain.BreedIndex)
        xwriter.WriteElementString("LEVEL", fmMain.NudLevelValue)
        xwriter.WriteElementString("AILEVEL", fmMain.NudAlienTitleValue)
        writePerks(xwriter, SLPerks, "PERK", True)
        writePerks(xwriter, AIPerks, "AIPERK", True)
        writePerks(xwriter, LEPerks, "RESEARCH", True)

        closeWriter(xwriter)
    End Sub

    Public Sub loadData_Misc(ByVal filename As String)
        Dim benefits As New ArrayList

        ' Each ITEM becomes "name @ QL n". The ID attribute is not read. A file with no ITEM
        ' elements passes an empty list.
        For Each item As XmlElement In openRoot(filename).SelectNodes("ITEM")
            benefits.Add(item.GetAttribute("NAME") & " @ QL" & item.GetAttribute("QL"))
        Next
        fmBene.SetBenefits(benefits)
    End Sub

    Public Sub saveData_Misc(ByVal filename As String)
        Dim xwriter As XmlTextWriter = newWriter(filename, "ORGBENEFIT")
        ' IDs are just the order of the selected list, starting at 0. loadData_Misc does not read
        ' them.
        Dim id As Integer = 0

        For Each ob As clsOrgBenefitListItem In fmBene.lstSelected.Items
            xwriter.WriteStartElement("ITEM")
            xwriter.WriteAttributeString("QL", ob.QL)
            xwriter.WriteAttributeString("NAME", ob.Name)
            xwriter.WriteAttributeString("ID", id)
            xwriter.WriteEndElement()
            id += 1
        Next

        closeWriter(xwriter)
    End Sub

End Module
