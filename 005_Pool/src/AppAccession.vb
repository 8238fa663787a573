''' <summary>
''' The rights of the logged-on role on one module, as RoleAccession.Accession stores them: bit
''' flags Read 1, WriteDatabase 2, Terminal 4, Print 8, Export 16.
''' </summary>
Public Class AppAccession
    ''' <summary>
    ''' The raw mask that every property tests one bit of. For example, 13 (1+4+8) makes Read,
    ''' OperateTerminal and Print true, and WriteDatabase and Export false.
    ''' </summary>
    Private ReadOnly Accession As Integer

    Private Sub New(ByVal Accession As Integer)
        Me.Accession = Accession
    End Sub

    ''' <summary>
    ''' Takes the value as given, with no range check. Bits above 16, or a negative value, are kept,
    ''' but only the five tested bits affect any property.
    ''' </summary>
    Public Shared Function GetInstance(ByVal Accession As Integer) As AppAccession
        Return New AppAccession(Accession)
    End Function

    ''' <summary>
    ''' Zero sets no bit, so every property returns False.
    ''' </summary>
    Public Shared Function GetEmptyOne() As AppAccession
        Return New AppAccession(0)
    End Function

    Public ReadOnly Property Read As Boolean
        Get
            Return (Accession And 1) <> 0
        End Get
    End Property

    Public ReadOnly Property WriteDatabase As Boolean
        Get
            Return (Accession And 2) <> 0
        End Get
    End Property

    Public ReadOnly Property OperateTerminal As Boolean
        Get
            Return (Accession And 4) <> 0
        End Get
    End Property

    Public ReadOnly Property Print As Boolean
        Get
            Return (Accession And 8) <> 0
        End Get
    End Property

    Public ReadOnly Property Export As Boolean
        Get
            Return (Accession And 16) <> 0
        End Get
    End Property
End Class
