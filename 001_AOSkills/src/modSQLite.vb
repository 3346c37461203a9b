' Wraps one shared SQLite connection to the item database and builds all item, implant, buff and
' benefit queries as SQL text. openDB opens the connection and the caller stores it in db_conn,
' which every other routine then reads. Lookup functions return open readers, scalars or joined
' strings, with -1, 0, "" or Nothing standing for a missing row or a failed query.
' tblImplantHelper and tblBuffList are derived tables: createImpAndClusterTable and
' CreateBuffCache create them, and initImplantHelperTable and PopulateBuffCache fill them.
' ResetAOSTable empties one of them before refilling it, because the fill routines add rows to
' whatever the table already holds.
Imports System.Data.SQLite

Module modSQLite
    ' database
    Public db_conn As SQLiteConnection

    ''' <summary>
    ''' Runs a statement that returns no rows on db_conn. Any exception, including a null db_conn or
    ''' a constraint violation such as a duplicate key, is swallowed and reported only as False, so
    ''' callers that ignore the result carry on silently.
    ''' </summary>
    Function ExecuteNonQuery(ByRef sql As String) As Boolean
        Dim db_command As SQLiteCommand

        Try
            db_command = db_conn.CreateCommand

            db_command.CommandText = sql
            db_command.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns an open connection, or Nothing if the file cannot be found or opened. The local
    ''' db_conn shadows the module field, so the caller must assign the result to modSQLite.db_conn
    ''' itself.
    ''' </summary>
    Function openDB(ByVal home_path As String) As SQLiteConnection
        Dim db_conn as SQLiteConnection
        
        Try
            ' FailIfMissing=True makes the open fail instead of creating an empty database, so a
            ' wrong home_path ends in the Catch and returns Nothing. The file name is always
            ' aoitems.db directly under home_path.
            db_conn = New SQLiteConnection("Data Source=" & home_path & "\aoitems.db;Version=3;FailIfMissing=True;")
            db_conn.Open()
            Return db_conn
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The connection is passed ByRef so the caller's variable is cleared as well; passing the
    ''' module field db_conn leaves it Nothing afterwards. Errors from Close are ignored.
    ''' </summary>
    Sub closeDB(ByRef db_conn as SQLiteConnection)
        Try
            db_conn.Close()
        Catch ex As Exception

        End Try
        
        ' Runs even when Close threw, so the reference is always dropped.
        db_conn = Nothing
    End Sub

    ''' <summary>
    ''' Builds and runs the item list for one page and one equipment slot bit. Each returned row is
    ''' a group of item variants with iname, icon, min_aoid, min_ql, max_aoid and max_ql. The reader
    ''' stays open on db_conn and the caller must read and close it. An exception shows a message
    ''' box and returns Nothing.
    ''' </summary>
    Function getPageBySlot(ByVal l_page As String, ByVal l_slot As Integer) As SQLiteDataReader
        Dim db_command As SQLiteCommand
        Dim sSQL As String = ""

        Try
            db_command = db_conn.CreateCommand
            ' Armor query. The innermost level computes one fingerprint row per item, the middle
            ' level merges items with equal fingerprints and label, and the outer level picks the
            ' representative aoids and the display name.
            If l_page = "Armor" Then
                ' Each scalar subquery returns whichever of the two group end points, min_aoid or
                ' max_aoid, has the group's lowest or highest QL. Example: a group with aoids 500
                ' (QL 1) and 520 (QL 200) gives min_aoid 500 and max_aoid 520. If neither end
                ' point carries that QL, the subquery yields NULL.
                sSQL = "SELECT A.name AS iname, A.icon AS icon, (SELECT Q.aoid FROM tblAO Q WHERE Q.aoid IN (X.min_aoid, X.max_aoid) AND Q.QL = X.min_ql) AS min_aoid, X.min_ql, " &
                        "(SELECT Q.aoid FROM tblAO Q WHERE Q.aoid IN (X.min_aoid, X.max_aoid) AND Q.QL = X.max_ql) AS max_aoid, X.max_ql "
                sSQL &= "FROM ( "
                ' The inner rows join every effect row with every requirement row of an item, and
                ' IRX and IEX sum simple field totals over that product. The middle SELECT then
                ' groups on IRX, IEX and label (the name plus the first 60 description
                ' characters), so items that differ only in QL fall into one group.
                sSQL &= "    SELECT IRX, IEX, name||IFNULL(desc, '') AS label, MIN(aoid) AS min_aoid, MAX(aoid) AS max_aoid, MIN(ql) AS min_ql, MAX(ql) AS max_ql " &
                        "    FROM ( " &
                        "        SELECT " &
                        "          T1.aoid, T1.name, T1.ql, PRINTF('%X', T1.properties) AS props, PRINTF('%X', T1.flags & 4294967295) AS flags, " &
                        "          SUBSTR(T1.description, 1, 60) AS desc,  " &
                        "          T1.islot, SUM(IR.type + IR.attribute) AS IRX, SUM(IE.hook + IE.type + IE.target + IE.value1) AS IEX " &
                        "        FROM tblAO T1 LEFT OUTER JOIN tblItemEffects IE ON IE.aoid = T1.aoid " &
                        "        LEFT OUTER JOIN tblItemReqs IR ON IR.aoid = T1.aoid " &
                        "        WHERE T1.type = 'Armor' "
                ' Keeps items whose islot contains every bit of l_slot. Example: l_slot 1024
                ' matches islot 1024 or 3072, but not 2048. The slot is an Integer, so only digits
                ' are concatenated into the text.
                sSQL &= "        AND (T1.islot & " & l_slot & ") = " & l_slot
                ' Bit 1 of properties must be set, the icon must be non-zero, and several name and
                ' description patterns are excluded. An empty description removes the item unless
                ' its aoid is in the listed set.
                sSQL &= "        AND (T1.properties & 1) = 1 " &
                        "        AND T1.icon <> 0 " &
                        "        AND T1.description NOT LIKE 'Monster_Effect_Equipper%' " &
                        "        AND T1.name NOT LIKE 'Wearable:%' AND T1.name NOT LIKE '%WEAR ITEM%' AND T1.name NOT LIKE '%WEARITEM%' AND T1.name NOT LIKE '%(MONSTER WEAR)%' AND T1.name NOT LIKE '% ITEM'" &
                        "        AND T1.name NOT IN ('Broken Armor','Resistance Item','Dust Brigade Reinforcement Beacon') " &
                        "        AND ( " &
                        "          T1.description <> '' " &
                        "          OR " &
                        "          T1.aoid IN (225379,225380,225381,225382,289966,290221,290223,290224,290225,290226,290227,290228,290229,290230,290231,290232,290233,290234,290235,290276,290277) " &
                        "        ) "
                ' These name exclusions apply only for slot bits 1024 and 4096.
                If l_slot = 1024 Or l_slot = 4096 Then
                    sSQL &= "        AND T1.name <> 'Bracelet of Arul Saba'" &
                            "        AND T1.name NOT LIKE 'Boosted-Graft:%' " &
                            "        AND T1.name NOT LIKE 'Hacked Boosted-Graft:%' " &
                            "        AND T1.name NOT LIKE 'Symbio-Graft:%' " &
                            "        AND T1.name NOT LIKE 'Hacked Symbio-Graft:%' "
                End If
                ' Items with zero flags, any of flag bits 14, 22 or 23, a name containing "Test",
                ' or a requirement row of type 3 on attribute 215 are dropped. The GROUP BY then
                ' folds the joined effect and requirement rows back into one row per item.
                sSQL &= "        AND T1.flags <> 0 " &
                        "        AND (T1.flags & (1<<14)) = 0 " &
                        "        AND (T1.flags & (1<<22)) = 0 " &
                        "        AND (T1.flags & (1<<23)) = 0 " &
                        "        AND T1.name NOT LIKE '%Test%' " &
                        "        AND NOT EXISTS (SELECT 1 FROM tblItemReqs WHERE tblItemReqs.aoid = T1.aoid AND tblItemReqs.type = 3 AND tblItemReqs.attribute = 215) " &
                        "        GROUP BY T1.aoid, T1.name, T1.ql, PRINTF('%X', T1.properties), PRINTF('%X', T1.flags & 4294967295), SUBSTR(T1.description, 1, 60), T1.islot " &
                        "    ) " &
                        "    GROUP BY IRX, IEX, label " &
                        ") X " &
                        "LEFT OUTER JOIN tblAO A ON A.aoid = X.max_aoid "
                ' Sorts by the first output column, the display name taken from the max_aoid row.
                sSQL &= "ORDER BY 1"
            ElseIf l_page = "Weapon" Then
                ' Weapon query with the same three levels. Unlike the armor query, it filters
                ' tblAO first in subquery Y and only then joins effects and requirements.
                sSQL = "SELECT" &
                       "  A.name AS iname, A.icon AS icon," &
                       "  (SELECT Q.aoid FROM tblAO Q WHERE Q.aoid IN (X.min_aoid, X.max_aoid) AND Q.QL = X.min_ql) AS min_aoid, X.min_ql,"
                ' For slot bits 2048 and 4096, a group whose max_aoid is 251243 looks up QL 150
                ' instead of max_ql, and for slot bit 4 aoid 205620 uses QL 260. This changes
                ' which end point is returned as max_aoid for those groups only.
                If l_slot = 2048 Or l_slot = 4096 Then
                    sSQL &= "  (SELECT Q.aoid FROM tblAO Q WHERE Q.aoid IN (X.min_aoid, X.max_aoid) AND Q.QL = (CASE WHEN X.max_aoid = 251243 THEN 150 ELSE X.max_ql END)) AS max_aoid, X.max_ql "
                ElseIf l_slot = 4 Then
                    sSQL &= "  (SELECT Q.aoid FROM tblAO Q WHERE Q.aoid IN (X.min_aoid, X.max_aoid) AND Q.QL = (CASE WHEN X.max_aoid = 205620 THEN 260 ELSE X.max_ql END)) AS max_aoid, X.max_ql "
                Else
                    sSQL &= "  (SELECT Q.aoid FROM tblAO Q WHERE Q.aoid IN (X.min_aoid, X.max_aoid) AND Q.QL = X.max_ql) AS max_aoid, X.max_ql "
                End If
                sSQL &= "FROM ("
                ' Same grouping as the armor query. label is name||IFNULL(desc,''), so a NULL desc
                ' leaves only the name in the label.
                sSQL &= "  SELECT IRX, IEX, name||IFNULL(desc, '') AS label, MIN(aoid) AS min_aoid, MAX(aoid) AS max_aoid, MIN(ql) AS min_ql, MAX(ql) AS max_ql"
                sSQL &= "  FROM ("
                sSQL &= "    SELECT Y.aoid, Y.name, Y.ql, Y.props, Y.flags, Y.desc, Y.islot, SUM(IR.type + IR.attribute) AS IRX, SUM(IE.hook + IE.type + IE.target + IE.value1) AS IEX"
                sSQL &= "    FROM ("
                sSQL &= "        SELECT"
                sSQL &= "          T1.aoid, T1.name, T1.ql, PRINTF('%X', T1.properties) AS props, PRINTF('%X', T1.flags & 4294967295) AS flags, T1.islot,"
                ' For slot bit 128, the first aoid list gets a NULL desc, so those items group by
                ' name and fingerprint only. The second list gets "name (QLn)" as desc, so every
                ' QL forms its own group. Example: aoid 202733 at QL 200 gets desc "<name>
                ' (QL200)".
                If l_slot = 128 Then
                    sSQL &= "          CASE WHEN T1.aoid IN (36783,36782,36777,36785,36784,36787) THEN NULL"
                    sSQL &= "               WHEN T1.aoid IN (202733,202734,202735,202736,202737,202738,151694,151695,151696,151697,151698,151699) THEN T1.name||' (QL'||T1.ql||')'"
                    sSQL &= "               ELSE SUBSTR(T1.description, 1, 60) END AS desc"
                ElseIf l_slot = 512 Or l_slot = 1024 Or l_slot = 2048 Or l_slot = 4096 Or l_slot = 8192 Or l_slot = 16384 Then
                    ' Same treatment as slot 128, with different aoid lists, for slot bits 512 to
                    ' 16384.
                    sSQL &= "          CASE WHEN T1.aoid IN (36779,36778,36786,36780,36781,95520) THEN NULL"
                    sSQL &= "               WHEN T1.aoid IN (151906,152219,151908,151909,151910,151911) THEN T1.name||' (QL'||T1.ql||')'"
                    sSQL &= "               ELSE SUBSTR(T1.description, 1, 60) END AS desc"
                Else
                    sSQL &= "          SUBSTR(T1.description, 1, 60) AS desc"
                End If
                sSQL &= "        FROM tblAO T1"
                sSQL &= "      WHERE T1.type = 'Weapon'"
                ' Same slot-bit containment test as in the armor query.
                sSQL &= "      AND (T1.islot & " & l_slot & ") = " & l_slot
                sSQL &= "      AND (T1.properties & 1) = 1"
                sSQL &= "      AND T1.icon <> 0"
                sSQL &= "      AND T1.description NOT LIKE 'Monster_Effect_Equipper%'"
                sSQL &= "      AND T1.name NOT LIKE 'Wearable:%'"
                sSQL &= "      AND T1.name NOT IN ('Broken Armor','Resistance Item','Dust Brigade Reinforcement Beacon')"
                ' Unlike the armor query, weapons with an empty description are always excluded;
                ' there is no aoid list that keeps them.
                sSQL &= "      AND T1.description <> ''"
                sSQL &= "      AND T1.flags <> 0"
                sSQL &= "      AND T1.name NOT LIKE '%Test%'"
                ' These aoids are removed here and come back through the UNION ALL rows added
                ' below, so each appears only with the fingerprints set there.
                If l_slot = 512 Then
                    sSQL &= "      AND T1.aoid NOT IN (290619,202726,202727,202728,202729,202730,202731)"
                End If
                ' Removed here for the same reason and re-added below with fixed IRX and IEX
                ' values.
                If l_slot = 2048 Or l_slot = 4096 Then
                    sSQL &= "      AND T1.aoid NOT IN (251242,251243,251254)"
                End If
                ' Removed here and re-added by the slot 4 UNION ALL block.
                If l_slot = 4 Then
                    sSQL &= " AND T1.aoid NOT IN (160632,160633,205620) "
                End If
                sSQL &= "    ) Y"
                sSQL &= "    LEFT OUTER JOIN tblItemEffects IE ON IE.aoid = Y.aoid"
                sSQL &= "    LEFT OUTER JOIN tblItemReqs IR ON IR.aoid = Y.aoid"
                ' One row per filtered weapon, with IRX and IEX summed over its joined requirement
                ' and effect rows.
                sSQL &= "    GROUP BY Y.aoid, name, ql, props, flags, desc, islot"
                ' The UNION ALL branches must supply the same nine columns in the same order as
                ' the SELECT over Y, because the middle level groups both together.
                If l_slot = 512 Then
                    ' center injection shown twice
                    sSQL &= "    UNION ALL"
                    ' IRX is the QL and IEX the aoid, so rows with different aoids never share IRX
                    ' and IEX and each stays a group of its own. desc is NULL, so the label is
                    ' just the name.
                    sSQL &= "    SELECT Y.aoid, Y.name, Y.ql, PRINTF('%X', Y.properties) AS props, PRINTF('%X', Y.flags & 4294967295) AS flags, NULL AS desc, Y.islot, Y.QL AS IRX, Y.aoid AS IEX"
                    sSQL &= "    FROM tblAO Y WHERE Y.aoid IN (290619,202726,202727,202728,202729,202730,202731) AND (Y.islot & 512) = 512"
                End If
                If l_slot = 2048 Or l_slot = 4096 Then
                    ' accelerators shown twice
                    sSQL &= "        UNION ALL"
                    ' Fixed IRX/IEX pairs decide which of these rows group together: rows with
                    ' 998/999 can merge with each other, rows with 997/999 with each other, and
                    ' only if their labels (name twice, since desc is the name) also match.
                    sSQL &= "        SELECT Y.aoid, Y.name, Y.ql, PRINTF('%X', Y.properties) AS props, PRINTF('%X', Y.flags & 4294967295) AS flags, Y.name AS desc, Y.islot, 998 AS IRX, 999 AS IEX"
                    sSQL &= "        FROM tblAO Y WHERE Y.aoid IN (251242) AND (Y.islot & " & l_slot & ") = " & l_slot
                    sSQL &= "        UNION ALL"
                    ' aoid 251243 enters twice: once here with its QL lowered by one under 998,
                    ' and once below with its real QL under 997, so it can appear in two different
                    ' groups.
                    sSQL &= "        SELECT Y.aoid, Y.name, Y.ql - 1, PRINTF('%X', Y.properties) AS props, PRINTF('%X', Y.flags & 4294967295) AS flags, Y.name AS desc, Y.islot, 998 AS IRX, 999 AS IEX"
                    sSQL &= "        FROM tblAO Y WHERE Y.aoid IN (251243) AND (Y.islot & " & l_slot & ") = " & l_slot
                    sSQL &= "        UNION ALL"
                    sSQL &= "        SELECT Y.aoid, Y.name, Y.ql, PRINTF('%X', Y.properties) AS props, PRINTF('%X', Y.flags & 4294967295) AS flags, Y.name AS desc, Y.islot, 997 AS IRX, 999 AS IEX"
                    sSQL &= "        FROM tblAO Y WHERE Y.aoid IN (251243) AND (Y.islot & " & l_slot & ") = " & l_slot
                    sSQL &= "        UNION ALL"
                    sSQL &= "        SELECT Y.aoid, Y.name, Y.ql, PRINTF('%X', Y.properties) AS props, PRINTF('%X', Y.flags & 4294967295) AS flags, Y.name AS desc, Y.islot, 997 AS IRX, 999 AS IEX"
                    sSQL &= "        FROM tblAO Y WHERE Y.aoid IN (251254) AND (Y.islot & " & l_slot & ") = " & l_slot
                End If
                ' Same pattern as the accelerator rows: 205620 is added once with ql - 1 under IRX
                ' 998 and once with its own QL under 997, alongside 160632 and 160633.
                If l_slot = 4 Then
                    ' reinforced nano projector shown twice
                    sSQL &= "        UNION ALL"
                    sSQL &= "        SELECT Y.aoid, Y.name, Y.ql, PRINTF('%X', Y.properties) AS props, PRINTF('%X', Y.flags & 4294967295) AS flags, Y.name AS desc, Y.islot, 998 AS IRX, 999 AS IEX"
                    sSQL &= "        FROM tblAO Y WHERE Y.aoid IN (160632) AND (Y.islot & " & l_slot & ") = " & l_slot
                    sSQL &= "        UNION ALL"
                    sSQL &= "        SELECT Y.aoid, Y.name, Y.ql - 1, PRINTF('%X', Y.properties) AS props, PRINTF('%X', Y.flags & 4294967295) AS flags, Y.name AS desc, Y.islot, 998 AS IRX, 999 AS IEX"
                    sSQL &= "        FROM tblAO Y WHERE Y.aoid IN (205620) AND (Y.islot & " & l_slot & ") = " & l_slot
                    sSQL &= "        UNION ALL"
                    sSQL &= "        SELECT Y.aoid, Y.name, Y.ql, PRINTF('%X', Y.properties) AS props, PRINTF('%X', Y.flags & 4294967295) AS flags, Y.name AS desc, Y.islot, 997 AS IRX, 999 AS IEX"
                    sSQL &= "        FROM tblAO Y WHERE Y.aoid IN (205620) AND (Y.islot & " & l_slot & ") = " & l_slot
                    sSQL &= "        UNION ALL"
                    sSQL &= "        SELECT Y.aoid, Y.name, Y.ql, PRINTF('%X', Y.properties) AS props, PRINTF('%X', Y.flags & 4294967295) AS flags, Y.name AS desc, Y.islot, 997 AS IRX, 999 AS IEX"
                    sSQL &= "        FROM tblAO Y WHERE Y.aoid IN (160633) AND (Y.islot & " & l_slot & ") = " & l_slot
                End If
                sSQL &= "  )"
                ' Groups the union of normal and added rows. min_aoid and max_aoid are the lowest
                ' and highest aoid in each group, not necessarily the rows with the lowest and
                ' highest QL.
                sSQL &= "  GROUP BY IRX, IEX, label "
                sSQL &= ") X "
                ' The outer join takes name and icon from the group's highest aoid.
                sSQL &= "LEFT OUTER JOIN tblAO A ON A.aoid = X.max_aoid "
                sSQL &= "ORDER BY 1"
            ElseIf l_page = "Implant" Then
                ' Implants and spirits are simply grouped by name and icon. MIN(aoid) and MIN(ql)
                ' are separate aggregates and can come from different rows.
                sSQL = "SELECT name AS iname, icon, MIN(aoid) AS min_aoid, MIN(ql) AS min_ql, MAX(aoid) AS max_aoid, MAX(ql) AS max_ql"
                ' Only implants above aoid 220250 and spirits above 216000 are listed.
                sSQL &= " FROM tblAO WHERE ((type = 'Implant' AND aoid > 220250) OR (type = 'Spirit' AND aoid > 216000))"
                sSQL &= " AND (islot & " & l_slot & ") = " & l_slot & " AND (properties & 1) = 1 AND icon <> 0"
                sSQL &= " AND description <> '' AND description NOT LIKE 'Monster_Effect_Equipper%' AND name NOT LIKE 'Wearable:%' AND name NOT LIKE 'Boss Modifier Item%'"
                ' Same requirement exclusion (type 3, attribute 215) as the armor query.
                sSQL &= " AND NOT EXISTS (SELECT 1 FROM tblItemReqs WHERE tblItemReqs.aoid = tblAO.aoid AND tblItemReqs.type = 3 AND tblItemReqs.attribute = 215)"
                sSQL &= " GROUP BY iname, icon"
                ' Sorted by name, then by the lowest QL (column 4).
                sSQL &= " ORDER BY 1, 4"
            Else
                ' After the message the method still goes on and runs the empty sSQL.
                MsgBox("Bad Page Parameter!", , "Error")
            End If

            ' The reader stays tied to db_command on db_conn; the caller owns it and must close
            ' it.
            db_command.CommandText = sSQL
            Return db_command.ExecuteReader
        Catch ex As Exception
            MsgBox("Exception! <" & ex.Message & ">", , "Error")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lists every distinct cluster name recorded in tblImplantHelper for one slot, one cluster per
    ''' row. Returns Nothing on failure.
    ''' </summary>
    Function getClustersBySlot(ByVal l_slot As Integer) As SQLiteDataReader
        Dim db_command As SQLiteCommand

        Try
            db_command = db_conn.CreateCommand
            ' Each branch fills one of the three columns and puts 'Empty' in the other two.
            ' Example: slot 2 with shiny "A" and bright "B" yields ('A','Empty','Empty') and
            ' ('Empty','B','Empty'). The UNION ALL keeps a name once per column it occurs in, and
            ' the final ORDER BY sorts the combined rows.
            db_command.CommandText = "SELECT DISTINCT shiny_cluster, 'Empty', 'Empty' FROM tblImplantHelper " & _
                                     "WHERE shiny_cluster <> 'Empty' AND slot = " & CStr(l_slot) & _
                                     " UNION ALL SELECT DISTINCT 'Empty', bright_cluster, 'Empty' FROM tblImplantHelper " & _
                                     "WHERE bright_cluster <> 'Empty' AND slot = " & CStr(l_slot) & _
                                     " UNION ALL SELECT DISTINCT 'Empty', 'Empty', faded_cluster FROM tblImplantHelper " & _
                                     "WHERE faded_cluster <> 'Empty' AND slot = " & CStr(l_slot) & _
                                     " ORDER BY 1,2,3 "
            Return db_command.ExecuteReader()
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns matching symbiant and spirit names as one string of "name (QLn)" entries joined by
    ''' "#", ordered by QL and then name. Returns "" when nothing matches and Nothing when the query
    ''' fails.
    ''' </summary>
    Function getSymbsAndSpiritsBySlotAndProf(ByVal slot_id As Integer, ByVal prof_id As Integer) As String
        Dim db_command As SQLiteCommand
        Dim db_reader As SQLiteDataReader
        ' Stays 99 when prof_id is not found in profLookup. The query then compares requirement
        ' values with 99, so normally only the fixed aoid list can match.
        Dim prof_id_int As Integer = 99
        Dim slot_id_int As Integer
        Dim additional_slot As String

        Dim iname As String
        Dim l_ql As Integer
        Dim sSQL As String
        Dim names As String = ""

        'convert product profession into internally used method of professionID
        For i = 0 To profLookup.GetUpperBound(0)
            ' The position of prof_id within profLookup is the value compared with requirement
            ' attribute 60 below.
            If profLookup(i) = prof_id Then
                prof_id_int = i
                Exit For
            End If
        Next
        'convert slot into integer
        slot_id_int = 2 ^ (slot_id + 1)
        Try
            db_command = db_conn.CreateCommand

            ' left select:
            ' all stat boni symbiants of rare and higher quality and
            ' all non-stat boni symbiants from nightmare 9 onwards plus 34/23 nano
            sSQL = "SELECT DISTINCT tblAO.name AS name, tblAO.ql AS ql " &
                   "FROM tblAO, tblItemReqs " &
                   "WHERE ( " &
                   " (tblAO.type = 'Implant' AND tblAO.aoid > 220250) " &
                   " OR " &
                   " (tblAO.type = 'Spirit' AND tblAO.aoid > 216000) " &
                   " OR " &
                   " (tblAO.type = 'Implant' AND tblAO.aoid > 219124 AND tblAO.aoid < 219141) " &
                   " OR " &
                   "  (tblAO.aoid IN (204650,204651,204649,204647,158787,206246,204613,158764,154408,152032))" &
                   ") " &
                   "AND tblItemReqs.aoid = tblAO.aoid " &
                   "AND ( " &
                   " (tblItemReqs.attribute = 60 AND tblItemReqs.value = " & CStr(prof_id_int) & ") " &
                   " OR " &
                   "  (tblAO.aoid IN (204650,204651,204649,204647,158787,206246,204613,158764,154408,152032))" &
                   ") " &
                   " AND tblAO.islot = " & CStr(slot_id_int)

            ' offsets and prediction availability for vectors
            If slot_id = 5 Then
                ' For slot_id 5 one extra row is appended: aoid 260763 when the profession index
                ' is 15, otherwise 260764. It is UNION ALL, so it may duplicate a row from the
                ' first part.
                If prof_id_int = 15 Then
                    additional_slot = " UNION ALL SELECT tblAO.name AS name, tblAO.ql AS ql FROM tblAO WHERE tblAO.aoid = 260763"
                Else
                    additional_slot = " UNION ALL SELECT tblAO.name AS name, tblAO.ql AS ql FROM tblAO WHERE tblAO.aoid = 260764"
                End If
                sSQL &= additional_slot
            End If

            ' The ORDER BY applies to the whole compound query: QL first (column 2), then name.
            sSQL &= " ORDER BY 2, 1"

            db_command.CommandText = sSQL
            db_reader = db_command.ExecuteReader()

            ' Example: rows ("Alpha", 100) and ("Beta", 150) build "#Alpha (QL100)#Beta (QL150)".
            Do While db_reader.Read()
                iname = db_reader.Item("name").ToString
                l_ql = db_reader.GetInt32(1)
                names &= "#" & iname & " (QL" & CStr(l_ql) & ")"
            Loop

            ' Drops the leading "#" from the example above. An empty result stays "".
            If names.Length > 0 Then
                names = names.Substring(1)
            End If

        Catch ex As Exception
            ' On failure the result is Nothing, not "", so callers have to handle both.
            Return Nothing
        End Try

        Return names
    End Function

    ''' <summary>
    ''' Opens a reader over the requirements of one item, limited to types 6 and 8 and excluding
    ''' operator 32, in their stored sequence order. Returns Nothing on failure.
    ''' </summary>
    Function getReqs(ByVal l_aoid As Integer) As SQLiteDataReader
        Dim db_command As SQLiteCommand

        Try
            db_command = db_conn.CreateCommand

            db_command.CommandText = "SELECT attribute, value, operator, op_modifier FROM tblItemReqs WHERE type IN (6, 8) AND operator <> 32 AND aoid = " & _
                                     l_aoid & " ORDER BY sequence"

            Return db_command.ExecuteReader

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Copies the reader's four columns into a 4 x n array. Index 0 holds the attribute, 1 the
    ''' value, 2 the operator and 3 op_modifier, and the second index runs over the requirements in
    ''' reader order.
    ''' </summary>
    Function reqsToArray(ByRef db_reqs As SQLiteDataReader) As Integer(,)
        ' Room for 41 requirements (indices 0 to 40). A 41st index would be out of range and raise
        ' an exception here, which is not caught in this function.
        Dim reqArray(3, 40) As Integer
        Dim n_reqs As Integer

        n_reqs = 0
        Do While db_reqs.Read()
            reqArray(0, n_reqs) = db_reqs.GetInt32(0)
            reqArray(1, n_reqs) = db_reqs.GetInt32(1)
            reqArray(2, n_reqs) = db_reqs.GetInt32(2)
            reqArray(3, n_reqs) = db_reqs.GetInt32(3)
            n_reqs += 1
        Loop

        ' Trims the second dimension to the rows actually read. Example: 3 requirements give an
        ' array of size (3, 2). With no rows the upper bound becomes -1, an empty dimension.
        ReDim Preserve reqArray(3, n_reqs - 1)

        reqsToArray = reqArray
    End Function

    ''' <summary>
    ''' Fetches an item's requirements with getReqs and hands the reader to reqsToArray. The reader
    ''' is not closed here.
    ''' </summary>
    Function getRequirements(ByVal aoid As Integer) As Integer(,)
        Dim db_reqs As SQLiteDataReader

        ' This preallocated array is immediately replaced by the one reqsToArray returns.
        getRequirements = New Integer(3, 40) {}
        db_reqs = getReqs(aoid)
        getRequirements = reqsToArray(db_reqs)
    End Function

    ''' <summary>
    ''' Returns the aoid of the first symbiant or spirit with exactly this name, or -1 when none
    ''' matches or the query fails. The id filter is the same one getSymbsAndSpiritsBySlotAndProf
    ''' uses, so names that function returns can be resolved here.
    ''' </summary>
    Function symbGetAOIDByName(ByRef name As String) As Integer
        Dim db_reader As SQLiteDataReader
        Dim symb_command As SQLiteCommand

        Try
            symb_command = db_conn.CreateCommand

            ' match to avoid multiple return
            symb_command.CommandText = "SELECT aoid FROM tblAO " &
                                       "WHERE ((tblAO.type = 'Implant' AND tblAO.aoid > 220250) " &
                                       "OR (tblAO.type = 'Spirit' AND tblAO.aoid > 216000) " &
                                       "OR (tblAO.type = 'Implant' AND tblAO.aoid > 219124 AND tblAO.aoid < 219141) " &
                                       "OR (tblAO.aoid IN (204650,204651,204649,204647,158787,206246,204613,158764,154408,152032))) " &
                                       "AND name = '" & name.Replace("'", "''") & "'"

            db_reader = symb_command.ExecuteReader

            If db_reader.Read() Then
                ' The aoid comes back as text and is converted to the Integer return type
                ' implicitly.
                Return db_reader.Item("aoid").ToString
            Else
                Return -1
            End If

        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the QL of an item, or -1 for an unknown aoid or a failed query.
    ''' </summary>
    Function getQL(ByVal aoid As Integer) As Integer
        Dim db_command As SQLiteCommand
        Dim db_reader As SQLiteDataReader

        Try
            db_command = db_conn.CreateCommand

            db_command.CommandText = "SELECT ql FROM tblAO WHERE aoid = " & CStr(aoid)
            db_reader = db_command.ExecuteReader

            If db_reader.Read() Then
                Return db_reader.Item("ql").ToString
            Else
                Return -1
            End If

        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the icon id of an item, or -1 for an unknown aoid or a failed query.
    ''' </summary>
    Function getIcon(ByVal aoid As Integer) As Integer
        Dim db_command As SQLiteCommand
        Dim db_reader As SQLiteDataReader

        Try
            db_command = db_conn.CreateCommand

            db_command.CommandText = "SELECT icon FROM tblAO WHERE aoid = " & CStr(aoid)
            db_reader = db_command.ExecuteReader

            If db_reader.Read() Then
                Return db_reader.Item("icon").ToString
            Else
                Return -1
            End If

        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the item name, or "" for an unknown aoid or a failed query. findMatchingAOID treats
    ''' "" as not found.
    ''' </summary>
    Function getName(ByVal aoid As Integer) As String
        Dim db_command As SQLiteCommand
        Dim db_reader As SQLiteDataReader

        Try
            db_command = db_conn.CreateCommand

            db_command.CommandText = "SELECT name FROM tblAO WHERE aoid = " & CStr(aoid)
            db_reader = db_command.ExecuteReader

            If db_reader.Read() Then
                Return db_reader.Item("name").ToString
            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the type column, such as "Armor" or "Weapon", which is the same value getPageBySlot
    ''' takes as its page. Returns "" when the aoid is unknown.
    ''' </summary>
    Function getPage(ByVal aoid As Integer) As String
        Dim db_command As SQLiteCommand
        Dim db_reader As SQLiteDataReader

        Try
            db_command = db_conn.CreateCommand

            db_command.CommandText = "SELECT type FROM tblAO WHERE aoid = " & CStr(aoid)
            db_reader = db_command.ExecuteReader

            If db_reader.Read() Then
                Return db_reader.Item("type").ToString
            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns another aoid of the same type with the same name, or for armor also with the
    ''' upgraded name form. Returns 0 when the aoid is unknown, nothing matches, or the query fails.
    ''' </summary>
    Function findMatchingAOID(ByVal l_aoid As Integer) As Integer
        Dim db_command As SQLiteCommand
        Dim db_reader As SQLiteDataReader
        Dim name_alt As String = ""
        Dim name As String = getName(l_aoid)
        Dim page As String = getPage(l_aoid)

        If name <> "" And page <> "" Then

            If page = "Armor" Then
                ' The substitutions run in sequence on the whole name. Example: "Worn Armor"
                ' becomes "High-Quality Armor", and "Superior Armor" becomes "Armor". For other
                ' pages name_alt stays "".
                name_alt = Replace(Replace(Replace(Replace(Replace(Replace(name, "Battered ", "Enhanced "), "Inferior ", "Flawless "), "Worn ", "High-Quality "), "Recruit-Issue ", "Assault-Issue "), "Basic ", "Augmented "), "Superior ", "")
            End If

            ' Quotes are doubled for the SQL literals. page comes from the database and is
            ' inserted without this step.
            name = Replace(name, "'", "''")
            name_alt = Replace(name_alt, "'", "''")

            Try
                db_command = db_conn.CreateCommand

                If page = "Armor" Then
                    ' The current aoid is excluded, so an item whose name is unchanged by the
                    ' substitutions does not match itself.
                    db_command.CommandText = "SELECT aoid FROM tblAO WHERE type = '" & page & "' AND (name = '" & name & "' OR name = '" & name_alt & "') AND aoid <> " & l_aoid
                Else
                    db_command.CommandText = "SELECT aoid FROM tblAO WHERE type = '" & page & "' AND name = '" & name & "' AND aoid <> " & l_aoid
                End If

                db_reader = db_command.ExecuteReader

                If Not db_reader.Read() Then
                    Return 0
                End If

                ' Only the first row is used; without ORDER BY, which match that is follows the
                ' database's row order. The text value is converted implicitly to Integer.
                Return db_reader.GetValues().Item("aoid").ToString

            Catch ex As Exception
                Return 0
            End Try
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns "skill=value" pairs joined by commas, for example "100=5,S120=3", where S marks a
    ''' type 183 effect. With convert set, value1 is first mapped through objSkillDict. mod_type 1
    ''' reads hook 14 effects and, unlike 2 and 3, also accepts skill 391. mod_type 2 reads hook 0
    ''' effects of types 20, 22 and 53. mod_type 3 reads hook 26 type 53 effects plus hook 0 type
    ''' 183 effects. Any failure gives "".
    ''' </summary>
    ''' <summary>
    ''' The mod_type of getStrModifiersByType for the on-use (hook 0) effects.
    ''' </summary>
    Public Enum EffectTypes
        Deltas = 2
    End Enum

    Function getStrModifiersByType(ByVal aoid As Integer, ByVal mod_type As Integer, Optional ByVal convert As Boolean = True) As String
        Dim db_command As SQLiteCommand
        Dim db_reader As SQLiteDataReader
        Dim value2 As Integer
        Dim result As String = ""
        Dim value1 As Integer
        Dim effect_type As Integer
        Dim isImp As Integer

        Try
            db_command = db_conn.CreateCommand

            ' All three mod_type queries share the same value1 skill list, and only mod_type 1
            ' also admits 391. DISTINCT removes repeated (value1, value2, type) rows of the same
            ' item.
            If mod_type = 1 Then
                ' greater than alien 1
                db_command.CommandText = "SELECT DISTINCT value1, value2, type FROM tblItemEffects WHERE hook = 14 AND type = 53 AND " &
                                         "(value1 IN (1, 181, 216, 217, 219, 221, 233, 234, 311, 343, 364, 379, 391, 482, 483, 536) " &
                                         "OR value1 BETWEEN 16 AND 21 " &
                                         "OR value1 BETWEEN 90 AND 97 " &
                                         "OR value1 BETWEEN 100 AND 168 " &
                                         "OR value1 BETWEEN 205 AND 208 " &
                                         "OR value1 BETWEEN 225 AND 231 " &
                                         "OR value1 BETWEEN 276 AND 282 " &
                                         "OR value1 BETWEEN 316 AND 319 " &
                                         "OR value1 BETWEEN 380 AND 383 " &
                                         "OR value1 BETWEEN 475 AND 480 " &
                                         ") " &
                                         "AND aoid = " & CStr(aoid)
            ElseIf mod_type = 2 Then
                ' weapon skill
                db_command.CommandText = "SELECT DISTINCT value1, value2, type FROM tblItemEffects WHERE hook = 0 AND type IN (20, 22, 53) AND " &
                                         "(value1 IN (1, 181, 216, 217, 219, 221, 233, 234, 311, 343, 364, 379, 482, 483, 536) " &
                                         "OR value1 BETWEEN 16 AND 21 " &
                                         "OR value1 BETWEEN 90 AND 97 " &
                                         "OR value1 BETWEEN 100 AND 168 " &
                                         "OR value1 BETWEEN 205 AND 208 " &
                                         "OR value1 BETWEEN 225 AND 231 " &
                                         "OR value1 BETWEEN 276 AND 282 " &
                                         "OR value1 BETWEEN 316 AND 319 " &
                                         "OR value1 BETWEEN 380 AND 383 " &
                                         "OR value1 BETWEEN 475 AND 480 " &
                                         ") " &
                                         "AND aoid = " & CStr(aoid)
            ElseIf mod_type = 3 Then
                ' skill lock + SH
                db_command.CommandText = "SELECT DISTINCT value1, value2, type FROM tblItemEffects WHERE ((hook = 26 AND type = 53) OR (hook = 0 AND type = 183)) AND " &
                                         "(value1 IN (1, 181, 216, 217, 219, 221, 233, 234, 311, 343, 364, 379, 482, 483, 536) " &
                                         "OR value1 BETWEEN 16 AND 21 " &
                                         "OR value1 BETWEEN 90 AND 97 " &
                                         "OR value1 BETWEEN 100 AND 168 " &
                                         "OR value1 BETWEEN 205 AND 208 " &
                                         "OR value1 BETWEEN 225 AND 231 " &
                                         "OR value1 BETWEEN 276 AND 282 " &
                                         "OR value1 BETWEEN 316 AND 319 " &
                                         "OR value1 BETWEEN 380 AND 383 " &
                                         "OR value1 BETWEEN 475 AND 480 " &
                                         ") " &
                                         "AND aoid = " & CStr(aoid)
            Else
                db_command.CommandText = ""
            End If

            ' For any mod_type other than 1, 2 or 3, the command text here is empty.
            db_reader = db_command.ExecuteReader

            result = ""
            Do While db_reader.Read()
                effect_type = db_reader.Item("type").ToString
                ' Type 183 effects are marked with an "S" prefix in the output; all other effect
                ' types have no prefix.
                If effect_type = 183 Then
                    ' SH
                    isImp = 1
                Else
                    isImp = 0
                End If
                ' With convert, the skill id is translated through objSkillDict before output.
                ' Without it, the raw value1 is written.
                If convert Then
                    value1 = objSkillDict.Find_AOSID_From_AOInternalID(db_reader.Item("value1").ToString)
                Else
                    value1 = db_reader.Item("value1").ToString
                End If
                value2 = db_reader.GetInt32(1)
                ' Example: value1 100 with value2 5, then a type 183 row with value1 120 and
                ' value2 3, build ",100=5,S120=3".
                result &= "," & If(isImp = 1, "S", "") & value1 & "=" & value2
            Loop

            ' Removes the leading comma. With no rows the result stays "".
            If result = "" Then
                Return result
            Else
                Return result.Substring(1)
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the value2 of the first hook 14, type 53 effect that changes skillid on the item, or
    ''' -1 on failure.
    ''' </summary>
    Function getSpecificModifier(ByVal aoid As Integer, ByVal skillid As Integer) As Integer
        Dim db_command As SQLiteCommand
        Dim db_reader As SQLiteDataReader
        Dim value2 As Integer

        Try
            db_command = db_conn.CreateCommand

            db_command.CommandText = "SELECT DISTINCT value2 FROM tblItemEffects WHERE hook = 14 AND type = 53 AND " &
                                     "value1 = " & CStr(skillid) & " " &
                                     "AND aoid = " & CStr(aoid)
            db_reader = db_command.ExecuteReader

            ' When nothing matches, Read returns False and GetInt32 throws, which the Catch turns
            ' into -1.
            db_reader.Read()

            value2 = db_reader.GetInt32(0)

            Return value2

        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' COUNT(*) returns exactly one row for any existing table, so the test is whether the SELECT
    ''' runs at all. A missing table raises an error and gives False.
    ''' </summary>
    Function checkTableExists(ByRef name As String) As Boolean
        Dim db_command As SQLiteCommand
        Dim db_reader As System.Data.SQLite.SQLiteDataReader

        Try
            db_command = db_conn.CreateCommand
            ' name is inserted into the SQL as written, so it must be a plain table name.
            db_command.CommandText = "SELECT COUNT(*) FROM " & name
            db_reader = db_command.ExecuteReader()
            If db_reader.Read Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True only when the table exists and has at least one row. A missing table goes through the
    ''' Catch and gives False.
    ''' </summary>
    Function checkTablePopulated(ByRef name As String) As Boolean
        Dim db_command As SQLiteCommand
        Dim db_reader As System.Data.SQLite.SQLiteDataReader

        Try
            db_command = db_conn.CreateCommand
            db_command.CommandText = "SELECT COUNT(*) AS n FROM " & name
            db_reader = db_command.ExecuteReader()
            If db_reader.Read Then
                If CInt(db_reader.Item("n").ToString) > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates the helper table with one aoid column for each of QL 1, 200, 201 and 300, the three
    ''' cluster names, and the slot. Returns False if the table already exists or creation fails.
    ''' </summary>
    Function createImpAndClusterTable() As Boolean
        Dim sSQL As String = "CREATE TABLE tblImplantHelper (" & _
                             "  [aoid_ql001] INTEGER, " & _
                             "  [aoid_ql200] INTEGER, " & _
                             "  [aoid_ql201] INTEGER, " & _
                             "  [aoid_ql300] INTEGER, " & _
                             "  [faded_cluster] VARCHAR(64), " & _
                             "  [bright_cluster] VARCHAR(64), " & _
                             "  [shiny_cluster] VARCHAR(64), " & _
                             "  [slot] INTEGER)"

        Return ExecuteNonQuery(sSQL)
    End Function

    ''' <summary>
    ''' Fills tblImplantHelper with one row per cluster combination, merging implants of different
    ''' QL that share faded, bright and shiny clusters. Expects the table to exist and be empty,
    ''' because findByClusters reads rows written earlier in the same run.
    ''' </summary>
    Sub initImplantHelperTable()
        Dim db_command As SQLiteCommand
        Dim db_reader As SQLiteDataReader

        Dim db_cmd_hlp As SQLiteCommand
        Dim db_cmd_read As SQLiteCommand
        Dim db_reader_read As SQLiteDataReader
        Dim cluster_result As String
        Dim id_ql001 As Integer
        Dim id_ql200 As Integer
        Dim id_ql201 As Integer
        Dim id_ql300 As Integer
        Dim impl_name As String
        Dim impl_aoid As Integer
        Dim impl_ql As Integer
        Dim impl_slot As Integer
        Dim impl_desc As String
        Dim faded As String
        Dim bright As String
        Dim shiny As String
        Dim strArray() As String
        Dim id_list() As String

        Dim l_where As String = ""
        Dim l_set As String = ""

        Dim impl_count As Integer

        'retrieve number of implants needed to process
        db_command = db_conn.CreateCommand
        db_cmd_hlp = db_conn.CreateCommand
        db_cmd_read = db_conn.CreateCommand
        ' This count only sets the progress bar maximum. It uses a different filter from the main
        ' query below, so the two counts need not agree.
        db_cmd_read.CommandText = "SELECT COUNT(*) AS i_count FROM tblAO WHERE type = 'Implant' AND description LIKE 'This%contains % augmentation(s).%'"
        db_reader_read = db_cmd_read.ExecuteReader()
        If db_reader_read.Read() Then
            impl_count = db_reader_read.Item("i_count").ToString
        Else
            ' Without a count row the whole application is ended by the End statement that
            ' follows.
            MsgBox("An error occured during the inisialisation of the implant database", MsgBoxStyle.Critical, My.Application.Info.Title)
            End
        End If
        ' The count reader is closed before the main reader opens on the same connection.
        db_reader_read.Close()
        Dim frmProgress = New aosInitProgress
        frmProgress.AOSInitMax = impl_count
        frmProgress.Show(modMain.fmMain)
        frmProgress.Refresh()
        'withdraw all implants into memory and create helper table entries
        db_cmd_hlp.CommandText = "BEGIN TRANSACTION"
        db_cmd_hlp.ExecuteNonQuery()
        ' The description is stripped of the item name and of " Nano-Cluster" / " NanoCluster",
        ' then cut so that it starts at character 36. This leaves three lines with the cluster
        ' names. Sorting by slot, name and QL makes the lower QL of a name come first.
        db_command.CommandText = "SELECT aoid, name, ql, islot, SUBSTR(REPLACE(REPLACE(REPLACE(tblAO.description, tblAO.name, ''), ' Nano-Cluster', ''), ' NanoCluster', ''), 36) AS description " &
                                 " FROM tblAO WHERE type = 'Implant' AND flags = 515 " &
                                 " AND EXISTS (SELECT 1 FROM tblItemreqs WHERE tblItemreqs.aoid = tblAO.aoid) " &
                                 " ORDER BY 4, 2, 3"
        db_reader = db_command.ExecuteReader()
        Do While db_reader.Read()
            impl_aoid = db_reader.Item("aoid").ToString
            impl_name = db_reader.Item("name").ToString
            impl_ql = db_reader.Item("ql").ToString
            impl_slot = db_reader.Item("islot").ToString
            impl_desc = db_reader.Item("description").ToString
            id_ql001 = 0
            id_ql200 = 0
            id_ql201 = 0
            id_ql300 = 0
            ' Only QL 1, 200, 201 and 300 fill a column. An implant of any other QL keeps all four
            ' ids at 0.
            If impl_ql = 1 Then
                id_ql001 = impl_aoid
            ElseIf impl_ql = 200 Then
                id_ql200 = impl_aoid
            ElseIf impl_ql = 201 Then
                id_ql201 = impl_aoid
            ElseIf impl_ql = 300 Then
                id_ql300 = impl_aoid
            End If
            ' Lines are split on LF only; any CR left at the end of a line is removed by Trim
            ' below.
            strArray = Split(impl_desc, vbLf)
            ' Fixed prefixes of 7, 8 and 9 characters are cut from the three lines. A description
            ' with fewer than three lines, or with a line shorter than its prefix, is skipped like
            ' a failed insert, so the transaction is still committed.
            Try
                faded = strArray(0).Substring(7).Trim()
                bright = strArray(1).Substring(8).Trim()
                shiny = strArray(2).Substring(9).Trim()
            Catch ex As Exception
                frmProgress.AOSInitStep()
                Continue Do
            End Try

            ' Cluster names are stored in the internal naming of objSkillDict, so later lookups
            ' must pass names in that form.
            faded = objSkillDict.Find_AOInternalName_From_AOClusterName(faded)
            bright = objSkillDict.Find_AOInternalName_From_AOClusterName(bright)
            shiny = objSkillDict.Find_AOInternalName_From_AOClusterName(shiny)

            ' The lookup ignores slot and matches only the three clusters, so the first row with
            ' these clusters is reused whatever its slot.
            cluster_result = findByClusters(shiny, bright, faded)
            ' db_cmd_hlp is reused for every row, so parameters from the previous insert are
            ' removed first.
            db_cmd_hlp.Parameters.Clear()
            ' New combination: insert a row holding only this implant's QL id. An implant with an
            ' unsupported QL is inserted with four zero ids.
            If cluster_result = "NOMATCH" Then
                db_cmd_hlp.CommandText = "INSERT INTO tblImplantHelper VALUES (" & _
                                         id_ql001.ToString & "," & _
                                         id_ql200.ToString & "," & _
                                         id_ql201.ToString & "," & _
                                         id_ql300.ToString & "," & _
                                         "@faded," & _
                                         "@bright," & _
                                         "@shiny," & _
                                         impl_slot.ToString & ")"
                db_cmd_hlp.Parameters.AddWithValue("@faded", faded)
                db_cmd_hlp.Parameters.AddWithValue("@bright", bright)
                db_cmd_hlp.Parameters.AddWithValue("@shiny", shiny)
            Else
                ' Existing combination: the found row's four ids come back as
                ' "ql001#ql200#ql201#ql300". Example: "1000#0#0#0" for a row that so far holds
                ' only a QL 1 aoid.
                id_list = Split(cluster_result, "#")
                ' Cleared for each row: with no id to match or no QL column to write, the UPDATE
                ' is left incomplete and fails, so the row is skipped below.
                l_where = ""
                l_set = ""
                ' set which Impant QL...
                If id_list(0) <> "0" Then
                    l_where = "aoid_ql001 = " & id_list(0)
                ElseIf id_list(1) <> "0" Then
                    l_where = "aoid_ql200 = " & id_list(1)
                ElseIf id_list(2) <> "0" Then
                    l_where = "aoid_ql201 = " & id_list(2)
                ElseIf id_list(3) <> "0" Then
                    l_where = "aoid_ql300 = " & id_list(3)
                End If
                ' set which column 
                If id_ql001 <> 0 Then
                    l_set = "aoid_ql001 = " & id_ql001.ToString
                ElseIf id_ql200 <> 0 Then
                    l_set = "aoid_ql200 = " & id_ql200.ToString
                ElseIf id_ql201 <> 0 Then
                    l_set = "aoid_ql201 = " & id_ql201.ToString
                ElseIf id_ql300 <> 0 Then
                    l_set = "aoid_ql300 = " & id_ql300.ToString
                End If

                ' No parameters are added on this path, since the values are plain integers.
                db_cmd_hlp.CommandText = "UPDATE tblImplantHelper SET " & l_set & " WHERE " & l_where
            End If

            ' A failed insert or update only skips this implant; the loop and the transaction go
            ' on.
            Try
                db_cmd_hlp.ExecuteNonQuery()
            Catch ex As Exception
            End Try
            frmProgress.AOSInitStep()
            frmProgress.Refresh()
        Loop
        db_reader.Close()

        ' A fresh command is used so the COMMIT carries no parameters left from the last row.
        db_cmd_hlp = db_conn.CreateCommand
        db_cmd_hlp.CommandText = "COMMIT TRANSACTION"
        db_cmd_hlp.ExecuteNonQuery()
        frmProgress.Hide()
        frmProgress.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the four QL aoids of the first helper row with exactly these three clusters, as
    ''' "a#b#c#d", or "NOMATCH" when there is none or the query fails. Slot is not part of the
    ''' match.
    ''' </summary>
    Function findByClusters(ByRef shiny As String, ByRef bright As String, ByRef faded As String) As String
        Dim db_command As SQLiteCommand
        Dim db_reader As SQLiteDataReader
        Dim list_id As String

        Try
            db_command = db_conn.CreateCommand
            ' Cluster names are bound as parameters, so quotes in them need no escaping.
            db_command.CommandText = "SELECT aoid_ql001, aoid_ql200, aoid_ql201, aoid_ql300 FROM tblImplantHelper " & _
                                     "WHERE shiny_cluster = @shiny " & _
                                     "AND bright_cluster = @bright " & _
                                     "AND faded_cluster = @faded"
            db_command.Parameters.AddWithValue("@shiny", shiny)
            db_command.Parameters.AddWithValue("@bright", bright)
            db_command.Parameters.AddWithValue("@faded", faded)
            db_reader = db_command.ExecuteReader
            Do While db_reader.Read()
                list_id = db_reader.Item("aoid_ql001").ToString & "#" & _
                          db_reader.Item("aoid_ql200").ToString & "#" & _
                          db_reader.Item("aoid_ql201").ToString & "#" & _
                          db_reader.Item("aoid_ql300").ToString
                ' The reader is closed before returning so it does not stay open on db_conn while
                ' the caller writes to the same table.
                db_reader.Close()
                Return list_id
            Loop
            db_reader.Close()

            Return "NOMATCH"
        Catch ex As Exception
            Return "NOMATCH"
        End Try
    End Function

    ''' <summary>
    ''' Looks up the helper row for one slot and cluster combination and writes its four QL aoids
    ''' into the ByRef arguments. With no matching row the arguments keep their previous values;
    ''' with several rows the last one read wins; on failure all four become -1.
    ''' </summary>
    Sub getAOIDsBySlotAndClusters(ByVal slot As Integer, ByRef faded As String, ByRef bright As String, ByRef shiny As String, ByRef aoid1 As Integer, ByRef aoid2 As Integer, ByRef aoid3 As Integer, ByRef aoid4 As Integer)
        Dim db_command As SQLiteCommand
        Dim db_reader As SQLiteDataReader
        Dim sSQL As String

        Try
            db_command = db_conn.CreateCommand
            sSQL = "SELECT * FROM tblImplantHelper WHERE slot = " & CStr(slot) & " AND faded_cluster = @faded" &
                   " AND bright_cluster = @bright AND shiny_cluster = @shiny"
            db_command.CommandText = sSQL
            db_command.Parameters.AddWithValue("@faded", faded)
            db_command.Parameters.AddWithValue("@bright", bright)
            db_command.Parameters.AddWithValue("@shiny", shiny)
            db_reader = db_command.ExecuteReader
            ' The ids are read as text and converted implicitly; a 0 means that QL was never found
            ' for this combination.
            Do While db_reader.Read()
                aoid1 = db_reader.Item("aoid_ql001").ToString
                aoid2 = db_reader.Item("aoid_ql200").ToString
                aoid3 = db_reader.Item("aoid_ql201").ToString
                aoid4 = db_reader.Item("aoid_ql300").ToString
            Loop

        Catch ex As Exception
            aoid1 = -1
            aoid2 = -1
            aoid3 = -1
            aoid4 = -1
        End Try
    End Sub

    ''' <summary>
    ''' Sets num_recs to the number of distinct buff aoids and returns an open reader over the buff
    ''' list. Both queries share the same joins and filters. Returns Nothing on failure, and
    ''' num_recs may already be set by then.
    ''' </summary>
    Function getBuffList(ByRef num_recs As Integer) As SQLiteDataReader
        Dim db_reader As SQLiteDataReader
        Dim count_command As SQLiteCommand
        Dim list_command As SQLiteCommand
        Dim count_reader As SQLiteDataReader

        Dim sSQL As String

        Try
            count_command = db_conn.CreateCommand
            ' Keeps 'Misc' items with flag bit 65536, no slot, at least one hook 0 effect of type
            ' 20 or 53, and an effect that hits once, has target 2, and has value1 equal to the
            ' item's own aoid. Names ending in " Transfer" also accept effect type 59. Items with
            ' any attribute 455 requirement are excluded.
            sSQL = "SELECT COUNT(DISTINCT tblAO.aoid) AS count " &
                   "FROM tblAO " &
                   "LEFT OUTER JOIN tblItemReqs ON tblItemReqs.aoid = tblAO.aoid AND tblItemReqs.attribute IN (60, 368, 455) AND tblItemReqs.value NOT IN (95, 97) " &
                   "INNER JOIN tblItemEffects ON tblItemEffects.aoid = tblAO.aoid AND tblItemEffects.hook = 0 AND tblItemEffects.type IN (20, 53) " &
                   "WHERE tblAO.type = 'Misc' " &
                   "AND (tblAO.flags & 65536) = 65536 " &
                   "AND tblAO.islot = 0 " &
                   "AND EXISTS (SELECT 1 FROM tblItemEffects " &
                     "WHERE tblItemEffects.hook = 0 " &
                     "AND (tblItemEffects.type IN (27, 74) OR (tblAO.name LIKE '% Transfer' AND tblItemEffects.type IN (27, 59, 74))) " &
                     "AND tblItemEffects.hits = 1 " &
                     "AND tblItemEffects.target = 2 " &
                     "AND tblItemEffects.value1 = tblAO.aoid) " &
                   "AND NOT EXISTS (SELECT 1 FROM tblItemReqs WHERE tblItemReqs.attribute = 455 AND tblItemReqs.aoid = tblAO.aoid)"

            ' count number of records...
            count_command.CommandText = sSQL
            ' The count reader is closed and its command disposed before the list reader opens.
            count_reader = count_command.ExecuteReader
            count_reader.Read()
            num_recs = count_reader.GetInt32(0)
            count_reader.Close()
            count_command.Dispose()

            ' ...and retrieve list
            list_command = db_conn.CreateCommand

            ' DISTINCT covers all five columns while the count covers distinct aoids only, so an
            ' aoid with several requirement rows, for example two professions, yields several
            ' rows. prof is -1 when the item has no matching requirement. target is 1 for effect
            ' targets 1 and 2. FPAble is 1 when the requirement has attribute 368.
            sSQL = "SELECT DISTINCT tblAO.aoid AS aoid, tblAO.name AS name, " &
                   "IFNULL(tblItemReqs.value, -1) AS prof, " &
                   "CASE WHEN tblItemEffects.target = 1 THEN 1 WHEN tblItemEffects.target = 2 THEN 1 ELSE 0 END AS target, " &
                   "CASE WHEN tblItemReqs.attribute = 368 THEN 1 ELSE 0 END AS FPAble " &
                   "FROM tblAO " &
                   "LEFT OUTER JOIN tblItemReqs ON tblItemReqs.aoid = tblAO.aoid AND tblItemReqs.attribute IN (60, 368, 455) AND tblItemReqs.value NOT IN (95, 97) " &
                   "INNER JOIN tblItemEffects ON tblItemEffects.aoid = tblAO.aoid AND tblItemEffects.hook = 0 AND tblItemEffects.type IN (20, 53) " &
                   "WHERE tblAO.type = 'Misc' " &
                   "AND (tblAO.flags & 65536) = 65536 " &
                   "AND tblAO.islot = 0 " &
                   "AND EXISTS (SELECT 1 FROM tblItemEffects " &
                     "WHERE tblItemEffects.hook = 0 " &
                     "AND (tblItemEffects.type IN (27, 74) OR (tblAO.name LIKE '% Transfer' AND tblItemEffects.type IN (27, 59, 74))) " &
                     "AND tblItemEffects.hits = 1 " &
                     "AND tblItemEffects.target = 2 " &
                     "AND tblItemEffects.value1 = tblAO.aoid) " &
                   "AND NOT EXISTS (SELECT 1 FROM tblItemReqs WHERE tblItemReqs.attribute = 455 AND tblItemReqs.aoid = tblAO.aoid)"

            list_command.CommandText = sSQL

            db_reader = list_command.ExecuteReader
            ' The reader stays open on db_conn; PopulateBuffCache reads and closes it.
            getBuffList = db_reader

        Catch ex As Exception
            getBuffList = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Creates the cache table. The primary key on (aoid, prof) lets an aoid appear once per
    ''' profession, and a repeated pair is rejected on insert. Returns False if the table exists or
    ''' creation fails.
    ''' </summary>
    Function CreateBuffCache() As Boolean
        Dim sSQL As String = "CREATE TABLE tblBuffList (" & _
                             "  [aoid] INTEGER, " & _
                             "  [name] TEXT, " & _
                             "  [prof] INTEGER, " & _
                             "  [target] INTEGER, " & _
                             "  [fpable] INTEGER, " & _
                             "  PRIMARY KEY (aoid, prof))"

        Dim db_command As SQLiteCommand

        Try
            db_command = db_conn.CreateCommand
            db_command.CommandText = sSQL
            db_command.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' special function to retrieve additional buffs, usually FP buffs which are masted by skills.dat
    Private Function getAdditionalBuff(ByVal aoid As Integer) As SQLiteDataReader
        Dim db_command As SQLiteCommand
        Dim db_reader As SQLiteDataReader

        Try
            db_command = db_conn.CreateCommand
            ' Same output columns as getBuffList, but only the aoid is filtered. Both joins are
            ' outer joins, so an item without matching requirements or effects still returns a row
            ' with prof -1 and target 0.
            db_command.CommandText = "SELECT DISTINCT tblAO.aoid AS aoid, tblAO.name AS name, " & _
                                     "IFNULL(tblItemReqs.value, -1) AS prof, " & _
                                     "CASE WHEN tblItemEffects.target = 1 THEN 1 WHEN tblItemEffects.target = 2 THEN 1 ELSE 0 END AS target, " & _
                                     "CASE WHEN tblItemReqs.attribute = 368 THEN 1 ELSE 0 END AS FPAble " & _
                                     "FROM tblAO " & _
                                     "LEFT OUTER JOIN tblItemReqs ON tblItemReqs.aoid = tblAO.aoid AND tblItemReqs.attribute IN (60, 368, 455) AND tblItemReqs.value NOT IN (95, 97) " & _
                                     "LEFT OUTER JOIN tblItemEffects ON tblItemEffects.aoid = tblAO.aoid AND tblItemEffects.hook = 0 AND tblItemEffects.type IN (20, 53) " & _
                                     "WHERE tblAO.aoid = " & CStr(aoid)
            db_reader = db_command.ExecuteReader

            Return db_reader
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Adds the first row getAdditionalBuff returns for this aoid to tblBuffList. If the aoid is
    ''' unknown nothing is added. The insert result is not checked, so a duplicate (aoid, prof) is
    ''' silently skipped.
    ''' </summary>
    Private Sub addBuff(ByVal aoid As Integer)
        Dim db_reader As SQLiteDataReader
        Dim name As String
        Dim prof As Integer
        Dim target As Integer
        Dim fpable As Integer
        Dim sql As String
        Dim res As Boolean

        db_reader = getAdditionalBuff(aoid)
        ' Only the first row is used even when the item has several requirement rows.
        If db_reader.Read Then
            name = db_reader.Item("name").ToString
            prof = db_reader.Item("prof").ToString
            target = db_reader.Item("target").ToString
            fpable = db_reader.Item("fpable").ToString
            name = Replace(name, "'", "''")
            ' A buff added this way without a profession requirement is stored with prof -2, while
            ' list buffs without one keep -1.
            If prof = -1 Then prof = -2
            sql = "INSERT INTO tblBuffList (aoid, name, prof, target, fpable) VALUES (" & aoid & ",'" & name & "'," & prof & "," & target & "," & fpable & ")"
            res = ExecuteNonQuery(sql)
        End If
    End Sub
    ''' <summary>
    ''' Fills tblBuffList inside one transaction. Rows already in the table block new rows with the
    ''' same aoid and prof, which is why ResetAOSTable empties the table before calling this.
    ''' </summary>
    ''' <summary>
    ''' Buffs the cache leaves out although getBuffList returns them.
    ''' </summary>
    Function LoadExceptionBuffs() As List(Of Integer)
        Return New List(Of Integer) From {400004}
    End Function

    ''' <summary>
    ''' Buffs listed under another profession than their requirement names: aoid to profession.
    ''' </summary>
    Function LoadBuffsToMove() As Dictionary(Of Integer, Integer)
        Return New Dictionary(Of Integer, Integer) From {{400005, 6}}
    End Function

    ''' <summary>
    ''' Buffs getBuffList cannot find (usually FP buffs), added to the cache one by one.
    ''' </summary>
    Function LoadSpecialBuffs() As List(Of Integer)
        Return New List(Of Integer) From {400006}
    End Function

    ''' <summary>
    ''' Reads getBuffList and inserts each row not in the exception list, using an overridden
    ''' profession where LoadBuffsToMove gives one. It then appends the special buffs. Expects
    ''' tblBuffList to exist.
    ''' </summary>
    Sub PopulateBuffCache()
        Dim aoid As Integer
        Dim db_command As SQLiteCommand
        Dim db_reader As SQLiteDataReader
        Dim num_recs As Integer
        Dim name As String
        Dim prof As Integer
        Dim target As Integer
        Dim fpable As Integer
        Dim sql As String
        Dim res As Boolean

        Dim l_list As List(Of Integer) = LoadExceptionBuffs()
        Dim special_list As List(Of Integer)
        Dim b_list As Dictionary(Of Integer, Integer) = LoadBuffsToMove()

        db_command = db_conn.CreateCommand
        ' The inserts, the temporary index and the special buffs all run in this one transaction
        ' on db_conn.
        db_command.CommandText = "BEGIN TRANSACTION"
        db_command.ExecuteNonQuery()
        ' A temporary index on value1 supports the subquery that matches effects whose value1 is
        ' the item's aoid. If creation fails, for example because it already exists, the query
        ' still runs without it.
        sql = "CREATE INDEX tmpIEV1 ON tblItemEffects ( value1 )"
        res = ExecuteNonQuery(sql)
        ' num_recs counts distinct aoids only, so the list can have more rows than the progress
        ' maximum.
        db_reader = getBuffList(num_recs)
        Dim frmProgress = New aosInitProgress
        frmProgress.AOSInitMax = num_recs
        frmProgress.lblText.Text = "Create Buff Cache"
        frmProgress.Show(modMain.fmBuff)
        frmProgress.Refresh()
        Do While db_reader.Read()
            aoid = db_reader.Item("aoid").ToString
            name = db_reader.Item("name").ToString
            prof = db_reader.Item("prof").ToString
            target = db_reader.Item("target").ToString
            fpable = db_reader.Item("fpable").ToString
            name = Replace(name, "'", "''")
            ' Excluded aoids are skipped but still advance the progress bar.
            If l_list.Contains(aoid) = False Then
                ' The profession from LoadBuffsToMove replaces the one from the requirement.
                ' Example: aoid 400005 is stored with prof 6.
                If b_list.ContainsKey(aoid) Then
                    prof = b_list.Item(aoid)
                End If
                sql = "INSERT INTO tblBuffList (aoid, name, prof, target, fpable) VALUES (" & aoid & ", '" & name & "', " & prof & ", " & target & ", " & fpable & ")"
                res = ExecuteNonQuery(sql)
            End If
            frmProgress.AOSInitStep()
            frmProgress.Refresh()
        Loop
        db_reader.Close()
        ' The reader is closed before the index is dropped.
        sql = "DROP INDEX tmpIEV1"
        res = ExecuteNonQuery(sql)

        'add additional buffs, mostly FP
        special_list = LoadSpecialBuffs()
        ' Special buffs are added after the main list and after the index is gone, still inside
        ' the transaction.
        special_list.ForEach(AddressOf addBuff)

        ' A new command commits. The transaction opened with BEGIN is open on the connection, not
        ' on the earlier command object.
        db_command = db_conn.CreateCommand
        db_command.CommandText = "COMMIT TRANSACTION"
        db_command.ExecuteNonQuery()
        frmProgress.Hide()
        frmProgress.Dispose()
    End Sub

    ''' <summary>
    ''' Returns an open reader over every cached buff, in no set order, or Nothing on failure. The
    ''' cache must have been filled first.
    ''' </summary>
    Function getBuffListFromCache() As SQLiteDataReader
        Dim db_reader As SQLiteDataReader
        Dim db_command As SQLiteCommand

        Try
            db_command = db_conn.CreateCommand
            db_command.CommandText = "SELECT aoid, name, prof, target, fpable FROM tblBuffList"
            db_reader = db_command.ExecuteReader

            Return db_reader
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns city, tower and advantage benefit items as one list, each row tagged with its
    ''' category in the type column.
    ''' </summary>
    Function getBenefitList() As SQLiteDataReader
        Dim db_reader As SQLiteDataReader
        Dim db_command As SQLiteCommand

        Try
            db_command = db_conn.CreateCommand
            ' Each branch has its own fixed flags, properties and name filters. The ORDER BY sorts
            ' the combined rows by category, then name, then QL.
            db_command.CommandText = "SELECT 'CITY' AS type, aoid, name, ql FROM tblAO " & _
                                     "WHERE type = 'Misc' AND flags = 1 AND properties = 1 AND icon = 0 AND islot = 0 AND aoid NOT IN (254407,254410,254411) " & _
                                     "UNION ALL " & _
                                     "SELECT 'TOWER' AS type, aoid, name, ql FROM tblAO " & _
                                     "WHERE type = 'Misc' AND flags = -2143288831 AND properties = 9 AND islot = 0 AND name NOT LIKE '%TEST Item' " & _
                                     "AND name NOT LIKE 'Control Tower%' AND name NOT LIKE '% Spirit %' " & _
                                     "UNION ALL " & _
                                     "SELECT 'ADVANTAGE' AS type, aoid, name, ql FROM tblAO " & _
                                     "WHERE type = 'Misc' AND flags = 1 AND properties = 1 AND islot = 0 AND name LIKE 'Universal Advantage%' " & _
                                     "ORDER BY 1,3,4"

            db_reader = db_command.ExecuteReader
            Return db_reader

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ' retrieve QLs (min and max) for benefits
    Function getBenefitListQLs() As SQLiteDataReader
        Dim db_reader As SQLiteDataReader
        Dim db_command As SQLiteCommand

        Try
            db_command = db_conn.CreateCommand
            ' Same three filters as getBenefitList, grouped per name to give the lowest and
            ' highest QL. Every row within a branch has type 'Misc', so the grouping splits by
            ' name only.
            db_command.CommandText = "SELECT 'CITY' AS type, name, MIN(ql) AS min_ql, MAX(ql) AS max_ql FROM tblAO " & _
                                     "WHERE type = 'Misc' AND flags = 1 AND properties = 1 AND icon = 0 AND islot = 0 AND aoid NOT IN (254407,254410,254411) " & _
                                     "GROUP BY type, name " & _
                                     "UNION ALL " & _
                                     "SELECT 'TOWER' AS type, name, MIN(ql) AS min_ql, MAX(ql) AS max_ql FROM tblAO " & _
                                     "WHERE type = 'Misc' AND flags = -2143288831 AND properties = 9 AND islot = 0 AND name NOT LIKE '%TEST Item' " & _
                                     "AND name NOT LIKE 'Control Tower%' AND name NOT LIKE '% Spirit %' " & _
                                     "GROUP BY type, name " & _
                                     "UNION ALL " & _
                                     "SELECT 'ADVANTAGE' AS type, name, MIN(ql) AS min_ql, MAX(ql) AS max_ql FROM tblAO " & _
                                     "WHERE type = 'Misc' AND flags = 1 AND properties = 1 AND islot = 0 AND name LIKE 'Universal Advantage%' " & _
                                     "GROUP BY type, name ORDER BY 1,3,4"

            db_reader = db_command.ExecuteReader
            Return db_reader

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns QL 1 armor entries with the listed flags and properties, plus three fixed aoids,
    ''' sorted by name and then aoid.
    ''' </summary>
    Function getPerkList() As SQLiteDataReader
        Dim db_command As SQLiteCommand

        Try
            db_command = db_conn.CreateCommand
            ' The properties test accepts exactly the two listed values, not a bit mask.
            db_command.CommandText = "SELECT aoid, name FROM tblAO " & _
                                     "WHERE ql = 1 AND type = 'Armor' AND flags = 9 AND (properties = 268435461 OR properties = 5) AND icon = 0 AND islot = 0 " & _
                                     "UNION ALL " & _
                                     "SELECT aoid, name FROM tblAO " & _
                                     "WHERE aoid IN (247748,247749,256082) " & _
                                     "ORDER BY name, aoid"
            Return db_command.ExecuteReader()
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Looks up a cached buff by exact name and returns its aoid, or -1. When several rows share
    ''' the name, the first row read is used.
    ''' </summary>
    Function getBuffAOID(ByRef name As String) As Integer
        Dim aoid As Integer
        Dim db_command As SQLiteCommand
        Dim db_reader As SQLiteDataReader

        Try
            db_command = db_conn.CreateCommand
            db_command.CommandText = "SELECT aoid FROM tblBuffList WHERE name = '" & name.Replace("'", "''") & "'"
            db_reader = db_command.ExecuteReader
            ' With no matching row, Read returns False and GetInt32 throws, which the Catch turns
            ' into -1.
            db_reader.Read()

            aoid = db_reader.GetInt32(0)

            Return aoid
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Empties the named table if it exists and, for the two derived tables, rebuilds it. Any other
    ''' existing table is only emptied. Nothing happens when the table does not exist.
    ''' </summary>
    Sub ResetAOSTable(ByRef name As String)
        If checkTableExists(name) Then
            Dim res As Boolean

            ' The table must be empty before refilling: the implant fill merges into rows already
            ' there, and the buff fill would hit existing (aoid, prof) keys.
            res = ExecuteNonQuery("DELETE FROM " & name)
            If res Then
                If name = "tblImplantHelper" Then
                    initImplantHelperTable()
                ElseIf name = "tblBuffList" Then
                    PopulateBuffCache()
                End If
            Else
                MsgBox("Error Clearing Table " & name & ".", MsgBoxStyle.Exclamation, "Table Reset Error")
            End If
        End If
    End Sub

End Module
