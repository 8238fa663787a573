' Bundles a captured image with the access event it belongs to: user, door, time, log index, and
' the paired text and Int32 event fields also used for door logs. The captured image and the user
' photo are each held twice, once as an Image and once as raw bytes. All four image fields start
' as Nothing, so readers must check them before use.
Namespace Entity

    Public Class IPCameraCapturedInJPEGEntity
        Inherits IEntity

        Public UserID As UInt32
        Public DoorNo As Define.DoorNo
        Public DoorName As String
        Public DoorType As Define.DoorType
        Public DoorID As Integer
        Public LogIndex As Integer
        Public EntryDate As Date
        ''' <summary>
        ''' Nothing in this class keeps the Image and its byte array in step, so code that fills one
        ''' form must also fill the other if both will be read.
        ''' </summary>
        Public CapturedImage As Image
        Public CapturedImageBytes As Byte()
        Public Photo As Image
        Public PhotoBytes As Byte()
        Public InOutIndication As String
        Public InOutIndicationInt32 As Integer
        Public VerificationSource As String
        Public VerificationSourceInt32 As Integer
        Public EventAlarmCode As String
        Public EventAlarmCodeInt32 As Integer
        Public TerminalID As Integer
        Public CardNo As String
        Public FunctionKeyInt32 As Integer
        Public FunctionKey As String
        Public EmployeeID As String
        Public Department As String
        Public UserName As String

        Public Sub New()
            UserID = 0
            DoorName = String.Empty
            DoorType = Define.DoorType.None
            DoorID = 0
            LogIndex = 0
            EntryDate = Nothing
            CapturedImage = Nothing
            CapturedImageBytes = Nothing
            Photo = Nothing
            PhotoBytes = Nothing
            InOutIndication = String.Empty
            InOutIndicationInt32 = 0
            VerificationSource = String.Empty
            VerificationSourceInt32 = 0
            EventAlarmCode = String.Empty
            EventAlarmCodeInt32 = 0
            TerminalID = 0
            CardNo = String.Empty
            FunctionKeyInt32 = 0
            FunctionKey = String.Empty
            EmployeeID = String.Empty
            Department = String.Empty
            UserName = String.Empty
        End Sub

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                ' The summary leaves out the images and event codes. DoorNo prints its enum
                ' default when no door was set.
                Return "EntryDate:" + EntryDate.ToString + ",UserID:" + CStr(UserID) + ",CardNo:" + CardNo + ",DoorNo:" + DoorNo.ToString + ",TerminalID:" + TerminalID.ToString
            End Get
        End Property

    End Class

End Namespace
