' Looks up implant clusters, symbiants, cluster bonuses and equipment requirements in a SQLite
' database and hands the results back as delimited strings, or as integers, for the forms to split
' and display. Every query runs on the shared connection db_conn, so openConnection must succeed
' before any lookup runs, and closeConnection discards that connection. List-style lookups go
' through ProcessQuery, which folds each row into a string using one of the PR_ row callbacks.
' Single-row lookups read the reader directly and turn quality levels between stored anchor values
' into numbers with extrapolate. Failures come back as sentinel values ("#ERROR", "ERROR", -999,
' "") rather than as exceptions.
Imports System.Data.SQLite
Imports implantHelper.modMain

Module modData
    ''' <summary>
    ''' The single connection shared by every function in the module; it is Nothing before
    ''' openConnection runs and after closeConnection.
    ''' </summary>
    Public db_conn As SQLiteConnection
    ''' <summary>
    ''' Returns False instead of throwing when the connection cannot be created or opened, so
    ''' callers must check the result before running any lookup.
    ''' </summary>
    Public Function openConnection(ByVal home_path As String) As Boolean
        Try
            ' FailIfMissing=True makes Open fail, and so return False, when ihData.db is absent
            ' from home_path, rather than creating an empty database that has none of the tables
            ' the queries below need.
            db_conn = New SQLiteConnection("Data Source=" & home_path & "\ihData.db;Version=3;FailIfMissing=True;")
            db_conn.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Errors from Close are swallowed, including the NullReferenceException raised when no
    ''' connection was ever opened, so calling this twice is harmless.
    ''' </summary>
    Public Sub closeConnection()
        Try
            db_conn.Close()
        Catch ex As Exception
        End Try
        ' Clearing the field means every later query fails into its Catch branch until
        ' openConnection is called again.
        db_conn = Nothing
    End Sub

    ''' <summary>
    ''' Contract for row callbacks: each receives the current reader row and the text accumulated so
    ''' far, and returns the new accumulated text. ProcessQuery uses only the return value, not the
    ''' ByRef update.
    ''' </summary>
    Public Delegate Function ProcessRow(ByRef db_data As SQLiteDataReader, ByRef result As String) As String
    ''' <summary>
    ''' Runs sql on db_conn and folds every returned row through rowop, starting from "". It returns
    ''' "" when no rows match and "#ERROR" when anything throws, and any partial text built before
    ''' the failure is discarded.
    ''' </summary>
    Public Function ProcessQuery(ByRef sql As String, ByVal rowop As ProcessRow) As String
        Dim cmd As SQLiteCommand
        Dim db_data As SQLiteDataReader = Nothing
        Dim data_result As String = ""
        Try
            cmd = db_conn.CreateCommand
            cmd.CommandText = sql
            db_data = cmd.ExecuteReader
            While db_data.Read
                ' The callback decides whether rows append (the list callbacks) or overwrite
                ' (PR_GetString, PR_GetInteger, PR_GetSymbOtherReqs); with overwrite, the last row
                ' wins.
                data_result = rowop(db_data, data_result)
            End While
        Catch ex As Exception
            ' Callers test for this exact text. Callers that strip a leading "#" from the result
            ' turn it into "ERROR".
            data_result = "#ERROR"
        Finally
            ' The reader stays Nothing when CreateCommand or ExecuteReader throws, so it is only
            ' closed when it was actually opened.
            If db_data IsNot Nothing Then
                db_data.Close()
            End If
        End Try
        Return data_result
    End Function

    ''' <summary>
    ''' Doubles single quotes so a name can sit inside a '...' SQL literal; for example it's becomes
    ''' it''s. Nothing is passed through unchanged.
    ''' </summary>
    Private Function escapeSql(ByVal s As String) As String
        If s Is Nothing Then Return s
        Return s.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Appends "#name" for each cluster except the "- Empty -" placeholder, so the result starts
    ''' with "#", which the callers strip.
    ''' </summary>
    Private Function PR_ClusterList(ByRef db_data As SQLiteDataReader, ByRef result As String) As String
        Dim s As String
        s = db_data.GetString(0)
        If s <> "- Empty -" Then result = result & "#" & s
        Return result
    End Function
    ''' <summary>
    ''' Builds "#Name (QLn)" per row. getSymbiantAndSpiritBonuses and getSymbOrSpiritReqs later
    ''' recover the name by cutting this text at " (QL".
    ''' </summary>
    Private Function PR_SymbiantList(ByRef db_data As SQLiteDataReader, ByRef result As String) As String
        result = result & "#" & db_data.GetString(0) & " (QL" & db_data.GetInt32(1) & ")"
        Return result
    End Function
    ''' <summary>
    ''' Appends "#cluster : amount" per row and skips "- Empty -" rows without reading their amount
    ''' column.
    ''' </summary>
    Private Function PR_BonusList(ByRef db_data As SQLiteDataReader, ByRef result As String) As String
        Dim cluster As String
        Dim amt As Integer

        cluster = db_data.GetString(0)
        If cluster <> "- Empty -" Then
            amt = db_data.GetInt32(1)
            result = result & "#" & cluster & " : " & amt
        End If
        Return result
    End Function
    ''' <summary>
    ''' Overwrites rather than appends, so a multi-row result yields only the last row's first
    ''' column.
    ''' </summary>
    Private Function PR_GetString(ByRef db_data As SQLiteDataReader, ByRef result As String) As String
        result = db_data.GetString(0)
        Return result
    End Function
    ''' <summary>
    ''' Overwrites with the first column as text; getNPReqFromName converts it back with CInt.
    ''' </summary>
    Private Function PR_GetInteger(ByRef db_data As SQLiteDataReader, ByRef result As String) As String
        result = CStr(db_data.GetInt32(0))
        Return result
    End Function
    ''' <summary>
    ''' Appends ", Name amount" per ability; getSymbOrSpiritReqs strips the leading ", ".
    ''' </summary>
    Private Function PR_GetSymbAbilityReqs(ByRef db_data As SQLiteDataReader, ByRef result As String) As String
        result = result & ", " & db_data.GetString(0) & " " & CStr(db_data.GetInt32(1))
        Return result
    End Function
    ''' <summary>
    ''' Packs TreatmentReq|LevelReq|SymbiantID in that order; getSymbOrSpiritReqs relies on these
    ''' positions when it splits on "|".
    ''' </summary>
    Private Function PR_GetSymbOtherReqs(ByRef db_data As SQLiteDataReader, ByRef result As String) As String
        result = CStr(db_data.GetInt32(0)) & "|" & CStr(db_data.GetInt32(1)) & "|" & CStr(db_data.GetInt32(2))
        Return result
    End Function

    ''' <summary>
    ''' Lists the cluster long names allowed in a slot for one cluster type (bsf is compared to
    ''' ClusterImplantMap.ClusterTypeID), as a "#"-separated string with no leading "#".
    ''' </summary>
    Function getClustersBySlotAndBSF(ByVal slot_id As Integer, ByVal bsf As Integer) As String
        Dim impID As Integer
        Dim sql As String
        Dim res As String

        ' impMap, indexed by the UI slot number, supplies the ImplantTypeID used in the query.
        impID = impMap(slot_id)

        sql = "SELECT Cluster.LongName FROM Cluster, ClusterImplantMap WHERE Cluster.ClusterID = ClusterImplantMap.ClusterID AND ClusterImplantMap.ClusterTypeID = " & CStr(bsf) & " AND ClusterImplantMap.ImplantTypeID = " & CStr(impID)
        res = ProcessQuery(sql, AddressOf PR_ClusterList)
        ' Drops the leading "#" from the first entry. For a failed query, "#ERROR" becomes "ERROR"
        ' here, and an empty result stays "".
        If res.Length > 0 Then res = res.Substring(1)
        Return res
    End Function
    ''' <summary>
    ''' Lists the symbiants for a slot that are linked to the profession, sorted by QL and then
    ''' name, as "Name (QLn)" entries separated by "#".
    ''' </summary>
    Function getSymbsAndSpiritsBySlotAndProf(ByVal slot_id As Integer, ByVal prof_id As Integer) As String
        Dim impID As Integer
        Dim profID As Integer
        Dim sql As String
        Dim res As String = ""

        profID = prof_id
        impID = impMap(slot_id)

        sql = "SELECT Symbiant.Name, Symbiant.QL FROM Symbiant, SymbiantProfessionMatrix WHERE Symbiant.SymbiantID = SymbiantProfessionMatrix.SymbiantID AND SymbiantProfessionMatrix.ProfessionID = " & profID & " AND Symbiant.ImplantTypeID = " & impID & " ORDER BY Symbiant.QL, Symbiant.Name"
        res = ProcessQuery(sql, AddressOf PR_SymbiantList)
        If res.Length > 0 Then res = res.Substring(1)
        Return res
    End Function

    ''' <summary>
    ''' Same list as getSymbsAndSpiritsBySlotAndProf, narrowed to symbiants linked through
    ''' SymbiantClusterMatrix to the cluster whose LongName is cluster_long. current_selection is
    ''' accepted but not read here.
    ''' </summary>
    Function getFilteredSymbsAndSpiritsBySlotAndProf(ByVal current_selection As String, ByVal cluster_long As String, ByVal slot_id As Integer, ByVal prof_id As Integer) As String
        Dim impID As Integer
        Dim profID As Integer
        Dim sql As String
        Dim res As String = ""

        profID = prof_id
        impID = impMap(slot_id)

        sql = "SELECT Symbiant.Name, Symbiant.QL FROM Symbiant, SymbiantProfessionMatrix, SymbiantClusterMatrix, Cluster WHERE Symbiant.SymbiantID = SymbiantProfessionMatrix.SymbiantID AND SymbiantProfessionMatrix.ProfessionID = " & profID & " AND Symbiant.ImplantTypeID = " & impID & " AND Symbiant.SymbiantID = SymbiantClusterMatrix.SymbiantID AND SymbiantClusterMatrix.ClusterID = Cluster.ClusterID AND Cluster.LongName = '" & escapeSql(cluster_long) & "' ORDER BY Symbiant.QL, Symbiant.Name"
        res = ProcessQuery(sql, AddressOf PR_SymbiantList)
        If res.Length > 0 Then res = res.Substring(1)
        Return res
    End Function

    ''' <summary>
    ''' Refills the combo box with FIND_SEL_STRING as item 0, followed by every distinct cluster
    ''' long name except "- Empty -", and selects item 0.
    ''' </summary>
    Sub loadFind(ByVal cmb As System.Windows.Forms.ComboBox)
        Dim sql As String
        Dim res As String
        Dim ls() As String
        Dim i As Integer

        sql = "SELECT DISTINCT Cluster.LongName FROM Cluster ORDER BY Cluster.LongName"
        res = ProcessQuery(sql, AddressOf PR_ClusterList)
        If res.Length > 0 Then res = res.Substring(1)
        ' If no names come back, Split on "" yields one empty string, so a single blank item
        ' follows FIND_SEL_STRING; a failed query adds an "ERROR" item instead.
        ls = res.Split("#"c)
        cmb.Items.Clear()
        cmb.Items.Add(FIND_SEL_STRING)
        For i = 0 To ls.Length - 1
            cmb.Items.Add(ls(i))
        Next
        cmb.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Returns the bonus a cluster gives at a quality level. sbf picks the column set: 1 is Faded,
    ''' 2 is Bright and 3 is Shiny. The value is computed from the three stored anchors at QL1,
    ''' QL200 and QL300.
    ''' </summary>
    Function getClusterBonus(ByVal sbf As Integer, ByVal cluster As String, ByVal ql As Integer) As Integer
        Dim cmd As SQLiteCommand
        Dim db_data As SQLiteDataReader = Nothing
        Dim data_result As Integer

        Try
            cmd = db_conn.CreateCommand
            If sbf = 1 Then
                cmd.CommandText = "SELECT EffectTypeMatrix.FadedQL1, EffectTypeMatrix.FadedQL200, EffectTypeMatrix.FadedQL300 FROM EffectTypeMatrix, Cluster WHERE Cluster.LongName = '" & escapeSql(cluster) & "' AND Cluster.EffectTypeID = EffectTypeMatrix.EffectTypeID"
            ElseIf sbf = 2 Then
                cmd.CommandText = "SELECT EffectTypeMatrix.BrightQL1, EffectTypeMatrix.BrightQL200, EffectTypeMatrix.BrightQL300 FROM EffectTypeMatrix, Cluster WHERE Cluster.LongName = '" & escapeSql(cluster) & "' AND Cluster.EffectTypeID = EffectTypeMatrix.EffectTypeID"
            ElseIf sbf = 3 Then
                cmd.CommandText = "SELECT EffectTypeMatrix.ShinyQL1, EffectTypeMatrix.ShinyQL200, EffectTypeMatrix.ShinyQL300 FROM EffectTypeMatrix, Cluster WHERE Cluster.LongName = '" & escapeSql(cluster) & "' AND Cluster.EffectTypeID = EffectTypeMatrix.EffectTypeID"
            Else
                ' Any other sbf value jumps straight to the Catch and yields -999.
                Throw New Exception
            End If
            db_data = cmd.ExecuteReader
            ' Only the first matching row is used. If nothing matches, the GetInt32 calls below
            ' throw and the result becomes -999.
            db_data.Read()
            Dim ql1, ql200, ql300 As Integer
            ql1 = db_data.GetInt32(0)
            ql200 = db_data.GetInt32(1)
            ql300 = db_data.GetInt32(2)
            ' For example, with ql1=10, ql200=60 and ql=100, the ql<200 branch gives
            ' extrapolate(1,10,200,60,100) = 99/199*50+10 ≈ 34.87, which CInt rounds to 35. A ql
            ' below 1 also takes that branch and extends the line downward, while any ql above 300
            ' is capped at the QL300 value.
            If ql = 1 Then
                data_result = ql1
            ElseIf ql < 200 Then
                data_result = extrapolate(1, ql1, 200, ql200, ql)
            ElseIf ql = 200 Then
                data_result = ql200
            ElseIf ql < 300 Then
                data_result = extrapolate(200, ql200, 300, ql300, ql)
            Else
                data_result = ql300
            End If
        Catch ex As Exception
            ' -999 is the failure marker for this function, so callers must not treat it as a real
            ' bonus.
            data_result = -999
        Finally
            If db_data IsNot Nothing Then
                db_data.Close()
            End If
        End Try
        Return data_result
    End Function

    ''' <summary>
    ''' Expects sname in the "Name (QLn)" form produced by PR_SymbiantList and returns that
    ''' symbiant's cluster bonuses as "cluster : amount" entries separated by "#".
    ''' </summary>
    Function getSymbiantAndSpiritBonuses(ByVal sname As String) As String
        Dim sql As String
        Dim res As String
        Dim i As Integer

        i = sname.IndexOf("(QL")
        ' Cuts off the space before "(QL": for "Foo (QL100)", IndexOf gives 4 and Substring(0, 3)
        ' gives "Foo". A name without "(QL" makes i equal -1, and Substring then throws.
        Dim longname As String = sname.Substring(0, i - 1)
        sql = "SELECT Cluster.LongName, SymbiantClusterMatrix.Amount FROM Symbiant, SymbiantClusterMatrix, Cluster WHERE Symbiant.Name = '" & escapeSql(longname) & "' AND Symbiant.SymbiantID = SymbiantClusterMatrix.SymbiantID AND SymbiantClusterMatrix.ClusterID = Cluster.ClusterID"
        res = ProcessQuery(sql, AddressOf PR_BonusList)

        If res.Length > 0 Then res = res.Substring(1)
        Return res
    End Function

    ''' <summary>
    ''' Returns "treatment|ability name|ability value" required to wear an implant built from the
    ''' chosen shiny, bright and faded clusters at quality ql. It returns "" when all three slots
    ''' are SEL_STRING and "ERROR" on failure or when ql is above 300.
    ''' </summary>
    Function getImplantReqs(ByVal sname As String, ByVal bname As String, ByVal fname As String, ByVal ql As Integer) As String
        Dim cmd As SQLiteCommand
        Dim db_data As SQLiteDataReader = Nothing
        Dim data_result As String = ""
        Dim sql As String = ""
        Dim treats(4) As Integer
        Dim abilities(4) As Integer
        Dim abilname As String = ""

        Try
            cmd = db_conn.CreateCommand
            ' The seven remaining combinations of chosen and unchosen slots each get their own
            ' query. Every unchosen slot's ID column is pinned to 117, and every chosen slot is
            ' matched by LongName.
            If sname = SEL_STRING And bname = SEL_STRING And fname = SEL_STRING Then
                data_result = ""
                sql = ""
            ElseIf sname = SEL_STRING And bname = SEL_STRING And fname <> SEL_STRING Then
                ' Only Faded is chosen here, so ShinyID and BrightID must both equal 117.
                sql = "SELECT Ability.Name, ImplantMatrix.TreatQL1, ImplantMatrix.TreatQL200, ImplantMatrix.TreatQL201, ImplantMatrix.TreatQL300, ImplantMatrix.AbilityQL1, ImplantMatrix.AbilityQL200, ImplantMatrix.AbilityQL201, ImplantMatrix.AbilityQL300 FROM ImplantMatrix, Cluster AS C3, Ability WHERE C3.LongName = '" & escapeSql(fname) & "' AND C3.ClusterID = ImplantMatrix.FadedID AND ImplantMatrix.BrightID = 117 AND ImplantMatrix.ShinyID = 117 AND ImplantMatrix.AbilityID = Ability.AbilityID"
            ElseIf sname = SEL_STRING And bname <> SEL_STRING And fname = SEL_STRING Then
                sql = "SELECT Ability.Name, ImplantMatrix.TreatQL1, ImplantMatrix.TreatQL200, ImplantMatrix.TreatQL201, ImplantMatrix.TreatQL300, ImplantMatrix.AbilityQL1, ImplantMatrix.AbilityQL200, ImplantMatrix.AbilityQL201, ImplantMatrix.AbilityQL300 FROM ImplantMatrix, Cluster AS C2, Ability WHERE C2.LongName = '" & escapeSql(bname) & "' AND C2.ClusterID = ImplantMatrix.BrightID AND ImplantMatrix.FadedID = 117 AND ImplantMatrix.ShinyID = 117 AND ImplantMatrix.AbilityID = Ability.AbilityID"
            ElseIf sname <> SEL_STRING And bname = SEL_STRING And fname = SEL_STRING Then
                sql = "SELECT Ability.Name, ImplantMatrix.TreatQL1, ImplantMatrix.TreatQL200, ImplantMatrix.TreatQL201, ImplantMatrix.TreatQL300, ImplantMatrix.AbilityQL1, ImplantMatrix.AbilityQL200, ImplantMatrix.AbilityQL201, ImplantMatrix.AbilityQL300 FROM ImplantMatrix, Cluster AS C1, Ability WHERE C1.LongName = '" & escapeSql(sname) & "' AND C1.ClusterID = ImplantMatrix.ShinyID AND ImplantMatrix.BrightID = 117 AND ImplantMatrix.FadedID = 117 AND ImplantMatrix.AbilityID = Ability.AbilityID"
            ElseIf sname = SEL_STRING And bname <> SEL_STRING And fname <> SEL_STRING Then
                sql = "SELECT Ability.Name, ImplantMatrix.TreatQL1, ImplantMatrix.TreatQL200, ImplantMatrix.TreatQL201, ImplantMatrix.TreatQL300, ImplantMatrix.AbilityQL1, ImplantMatrix.AbilityQL200, ImplantMatrix.AbilityQL201, ImplantMatrix.AbilityQL300 FROM ImplantMatrix, Cluster AS C2, Cluster AS C3, Ability WHERE C2.LongName = '" & escapeSql(bname) & "' AND C3.LongName = '" & escapeSql(fname) & "' AND C2.ClusterID = ImplantMatrix.BrightID AND C3.ClusterID = ImplantMatrix.FadedID AND ImplantMatrix.ShinyID = 117 AND ImplantMatrix.AbilityID = Ability.AbilityID"
            ElseIf sname <> SEL_STRING And bname <> SEL_STRING And fname = SEL_STRING Then
                sql = "SELECT Ability.Name, ImplantMatrix.TreatQL1, ImplantMatrix.TreatQL200, ImplantMatrix.TreatQL201, ImplantMatrix.TreatQL300, ImplantMatrix.AbilityQL1, ImplantMatrix.AbilityQL200, ImplantMatrix.AbilityQL201, ImplantMatrix.AbilityQL300 FROM ImplantMatrix, Cluster AS C1, Cluster AS C2, Ability WHERE C1.LongName = '" & escapeSql(sname) & "' AND C2.LongName = '" & escapeSql(bname) & "' AND C1.ClusterID = ImplantMatrix.ShinyID AND C2.ClusterID = ImplantMatrix.BrightID AND ImplantMatrix.FadedID = 117 AND ImplantMatrix.AbilityID = Ability.AbilityID"
            ElseIf sname <> SEL_STRING And bname = SEL_STRING And fname <> SEL_STRING Then
                sql = "SELECT Ability.Name, ImplantMatrix.TreatQL1, ImplantMatrix.TreatQL200, ImplantMatrix.TreatQL201, ImplantMatrix.TreatQL300, ImplantMatrix.AbilityQL1, ImplantMatrix.AbilityQL200, ImplantMatrix.AbilityQL201, ImplantMatrix.AbilityQL300 FROM ImplantMatrix, Cluster AS C1, Cluster AS C3, Ability WHERE C1.LongName = '" & escapeSql(sname) & "' AND C3.LongName = '" & escapeSql(fname) & "' AND C1.ClusterID = ImplantMatrix.ShinyID AND C3.ClusterID = ImplantMatrix.FadedID AND ImplantMatrix.BrightID = 117 AND ImplantMatrix.AbilityID = Ability.AbilityID"
            Else
                sql = "SELECT Ability.Name, ImplantMatrix.TreatQL1, ImplantMatrix.TreatQL200, ImplantMatrix.TreatQL201, ImplantMatrix.TreatQL300, ImplantMatrix.AbilityQL1, ImplantMatrix.AbilityQL200, ImplantMatrix.AbilityQL201, ImplantMatrix.AbilityQL300 FROM ImplantMatrix, Cluster AS C1, Cluster AS C2, Cluster AS C3, Ability WHERE C1.LongName = '" & escapeSql(sname) & "' AND C2.LongName = '" & escapeSql(bname) & "' AND C3.LongName = '" & escapeSql(fname) & "' AND C1.ClusterID = ImplantMatrix.ShinyID AND C2.ClusterID = ImplantMatrix.BrightID AND C3.ClusterID = ImplantMatrix.FadedID AND ImplantMatrix.AbilityID = Ability.AbilityID"
            End If
            If sql <> "" Then
                cmd.CommandText = sql
                db_data = cmd.ExecuteReader
                ' Only the first row is read. If no row matches, GetString throws and the Catch
                ' returns "ERROR".
                db_data.Read()
                abilname = db_data.GetString(0)
                treats(0) = db_data.GetInt32(1)
                treats(1) = db_data.GetInt32(2)
                treats(2) = db_data.GetInt32(3)
                treats(3) = db_data.GetInt32(4)
                abilities(0) = db_data.GetInt32(5)
                abilities(1) = db_data.GetInt32(6)
                abilities(2) = db_data.GetInt32(7)
                abilities(3) = db_data.GetInt32(8)
                ' The QL1 and QL200 anchors cover the range up to 200, and the separate QL201 and
                ' QL300 anchors cover 201 to 300, so 200 and 201 can have unrelated values. For
                ' example, with treats(2)=500, treats(3)=700 and ql=250,
                ' extrapolate(201,500,300,700,250) = 49/99*200+500 ≈ 598.99, which becomes 599.
                If ql = 1 Then
                    data_result = CStr(treats(0)) & "|" & abilname & "|" & CStr(abilities(0))
                ElseIf ql < 200 Then
                    data_result = CStr(extrapolate(1, treats(0), 200, treats(1), ql)) & "|" & abilname & "|" & CStr(extrapolate(1, abilities(0), 200, abilities(1), ql))
                ElseIf ql = 200 Then
                    data_result = CStr(treats(1)) & "|" & abilname & "|" & CStr(abilities(1))
                ElseIf ql = 201 Then
                    data_result = CStr(treats(2)) & "|" & abilname & "|" & CStr(abilities(2))
                ElseIf ql < 300 Then
                    data_result = CStr(extrapolate(201, treats(2), 300, treats(3), ql)) & "|" & abilname & "|" & CStr(extrapolate(201, abilities(2), 300, abilities(3), ql))
                ElseIf ql = 300 Then
                    data_result = CStr(treats(3)) & "|" & abilname & "|" & CStr(abilities(3))
                Else
                    ' A ql above 300 has no anchor, so it yields "ERROR" instead of a capped
                    ' value.
                    data_result = "ERROR"
                End If
            End If

        Catch ex As Exception
            data_result = "ERROR"
        Finally
            If db_data IsNot Nothing Then
                db_data.Close()
            End If
        End Try
        Return data_result
    End Function

    ''' <summary>
    ''' Returns "LevelReq|TreatmentReq|Name1 n, Name2 m" for a symbiant given as "Name (QLn)"; it
    ''' returns "" for SEL_STRING and "ERROR" on any failure.
    ''' </summary>
    Function getSymbOrSpiritReqs(ByVal sname As String) As String
        Dim longname As String
        Dim sql As String
        Dim res As String
        Dim parse(2) As String

        ' Must come before the "(QL" parsing, which would fail on the placeholder text.
        If sname = SEL_STRING Then Return ""

        Dim i As Integer
        i = sname.IndexOf("(QL")
        ' Same cut as in getSymbiantAndSpiritBonuses: everything before " (QL".
        longname = sname.Substring(0, i - 1)

        Try
            sql = "SELECT Symbiant.TreatmentReq, Symbiant.LevelReq, Symbiant.SymbiantID FROM Symbiant WHERE Symbiant.Name = '" & escapeSql(longname) & "'"
            ' PR_GetSymbOtherReqs overwrites, so if several symbiants share the name, the last row
            ' supplies the values.
            res = ProcessQuery(sql, AddressOf PR_GetSymbOtherReqs)
            If res = "#ERROR" Then
                Throw New Exception
            End If
            ' When no symbiant matched, res is "", the split yields a single element, and reading
            ' parse(2) throws into the Catch.
            parse = res.Split("|"c)
            sql = "SELECT Ability.Name, SymbiantAbilityMatrix.Amount FROM SymbiantAbilityMatrix, Ability WHERE SymbiantAbilityMatrix.AbilityID = Ability.AbilityID AND SymbiantAbilityMatrix.SymbiantID = " & parse(2)
            res = ProcessQuery(sql, AddressOf PR_GetSymbAbilityReqs)
            If res = "#ERROR" Then
                Throw New Exception
            End If
            ' Removes the ", " that PR_GetSymbAbilityReqs puts before the first ability; with no
            ' abilities, res stays "".
            If res.Length > 2 Then res = res.Substring(2)
            ' The order is swapped from the query's, so the level requirement comes first and the
            ' treatment requirement second.
            res = parse(1) & "|" & parse(0) & "|" & res
            Return res
        Catch ex As Exception
            Return "ERROR"
        End Try
    End Function

    ''' <summary>
    ''' For each slot left at SEL_STRING, finds clusters that fit alongside the chosen slots and
    ''' whose ability is in the abilities list. It returns "shiny|bright|faded", where each section
    ''' is a comma-separated list of Slot=cluster=ability entries. abilities is placed inside IN
    ''' (...) unchanged, so it must already be a comma-separated list of SQL string literals.
    ''' </summary>
    Function getSuggestions(ByVal sname As String, ByVal bname As String, ByVal fname As String, ByVal abilities As String) As String
        Dim cmd As SQLiteCommand
        Dim db_data As SQLiteDataReader = Nothing
        Dim sql As String = ""
        Dim reply As String
        Dim shinyrec As String = ""
        Dim brightrec As String = ""
        Dim fadedrec As String = ""

        ' Process queries only if at least one slot is selected
        If sname <> SEL_STRING Or bname <> SEL_STRING Or fname <> SEL_STRING Then
            ' SHINY
            If sname = SEL_STRING Then
                ' Each slot section has its own Try, so a failed query only blanks that section
                ' and the other sections still run.
                Try
                    ' With both other slots fixed, the query returns every matching row without
                    ' DISTINCT. With only one slot fixed, DISTINCT collapses the many combinations
                    ' of the free slot into unique cluster and ability pairs. The outer check
                    ' guarantees at least one branch here assigns sql.
                    If bname <> SEL_STRING And fname <> SEL_STRING Then
                        sql = "SELECT C1.LongName, Ability.Name FROM ImplantMatrix, Ability, Cluster AS C1, Cluster AS C2, Cluster AS C3 WHERE ImplantMatrix.AbilityID = Ability.AbilityID AND Ability.Name IN (" & abilities & ") AND ImplantMatrix.ShinyID = C1.ClusterID AND ImplantMatrix.BrightID = C2.ClusterID AND ImplantMatrix.FadedID = C3.ClusterID AND C2.LongName = '" & escapeSql(bname) & "' AND C3.LongName = '" & escapeSql(fname) & "' AND C1.LongName <> '- Empty -'"
                    ElseIf bname = SEL_STRING And fname <> SEL_STRING Then
                        sql = "SELECT DISTINCT C1.LongName, Ability.Name FROM ImplantMatrix, Ability, Cluster AS C1, Cluster AS C2, Cluster AS C3 WHERE ImplantMatrix.AbilityID = Ability.AbilityID AND Ability.Name IN (" & abilities & ") AND ImplantMatrix.ShinyID = C1.ClusterID AND ImplantMatrix.BrightID = C2.ClusterID AND ImplantMatrix.FadedID = C3.ClusterID AND C3.LongName = '" & escapeSql(fname) & "' AND C1.LongName <> '- Empty -' "
                    ElseIf bname <> SEL_STRING And fname = SEL_STRING Then
                        sql = "SELECT DISTINCT C1.LongName, Ability.Name FROM ImplantMatrix, Ability, Cluster AS C1, Cluster AS C2, Cluster AS C3 WHERE ImplantMatrix.AbilityID = Ability.AbilityID AND Ability.Name IN (" & abilities & ") AND ImplantMatrix.ShinyID = C1.ClusterID AND ImplantMatrix.BrightID = C2.ClusterID AND ImplantMatrix.FadedID = C3.ClusterID AND C2.LongName = '" & escapeSql(bname) & "' AND C1.LongName <> '- Empty -' "
                    End If
                    cmd = db_conn.CreateCommand
                    cmd.CommandText = sql
                    db_data = cmd.ExecuteReader
                    reply = ""
                    While db_data.Read
                        ' Rows whose cluster name is an empty string are skipped, and "- Empty -"
                        ' clusters are already excluded in the SQL.
                        If db_data.GetString(0) <> "" Then
                            reply = reply & "Shiny=" & db_data.GetString(0) & "=" & db_data.GetString(1) & ","
                        End If
                    End While
                    ' Strips the trailing comma; no matching rows leave the section as "".
                    If reply <> "" Then
                        shinyrec = reply.Substring(0, reply.Length - 1)
                    Else
                        shinyrec = ""
                    End If
                Catch ex As Exception
                    shinyrec = ""
                Finally
                    If db_data IsNot Nothing Then
                        db_data.Close()
                    End If
                End Try
            End If

            ' BRIGHT
            If bname = SEL_STRING Then
                ' Mirrors the Shiny section for the Bright slot, with C2 as the suggested cluster
                ' and C1 and C3 as the chosen ones.
                Try
                    If sname <> SEL_STRING And fname <> SEL_STRING Then
                        sql = "SELECT C2.LongName, Ability.Name FROM ImplantMatrix, Ability, Cluster AS C1, Cluster AS C2, Cluster AS C3 WHERE ImplantMatrix.AbilityID = Ability.AbilityID AND Ability.Name IN (" & abilities & ") AND ImplantMatrix.ShinyID = C1.ClusterID AND ImplantMatrix.BrightID = C2.ClusterID AND ImplantMatrix.FadedID = C3.ClusterID AND C1.LongName = '" & escapeSql(sname) & "' AND C3.LongName = '" & escapeSql(fname) & "' AND C2.LongName <> '- Empty -'"
                    ElseIf sname = SEL_STRING And fname <> SEL_STRING Then
                        sql = "SELECT DISTINCT C2.LongName, Ability.Name FROM ImplantMatrix, Ability, Cluster AS C1, Cluster AS C2, Cluster AS C3 WHERE ImplantMatrix.AbilityID = Ability.AbilityID AND Ability.Name IN (" & abilities & ") AND ImplantMatrix.ShinyID = C1.ClusterID AND ImplantMatrix.BrightID = C2.ClusterID AND ImplantMatrix.FadedID = C3.ClusterID AND C3.LongName = '" & escapeSql(fname) & "' AND C2.LongName <> '- Empty -'"
                    ElseIf sname <> SEL_STRING And fname = SEL_STRING Then
                        sql = "SELECT DISTINCT C2.LongName, Ability.Name FROM ImplantMatrix, Ability, Cluster AS C1, Cluster AS C2, Cluster AS C3 WHERE ImplantMatrix.AbilityID = Ability.AbilityID AND Ability.Name IN (" & abilities & ") AND ImplantMatrix.ShinyID = C1.ClusterID AND ImplantMatrix.BrightID = C2.ClusterID AND ImplantMatrix.FadedID = C3.ClusterID AND C1.LongName = '" & escapeSql(sname) & "' AND C2.LongName <> '- Empty -' "
                    End If
                    cmd = db_conn.CreateCommand
                    cmd.CommandText = sql
                    db_data = cmd.ExecuteReader
                    reply = ""
                    While db_data.Read
                        If db_data.GetString(0) <> "" Then
                            reply = reply & "Bright=" & db_data.GetString(0) & "=" & db_data.GetString(1) & ","
                        End If
                    End While
                    If reply <> "" Then
                        brightrec = reply.Substring(0, reply.Length - 1)
                    Else
                        brightrec = ""
                    End If
                Catch ex As Exception
                    brightrec = ""
                Finally
                    If db_data IsNot Nothing Then
                        db_data.Close()
                    End If
                End Try
            End If

            ' FADED
            If fname = SEL_STRING Then
                ' Mirrors the Shiny section for the Faded slot, with C3 as the suggested cluster
                ' and C1 and C2 as the chosen ones.
                Try
                    If sname <> SEL_STRING And bname <> SEL_STRING Then
                        sql = "SELECT C3.LongName, Ability.Name FROM ImplantMatrix, Ability, Cluster AS C1, Cluster AS C2, Cluster AS C3 WHERE ImplantMatrix.AbilityID = Ability.AbilityID AND Ability.Name IN (" & abilities & ") AND ImplantMatrix.ShinyID = C1.ClusterID AND ImplantMatrix.BrightID = C2.ClusterID AND ImplantMatrix.FadedID = C3.ClusterID AND C1.LongName = '" & escapeSql(sname) & "' AND C2.LongName = '" & escapeSql(bname) & "' AND C3.LongName <> '- Empty -'"
                    ElseIf sname = SEL_STRING And bname <> SEL_STRING Then
                        sql = "SELECT DISTINCT C3.LongName, Ability.Name FROM ImplantMatrix, Ability, Cluster AS C1, Cluster AS C2, Cluster AS C3 WHERE ImplantMatrix.AbilityID = Ability.AbilityID AND Ability.Name IN (" & abilities & ") AND ImplantMatrix.ShinyID = C1.ClusterID AND ImplantMatrix.BrightID = C2.ClusterID AND ImplantMatrix.FadedID = C3.ClusterID AND C2.LongName = '" & escapeSql(bname) & "' AND C3.LongName <> '- Empty -'"
                    ElseIf sname <> SEL_STRING And bname = SEL_STRING Then
                        sql = "SELECT DISTINCT C3.LongName, Ability.Name FROM ImplantMatrix, Ability, Cluster AS C1, Cluster AS C2, Cluster AS C3 WHERE ImplantMatrix.AbilityID = Ability.AbilityID AND Ability.Name IN (" & abilities & ") AND ImplantMatrix.ShinyID = C1.ClusterID AND ImplantMatrix.BrightID = C2.ClusterID AND ImplantMatrix.FadedID = C3.ClusterID AND C1.LongName = '" & escapeSql(sname) & "' AND C3.LongName <> '- Empty -'"
                    End If
                    cmd = db_conn.CreateCommand
                    cmd.CommandText = sql
                    db_data = cmd.ExecuteReader
                    reply = ""
                    While db_data.Read
                        If db_data.GetString(0) <> "" Then
                            reply = reply & "Faded=" & db_data.GetString(0) & "=" & db_data.GetString(1) & ","
                        End If
                    End While
                    If reply <> "" Then
                        fadedrec = reply.Substring(0, reply.Length - 1)
                    Else
                        fadedrec = ""
                    End If
                Catch ex As Exception
                    fadedrec = ""
                Finally
                    If db_data IsNot Nothing Then
                        db_data.Close()
                    End If
                End Try
            End If
        End If
        ' The separators are always present, so a call with all three slots chosen, or none
        ' chosen, returns "||".
        Return shinyrec & "|" & brightrec & "|" & fadedrec
    End Function

    ' Utility function begins here
    ' ----------------------------------------------------------------------------------------------

    Private Function getNPReqFromName(ByVal nm As String) As Integer
        ' Looks up one cluster's NPReq by long name. A missing name gives "" and a failed query
        ' gives "#ERROR", and CInt throws on either.
        Dim result As String = ""
        Dim sql As String = "SELECT Cluster.NPReq FROM Cluster  WHERE Cluster.LongName = '" & escapeSql(nm) & "'"
        result = ProcessQuery(sql, AddressOf PR_GetInteger)
        Return CInt(result)
    End Function

    ''' <summary>
    ''' Takes its value from the first chosen slot, checked in the order Shiny, Bright, Faded, whose
    ''' name contains no "*". It scales that cluster's NPReq by ql/200 and by a slot factor of 1,
    ''' 0.75 or 0.5. It returns -1 when no slot qualifies.
    ''' </summary>
    Function getImplantNPReqs(ByVal sname As String, ByVal bname As String, ByVal fname As String, ByVal ql As Integer) As Integer
        ' For example, a Bright cluster with NPReq 400 at ql 200, with Shiny unset, gives
        ' CInt(0.75*200*(400/200)) = 300. Later slots are ignored once one slot qualifies.
        If sname <> SEL_STRING And sname.IndexOf("*") = -1 Then
            Return CInt(ql * (getNPReqFromName(sname) / 200))
        ElseIf bname <> SEL_STRING And bname.IndexOf("*") = -1 Then
            Return CInt(0.75 * ql * (getNPReqFromName(bname) / 200))
        ElseIf fname <> SEL_STRING And fname.IndexOf("*") = -1 Then
            Return CInt(0.5 * ql * (getNPReqFromName(fname) / 200))
        End If
        ' -1 signals that no qualifying slot was found, so callers must not read it as a
        ' requirement.
        Return -1
    End Function

    ''' <summary>
    ''' Returns the long name for a ClusterID: "" when there is no such ID and "#ERROR" on failure.
    ''' </summary>
    Function getLongNameFromID(ByVal id As Integer) As String
        Dim result As String = ""
        Dim sql As String = "SELECT Cluster.LongName FROM Cluster  WHERE Cluster.ClusterID = " & CStr(id)
        result = ProcessQuery(sql, AddressOf PR_GetString)
        Return result
    End Function

    ''' <summary>
    ''' Returns the symbiant name for a SymbiantID, with the same "" and "#ERROR" outcomes as
    ''' getLongNameFromID.
    ''' </summary>
    Function getSymbiantFromID(ByVal id As Integer) As String
        Dim result As String = ""
        Dim sql As String = "SELECT Symbiant.Name FROM Symbiant  WHERE Symbiant.SymbiantID = " & CStr(id)
        result = ProcessQuery(sql, AddressOf PR_GetString)
        Return result
    End Function

    ''' <summary>
    ''' Concatenates the two strings unless s2 is the "- Empty -" placeholder, in which case the
    ''' whole result is "", including s1.
    ''' </summary>
    Private Function combine(ByVal s1 As String, ByVal s2 As String) As String
        If s2 <> "- Empty -" Then Return s1 & s2
        Return ""
    End Function

    ''' <summary>
    ''' Returns the value on the straight line through (lo_nq, lo_nv) and (hi_nq, hi_nv) at n. n is
    ''' not clamped, so values outside the range extend the line. For example,
    ''' extrapolate(1,10,200,60,100) ≈ 34.87, which becomes 35.
    ''' </summary>
    Function extrapolate(ByVal lo_nq As Integer, ByVal lo_nv As Integer, ByVal hi_nq As Integer, ByVal hi_nv As Integer, ByVal n As Integer) As Integer
        Dim result As Integer
        ' Equal endpoints would divide by zero, so the low value is returned instead.
        If hi_nq = lo_nq Then
            result = lo_nv
        Else
            ' Careful to handle integer division
            result = CInt(CDbl(n - lo_nq) / CDbl(hi_nq - lo_nq) * (hi_nv - lo_nv) + lo_nv)
        End If
        ' The CInt above rounds to the nearest integer and sends exact .5 halves to the even
        ' neighbour, so 2.5 becomes 2 and 3.5 becomes 4.
        Return result
    End Function
End Module
