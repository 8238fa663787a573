' Extends the same per-door access configuration with settings for the BF model. These add a
' degrade mode, the energized relay, and a second set of timing and authentication time-zone
' fields with the _Out suffix. That set mirrors the inbound fields one for one, so each in-side
' setting has an out-side counterpart. The enums name the small coded values stored in those
' fields.
Namespace Entity
Public Class GetDoorSettingForBFEntity
    Inherits IEntity

    ''' <summary>
    ''' The implicit values are None=0, Normal=1 and Circoit=2.
    ''' </summary>
    Public Enum DoorSensorType
        None
        Normal
        Circoit
    End Enum
    ''' <summary>
    ''' Two=0 and Three=1, so the stored number is not the count itself.
    ''' </summary>
    Public Enum DoubleTripleType
        Two
        Three
    End Enum
    Public Enum NeedType
        NoNeed
        Needed
    End Enum
    Public Enum EnabledType
        Disabled
        Enabled
    End Enum
    Public Enum RecordableType
        Ignored
        Recorded
        IA
    End Enum
    ''' <summary>
    ''' The values run from Deactivate=0 through All=3.
    ''' </summary>
    Public Enum DegradModeType
        Deactivate
        Registered
        FC
        All
    End Enum
    ''' <summary>
    ''' The values are None=0, Relay1=1 and Relay2=2.
    ''' </summary>
    Public Enum DoorRelay
        None
        Relay1
        Relay2
    End Enum

    ''' <summary>
    ''' Fields without initializers start at 0 or at the first enum member, so a fresh instance has
    ''' every time-zone index 0, every DoubleTriple Two, NeedType NoNeed, both EnabledType fields
    ''' Disabled, AccessLogRecord Ignored and DoorSensorMode None.
    ''' </summary>
    Public DoorNo As Integer

    Public FirstSpecifiedCardINTimeZoneIndex As Integer

    Public MultipleBadgeAndAdminPasswordTimeZoneIndex As Integer
    Public MultipleBadgeAndAdminPasswordTimeZoneIndex_DoubleTriple As DoubleTripleType

    Public MultipleBadgeAndPersonalPasswordTimeZoneIndex As Integer
    Public MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple As DoubleTripleType

    Public MultipleBadgeTimeZoneIndex As Integer
    Public MultipleBadgeTimeZoneIndex_DoubleTriple As DoubleTripleType

    Public CardAndAdminPasswordTimeZoneIndex As Integer
    Public AdminPasswordTimeZoneIndex As Integer
    Public CardAndPersonalPasswordTimeZoneIndex As Integer
    Public CommonPasswordTimeZoneIndex As Integer
    Public CardOnlyTimeZoneIndex As Integer
    Public CardOrCommonPasswordTimeZoneIndex As Integer

    Public LockReleaseTimeZoneIndex As Integer
    Public LockReleaseTimeZoneIndex_AfterFirstCardNeeded As NeedType
    Public ExitButtonTimeZoneIndex As Integer

    Public AntiPassBackINLevel As Integer
    Public AntiPassBackOutLevel As Integer

    Public DualInterlockingChecking As EnabledType
    Public RemoteGrantNeeded As EnabledType

    Public LockReleaseTime As Integer
    Public DoorOpenDelayTime As Integer

    Public AccessLogRecord As RecordableType

    Public DoorSensorMode As DoorSensorType
    Public TwoWayControlforTimeZonelimitation As Integer

    ''' <summary>
    ''' These explicit defaults are also the zero members, so they match what the language would
    ''' assign anyway.
    ''' </summary>
    Public DegradeMode As DegradModeType = DegradModeType.Deactivate
    Public DoorRelayEnergized As DoorRelay = DoorRelay.None

    ''' <summary>
    ''' This block mirrors the timing and authentication time-zone fields above for the out
    ''' direction. LockReleaseTimeZoneIndex, ExitButtonTimeZoneIndex and the anti-passback fields
    ''' have no _Out counterpart here.
    ''' </summary>
    Public LockReleaseTime_Out As Integer
    Public DoorOpenDelayTime_Out As Integer

    Public FirstSpecifiedCardINTimeZoneIndex_Out As Integer

    Public MultipleBadgeAndAdminPasswordTimeZoneIndex_Out As Integer
    Public MultipleBadgeAndAdminPasswordTimeZoneIndex_DoubleTriple_Out As DoubleTripleType

    Public MultipleBadgeAndPersonalPasswordTimeZoneIndex_Out As Integer
    Public MultipleBadgeAndPersonalPasswordTimeZoneIndex_DoubleTriple_Out As DoubleTripleType

    Public MultipleBadgeTimeZoneIndex_Out As Integer
    Public MultipleBadgeTimeZoneIndex_DoubleTriple_Out As DoubleTripleType

    Public CardAndAdminPasswordTimeZoneIndex_Out As Integer
    Public AdminPasswordTimeZoneIndex_Out As Integer
    Public CardAndPersonalPasswordTimeZoneIndex_Out As Integer
    Public CommonPasswordTimeZoneIndex_Out As Integer
    Public CardOnlyTimeZoneIndex_Out As Integer
    Public CardOrCommonPasswordTimeZoneIndex_Out As Integer


    ''' <summary>
    ''' AccessLogRecord is rendered by name, so a recorded door 3 prints
    ''' "DoorNo:3,AccessLogRecord:Recorded,...". The _Out fields are not included.
    ''' </summary>
    Public Overrides ReadOnly Property ToMyString() As String
        Get
            Return "DoorNo:" & DoorNo.ToString & ",AccessLogRecord:" & AccessLogRecord.ToString & ",..."
        End Get
    End Property

End Class

End Namespace
