''' <summary>
''' Maps skills between two numbering schemes, an AOS id and name and an internal id and name, with
''' a cluster name leading to the internal name. AddSkill fills seven StringDictionary maps at once,
''' and each Find function reads one of them, so a skill must be added before any lookup can find
''' it. Numbers are stored in their decimal string form. StringDictionary keys are case-insensitive,
''' so names match whatever their letter case.
''' </summary>
Public Class skillDict
    Private prv_AOInternalID_To_AOSName_Dict As Collections.Specialized.StringDictionary = New Collections.Specialized.StringDictionary
    Private prv_AOInternalID_To_AOSID_Dict As Collections.Specialized.StringDictionary = New Collections.Specialized.StringDictionary
    Private prv_AOInternalName_To_AOInternalID_Dict As Collections.Specialized.StringDictionary = New Collections.Specialized.StringDictionary
    Private prv_AOClusterName_To_AOInternalName_Dict As Collections.Specialized.StringDictionary = New Collections.Specialized.StringDictionary
    Private prv_AOSID_To_AOInternalID_Dict As Collections.Specialized.StringDictionary = New Collections.Specialized.StringDictionary
    Private prv_AOSName_To_AOSID_Dict As Collections.Specialized.StringDictionary = New Collections.Specialized.StringDictionary
    Private prv_AOSID_To_AOSName_Dict As Collections.Specialized.StringDictionary = New Collections.Specialized.StringDictionary

    Sub AddSkill(ByVal p_AOS_ID As Integer, _
                 ByRef p_AOS_Skill_Name As String, _
                 ByVal p_AO_Internal_ID As Integer, _
                 ByRef p_AO_Internal_Name As String, _
                 ByRef p_AO_Cluster_Name As String)
        ' Each Add throws ArgumentException if its key is already present. Every AOS id, AOS name,
        ' internal id, internal name and cluster name must therefore be unique across all added
        ' skills. A Nothing name key throws ArgumentNullException.
        prv_AOInternalID_To_AOSName_Dict.Add(p_AO_Internal_ID.ToString, p_AOS_Skill_Name)
        prv_AOInternalID_To_AOSID_Dict.Add(p_AO_Internal_ID.ToString, p_AOS_ID.ToString)
        prv_AOInternalName_To_AOInternalID_Dict.Add(p_AO_Internal_Name, p_AO_Internal_ID.ToString)
        prv_AOClusterName_To_AOInternalName_Dict.Add(p_AO_Cluster_Name, p_AO_Internal_Name)
        prv_AOSID_To_AOInternalID_Dict.Add(p_AOS_ID.ToString, p_AO_Internal_ID.ToString)
        prv_AOSName_To_AOSID_Dict.Add(p_AOS_Skill_Name, p_AOS_ID.ToString)
        prv_AOSID_To_AOSName_Dict.Add(p_AOS_ID.ToString, p_AOS_Skill_Name)
    End Sub

    Function Find_AOSName_From_AOInternalID(ByVal p_AO_Interal_ID As Integer) As String
        ' An unknown id returns Nothing rather than throwing, because the StringDictionary indexer
        ' returns Nothing for absent keys.
        Return prv_AOInternalID_To_AOSName_Dict(p_AO_Interal_ID.ToString)
    End Function

    Function Find_AOSID_From_AOInternalID(ByVal p_AO_Interal_ID As Integer) As Integer
        Dim tmpStr As String
        Dim intReturn As Integer = -1
        ' For an unknown id the indexer returns Nothing, which leaves the -1 sentinel in place.
        ' Otherwise the stored string converts back to a number, so "42" becomes 42.
        tmpStr = prv_AOInternalID_To_AOSID_Dict(p_AO_Interal_ID.ToString)
        If Not (IsNothing(tmpStr)) Then
            intReturn = CInt(tmpStr)
        End If
        Return intReturn
    End Function

    Function Find_AOInternalID_From_AOInternalName(ByVal p_AO_Internal_Name As String) As Integer
        Dim tmpStr As String
        Dim intReturn As Integer = -1
        ' Follows the same pattern keyed by name: an unknown internal name returns -1.
        tmpStr = prv_AOInternalName_To_AOInternalID_Dict(p_AO_Internal_Name)
        If Not (IsNothing(tmpStr)) Then
            intReturn = CInt(tmpStr)
        End If
        Return intReturn
    End Function

    Function Find_AOInternalName_From_AOClusterName(ByVal p_AO_Cluster_Name As String) As String
        ' Returns Nothing for an unknown cluster name. Passing Nothing as the name throws
        ' ArgumentNullException.
        Return prv_AOClusterName_To_AOInternalName_Dict(p_AO_Cluster_Name)
    End Function

    Function Find_AOInternalID_From_AOSID(ByVal p_AOS_ID As Integer) As Integer
        Dim tmpStr As String
        Dim intReturn As Integer = -1
        tmpStr = prv_AOSID_To_AOInternalID_Dict(p_AOS_ID.ToString)
        If Not (IsNothing(tmpStr)) Then
            intReturn = CInt(tmpStr)
        End If
        Return intReturn
    End Function

    Function Find_AOSID_From_AOSName(ByVal p_AOSName As String) As Integer
        Dim tmpStr As String
        Dim intReturn As Integer = -1
        ' Names are matched case-insensitively, so two spellings that differ only in case return
        ' the same id. A name that was never added returns -1.
        tmpStr = prv_AOSName_To_AOSID_Dict(p_AOSName)
        If Not (IsNothing(tmpStr)) Then
            intReturn = CInt(tmpStr)
        End If
        Return intReturn
    End Function

    Function Find_AOSName_From_AOSID(ByVal p_AOSID As Integer) As String
        ' Reads the reverse of the name-to-id map filled in AddSkill. An id that was never added
        ' returns Nothing.
        Return prv_AOSID_To_AOSName_Dict(p_AOSID.ToString)
    End Function
End Class
