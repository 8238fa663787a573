Namespace DBData
    Public Class Terminal
        ''' <summary>
        ''' This is the value that Door.TerminalID refers to.
        ''' </summary>
        Public TerminalID As Integer = 0
        Public TerminalName As String = String.Empty
        Public Department As String = String.Empty
        Public Note As String = String.Empty
    End Class

    Public Class Door
        ''' <summary>
        ''' Stored as Door.DefaultCamera: 0 takes CameraIN, 1 takes CameraOut.
        ''' </summary>
        Public Enum DefaultCameraType
            InCamera = 0
            OutCamera = 1
        End Enum

        Public DoorID As Integer = 0
        Public TerminalID As Integer = 0
        ''' <summary>
        ''' Kept apart from DoorID; GroupMappingEntity pairs a DoorIndex with a TerminalID.
        ''' </summary>
        Public DoorIndex As Integer = 0
        Public DoorName As String = String.Empty
        Public DoorType As Para.TypeOfDoor = Para.TypeOfDoor.UserWay
        Public CameraIN As String = String.Empty
        Public CameraOut As String = String.Empty
        ''' <summary>
        ''' Starts as InCamera, so a door with no camera choice set uses CameraIN.
        ''' </summary>
        Public DefaultCamera As DefaultCameraType = DefaultCameraType.InCamera
        Public Note As String = String.Empty
    End Class
End Namespace
