Namespace DBData
    ''' <summary>
    ''' One row of an imported Excel sheet, column A to Z.
    ''' </summary>
    Public Class InputData
        ''' <summary>
        ''' One field per sheet column, 26 in all from A to Z; each starts as String.Empty, so a
        ''' column left unfilled reads as an empty string rather than Nothing.
        ''' </summary>
        Public A As String = String.Empty
        Public B As String = String.Empty
        Public C As String = String.Empty
        Public D As String = String.Empty
        Public E As String = String.Empty
        Public F As String = String.Empty
        Public G As String = String.Empty
        Public H As String = String.Empty
        Public I As String = String.Empty
        Public J As String = String.Empty
        Public K As String = String.Empty
        Public L As String = String.Empty
        Public M As String = String.Empty
        Public N As String = String.Empty
        Public O As String = String.Empty
        Public P As String = String.Empty
        Public Q As String = String.Empty
        Public R As String = String.Empty
        Public S As String = String.Empty
        Public T As String = String.Empty
        Public U As String = String.Empty
        Public V As String = String.Empty
        Public W As String = String.Empty
        Public X As String = String.Empty
        Public Y As String = String.Empty
        ''' <summary>
        ''' Z is the last column held, so a sheet's data past column Z has no field here.
        ''' </summary>
        Public Z As String = String.Empty
    End Class
End Namespace
