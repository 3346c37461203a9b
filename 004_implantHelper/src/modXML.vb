' Saves and restores a 13-slot implant setup as XML, exports the summed implant bonuses as a
' skills XML, and imports an IMatrix XML file, all through the shared impA and shopA slot arrays
' and controls on objFrmMain. The loaders parse into local arrays and call doReset and write into
' impA and shopA only after the whole file has been read without an exception, so a file that
' fails to load leaves the current setup untouched. saveXML and loadXML share the IMPLANTS layout
' and rely on slot order rather than slot names. The shopArray class creates the per-slot shopping
' controls and stacks them in rows on a tab page.
Imports System.Math
Imports System.Xml
Module modXML
  ''' <summary>
  ''' Full names compared with the text before " : " in each lstBenefits entry; the array position
  ''' is the skill ID written out, and it must keep the same order and count (69 entries, 0 to 68)
  ''' as skillNamesAO.
  ''' </summary>
  Private skillNames() As String = {"Body Development", _
                                    "Nano Pool", _
                                    "Martial Arts", _
                                    "Brawling", _
                                    "Dimach", _
                                    "Riposte", _
                                    "Adventuring", _
                                    "Swimming", _
                                    "1 Handed Blunt Weapons", _
                                    "1 Handed Edged Weapon", _
                                    "Piercing", _
                                    "2 Handed Blunt Weapons", _
                                    "2 Handed Edged Weapons", _
                                    "Melee Energy Weapons", _
                                    "Parry", _
                                    "Sneak Attack", _
                                    "Multiple Melee Weapons", _
                                    "Fast Attack", _
                                    "Sharp Objects", _
                                    "Grenade Throwing", _
                                    "Heavy Weapons", _
                                    "Bow", _
                                    "Pistol", _
                                    "Assault Rifle", _
                                    "MG/SMG", _
                                    "Shotgun", _
                                    "Rifle", _
                                    "Ranged Energy", _
                                    "Fling Shot", _
                                    "Aimed Shot", _
                                    "Burst", _
                                    "Full Auto", _
                                    "Bow Special Attack", _
                                    "Multiple Ranged Weapons", _
                                    "Melee Weapons Initiative", _
                                    "Ranged Initiative", _
                                    "Physical Initiative", _
                                    "Nano Initiative", _
                                    "Dodge Ranged Attacks", _
                                    "Evade Close Combat", _
                                    "Duck Explosives", _
                                    "Nano Resistance", _
                                    "Run Speed", _
                                    "Mechanical Engineering", _
                                    "Electrical Engineering", _
                                    "Quantum Physics", _
                                    "Weapon Smithing", _
                                    "Pharmaceuticals", _
                                    "Nano Programming", _
                                    "Computer Literacy", _
                                    "Psychology", _
                                    "Chemistry", _
                                    "Tutoring", _
                                    "Matter Metamorphosis", _
                                    "Biological Metamorphosis", _
                                    "Psychological Modifications", _
                                    "Matter Creation", _
                                    "Time and Space", _
                                    "Sensory Improvement", _
                                    "First Aid", _
                                    "Treatment", _
                                    "Concealment", _
                                    "Breaking and Entry", _
                                    "Trap Disarming", _
                                    "Perception", _
                                    "Vehicle Air", _
                                    "Vehicle Ground", _
                                    "Vehicle Water", _
                                    "Map Navigation"}

  ''' <summary>
  ''' Short labels written as the NAME attribute; entry n labels the same skill as skillNames entry
  ''' n, so both arrays must change together.
  ''' </summary>
  Private skillNamesAO() As String = {"Body Dev", _
                                      "Nano Pool", _
                                      "Martial Arts", _
                                      "Brawling", _
                                      "Dimach", _
                                      "Riposte", _
                                      "Adventuring", _
                                      "Swimming", _
                                      "1h Blunt", _
                                      "1h Edged", _
                                      "Piercing", _
                                      "2h Blunt", _
                                      "2h Edged", _
                                      "Melee Energy", _
                                      "Parry", _
                                      "Sneak Attack", _
                                      "Mult. Melee", _
                                      "Fast Attack", _
                                      "Sharp Obj", _
                                      "Grenade", _
                                      "Heavy Weapons", _
                                      "Bow", _
                                      "Pistol", _
                                      "Assault Rif", _
                                      "MG/SMG", _
                                      "Shotgun", _
                                      "Rifle", _
                                      "Ranged Energy", _
                                      "Fling Shot", _
                                      "Aimed Shot", _
                                      "Burst", _
                                      "Full Auto", _
                                      "Bow Spc Att", _
                                      "Multi Ranged", _
                                      "Melee Init", _
                                      "Ranged Init", _
                                      "Physical Init", _
                                      "NanoC Init.", _
                                      "Dodge-Rng", _
                                      "Evade-ClsC", _
                                      "Duck-Exp", _
                                      "Nano Resist", _
                                      "Run Speed", _
                                      "Mech Eng", _
                                      "Elec Eng", _
                                      "Quantum FT", _
                                      "Weapon Smith", _
                                      "Pharma Tech", _
                                      "Nano Program", _
                                      "Comp Lit", _
                                      "Psychology", _
                                      "Chemistry", _
                                      "Tutoring", _
                                      "Mat Met", _
                                      "Bio Met", _
                                      "Psycho Modi", _
                                      "Mat Create", _
                                      "Time & Space", _
                                      "Sensory Imp", _
                                      "First Aid", _
                                      "Treatment", _
                                      "Concealment", _
                                      "Break & Entry", _
                                      "Trap Disarm.", _
                                      "Perception", _
                                      "Vehicle Air", _
                                      "Vehicle Ground", _
                                      "Vehicle Water", _
                                      "Map Navigation"}

  ''' <summary>
  ''' Attribute names matched against lstBenefits text; the position 0 to 5 is written as the ATTR
  ''' ID.
  ''' </summary>
  Private attrNames() As String = {"Strength", _
                                   "Agility", _
                                   "Stamina", _
                                   "Intelligence", _
                                   "Sense", _
                                   "Psychic"}

  ''' <summary>
  ''' Writes PROF and then one element per slot in order 0 to 12, choosing its kind from SorI: "I"
  ''' gives I_ITEM with QL and only the clusters not equal to SEL_STRING, "A" gives A_ITEM with QL,
  ''' and any other value gives S_ITEM with an optional NAME. loadXML assigns items to slots purely
  ''' by their position, so this order must be kept.
  ''' </summary>
  Public Sub saveXML(ByVal filename As String)
    Dim xmlT As New XmlTextWriter(filename, System.Text.Encoding.UTF8)
    With xmlT
      .Indentation = 4
      .Formatting = Formatting.Indented

      .WriteStartDocument(True)
      .WriteStartElement("IMPLANTS")
      .WriteElementString("PROF", objFrmMain.cmbProfession.SelectedIndex)
      For z As Integer = 0 To 12
        If impA(z).SorI = "I" Then
          .WriteStartElement("I_ITEM")
          .WriteElementString("QL", impA(z).QL)
          ' An unselected cluster is left out entirely, and loadXML then restores it as an empty
          ' string.
          If impA(z).ShinyCluster <> SEL_STRING Then
            .WriteElementString("SHINY", impA(z).ShinyCluster)
          End If
          If impA(z).BrightCluster <> SEL_STRING Then
            .WriteElementString("BRIGHT", impA(z).BrightCluster)
          End If
          If impA(z).FadedCluster <> SEL_STRING Then
            .WriteElementString("FADED", impA(z).FadedCluster)
          End If
          .WriteEndElement()
        ElseIf impA(z).SorI = "A" Then
          .WriteStartElement("A_ITEM")
          .WriteElementString("QL", impA(z).QL)
          .WriteEndElement()
        Else
          .WriteStartElement("S_ITEM")
          If impA(z).SymbiantOrSpirit <> SEL_STRING Then
            .WriteElementString("NAME", impA(z).SymbiantOrSpirit)
          End If
          .WriteEndElement()
        End If
      Next
      ' One STATUS per slot, in slot order; the loader assigns them by position, not by name.
      .WriteStartElement("SHOPPING")
      For z As Integer = 0 To 12
        .WriteElementString("STATUS", shopA(z).ShoppingStatus)
      Next
      .WriteEndElement()
      .WriteEndElement()
      .WriteEndDocument()
      .Close()
    End With
  End Sub

  Public Sub loadXML(ByVal filename As String)
    Dim xmlR As XmlTextReader = Nothing
    ' Holds the name of the last element that is not an item, so each text node is routed by the
    ' element it sits in.
    Dim eCode As String = "" 'read element code
    Dim passChecks As Boolean = True 'checks to make sure that struct is valid
    Dim hasProf As Integer = 0 'recieves read prof, 0=unloaded, 1-9=prof code

    ' Temporary per-slot values indexed 0 to 12 by amx, the position of the item being read; none
    ' of them reach impA until the file has parsed completely.
    Dim tQl(12) As Integer
    Dim tShiny(12) As String
    Dim tBright(12) As String
    Dim tFaded(12) As String
    Dim tsymb(12) As String
    Dim tType(12) As String
    Dim shoppingList(12) As String
    Dim am, amx, an As Integer 'for loops
    amx = 0 'current symbiant slot

    ' Every slot defaults to "NNN", so a file with fewer STATUS entries still gives each slot a
    ' value; with 10 entries, slots 10 to 12 keep "NNN".
    For an = 0 To 12
      shoppingList(an) = "NNN"
    Next
    an = 0

    Try
      xmlR = New XmlTextReader(filename)
      Do While xmlR.Read
        Select Case xmlR.NodeType
          Case XmlNodeType.Element
            Select Case xmlR.Name
              Case "I_ITEM"
                ' Starting the three cluster texts at "" means a cluster left out by saveXML is
                ' passed to setElement as an empty string rather than Nothing.
                tShiny(amx) = "" : tBright(amx) = "" : tFaded(amx) = ""
                tType(amx) = "I"
              Case "S_ITEM"
                ' A symbiant or alien item read before PROF aborts the whole load through the
                ' Catch block.
                If hasProf = 0 Then
                  Throw New Exception()
                End If
                tsymb(amx) = ""
                tType(amx) = "S"
              Case "A_ITEM"
                If hasProf = 0 Then
                  Throw New Exception()
                End If
                tType(amx) = "A"
              Case Else
                ' PROF, QL, SHINY, BRIGHT, FADED, NAME, STATUS and container names such as
                ' IMPLANTS and SHOPPING all land here and select the handling of the text that
                ' follows.
                eCode = xmlR.Name
            End Select
            ' An empty item, such as <S_ITEM /> for a slot with no symbiant, raises no EndElement,
            ' so it ends its slot here.
            If xmlR.IsEmptyElement And xmlR.Name.EndsWith("_ITEM") Then amx += 1
          Case XmlNodeType.Text
            Select Case eCode
              Case "PROF"
                ' CInt raises on non-numeric text, which fails the load.
                hasProf = CInt(xmlR.Value)
              Case "QL"
                tQl(amx) = CInt(xmlR.Value)
              Case "SHINY"
                tShiny(amx) = xmlR.Value
              Case "BRIGHT"
                tBright(amx) = xmlR.Value
              Case "FADED"
                tFaded(amx) = xmlR.Value
              Case "NAME"
                tsymb(amx) = xmlR.Value
              Case "STATUS"
                ' STATUS values fill shoppingList in reading order; a 14th entry indexes past 12,
                ' raises, and fails the load.
                shoppingList(an) = xmlR.Value
                an += 1
            End Select
          Case XmlNodeType.EndElement
            Select Case xmlR.Name
              Case "I_ITEM"
                ' The end tag, or an empty item above, moves to the next slot, so child values land
                ' in the item being read; more than 13 items overflow and fail the load.
                amx += 1
              Case "S_ITEM"
                amx += 1
              Case "A_ITEM"
                amx += 1
            End Select
        End Select
      Loop
    Catch
      ' With passChecks False nothing is applied, so the current setup stays as it was.
      passChecks = False
      MsgBox("There was a problem loading the file <" & filename & ">", MsgBoxStyle.Exclamation, "File Open Error")
    Finally
      ' xmlR is still Nothing if the reader could not be created, so Close is guarded.
      If Not xmlR Is Nothing Then
        xmlR.Close()
      End If
    End Try

    If passChecks Then
      doReset()
      ' The PROF value read from the file is used directly as the combo box index.
      objFrmMain.cmbProfession.SelectedIndex = hasProf
      For am = 0 To 12
        ' A slot that had no item in the file keeps tType Nothing and falls to the Else branch; a
        ' file with only 5 items therefore calls setElement("", Nothing) for slots 5 to 12.
        If tType(am) = "I" Then
          impA(am).QL = tQl(am)
          impA(am).setElement("Shiny", tShiny(am))
          impA(am).setElement("Bright", tBright(am))
          impA(am).setElement("Faded", tFaded(am))
        ElseIf tType(am) = "A" Then
          impA(am).QL = tQl(am)
          impA(am).setElement("EOE", "")
        Else
          impA(am).setElement("", tsymb(am))
        End If
      Next

      For am = 0 To 12
        shopA(am).ShoppingStatus = shoppingList(am)
      Next
    End If
  End Sub

  ''' <summary>
  ''' Parses each lstBenefits entry of the form "Name : value", sorts the value into the attribute,
  ''' skill, Max Health or Max Nano totals by exact name match, then writes IMP with an ATTR or
  ''' SKILL element for each non-zero total, followed by HP and NANO.
  ''' </summary>
  Public Sub saveAOSkillsXML(ByVal filename As String)
    ' The bounds give 7 and 70 elements, while the loops below use only indices 0 to 5 and 0 to
    ' 68.
    Dim impAttrA(6) As Integer
    Dim skillStr As String
    Dim hpImp, nanoImp As Integer
    Dim impSkillA(69) As Integer

    Dim x, a1, rbr As Integer
    Dim stmp1, stmp2 As String

    'reset implant attributes
    hpImp = 0 : nanoImp = 0
    For x = 0 To 5
      impAttrA(x) = 0
    Next

    For x = 0 To 68
      impSkillA(x) = 0
    Next

    For x = 0 To objFrmMain.lstBenefits.Items.Count - 1
      skillStr = CStr(objFrmMain.lstBenefits.Items(x))
      ' Every entry must contain " : "; if it does not, rbr is -1, Substring raises, and this sub
      ' has no handler for it.
      rbr = skillStr.IndexOf(" : ")
      stmp1 = skillStr.Substring(0, rbr)
      ' For "Agility : 12", stmp1 is "Agility" and stmp2 is "12", which CInt turns into 12 at
      ' index 1.
      stmp2 = skillStr.Substring(rbr + 3)

      For a1 = 0 To 5
        If stmp1 = attrNames(a1) Then
          ' The value is assigned, not added, so if a name appears twice the later entry wins.
          impAttrA(a1) = CInt(stmp2)
        End If
      Next
      For a1 = 0 To 68
        If stmp1 = skillNames(a1) Then
          impSkillA(a1) = CInt(stmp2)
        End If
      Next
      If stmp1 = "Max Health" Then
        hpImp = CInt(stmp2)
      End If
      If stmp1 = "Max Nano" Then
        nanoImp = CInt(stmp2)
      End If
    Next

    Dim xmlT As New XmlTextWriter(filename, System.Text.Encoding.UTF8)
    With xmlT
      .Indentation = 4
      .Formatting = Formatting.Indented

      .WriteStartDocument(True)
      .WriteStartElement("IMP")
      For x = 0 To 5
        ' Zero totals are left out, but HP and NANO below are always written, even when they are
        ' 0.
        If impAttrA(x) <> 0 Then
          .WriteStartElement("ATTR")
          ' ID is the array position, which ties the exported entry to the order of attrNames and
          ' skillNames.
          .WriteAttributeString("ID", x)
          .WriteAttributeString("NAME", attrNames(x))
          .WriteElementString("IMP", impAttrA(x))
          .WriteEndElement()
        End If
      Next
      For x = 0 To 68
        If impSkillA(x) <> 0 Then
          .WriteStartElement("SKILL")
          .WriteAttributeString("ID", x)
          .WriteAttributeString("NAME", skillNamesAO(x))
          .WriteElementString("IMP", impSkillA(x))
          .WriteEndElement()
        End If
      Next
      .WriteStartElement("HP")
      .WriteElementString("IMP", hpImp)
      .WriteEndElement()
      .WriteStartElement("NANO")
      .WriteElementString("IMP", nanoImp)
      .WriteEndElement()
      .WriteEndElement()
      .WriteEndDocument()
      .Close()
    End With
  End Sub

  ''' <summary>
  ''' Tracks the latest text of ClusterID or ID, Implant, QL, LocationID, SlotType and ProfessionID.
  ''' At each ClusterList end tag it stores the cluster in every slot whose impSlots name equals
  ''' Implant, and at each SymbiantList end tag it stores the symbiant in every slot whose impMap
  ''' equals LocationID. It then applies everything only if no check failed.
  ''' </summary>
  Public Sub loadIMatrixXML(ByVal fname As String)
    Dim x As Integer

    ' -1 (or "" for readImp) means the value has not been read for the current list entry.
    Dim readClusterID As Integer = -1
    Dim readImp As String
    Dim readLocID As Integer
    Dim readElem As String = Nothing
    Dim readQl As Integer = -1
    Dim readSlot As Integer = -1
    Dim readProf As Integer = -1

    readImp = ""
    readLocID = -1

    Dim passChecks As Boolean = True

    ' cImp is indexed by slot, then cluster type (0 Faded, 1 Bright, 2 Shining), then 0 for
    ' cluster ID and 1 for QL; sImp is indexed by slot, then 0 for symbiant ID and 1 for QL; -1
    ' marks an empty entry.
    Dim cImp(12, 2, 1) As Integer
    Dim sImp(12, 1) As Integer

    For x = 0 To 12
      cImp(x, 0, 0) = -1
      cImp(x, 0, 1) = -1
      cImp(x, 1, 0) = -1
      cImp(x, 1, 1) = -1
      cImp(x, 2, 0) = -1
      cImp(x, 2, 1) = -1
      sImp(x, 0) = -1
      sImp(x, 1) = -1
    Next

    Dim xmlR As XmlTextReader
    Try
      xmlR = New XmlTextReader(fname)
      Do While xmlR.Read
        Select Case xmlR.NodeType
          Case XmlNodeType.Element
            readElem = xmlR.Name
          Case XmlNodeType.Text
            If readElem = "ClusterID" Then
              readClusterID = CInt(xmlR.Value)
            End If
            ' Both ClusterID and ID feed readClusterID, so symbiant entries reuse the same
            ' variable for their ID.
            If readElem = "ID" Then
              readClusterID = CInt(xmlR.Value)
            End If
            If readElem = "Implant" Then
              readImp = xmlR.Value
            End If
            If readElem = "QL" Then
              readQl = CInt(xmlR.Value)
            End If
            If readElem = "LocationID" Then
              readLocID = CInt(xmlR.Value)
            End If
            ' Any other SlotType text leaves readSlot unchanged, which after a reset is -1 and
            ' fails the constraint check.
            If readElem = "SlotType" Then
              If xmlR.Value = "Faded" Then
                readSlot = 0
              End If
              If xmlR.Value = "Bright" Then
                readSlot = 1
              End If
              If xmlR.Value = "Shining" Then
                readSlot = 2
              End If
            End If
            If readElem = "ProfessionID" Then
              readProf = CInt(xmlR.Value)
              ' A ProfessionID of 15 is stored as -1, the same as no profession read.
              readProf = CInt(IIf(readProf = 15, -1, readProf))
            End If
          Case XmlNodeType.EndElement
            If xmlR.Name = "ClusterList" Then
              'check constraints.
              If (readClusterID <> -1) And (readQl <> -1) And (readSlot <> -1) And (readImp <> "") Then
                For x = 0 To 12
                  ' Entries with cluster ID 117 are skipped for every slot.
                  If impSlots(x) = readImp And readClusterID <> 117 Then
                    cImp(x, readSlot, 0) = readClusterID
                    cImp(x, readSlot, 1) = readQl
                  End If
                Next
              Else
                Throw New Exception
              End If

              ' Resetting after each list entry keeps values from carrying into the next one, so
              ' each entry must supply its own.
              readClusterID = -1
              readQl = -1
              readSlot = -1
              readImp = ""
            End If

            If xmlR.Name = "SymbiantList" Then
              If (readClusterID <> -1) And (readQl <> -1) And (readLocID <> -1) Then
                For x = 0 To 12
                  If impMap(x) = readLocID Then
                    sImp(x, 0) = readClusterID
                    sImp(x, 1) = readQl
                  End If
                Next
              Else
                Throw New Exception
              End If

              readClusterID = -1
              readQl = -1
              readLocID = -1
            End If
        End Select
      Loop
      xmlR.Close()

      ' A symbiant in any slot requires a profession to have been read; otherwise the import
      ' fails.
      For x = 0 To 12
        If ((sImp(x, 0) <> -1) And (readProf = -1)) Then
          Throw New Exception()
        End If
      Next

    Catch
      passChecks = False
      If Not xmlR Is Nothing Then xmlR.Close()
      MsgBox("There was a problem loading the file <" & fname & ">", MsgBoxStyle.Exclamation, "IMatrix File Open Error")
    End Try

    If passChecks Then
      doReset()
      ' Without a usable ProfessionID, the profession left by doReset stays in place.
      If readProf <> -1 Then objFrmMain.cmbProfession.SelectedIndex = readProf

      ' A symbiant in a slot takes precedence over any clusters read for it. QL is set by each
      ' present cluster in the order Faded, Bright, Shiny, so the last one wins; Faded at QL 100
      ' and Shiny at QL 150 leave QL 150.
      For x = 0 To 12
        If (sImp(x, 0) = -1) Then
          If cImp(x, 0, 0) <> -1 Then
            impA(x).QL = cImp(x, 0, 1)
            impA(x).setElement("Faded", getLongNameFromID(cImp(x, 0, 0)))
          End If
          If cImp(x, 1, 0) <> -1 Then
            impA(x).QL = cImp(x, 1, 1)
            impA(x).setElement("Bright", getLongNameFromID(cImp(x, 1, 0)))
          End If
          If cImp(x, 2, 0) <> -1 Then
            impA(x).QL = cImp(x, 2, 1)
            impA(x).setElement("Shiny", getLongNameFromID(cImp(x, 2, 0)))
          End If
        Else
          ' The displayed name is the looked-up symbiant name followed by its QL, so a QL of 200
          ' appends " (QL200)".
          impA(x).setElement("", getSymbiantFromID(sImp(x, 0)) & " (QL" & sImp(x, 1) & ")")
        End If
      Next
    End If
  End Sub
