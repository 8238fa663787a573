''' <summary>
''' The settings of a task that runs by itself every few minutes: on or off, the interval, and
''' whether it runs on every terminal or only on the terminals checked in the list.
''' </summary>
Public Class AutoRunSettingControl

    ' The terminal ID of each list item, by index.
    Private IDList As New List(Of String)

    Public Sub New()
        InitializeComponent()
        Try
            For Each dr As DataRow In Terminal.Copy.Rows
                IDList.Add(CStr(dr("TerminalID")))
                clb_Terminal.Items.Add(dr("TerminalID") & ":" & dr("Name"))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Property IsEnabled() As Boolean
        Get
            Return chk_IsEnabled.Checked
        End Get
        Set(ByVal value As Boolean)
            chk_IsEnabled.Checked = value
        End Set
    End Property

    Public WriteOnly Property IsEnabledText() As String
        Set(ByVal value As String)
            chk_IsEnabled.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Minutes, as typed.
    ''' </summary>
    Public Property Interval() As String
        Get
            Return txt_Interval.Text.Trim
        End Get
        Set(ByVal value As String)
            txt_Interval.Text = value
        End Set
    End Property

    Public WriteOnly Property IntervalText() As String
        Set(ByVal value As String)
            lbl_Interval.Text = value
        End Set
    End Property

    Public Property IsFromSelectedTerminal() As Boolean
        Get
            Return chk_IsFromSelectedTerminal.Checked
        End Get
        Set(ByVal value As Boolean)
            chk_IsFromSelectedTerminal.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Checks the listed terminals and clears the rest.
    ''' </summary>
    Public WriteOnly Property TerminalIDList() As List(Of String)
        Set(ByVal value As List(Of String))
            For i As Integer = 0 To IDList.Count - 1
                clb_Terminal.SetItemChecked(i, value.Contains(IDList(i)))
            Next
        End Set
    End Property

    ''' <summary>
    ''' One entry per checked terminal: key "Terminal" and the ID, value the ID.
    ''' </summary>
    Public ReadOnly Property ValueCollection() As Dictionary(Of String, String)
        Get
            Dim Dic As New Dictionary(Of String, String)
            For Each i As Integer In clb_Terminal.CheckedIndices
                Dic.Add("Terminal" & IDList(i), IDList(i))
            Next
            Return Dic
        End Get
    End Property

End Class
