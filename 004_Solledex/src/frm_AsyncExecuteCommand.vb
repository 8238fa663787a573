' A progress form that splits a command list by terminal and shows one AsyncExecuteControl per
' terminal. It tracks the set of terminal IDs still outstanding. Each
' AsyncExecuteHelp.OnExecuteFinished notification removes one ID. When none remain, the form marks
' itself complete on the UI thread, then either relabels its button or closes itself when
' IsBackground is set, and runs the optional success callback. Closing before completion raises
' the shared OnStopWorkEvent. Every close clears Para.IsBuse and detaches the finish handler.
Option Strict On
Option Explicit On
Imports TaldaLia.Service
Imports System.Windows
Imports System.Windows.Forms
Imports Pool
Imports Pool.VD
Imports Pool.VE
Imports System.Linq

Public Class frm_AsyncExecuteCommand
    Private IsCompleted As Boolean = False
    Public Delegate Sub OnStopWorkEventEventHandler()
    Private _CmdList As List(Of ExecuteArgz)
    Private TIDList As New List(Of Integer)
    Public Shared Event OnStopWorkEvent As OnStopWorkEventEventHandler
    Private _intTimeOut As Integer = 30000
    Public IsBackground As Boolean = False
    Private mySuccessFunc As Executor.OnSuccessHandler = Nothing
    Public Sub New(ByVal ExecuteArgzList As List(Of ExecuteArgz))
        Me.InitializeComponent()
        Me._CmdList = ExecuteArgzList
    End Sub
    Public Sub New(ByVal ExecuteArgzList As List(Of ExecuteArgz), ByVal H As Executor.OnSuccessHandler)
        Me.InitializeComponent()
        Me._CmdList = ExecuteArgzList
        Me.mySuccessFunc = H
    End Sub
    Private Sub frm_AsyncExecuteCommand_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.DoClose()
    End Sub

    Private Sub frm_AsyncExecuteCommand_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Removing first keeps a repeated Load from subscribing twice; removing a handler that is
        ' not attached does nothing.
        RemoveHandler AsyncExecuteHelp.OnExecuteFinished, New AsyncExecuteHelp.OnExecuteFinishedEventHandler(AddressOf Me.handleItemFinished)
        AddHandler AsyncExecuteHelp.OnExecuteFinished, New AsyncExecuteHelp.OnExecuteFinishedEventHandler(AddressOf Me.handleItemFinished)
        ' Set while the form is open and cleared again in DoClose.
        Para.IsBuse = True
        Me.AddControl()
    End Sub
    Public Sub AddControl()
        Try
            If Me._CmdList.Count <= 0 Then
                ' With no commands TIDList is empty, so passing 0 removes nothing, finds Count 0
                ' and completes at once.
                Me.handleItemFinished(0)
                Return
            End If

            ' Cancel stays disabled while the controls are built; DoEvents lets that state repaint
            ' first.
            Me.btn_Cancel.Enabled = False
            Application.DoEvents()
            ' Groups commands by terminal: commands for terminals 5, 5 and 7 give {5: two
            ' commands, 7: one command}, TIDList [5, 7] and two controls.
            Dim dic As New Dictionary(Of Integer, List(Of ExecuteArgz))
            For Each exe As ExecuteArgz In Me._CmdList
                If Not dic.ContainsKey(exe.TerminalID) Then
                    dic.Add(exe.TerminalID, New List(Of ExecuteArgz))
                End If
                dic(exe.TerminalID).Add(exe)
                If Not Me.TIDList.Contains(exe.TerminalID) Then
                    Me.TIDList.Add(exe.TerminalID)
                End If
            Next
            For Each kv In dic
                Dim c As New Solledex.AsyncExecuteControl(kv.Value, kv.Key)
                ' Each control takes the timeout current at load time, so TimeOutMiniSecond must
                ' be set before the form loads.
                c.TimeoutMinisecond = Me._intTimeOut
                Me.pnl_Main.Controls.Add(c)
            Next
            Me.btn_Cancel.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub handleItemFinished(ByVal Tid As Integer)
        ' Notifications arriving before the window exists, or after it is destroyed, are dropped.
        If Not Me.IsHandleCreated Then Return
        ' Finish notifications can come from several threads, so removal and the empty check are
        ' done under one lock.
        SyncLock Me
            If Me.TIDList.Contains(Tid) Then Me.TIDList.Remove(Tid)
            If Me.TIDList.Count <= 0 Then
                Me.IsCompleted = True
                ' Runs once, when the last outstanding terminal is removed.
                Me.handleItemFinished(Nothing, Nothing)
            End If
        End SyncLock
    End Sub
    Public Sub handleItemFinished(ByVal sender As Object, ByVal e As EventArgs)
        If Not Me.IsHandleCreated Then Return
        If Me.InvokeRequired Then
            ' Re-enters this overload on the UI thread, so the controls and the success callback
            ' are touched only there.
            Me.BeginInvoke(New EventHandler(AddressOf Me.handleItemFinished))
        Else
            If Me.IsBackground Then
                ' Closing also triggers FormClosing and a second DoClose; IsCompleted is already
                ' True, so no stop event is raised.
                Me.btn_Cancel_Click(sender, e)
            Else
                Me.btn_Cancel.Text = "执行完成"

                Me.Text = Me.btn_Cancel.Text
                Me.btn_Cancel.Focus()
            End If

            If Not IsNothing(Me.mySuccessFunc) Then Me.mySuccessFunc.Invoke()
        End If
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Try
            DoClose()
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub
    Public Sub DoClose()
        ' OnStopWorkEvent is shared, so every subscriber hears it when the form closes with
        ' terminals still outstanding.
        If Not Me.IsCompleted Then RaiseEvent OnStopWorkEvent()
        Para.IsBuse = False
        RemoveHandler AsyncExecuteHelp.OnExecuteFinished, New AsyncExecuteHelp.OnExecuteFinishedEventHandler(AddressOf Me.handleItemFinished)
    End Sub
    Public Property TimeOutMiniSecond() As Integer
        Set(ByVal value As Integer)
            Me._intTimeOut = value
        End Set
        Get
            Return Me._intTimeOut
        End Get
    End Property
End Class
