''' <summary>
''' Check list of the door event codes (Pool.DortavoDefine). The chosen codes are kept in the
''' settings file as decimal text, which the monitors and the SMS notice compare with
''' EventAlarmCodeInt32.
''' </summary>
Public Class DortavoEventSelectorControl

    ' The event code of each list item, by index.
    Private IDList As New List(Of Integer)

    ''' <param name="Filter">A DataTable.Select expression over the columns ID and Note; empty lists every code.</param>
    Public Sub New(ByVal Filter As String)
        InitializeComponent()
        Try
            For Each dr As DataRow In Pool.DortavoDefine.EventAlarmCodeIDStringTable.Select(Filter)
                IDList.Add(CInt(dr("ID")))
                clb1.Items.Add(dr("ID") & ":" & dr("Note"))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the listed codes and clears the rest.
    ''' </summary>
    Public WriteOnly Property Value() As List(Of String)
        Set(ByVal value As List(Of String))
            For i As Integer = 0 To IDList.Count - 1
                clb1.SetItemChecked(i, value.Contains(IDList(i).ToString))
            Next
        End Set
    End Property

    ''' <summary>
    ''' A new dictionary on every call, one entry per checked code: key "Event" and the code, value
    ''' the code.
    ''' </summary>
    Public ReadOnly Property ValueCollection() As Dictionary(Of String, String)
        Get
            Dim Dic As New Dictionary(Of String, String)
            For Each i As Integer In clb1.CheckedIndices
                Dic.Add("Event" & IDList(i), IDList(i).ToString)
            Next
            Return Dic
        End Get
    End Property

End Class
