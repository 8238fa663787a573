' Factory methods that build the progress form for a list of ExecuteArgz commands. One overload
' takes a callback that the form runs once every terminal has finished.
Option Strict On
Option Explicit On
Imports System.Windows.Forms
Imports TaldaLia.Service

Public Class Executor
    ''' <summary>
    ''' 进度条窗体
    ''' </summary>
    ''' <param name="ExecuteArgzList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CreateForm( _
                                ByVal ExecuteArgzList As List(Of ExecuteArgz), _
                                Optional ByVal NameList As List(Of String) = Nothing, _
                                Optional ByVal NameColumnHeaderText As String = "") As System.Windows.Forms.Form
        ' The returned form is not shown here; the caller decides how to display it.
        Dim f As New Solledex.frm_AsyncExecuteCommand(ExecuteArgzList)
        Return f
    End Function
    ''' <summary>
    ''' 成功返回
    ''' </summary>
    Public Delegate Sub OnSuccessHandler()
    ''' <summary>
    ''' H is handed to the form, which invokes it on its UI thread after the last terminal reports
    ''' completion.
    ''' </summary>
    Public Shared Function CreateForm(ByVal ExecuteArgzList As List(Of ExecuteArgz), ByVal H As OnSuccessHandler) As System.Windows.Forms.Form
        Dim f As New Solledex.frm_AsyncExecuteCommand(ExecuteArgzList, H)
        Return f
    End Function
End Class
