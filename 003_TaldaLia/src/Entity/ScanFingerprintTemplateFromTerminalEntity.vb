' Holds up to two fingerprint templates with their scores and a template count. TemplateSize is
' Friend, so it can be seen only inside the assembly. The summary dumps the template bytes as hex.
Imports System.Text

Namespace Entity

    Public Class ScanFingerprintTemplateFromTerminalEntity
        Inherits IEntity

        Public FPScore1 As Integer
        Public FPScore2 As Integer
        Public FPData1 As Byte()
        Public FPData2 As Byte()
        Public FPAmount As Integer
        Friend TemplateSize As Integer

        Public Sub New()
            FPScore1 = 0
            FPScore2 = 0
            FPData1 = Nothing
            FPData2 = Nothing
            FPAmount = 0
            TemplateSize = 0
        End Sub

        Public Overrides ReadOnly Property ToMyString() As String
            Get
                Dim ByteString As New System.Text.StringBuilder
                ByteString.Append("FP01:")
                ' Each byte becomes two upper-case hex digits and a space, so 10 and 255 give "0A
                ' FF ". A missing template is skipped, and the "FP02:" section, with its blank
                ' line before it, appears only when the second template exists.
                If IsNothing(FPData1) = False Then
                    For I As Integer = 0 To FPData1.Length - 1
                        ByteString.Append(Hex(FPData1(I)).PadLeft(2, "0"c) + " ")
                    Next
                End If
                If IsNothing(FPData2) = False Then
                    ByteString.Append(vbCrLf + vbCrLf + "FP02:")
                    For I As Integer = 0 To FPData2.Length - 1
                        ByteString.Append(Hex(FPData2(I)).PadLeft(2, "0"c) + " ")
                    Next
                End If
                Return "FPAmount:" + FPAmount.ToString + "," + ByteString.ToString
            End Get
        End Property

    End Class

End Namespace