End Module

''' <summary>
''' Holds the ihControl2 shopping rows, creating each one on a tab page and removing them
''' last-first.
''' </summary>
Public Class shopArray
  Inherits System.Collections.CollectionBase

  Public Function AddNewShop(ByVal tp As TabPage, ByVal id As Integer) As ihControl2
    Dim objNewShop As New ihControl2()                      'new shop object
    List.Add(objNewShop)                                    'add to collection
    tp.Controls.Add(objNewShop)                             'add to form
    objNewShop.ControlTabPage = tp                          'set tabpage

    ' The DPI is read from the tab page's parent graphics, which is disposed at once.
    Dim gr As Graphics = tp.Parent.CreateGraphics           'get graphics object
    Dim dpix As Integer = CInt(gr.DpiX)                     'get dpi
    gr.Dispose()
    ' The row height scales 24 pixels at 96 DPI; at 120 DPI it is 30, and row id 2 gets Top = 32 +
    ' 2 * 38 = 108.
    Dim chk As Double = CInt(24 * (dpix / 96))              'set control size

    objNewShop.Top = CInt(32 + (id * (chk + 8)))            'top
    objNewShop.Left = 8                                     'left
    objNewShop.Width = 768                                  'width
    objNewShop.Height = CInt(chk)                           'height
    ' ItemIdx is the slot id passed in, while Tag is the position in this collection after adding;
    ' the two match only when rows are added in id order from an empty list.
    objNewShop.ItemIdx = id                                 'set unique itemidx
    objNewShop.ImpName = impSlots(id)                       'set slot name
    objNewShop.Tag = (Count - 1)                            'set list index
    Return objNewShop
  End Function

  ''' <summary>
  ''' Removes only the last row, from both its tab page and the list, and does nothing when the
  ''' collection is empty.
  ''' </summary>
  Public Sub Remove()
    If Count > 0 Then
      Me.Item(Count - 1).ControlTabPage.Controls.Remove(Me.Item(Count - 1))
      List.RemoveAt(Count - 1)
    End If
  End Sub

  ''' <summary>
  ''' Casts the stored entry back to ihControl2; an index outside 0 to Count - 1 raises from the
  ''' underlying list.
  ''' </summary>
  Default Public ReadOnly Property Item(ByVal Index As Integer) As ihControl2
    Get
      Return CType(List(Index), ihControl2)
    End Get
  End Property
End Class
