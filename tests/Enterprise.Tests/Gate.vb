Imports System.Reflection
Imports Solledex

''' <summary>
''' Behind the trial gate: the trial check ends every start because its key is redacted, so tests set
''' what frm_Logon would have set after an administrator's logon (on the database of the SqlServer
''' fixture; the terminals' MAC list that Law.ini would load is set by TerminalFixture) and then drive the
''' program's main window (its constructor runs the database check and Law.ini, so it is built without
''' it), the forms it hosts and the dialogs they open. The helpers every test of the program shares are
''' here: finding and pressing controls, waiting, a house to work on, answering dialogs (Dialogs) and a
''' terminal online (OnlineTerminal).
''' </summary>
Public Module Gate
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub LogOn()
        Para.LogonUser = New DBData.UserEntity With {.UserName = "admin", .RoleID = 0}
        Pool.Func.UserName = "admin"
        Module1.DBStore.ini()
        Pool.ini.DoIni()
    End Sub

    ''' <summary>
    ''' The main window as MainForm.New builds it up to its database check: the form, its designer's
    ''' controls and the title. Its Load (the start after the logon) has not run.
    ''' </summary>
    Public Function MainWindow() As MainForm
        Dim Main As MainForm = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(MainForm)), MainForm)
        GetType(Form).GetConstructor(Type.EmptyTypes).Invoke(Main, Nothing)
        GetType(MainForm).GetMethod("InitializeComponent", Hidden).Invoke(Main, Nothing)
        Main.Text = Pool.PubDefine.ApplicationTitle
        Return Main
    End Function

    ''' <summary>
    ''' Hosts a form in a new main window through MainForm.AddForm, as a menu item does (the Tag the
    ''' test gave it is the permission id). Returns the window; dispose it to close the form.
    ''' </summary>
    Public Function AddForm(ByVal Frm As Form) As Form
        Dim Main As MainForm = MainWindow()
        Main.Show()
        GetType(MainForm).GetMethod("AddForm", Hidden).Invoke(Main, {Frm})
        Application.DoEvents()
        Return Main
    End Function

    ''' <summary>
    ''' A house (or shop, by Kind) under a new area of its tree, as the trees add them: 80 m², owner 王五,
    ''' the rate FeeID. Returns House.ID; Did is the house's department.
    ''' </summary>
    Public Function AddHouse(ByVal Kind As Para.TypeOfDepartment, ByVal Area As String, ByVal HouseNo As String, Optional ByVal FeeID As Integer = 0, Optional ByRef Did As String = Nothing) As ULong
        Dim Add As Func(Of DBData.CommonDepartment, String) = AddressOf DBStore.AddCompanyDepartment
        If Kind = Para.TypeOfDepartment.Owner Then Add = AddressOf DBStore.AddOwnerDepartment
        Add(New DBData.CommonDepartment With {.Department = Area})
        Did = Add(New DBData.CommonDepartment With {.Department = Area & "\" & HouseNo, .DType = Para.DepartmentLevel.Level1})
        DBStore.AddHouse(New DBData.House With {.HouseNo = HouseNo, .Department = Did, .DepType = Kind, .HouseSize = 80, .FeeRatio = FeeID, .OwnerName = "王五"})
        Return CULng(Pool.DBCommon.ExecuteScalar("select ID from House where Department=N'" & Did & "'"))
    End Function

    ''' <summary>
    ''' The hosted form, or the form of the open dialog: the control named Name under Parent.
    ''' </summary>
    Public Function Find(Of T As Control)(ByVal Parent As Control, ByVal Name As String) As T
        Return CType(Parent.Controls.Find(Name, True)(0), T)
    End Function

    Public Sub Click(ByVal Parent As Control, ByVal Name As String)
        Find(Of Button)(Parent, Name).PerformClick()
    End Sub

    ''' <summary>
    ''' Types each text into the control of the name before it (a list picks the item of that text).
    ''' </summary>
    Public Sub SetText(ByVal Parent As Control, ByVal ParamArray NamesAndTexts As String())
        For i As Integer = 0 To NamesAndTexts.Length - 1 Step 2
            Find(Of Control)(Parent, NamesAndTexts(i)).Text = NamesAndTexts(i + 1)
        Next
    End Sub

    ''' <summary>
    ''' Pumps the message loop until Condition holds or Seconds pass, for what other threads show
    ''' through BeginInvoke.
    ''' </summary>
    Public Function WaitUntil(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 20) As Boolean
        Dim Limit As Date = Now.AddSeconds(Seconds)
        Do
            If Condition() Then Return True
            If Now > Limit Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Function
End Module

''' <summary>
''' Answers the modal windows a test's clicks open (MessageBox.Show and ShowDialog block the run), from
''' a timer that ticks in their own message loop, the innermost first: a message box with the next of
''' Replies (the last again once they run out, Yes when none are given), its text kept in Messages; a
''' batch's progress window closed once every terminal has answered, its notes kept in Messages; a window
''' Answer was told of handed to its Act, posted so that the Act may open a window of its own. A modal
''' window still open after 30 seconds is closed and named in Unanswered, so that a test waiting in vain
''' fails instead of hanging.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Unanswered As New List(Of String)
    Private ReadOnly Replies As DialogResult()
    Private ReadOnly Waiting As New List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private ReadOnly Seen As New Dictionary(Of Form, Date)
    Private ReadOnly Acted As New HashSet(Of Form)
    Private Boxes As Integer
    Private ReadOnly Tm As New Timer With {.Interval = 50}
    ' Mono's message box keeps its text in this field.
    Private Shared ReadOnly BoxText As FieldInfo = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm").GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)

    Public Sub New(ByVal ParamArray Replies As DialogResult())
        Me.Replies = If(Replies.Length = 0, {DialogResult.Yes}, Replies)
        AddHandler Tm.Tick, AddressOf Tick
        Tm.Start()
    End Sub

    ''' <summary>
    ''' Runs Act on the next window of type T (once Ready holds, when given).
    ''' </summary>
    Public Sub Answer(Of T As Form)(ByVal Act As Action(Of T), Optional ByVal Ready As Func(Of T, Boolean) = Nothing)
        Waiting.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(
                    Function(F) TypeOf F Is T AndAlso (Ready Is Nothing OrElse Ready(CType(F, T))), Sub(F) Act(CType(F, T))))
    End Sub

    ''' <summary>
    ''' Types Value into the next InputBox and presses OK.
    ''' </summary>
    Public Sub Input(ByVal Value As String)
        Answer(Of Pool.InputBox)(Sub(B)
                                     B.txtValue.Text = Value
                                     B.btnOK.PerformClick()
                                 End Sub)
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(W) W.Visible).Reverse().ToList()
            Dim First As Boolean = Not Seen.ContainsKey(F)
            If First Then Seen(F) = Now
            If BoxText.DeclaringType.IsInstanceOfType(F) Then
                If Not First Then Continue For
                Messages.Add(CStr(BoxText.GetValue(F)))
                Boxes += 1
                F.DialogResult = Replies(Math.Min(Boxes, Replies.Length) - 1)
                Return
            End If
            If TypeOf F Is frm_AsyncExecuteCommand AndAlso F.Text = "执行完成" Then
                Messages.AddRange(F.Controls.Find("lbl_Note", True).Select(Function(L) L.Text))
                Gate.Click(F, "btn_Cancel")
                Return
            End If
            Dim Wait = Waiting.FirstOrDefault(Function(W) Not Acted.Contains(F) AndAlso W.Key(F))
            If Wait.Value IsNot Nothing Then
                Waiting.Remove(Wait)
                Acted.Add(F)
                F.BeginInvoke(New Action(Sub() Wait.Value.Invoke(F)))
                Return
            End If
            If F.Modal AndAlso Now > Seen(F).AddSeconds(30) Then
                Unanswered.Add(F.GetType.Name)
                F.Close()
                Return
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Tm.Dispose()
    End Sub
End Class

''' <summary>
''' Behind the gate, terminal 1 of stubs/Terminal (TerminalFixture: model 0, doors 1 and 2) online in the
''' program's terminal table, joined as MainForm_Load joins the listener to it (WelsarexEventCenter.ini).
''' On Dispose the terminal goes offline and the listener's handlers go again.
''' </summary>
Public Class OnlineTerminal
    Implements IDisposable

    Public ReadOnly T As TerminalFixture

    Public Sub New()
        Gate.LogOn()
        WelsarexEventCenter.ini()
        T = New TerminalFixture
        If WaitUntil(Function() Terminal.GetChannelID(1) <> String.Empty) Then Return
        Dispose()
        Throw New TimeoutException("terminal 1 did not come online")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        T.Dispose()
        WaitUntil(Function() Terminal.GetChannelID(1) = String.Empty)
        RemoveHandler TaldaLia.Service.CurrentService.OnConnected, AddressOf Terminal.Add
        RemoveHandler TaldaLia.Service.CurrentService.OnDisconnected, AddressOf Terminal.SetOffLine
    End Sub
End Class
