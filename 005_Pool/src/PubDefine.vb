''' <summary>
''' Constants shared by the program. A Module, because 004 uses NullDate unqualified.
''' </summary>
Public Module PubDefine
    Public Const ApplicationTitle As String = "Solledex"
    ''' <summary>
    ''' The database that frm_DatabaseConnection proposes and DBFactory uses when none is set.
    ''' </summary>
    Public Const DefaultDBName As String = "Solledex"
    ''' <summary>
    ''' Milliseconds to wait for a terminal's reply to a command; longer than TaldaLia's own send
    ''' timeout, so its error arrives first.
    ''' </summary>
    Public Const CommandTimeout As Integer = 30000
    ''' <summary>
    ''' The "no date" value: a DateTimePicker and an SQL datetime both accept it.
    ''' </summary>
    Public ReadOnly NullDate As Date = New Date(1900, 1, 1)
    Public ReadOnly MaxUserID As UInteger = 95000
    ''' <summary>
    ''' In-out codes of a door log (high nibble the state, low nibble the direction): 1 is IN and
    ''' 2 is OUT in every state.
    ''' </summary>
    Public ReadOnly InDirectionList As New List(Of Integer) From {&H1, &H11, &H21, &H31}
    Public ReadOnly OutDirectionList As New List(Of Integer) From {&H2, &H12, &H22, &H32}

    Private _ApplicationIcon As Icon = Nothing
    ''' <summary>
    ''' The executable's own icon.
    ''' </summary>
    Public ReadOnly Property ApplicationIcon As Icon
        Get
            If _ApplicationIcon Is Nothing Then _ApplicationIcon = Icon.ExtractAssociatedIcon(Application.ExecutablePath)
            Return _ApplicationIcon
        End Get
    End Property
End Module
