''' <summary>
''' Resolves group numbers for terminals and for users, using two lookups that each instance loads
''' lazily and keeps for its lifetime. GetTerminalGroupID passes big groups 0 and 1 straight
''' through. For other big groups it scans a mapping table loaded on first need and caches each
''' match under a string key. GetGroupIDByUserID builds a user → terminal → door-index tree from the
''' person/door access join on its first call. It then turns a permitted door index 1–4 into one of
''' the shared constants 251–254. Neither lookup is reloaded, so database changes are only seen by a
''' new instance.
''' </summary>
Public Class FuncInst
    ''' <summary>
    ''' Loaded from DBStore.LoadGroupMapping on the first lookup that misses the cache, then reused
    ''' for every later scan.
    ''' </summary>
    Private _MappingTbl As DataTable = Nothing
    ''' <summary>
    ''' Holds only successful matches, keyed as "terminal_biggroup"; misses are not stored.
    ''' </summary>
    Private TerDic As New Dictionary(Of String, Integer)

    ''' <summary>
    ''' Nothing until the first GetGroupIDByUserID call, which builds it in one pass.
    ''' </summary>
    Private GroupDic As Dictionary(Of UInteger, Dictionary(Of Integer, List(Of Integer))) = Nothing


    Public Shared ReadOnly Group1 As Integer = 251
    Public Shared ReadOnly Group2 As Integer = 252
    Public Shared ReadOnly Group3 As Integer = 253
    Public Shared ReadOnly Group4 As Integer = 254


    Public Function GetTerminalGroupID(ByVal Tid As Integer, ByVal BigGroupID As Integer) As Integer
        Select Case BigGroupID
            Case 0, 1
                Return BigGroupID
            Case Else
                ' Example: Tid 5 and BigGroupID 3 give the key "5_3", so each terminal/big-group
                ' pair caches independently.
                Dim Key As String = Tid & "_" & BigGroupID
                If Not TerDic.ContainsKey(Key) Then
                    If IsNothing(_MappingTbl) Then _MappingTbl = DBStore.LoadGroupMapping(String.Empty)
                    For Each Dr As DataRow In _MappingTbl.Rows
                        If Dr("TerminalID") = Tid AndAlso Dr("BigGroupID") = BigGroupID Then
                            TerDic.Add(Key, CInt(Dr("GroupID")))
                            ' Returns on the first matching row; any later duplicate rows for the
                            ' same pair are never seen.
                            Return CInt(Dr("GroupID"))
                        End If
                    Next
                    If TerDic.ContainsKey(Key) Then
                        Return TerDic.Item(Key)
                    End If
                Else
                    Return TerDic.Item(Key)
                End If
        End Select
        ' Reached when no row matches; because misses are not cached, the same pair rescans the
        ' whole table on every call.
        Return 0
    End Function


    Public Function GetGroupIDByUserID(ByVal UserID As UInteger, ByVal Tid As Integer, ByVal DoorIndex As Integer) As Integer
        If IsNothing(GroupDic) Then
            GroupDic = New Dictionary(Of UInteger, Dictionary(Of Integer, List(Of Integer)))
            ' Reads every access grant joined to its door, so the tree covers all users at once
            ' rather than just the one asked for.
            Using Tbl As DataTable = Pool.DBCommon.GetDatatable("select P.UserID,P.DoorID,D.TerminalID,D.DoorIndex from PersonDoorAccession P inner join Door D ON P.DoorID=D.DoorID")
                With GroupDic
                    For Each Dr As DataRow In Tbl.Rows
                        Dim tmpDtid As Integer = Dr("TerminalID")
                        Dim tmpUserID As UInteger = Dr("UserID")
                        Dim tmpDoorIndex As Integer = Dr("DoorIndex")
                        ' The three checks create missing levels on demand and drop repeated door
                        ' indexes, so duplicate grant rows collapse to one entry.
                        If Not .ContainsKey(tmpUserID) Then .Add(tmpUserID, New Dictionary(Of Integer, List(Of Integer)))
                        If Not GroupDic(tmpUserID).ContainsKey(tmpDtid) Then GroupDic(tmpUserID).Add(tmpDtid, New List(Of Integer))
                        If Not GroupDic(tmpUserID)(tmpDtid).Contains(tmpDoorIndex) Then GroupDic(tmpUserID)(tmpDtid).Add(tmpDoorIndex)
                    Next
                End With
            End Using
        End If

        ' A user, terminal or door index with no grant gives 0.
        If Not GroupDic.ContainsKey(UserID) Then Return 0
        If Not GroupDic(UserID).ContainsKey(Tid) Then Return 0
        If Not GroupDic(UserID)(Tid).Contains(DoorIndex) Then Return 0

        ' Example: door index 2 on a granted terminal returns Group2 (252); a granted index
        ' outside 1–4 falls through and returns 0, the Integer default.
        Select Case DoorIndex
            Case 1
                Return Group1
            Case 2
                Return Group2
            Case 3
                Return Group3
            Case 4
                Return Group4
        End Select
    End Function

End Class
