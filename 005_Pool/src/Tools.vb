Imports System.Globalization

''' <summary>
''' Date text for SQL, and image and byte helpers.
''' </summary>
Public Class Tools
    Public Enum DateType
        SimpleDate
        ONLY_DATE
        DateTime
        YYYY_MM_DD_HH_MM_SS
    End Enum

    ''' <summary>
    ''' Text to put inside '...' in T-SQL. The dates alone are yyyyMMdd, which SQL Server reads the
    ''' same in every language and which compares as text with convert(varchar, ..., 112).
    ''' </summary>
    Public Shared Function DateTimeToSQLString(ByVal D As Date, Optional ByVal T As DateType = DateType.SimpleDate) As String
        Select Case T
            Case DateType.DateTime, DateType.YYYY_MM_DD_HH_MM_SS
                Return D.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Case Else
                Return D.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
        End Select
    End Function

    Public Shared Function ImageToBytesArray(ByVal Img As Image) As Byte()
        Using Ms As New IO.MemoryStream
            Img.Save(Ms, Imaging.ImageFormat.Jpeg)
            Return Ms.ToArray
        End Using
    End Function

    ''' <summary>
    ''' The stream stays open for the life of the image, as Image.FromStream needs.
    ''' </summary>
    Public Shared Function ByteArrayToImage(ByVal B As Byte()) As Image
        Return Image.FromStream(New IO.MemoryStream(B))
    End Function

    ''' <summary>
    ''' UTF-8 text without trailing zero bytes or a byte order mark.
    ''' </summary>
    Public Shared Function GetStringFromBytes(ByVal B As Byte()) As String
        If B Is Nothing Then Return String.Empty
        Return Text.Encoding.UTF8.GetString(B).Trim(Chr(0), ChrW(&HFEFF))
    End Function

    ' KB; read from CapturedImage/MaxSize on first use and by UpdateImageSize.
    Private Shared _MaxImageSize As Integer = 0

    ''' <summary>
    ''' Rereads the size limit after frm_CapImageSetting saved it. Missing, non-numeric, zero or
    ''' negative values give 100 K, as frm_CapImageSetting.GetMaxSize shows.
    ''' </summary>
    Public Shared Sub UpdateImageSize()
        Dim Size As Integer
        If Not Integer.TryParse(Func.GetNodeValue("CapturedImage/MaxSize"), Size) OrElse Size <= 0 Then Size = 100
        _MaxImageSize = Size
    End Sub

    Public Shared Function IsImageTooLarge(ByVal FileName As String, ByVal ShowMessage As Boolean) As Boolean
        Return IsSizeTooLarge(New IO.FileInfo(FileName).Length, ShowMessage)
    End Function

    Public Shared Function IsImageTooLarge(ByVal Data As Byte(), ByVal ShowMessage As Boolean) As Boolean
        Return IsSizeTooLarge(Data.Length, ShowMessage)
    End Function

    Private Shared Function IsSizeTooLarge(ByVal Length As Long, ByVal ShowMessage As Boolean) As Boolean
        If _MaxImageSize = 0 Then UpdateImageSize()
        If Length <= _MaxImageSize * 1024L Then Return False
        If ShowMessage Then MessageBox.Show(String.Format("图片大小超过了{0}K的限制!", _MaxImageSize), PubDefine.ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return True
    End Function
End Class
