Public Class Para
    ''' <summary>
    ''' The same value as Solledex.Para.GetDiskSerialNo, which frm_Reg compares it with: the first
    ''' processor's ID joined with the first disk drive's serial, each query's failure ignored,
    ''' and the fixed string only when both parts are empty.
    ''' </summary>
    Public Shared Function GetDiskSerialNo() As String
        Dim Rs As String = String.Empty
        Try
            Dim Mcs As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_Processor")
            For Each Mo As System.Management.ManagementObject In Mcs.Get()
                Rs = Mo("ProcessorId").ToString.Trim()
                Exit For
            Next
        Catch ex As Exception
        End Try
        Try
            Dim Mcs As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
            For Each Mo As System.Management.ManagementObject In Mcs.Get
                Rs &= Mo("SerialNumber").ToString.Trim()
                Exit For
            Next
        Catch ex As Exception
        End Try
        If String.IsNullOrEmpty(Rs.Trim) Then Return "BIDSIEFLISDFJIEGLSOPWIWIEFNUOWETJAEIFJ" Else Return Rs.Trim
    End Function
End Class
