' Holds the program's shared state and drives startup. Main loads the skill dictionary, opens the
' item database (and ends the process if that fails), then reads saved window preferences into
' form_positions and check_reqs before any form is built. It then creates the forms, loads perks
' and shows the main form modally. SaveWindowData writes those preferences back: it uses live
' geometry for forms that were shown and the loaded values for the rest. ResetChar holds noRecalc
' True during a bulk reset, then calls recalcIP once.
Imports System.Text
Imports System.Data.SQLite
Imports System.IO
Imports System.Xml
Imports System.Math


Module modMain

    Public fmMain As frmMain
    Public fmBuff As frmBuffs
    Public fmBene As frmBenefits
    Public fmPDoll As frmPaperDoll
    Public fmImplant As frmImplants

    Public attrCA As aosSkillAttrItemArray
    Public skillsCA As aosSkillAttrItemArray
    Public hpCA As aosHPNPItem
    Public npCA As aosHPNPItem
    Public statDSP As aosDisplayItemArray

    Public perkCA As aosPerkCheckboxArray
    Public aiperkCA As aosPerkCheckboxArray
    Public leperkCA As aosPerkCheckboxArray
    ''' <summary>
    ''' Rows 0 to 4 are filled by LoadWindowsData using its local window codes, and columns by the
    ''' FORM_TOP, FORM_LEFT, FORM_WIDTH and FORM_HEIGHT indexes; every cell is zeroed before each
    ''' load.
    ''' </summary>
    Public form_positions(5, 4) As Integer
    Public numPerkCheckboxes As Integer = 0
    Public numAIPerkCheckboxes As Integer = 0
    Public numResearchCheckboxes As Integer = 0
    ''' <summary>
    ''' ResetChar sets this True while it changes many values and clears it just before its single
    ''' recalcIP call.
    ''' </summary>
    Public noRecalc As Boolean = False
    Public initApp As Boolean = True
    Public initAppMain As Boolean = True
    Public home_dir As String

    Public loadingData As Boolean = False
    Public strEquipData As String = ""
    Public strImplantData As String = ""
    Public impA As aosImplantItemArray
    ''' <summary>
    ''' Both entries start True and are overwritten from the CHECKREQS section of the prefs file;
    ''' SaveWindowData writes them back unchanged when the matching form was never shown.
    ''' </summary>
    Public check_reqs() As Boolean = {True, True}

    ''' <summary>
    ''' SaveWindowData checks these flags to choose between reading a form's current geometry and
    ''' the values loaded at startup.
    ''' </summary>
    Public fmBeneShown As Boolean = False
    Public fmBuffShown As Boolean = False
    Public fmPDollShown As Boolean = False
    Public fmImplantShown As Boolean = False

    Public hasChanges As Boolean

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread.
    ''' </summary>
    <STAThread()>
    Sub Main()
        ' The prefs file is opened by a bare relative name, so it is resolved against this same
        ' current directory.
        home_dir = CurDir()

        Call initSkillDict(objSkillDict)

        db_conn = openDB(home_dir)

        ' End stops the process at once, so no form is created and nothing is saved when the
        ' database cannot be opened.
        If IsNothing(db_conn) Then
            MsgBox("Unable to open AOIA item database.", MsgBoxStyle.Critical, "AOSkills4")
            End
        End If

        impA = New aosImplantItemArray()
        ' Window preferences are read here, before any form is constructed.
        Call LoadWindowsData()

        fmBuff = New frmBuffs
        fmBene = New frmBenefits
        fmPDoll = New frmPaperDoll
        fmImplant = New frmImplants
        fmMain = New frmMain

        Call LoadPerks()

        fmImplant.initTableIfRequired()

        ' ShowDialog blocks until the main form closes; Main then returns and the program exits.
        fmMain.ShowDialog()
    End Sub

    ''' <summary>
    ''' Puts the character back to level 1, with every skill and attribute at zero improvement and
    ''' INIT_AVAIL_IP left, and every other stat at "0". It also clears equipment, perks, org
    ''' benefits and buffs.
    ''' </summary>
    Public Sub ResetChar()
        noRecalc = True

        ' noRecalc is already True before this first change to the character.
        fmMain.nudLevel.Value = 1
        For i As Integer = 0 To NUM_SKILLS - 1
            skillsCA(i).Improvement = 0
            skillsCA(i).IPLeft = INIT_AVAIL_IP
        Next

        For i As Integer = 0 To NUM_ATTRS - 1
            attrCA(i).Improvement = 0
            attrCA(i).IPLeft = INIT_AVAIL_IP
        Next

        For i As Integer = 0 To NUM_OTHER_STATS - 1
            statDSP(i).StatValue = "0"
        Next

        Call ResetEquipment()
        Call ClearPerks()
        fmBene.Reset()
        fmBuff.Reset()

        noRecalc = False

        recalcIP()

        ' Cleared after recalcIP, so the freshly reset character counts as unchanged.
        hasChanges = False
    End Sub

    ''' <summary>
    ''' Overwrites aoskills_prefs.xml with PREFS, holding WINDOWS (one section per form with TOP,
    ''' LEFT, WIDTH, HEIGHT) and then CHECKREQS. Integers and Booleans are converted to text
    ''' implicitly, and Booleans come out as True or False, which CBool reads back in
    ''' LoadWindowsData.
    ''' </summary>
    Public Sub SaveWindowData()
        Dim outWriter As XmlTextWriter = New XmlTextWriter("aoskills_prefs.xml", System.Text.Encoding.UTF8)
        outWriter.Indentation = 4
        outWriter.Formatting = Formatting.Indented

        outWriter.WriteStartDocument(True)

        outWriter.WriteStartElement("PREFS")
        outWriter.WriteStartElement("WINDOWS")

        outWriter.WriteStartElement("MAIN")
        ' The main form always exists here, so its live geometry is always written.
        outWriter.WriteElementString("TOP", fmMain.Top)
        outWriter.WriteElementString("LEFT", fmMain.Left)
        outWriter.WriteElementString("WIDTH", fmMain.Width)
        outWriter.WriteElementString("HEIGHT", fmMain.Height)
        outWriter.WriteEndElement()

        outWriter.WriteStartElement("EQUIP")
        ' If the paper doll was never opened, the geometry loaded at startup is written back as it
        ' was, so that window keeps its last saved position.
        If fmPDollShown = True Then
            outWriter.WriteElementString("TOP", fmPDoll.Top)
            outWriter.WriteElementString("LEFT", fmPDoll.Left)
            outWriter.WriteElementString("WIDTH", fmPDoll.Width)
            outWriter.WriteElementString("HEIGHT", fmPDoll.Height)
        Else
            outWriter.WriteElementString("TOP", form_positions(FORM_EQUP, FORM_TOP))
            outWriter.WriteElementString("LEFT", form_positions(FORM_EQUP, FORM_LEFT))
            outWriter.WriteElementString("WIDTH", form_positions(FORM_EQUP, FORM_WIDTH))
            outWriter.WriteElementString("HEIGHT", form_positions(FORM_EQUP, FORM_HEIGHT))
        End If
        outWriter.WriteEndElement()

        outWriter.WriteStartElement("IMPLANT")
        If fmImplantShown = True Then
            outWriter.WriteElementString("TOP", fmImplant.Top)
            outWriter.WriteElementString("LEFT", fmImplant.Left)
            outWriter.WriteElementString("WIDTH", fmImplant.Width)
            outWriter.WriteElementString("HEIGHT", fmImplant.Height)
        Else
            outWriter.WriteElementString("TOP", form_positions(FORM_IMPLANT, FORM_TOP))
            outWriter.WriteElementString("LEFT", form_positions(FORM_IMPLANT, FORM_LEFT))
            outWriter.WriteElementString("WIDTH", form_positions(FORM_IMPLANT, FORM_WIDTH))
            outWriter.WriteElementString("HEIGHT", form_positions(FORM_IMPLANT, FORM_HEIGHT))
        End If
        outWriter.WriteEndElement()

        outWriter.WriteStartElement("BUFF")
        If fmBuffShown = True Then
            outWriter.WriteElementString("TOP", fmBuff.Top)
            outWriter.WriteElementString("LEFT", fmBuff.Left)
            outWriter.WriteElementString("WIDTH", fmBuff.Width)
            outWriter.WriteElementString("HEIGHT", fmBuff.Height)
        Else
            outWriter.WriteElementString("TOP", form_positions(FORM_BUFF, FORM_TOP))
            outWriter.WriteElementString("LEFT", form_positions(FORM_BUFF, FORM_LEFT))
            outWriter.WriteElementString("WIDTH", form_positions(FORM_BUFF, FORM_WIDTH))
            outWriter.WriteElementString("HEIGHT", form_positions(FORM_BUFF, FORM_HEIGHT))
        End If
        outWriter.WriteEndElement()

        outWriter.WriteStartElement("ORG")
        If fmBeneShown = True Then
            outWriter.WriteElementString("TOP", fmBene.Top)
            outWriter.WriteElementString("LEFT", fmBene.Left)
            outWriter.WriteElementString("WIDTH", fmBene.Width)
            outWriter.WriteElementString("HEIGHT", fmBene.Height)
        Else
            outWriter.WriteElementString("TOP", form_positions(FORM_ORG, FORM_TOP))
            outWriter.WriteElementString("LEFT", form_positions(FORM_ORG, FORM_LEFT))
            outWriter.WriteElementString("WIDTH", form_positions(FORM_ORG, FORM_WIDTH))
            outWriter.WriteElementString("HEIGHT", form_positions(FORM_ORG, FORM_HEIGHT))
        End If
        outWriter.WriteEndElement()

        outWriter.WriteEndElement()

        ' The EQUIP and IMPLANT names here reuse the window section names; LoadWindowsData tells
        ' them apart only by which element the text sits under.
        outWriter.WriteStartElement("CHECKREQS")
        If fmPDollShown = True Then
            outWriter.WriteElementString("EQUIP", fmPDoll.chkReqs.Checked)
        Else
            outWriter.WriteElementString("EQUIP", check_reqs(CHECK_EQUIP))
        End If
        If fmImplantShown = True Then
            outWriter.WriteElementString("IMPLANT", fmImplant.chkReqs.Checked)
        Else
            outWriter.WriteElementString("IMPLANT", check_reqs(CHECK_IMPLANT))
        End If
        outWriter.WriteEndElement()

        outWriter.WriteEndElement()

        outWriter.WriteEndDocument()

        ' Close flushes the output and releases the file.
        outWriter.Close()
    End Sub

    ''' <summary>
    ''' Streams the prefs file node by node. Section elements set whichWindow; every element name
    ''' goes into strCurElement; each text node is stored according to strCurElement. For
    ''' &lt;EQUIP&gt;&lt;TOP&gt;120&lt;/TOP&gt;, whichWindow becomes 1, strCurElement becomes "TOP",
    ''' and the text sets form_positions(1, FORM_TOP) = 120.
    ''' </summary>
    Public Sub LoadWindowsData()
        ' Only marks that the CHECKREQS section was entered; the texts inside it go to check_reqs,
        ' not to form_positions.
        Const CHECKREQS As Integer = -1
        Const MAIN As Integer = 0
        Const EQUIP As Integer = 1
        Const IMPLANT As Integer = 2
        Const BUFF As Integer = 3
        Const ORG As Integer = 4

        Dim strCurElement As String = ""
        Dim inWindow As XmlTextReader = Nothing
        Dim whichWindow As Integer
        ' Zeroing first means any window or field missing from the file reads back as 0.
        For i As Integer = 0 To form_positions.GetUpperBound(0)
            For j As Integer = 0 To form_positions.GetUpperBound(1)
                form_positions(i, j) = 0
            Next
        Next

        Try
            inWindow = New XmlTextReader("aoskills_prefs.xml")

            Do While (inWindow.Read())
                Select Case inWindow.NodeType
                    Case XmlNodeType.Element
                        Select Case inWindow.Name
                            Case "MAIN"
                                whichWindow = MAIN
                            Case "EQUIP"
                                whichWindow = EQUIP
                            Case "IMPLANT"
                                whichWindow = IMPLANT
                            Case "BUFF"
                                whichWindow = BUFF
                            Case "ORG"
                                whichWindow = ORG
                            ' Inside CHECKREQS, the <EQUIP> and <IMPLANT> elements also match the
                            ' window cases above and change whichWindow, but their text is routed
                            ' to check_reqs by strCurElement.
                            Case "CHECKREQS"
                                whichWindow = CHECKREQS
                        End Select
                        ' strCurElement keeps its value after the element ends; indentation
                        ' between elements arrives as Whitespace nodes, so it never reaches the
                        ' Text branch.
                        strCurElement = inWindow.Name

                    Case XmlNodeType.Text
                        Select Case strCurElement
                            Case "TOP"
                                form_positions(whichWindow, FORM_TOP) = CInt(inWindow.Value)

                            Case "LEFT"
                                form_positions(whichWindow, FORM_LEFT) = CInt(inWindow.Value)

                            Case "WIDTH"
                                form_positions(whichWindow, FORM_WIDTH) = CInt(inWindow.Value)

                            Case "HEIGHT"
                                form_positions(whichWindow, FORM_HEIGHT) = CInt(inWindow.Value)

                            Case "EQUIP"
                                check_reqs(CHECK_EQUIP) = CBool(inWindow.Value)

                            Case "IMPLANT"
                                check_reqs(CHECK_IMPLANT) = CBool(inWindow.Value)
                        End Select

                    ' These node types are ignored.
                    Case XmlNodeType.CDATA
                    Case XmlNodeType.EntityReference
                    Case XmlNodeType.Entity
                    Case XmlNodeType.ProcessingInstruction
                    Case XmlNodeType.Comment
                    Case XmlNodeType.Document
                    Case XmlNodeType.DocumentType
                    Case XmlNodeType.DocumentFragment
                    Case XmlNodeType.Notation
                    Case XmlNodeType.Whitespace
                    Case XmlNodeType.SignificantWhitespace
                    Case XmlNodeType.EndElement
                End Select
            Loop

        Catch ex As Exception
            ' Any read or conversion failure stops loading, and values already read stay in place.
            ' The message appears only when the file exists, so a first run with no file stays
            ' silent.
            If (System.IO.File.Exists("aoskills_prefs.xml") = True) Then
                MsgBox("There was a problem loading the file aoskills.xml", MsgBoxStyle.Exclamation, "File Open Error")
            End If
        Finally
            ' The reader is closed whether loading finished or failed.
            If Not inWindow Is Nothing Then
                inWindow.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Builds a new statDSP and adds one display per OtherStatList entry, laid out in columns of
    ''' 18. For i = 20: column Floor(20/18) = 1, so x = Width + 8; row 20 Mod 18 = 2, so y = 2 *
    ''' (Height + 2) + 2.
    ''' </summary>
    Public Sub setupOtherStats(ByVal TabPage As TabPage)
        Dim dsp As aosDisplayItem
        Dim x_off, y_off As Integer
        statDSP = New aosDisplayItemArray

        For i As Integer = 0 To UBound(OtherStatList)
            dsp = statDSP.AddNewStat(TabPage, OtherStatList(i), 0, OtherStatIDList(i), i)
            ' i / 18 is floating-point division, so Floor is needed to get the column index.
            x_off = CInt(Floor(i / 18)) * (dsp.Width + 4) + 4
            y_off = (i Mod 18) * (dsp.Height + 2) + 2
            dsp.Left = x_off
            dsp.Top = y_off
        Next
    End Sub

    ''' <summary>
    ''' Returns True when fixed_value equals any of the values, for example MatchAny(3, 1, 3) is
    ''' True; with no values given it returns False.
    ''' </summary>
    Public Function MatchAny(ByVal fixed_value As Integer, ByVal ParamArray values() As Integer) As Boolean
        For i As Integer = 0 To values.Length - 1
            If (fixed_value = values(i)) Then
                Return True
            End If
        Next

        Return False
    End Function
End Module
