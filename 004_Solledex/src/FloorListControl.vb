''' <summary>
''' The lift's floors 1 to Para.MaxFloorNo as a check list. A floor map holds one byte a floor in
''' that order, 1 for a floor the person may reach: the FloorData of PersonFloorAccession,
''' FloorAccession and the Mifare lift card.
''' </summary>
Public Class FloorListControl

    ''' <summary>
    ''' The card that carries the map; the Mifare lift card is the only one.
    ''' </summary>
    Public Enum FType
        Mifare = 0
    End Enum

    Private IsReadOnly As Boolean
    Private IsSetting As Boolean = False

    Public Sub New(ByVal IsReadOnly As Boolean, ByVal T As FType)
        InitializeComponent()
        Me.IsReadOnly = IsReadOnly
        ' The first floor is numbered Para.StartFloorNumber (below ground when negative). Without
        ' floor zero (Lift/Option/EnableGroundFloor) the floor after -1 is 1.
        Dim No As Integer = Para.StartFloorNumber
        For i As Integer = 1 To Para.MaxFloorNo
            If No = 0 AndAlso Not Para.FloorNoDisplayZero Then No = 1
            CheckedListBox1.Items.Add(No.ToString & "层")
            No += 1
        Next
    End Sub

    Public Sub Clear()
        SetValue(Nothing)
    End Sub

    Public Function GetFloorData() As Byte()
        Dim B(Para.MaxFloorNo - 1) As Byte
        For Each i As Integer In CheckedListBox1.CheckedIndices
            B(i) = 1
        Next
        Return B
    End Function

    ''' <summary>
    ''' The positions (1 to MaxFloorNo) of the checked floors joined by commas, e.g. "1,3,5": the key
    ''' GetOneLiftGroupID finds a floor group by. Empty when no floor is checked, which is no group.
    ''' </summary>
    Public Function GetFloorString() As String
        Dim Lst As New List(Of String)
        For Each i As Integer In CheckedListBox1.CheckedIndices
            Lst.Add((i + 1).ToString)
        Next
        Return String.Join(",", Lst)
    End Function

    Public Sub SetValueForRead(ByVal B() As Byte)
        SetValue(B)
    End Sub

    Public Sub SetValueForWrite(ByVal B() As Byte)
        SetValue(B)
    End Sub

    ''' <summary>
    ''' Nothing, or a map shorter than the list, leaves the floors it lacks unchecked.
    ''' </summary>
    Private Sub SetValue(ByVal B() As Byte)
        IsSetting = True
        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, Not IsNothing(B) AndAlso i < B.Length AndAlso B(i) > 0)
        Next
        IsSetting = False
    End Sub

    Private Sub CheckedListBox1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CheckedListBox1.ItemCheck
        ' A read-only list changes only through SetValue.
        If IsReadOnly AndAlso Not IsSetting Then e.NewValue = e.CurrentValue
    End Sub

End Class
