' Holds one door access log record as public fields that other code fills and reads directly, plus
' a one-line text summary through ToMyString. Several values come in pairs, a text form and an
' Int32 form, so the in/out indication, verification source, event alarm code and function key can
' each be read either way.
Namespace Entity

    Public Class DoorLogEntity
        Inherits IEntity

        Public LogIndex As Integer
        Public EntryDate As Date
        Public UserID As UInt32
        Public InOutIndication As String
        Public InOutIndicationInt32 As Integer
        Public VerificationSource As String
        Public VerificationSourceInt32 As Integer
        Public EventAlarmCode As String
        Public EventAlarmCodeInt32 As Integer
        Public DoorNo As Define.DoorNo
        Public DoorName As String
        Public CardNo As String
        Public EmployeeID As String
        Public TerminalID As Integer
        Public FunctionKeyInt32 As Integer
        Public FunctionKey As String
        Public UserName As String
        Public Department As String
        Public DepType As Integer
        Public DoorID As Integer

        ''' <summary>
        ''' Every string starts as String.Empty and every number as zero, so each field has a
        ''' defined value before it is filled. DoorNo is not set here and keeps its enum default.
        ''' </summary>
        Public Sub New()
            LogIndex = 0
            EntryDate = Nothing
            UserID = 0
            InOutIndication = String.Empty
            InOutIndicationInt32 = 0
            VerificationSource = String.Empty
            VerificationSourceInt32 = 0
            EventAlarmCode = String.Empty
            EventAlarmCodeInt32 = 0
            DoorName = String.Empty
            CardNo = String.Empty
            EmployeeID = String.Empty
            TerminalID = 0
            FunctionKeyInt32 = 0
            FunctionKey = String.Empty
            UserName = String.Empty
            Department = String.Empty
            DepType = 0
            DoorID = 0
        End Sub

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                ' CStr converts the unsigned UserID. EntryDate prints its default date if it was
                ' never set. Names, department and door name are left out of the summary.
                Return "UserID:" + CStr(UserID) + ",CardNo:" + CardNo + ",EntryDate:" + EntryDate.ToString + ",TerminalID:" + TerminalID.ToString + ",DoorNo:" + DoorNo.ToString + ",LogIndex:" + CStr(LogIndex) + ",InOutIndication:" + InOutIndication + ",EventAlarmCode:" + EventAlarmCode + ",VerificationSource:" + VerificationSource + ",FunctionKey:" + FunctionKey
            End Get
        End Property

    End Class

End Namespace
