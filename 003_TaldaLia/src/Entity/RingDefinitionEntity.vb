' Describes a ring schedule for each weekday and for holidays. Each of the eight days is a
' TimeGroup with thirty hour/minute slots and a RingTime value. TransByteToEntity fills one group
' from a 61-byte block: thirty byte pairs for the slots, then one byte for RingTime. The groups
' exist from construction, so a caller can decode straight into Monday through Holiday.
Namespace Entity

    Public Class RingDefinitionEntity
        Inherits IEntity

        ''' <summary>
        ''' Time is a value type. Writing En.Time1.Hour changes the slot inside the group itself,
        ''' but a copy read into a local variable would be changed separately from it.
        ''' </summary>
        Public Structure Time
            Public Hour, Minute As Integer

            Public Sub New(ByVal Hour As Integer, ByVal Minute As Integer)
                Me.Hour = Hour
                Me.Minute = Minute
            End Sub

        End Structure

        Public Class TimeGroup
            Private iD As Integer
            Public Time1, Time2, Time3, Time4, Time5, Time6, Time7, Time8, Time9, Time10 As Time
            Public Time11, Time12, Time13, Time14, Time15, Time16, Time17, Time18, Time19, Time20 As Time
            Public Time21, Time22, Time23, Time24, Time25, Time26, Time27, Time28, Time29, Time30 As Time
            ''' <summary>
            ''' RingTime is the single value that follows the thirty slots, taken from byte 60.
            ''' </summary>
            Public RingTime As Integer
        End Class

        ''' <summary>
        ''' Each day's group is created along with the entity, so these fields are never Nothing
        ''' unless a caller replaces them.
        ''' </summary>
        Public Monday As TimeGroup = New TimeGroup
        Public Tuesday As TimeGroup = New TimeGroup
        Public Wednesday As TimeGroup = New TimeGroup
        Public Thursday As TimeGroup = New TimeGroup
        Public Friday As TimeGroup = New TimeGroup
        Public Saturday As TimeGroup = New TimeGroup
        Public Sunday As TimeGroup = New TimeGroup
        Public Holiday As TimeGroup = New TimeGroup

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                ' Only Monday's first slot appears. For example, stored values 8 and 30 print
                ' "Monday.Time1:8,30...".
                Return "Monday.Time1:" + Monday.Time1.Hour.ToString + "," + Monday.Time1.Minute.ToString + "..."

            End Get
        End Property

        ''' <summary>
        ''' Reads by fixed offsets: slot n takes its hour from B(2n-2) and its minute from B(2n-1),
        ''' so Time30 uses bytes 58 and 59. B needs at least 61 bytes, or indexing past its end
        ''' throws. Because TimeGroup is a class, the writes go into the object that was passed in.
        ''' </summary>
        Friend Sub TransByteToEntity(ByRef En As TimeGroup, ByVal B() As Byte)
            ' Each byte widens to an Integer from 0 to 255 with no range check, so values above 23
            ' or 59 are stored unchanged.
            En.Time1.Hour = B(0)
            En.Time1.Minute = B(1)
            En.Time2.Hour = B(2)
            En.Time2.Minute = B(3)
            En.Time3.Hour = B(4)
            En.Time3.Minute = B(5)
            En.Time4.Hour = B(6)
            En.Time4.Minute = B(7)
            En.Time5.Hour = B(8)
            En.Time5.Minute = B(9)
            En.Time6.Hour = B(10)
            En.Time6.Minute = B(11)
            En.Time7.Hour = B(12)
            En.Time7.Minute = B(13)
            En.Time8.Hour = B(14)
            En.Time8.Minute = B(15)
            En.Time9.Hour = B(16)
            En.Time9.Minute = B(17)
            En.Time10.Hour = B(18)
            En.Time10.Minute = B(19)

            En.Time11.Hour = B(20)
            En.Time11.Minute = B(21)
            En.Time12.Hour = B(22)
            En.Time12.Minute = B(23)
            En.Time13.Hour = B(24)
            En.Time13.Minute = B(25)
            En.Time14.Hour = B(26)
            En.Time14.Minute = B(27)
            En.Time15.Hour = B(28)
            En.Time15.Minute = B(29)
            En.Time16.Hour = B(30)
            En.Time16.Minute = B(31)
            En.Time17.Hour = B(32)
            En.Time17.Minute = B(33)
            En.Time18.Hour = B(34)
            En.Time18.Minute = B(35)
            En.Time19.Hour = B(36)
            En.Time19.Minute = B(37)
            En.Time20.Hour = B(38)
            En.Time20.Minute = B(39)

            En.Time21.Hour = B(40)
            En.Time21.Minute = B(41)
            En.Time22.Hour = B(42)
            En.Time22.Minute = B(43)
            En.Time23.Hour = B(44)
            En.Time23.Minute = B(45)
            En.Time24.Hour = B(46)
            En.Time24.Minute = B(47)
            En.Time25.Hour = B(48)
            En.Time25.Minute = B(49)
            En.Time26.Hour = B(50)
            En.Time26.Minute = B(51)
            En.Time27.Hour = B(52)
            En.Time27.Minute = B(53)
            En.Time28.Hour = B(54)
            En.Time28.Minute = B(55)
            En.Time29.Hour = B(56)
            En.Time29.Minute = B(57)
            En.Time30.Hour = B(58)
            En.Time30.Minute = B(59)

            En.RingTime = B(60)
        End Sub

    End Class

End Namespace
