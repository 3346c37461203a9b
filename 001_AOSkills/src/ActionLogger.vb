' Appends a per-character text log of changes to skills, perks, equipment, implants and level. The
' constructor opens the file and writes a header. Each public Log method formats one line and
' passes it to Log, which writes only while the status is "ENABLED". EnableLogging and
' DisableLogging only switch that status, so they can be called in any order between construction
' and Close.
Imports System.IO

Public Class ActionLogger
    Private prvLogFile As StreamWriter
    Private prvLogStatus As String

    Public Sub New(ByRef strCharName As String, ByVal intLevel As Integer)
        Dim strApplicationPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)

        ' The file is logs\<character>.log in the folder of the running assembly. It is opened in
        ' append mode, so text from earlier sessions is kept. The logs folder must already exist,
        ' because StreamWriter does not create directories.
        prvLogFile = New StreamWriter(strApplicationPath & Path.DirectorySeparatorChar & "logs" & Path.DirectorySeparatorChar & strCharName & ".log", True)
        prvLogFile.AutoFlush = True
        prvLogFile.WriteLine("")
        prvLogFile.WriteLine("+--------------------------------------------------------------------")
        prvLogFile.WriteLine("| Character : " & strCharName & " at " & intLevel)
        ' The timestamp uses a fixed day-month-year pattern with a 24-hour clock, so each
        ' session's start can be found in the appended file.
        prvLogFile.WriteLine("| Logging Started: " & Date.Now.ToString("dd-MMM-yyyy HH:mm:ss"))
        prvLogFile.WriteLine("+--------------------------------------------------------------------")
        ' Logging starts switched on, so changes are recorded until DisableLogging is called.
        prvLogStatus = "ENABLED"
    End Sub

    Public Sub Close()
        ' Close clears the writer, so a second call does nothing. AutoFlush is set, so each line
        ' is in the file as soon as it is written.
        If Not (IsNothing(prvLogFile)) Then
            prvLogFile.Close()
            prvLogFile = Nothing
        End If
    End Sub

    Public Sub EnableLogging()
        prvLogStatus = "ENABLED"
    End Sub

    Public Sub DisableLogging()
        prvLogStatus = "DISABLED"
    End Sub

    Private Sub Log(ByRef strText As String)
        ' The check is an exact, case-sensitive string match, so any status other than "ENABLED"
        ' suppresses output.
        If (prvLogStatus = "ENABLED") Then
            prvLogFile.WriteLine(strText)
        End If
    End Sub

    Public Sub LogIP(ByRef strSkill As String, ByVal intOldIP As Integer, ByVal intNewIP As Integer)
        Dim strText As String
        strText = "CHANGED SKILL " & strSkill & " IP from " & intOldIP & " to " & intNewIP
        Log(strText)
    End Sub

    Public Sub LogPerk(ByRef strPerkName As String, ByVal intOldChk As Boolean, ByVal intNewChk As Boolean)
        Dim strText As String
        ' Booleans concatenate as "True" or "False", so a line reads like "CHANGED PERK X from
        ' False to True".
        strText = "CHANGED PERK " & strPerkName & " from " & intOldChk & " to " & intNewChk
        Log(strText)
    End Sub

    Public Sub LogEquipment(ByRef strSlot As String, ByRef strOldEquipment As String, ByVal intOldQL As Integer, ByRef strNewEquipment As String, ByVal intNewQL As Integer)
        Dim strText As String
        ' IsSelStr replaces the selector placeholder with "Empty", so a slot cleared of its item
        ' is logged as "to Empty @QL n" rather than with the placeholder text.
        strText = "CHANGED ITEM IN " & strSlot & " from " & IsSelStr(strOldEquipment) & " @QL " & intOldQL & " to " & IsSelStr(strNewEquipment) & " @QL " & intNewQL
        Log(strText)
    End Sub

    Public Sub LogImplant(ByRef strSlot As String,
                          ByRef strOldShinyCluster As String, _
                          ByRef strOldBrightCluster As String, _
                          ByRef strOldFadedCluster As String, _
                          ByVal intOldQL As Integer, _
                          ByRef strNewShinyCluster As String, _
                          ByRef strNewBrightCluster As String, _
                          ByRef strNewFadedCluster As String, _
                          ByVal intNewQL As Integer)
        Dim strText As String
        strText = "CHANGED IMPLANT IN " & strSlot & " from " & IsSelStr(strOldShinyCluster) & "/" & IsSelStr(strOldBrightCluster) & "/" & IsSelStr(strOldFadedCluster) & " @QL " & intOldQL & " to " & IsSelStr(strNewShinyCluster) & "/" & IsSelStr(strNewBrightCluster) & "/" & IsSelStr(strNewFadedCluster) & " @QL " & intNewQL
        Log(strText)
    End Sub

    Public Sub LogLevel(ByVal intOldLvl As Integer, ByVal intNewLvl As Integer)
        Dim strText As String
        strText = "Changed Level from " & intOldLvl & " to " & intNewLvl
        Log(strText)
    End Sub

    Private Function IsSelStr(ByRef strItem As String) As String
        ' Any value other than SEL_STRING is returned unchanged, including Nothing or an empty
        ' string.
        If strItem = SEL_STRING Then
            Return "Empty"
        Else
            Return strItem
        End If
    End Function
End Class
