' Prints one owner fee record as a single-page receipt through a print preview dialog. Print
' stores the record and title in shared fields, sets margins on a shared PrintDocument, attaches
' the BeginPrint and PrintPage handlers, and shows the preview; an OK result prints the document
' again to the printer. BeginPrint resets the page counters before each rendering pass, and
' PrintPage draws the title, date and labelled fields from top to bottom, then calls DrawFooter.
' Because the record, title and counters live in shared fields, each Print call must finish before
' the next one starts.
Imports System.Drawing.Printing

Friend Class PrintOwnerFee
    ''' <summary>
    ''' One document is reused by every call, so Print adds its handlers per call and removes them
    ''' again, which keeps them from piling up.
    ''' </summary>
    Shared printDoc As PrintDocument = New PrintDocument
    Shared StrFormat As StringFormat                          'Holds Column Alignment
    Shared StrHeaderFormat As StringFormat                    'Holds Header Alignment
    Shared ReportTitle As String = ""
    ''' <summary>
    ''' Holds the record being printed. Print sets it and PrintPage reads it, and it stays Nothing
    ''' until the first call.
    ''' </summary>
    Shared En As Solledex.DBData.DetailFeeOwner = Nothing
    Shared DefaultFont As Font = New Font("宋体", 12, FontStyle.Regular)
    Shared TotalPages As Integer = 1 'Holds Page Count
    Shared RowPos As Integer         'Holds Current Line

    ''' <summary>
    ''' Set True in BeginPrint so that the title block is drawn only at the start of a pass.
    ''' </summary>
    Shared NewPage As Boolean        'Used to test new page
    Shared PageNo As Integer         'Holds Page No.
    Public Shared Sub Print(ByVal EnFee As Solledex.DBData.DetailFeeOwner, ByVal ReportName As String)
        ReportTitle = ReportName
        Dim bConfig As Boolean = True
        Dim PrintForm As PrintPreviewDialog = Nothing
        Try
            En = EnFee
            'Set Paper size and Landscape/Potriat
            printDoc.DefaultPageSettings.Margins.Left = 50
            printDoc.DefaultPageSettings.Margins.Top = 50
            printDoc.DefaultPageSettings.Margins.Right = 50
            printDoc.DefaultPageSettings.Margins.Bottom = 30
            printDoc.DefaultPageSettings.Landscape = False


            PrintForm = New PrintPreviewDialog
            PrintForm.ShowIcon = False
            PrintForm.Document = printDoc
            PrintForm.WindowState = FormWindowState.Maximized
            ' The handlers must be attached before ShowDialog, because the preview renders pages
            ' at once by raising BeginPrint and PrintPage.
            AddHandler printDoc.BeginPrint, AddressOf PrintDoc_BeginPrint
            AddHandler printDoc.PrintPage, AddressOf PrintDoc_PrintPage    'Print Page Rows
            ' An OK result starts a second rendering pass to the printer. BeginPrint resets the
            ' counters for that pass, so the printout matches the preview.
            If PrintForm.ShowDialog = DialogResult.OK Then
                printDoc.Print()                                            'Print the report
                RemoveHandler printDoc.BeginPrint, AddressOf PrintDoc_BeginPrint
                RemoveHandler printDoc.PrintPage, AddressOf PrintDoc_PrintPage

            Else
                RemoveHandler printDoc.BeginPrint, AddressOf PrintDoc_BeginPrint
                RemoveHandler printDoc.PrintPage, AddressOf PrintDoc_PrintPage
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The handlers are also removed on the exception path. Removing a handler that is
            ' already detached does nothing, so the earlier removals cause no harm.
            RemoveHandler printDoc.BeginPrint, AddressOf PrintDoc_BeginPrint
            RemoveHandler printDoc.PrintPage, AddressOf PrintDoc_PrintPage
            If PrintForm IsNot Nothing Then PrintForm.Dispose()
        End Try
    End Sub

    Private Shared Sub PrintDoc_BeginPrint(ByVal sender As Object, ByVal e As Printing.PrintEventArgs)
        Try
            ' BeginPrint runs at the start of every pass, both preview and real print, so the page
            ' state is reset here.
            TotalPages = 1
            ' Set the startup formats
            StrFormat = New StringFormat()
            StrFormat.Alignment = StringAlignment.Near
            StrFormat.LineAlignment = StringAlignment.Center
            StrFormat.Trimming = StringTrimming.EllipsisCharacter
            StrFormat.FormatFlags = StringFormatFlags.LineLimit
            StrHeaderFormat = New StringFormat()
            StrHeaderFormat.Alignment = StringAlignment.Center
            StrHeaderFormat.LineAlignment = StringAlignment.Center
            StrHeaderFormat.Trimming = StringTrimming.EllipsisCharacter


            PageNo = 1
            NewPage = True
            RowPos = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Shared Sub PrintDoc_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs)
        Dim top As Integer = e.MarginBounds.Top
        ' The body text is indented to twice the left margin. With the 50-unit margin set in
        ' Print, left = 100.
        Dim left As Integer = e.MarginBounds.Left * 2

        Try
            Dim text As String
            If NewPage Then
                'Draw Title:
                If PageNo = 1 Then
                    Dim PrintFont As Font = New Font("宋体", 18, FontStyle.Bold)
                    ' The title is centred on the full page width, not the margin area. For
                    ' example, a page 827 wide and a title 227 wide give x = (827 - 227) / 2 =
                    ' 300.
                    e.Graphics.DrawString(ReportTitle, PrintFont, Brushes.Black, (e.PageBounds.Width - e.Graphics.MeasureString(ReportTitle, PrintFont, e.MarginBounds.Width).Width) / 2, top)
                    top += (e.Graphics.MeasureString(ReportTitle, PrintFont, e.MarginBounds.Width).Height + 2)

                    text = "打印日期:" & DateTime.Now.ToString("d")
                    Dim PrintFontsub As Font = New Font("宋体", 12, FontStyle.Regular)
                    ' The date is right-aligned in the margin area: x = margin left + (margin
                    ' width - measured text width).
                    e.Graphics.DrawString(text, PrintFontsub, Brushes.Black, e.MarginBounds.Left + (e.MarginBounds.Width - e.Graphics.MeasureString(text, New Font("宋体", 12, FontStyle.Bold), e.MarginBounds.Width).Width), top)
                    top += e.Graphics.MeasureString(text, PrintFontsub, e.MarginBounds.Width).Height
                End If

                NewPage = False
            End If
            ' Adds a 10-unit gap between the heading block and the body.
            top += 10

            ' Each field is drawn at left, and top then grows by its height measured within the
            ' margin width, so wrapped text pushes the next line down.
            text = "缴费日期;" & En.AddDate.ToString("d")
            Dim PrintContent As Font = New Font("宋体", 14, FontStyle.Regular)
            e.Graphics.DrawString(text, PrintContent, Brushes.Black, left, top)
            top += e.Graphics.MeasureString(text, PrintContent, e.MarginBounds.Width).Height

            text = "缴费金额:" & En.Amount
            e.Graphics.DrawString(text, PrintContent, Brushes.Black, left, top)
            top += e.Graphics.MeasureString(text, PrintContent, e.MarginBounds.Width).Height

            ' Maps the fee style to a label. A value not listed leaves sFeeStyle as Nothing, and
            ' concatenating Nothing in VB prints the label with no value.
            Dim sFeeStyle As String = Nothing
            If En.FeeStyle = Para.TypeOfFeeStyle.Monthly Then
                sFeeStyle = "固定规则"
            ElseIf En.FeeStyle = Para.TypeOfFeeStyle.DirectCash Then
                sFeeStyle = "自由缴费"
            ElseIf En.FeeStyle = Para.TypeOfFeeStyle.Water Then
                sFeeStyle = "水费"
            ElseIf En.FeeStyle = Para.TypeOfFeeStyle.Electricity Then
                sFeeStyle = "电费"
            ElseIf En.FeeStyle = Para.TypeOfFeeStyle.GreenWater Then
                sFeeStyle = "公摊水费"
            ElseIf En.FeeStyle = Para.TypeOfFeeStyle.GreenElectricity Then
                sFeeStyle = "公摊电费"
            ElseIf En.FeeStyle = Para.TypeOfFeeStyle.Other Then
                sFeeStyle = "自定义费用"

            End If

            text = "缴费方式:" & sFeeStyle
            e.Graphics.DrawString(text, PrintContent, Brushes.Black, left, top)
            top += e.Graphics.MeasureString(text, PrintContent, e.MarginBounds.Width).Height

            ' Water and electricity fees label ExpireDate as the meter reading date. Every other
            ' style labels the same value as the expiry date.
            If En.FeeStyle = Para.TypeOfFeeStyle.Water OrElse En.FeeStyle = Para.TypeOfFeeStyle.Electricity Then
                text = "抄表日期:" & En.ExpireDate.ToString("d")
                e.Graphics.DrawString(text, PrintContent, Brushes.Black, left, top)
                top += e.Graphics.MeasureString(text, PrintContent, e.MarginBounds.Width).Height
            Else
                text = "到期日期:" & En.ExpireDate.ToString("d")
                e.Graphics.DrawString(text, PrintContent, Brushes.Black, left, top)
                top += e.Graphics.MeasureString(text, PrintContent, e.MarginBounds.Width).Height
            End If


            text = "姓名:" & En.UserName
            e.Graphics.DrawString(text, PrintContent, Brushes.Black, left, top)
            top += e.Graphics.MeasureString(text, PrintContent, e.MarginBounds.Width).Height

            text = "物业地址:" & En.OwnerDep
            e.Graphics.DrawString(text, PrintContent, Brushes.Black, left, top)
            top += e.Graphics.MeasureString(text, PrintContent, e.MarginBounds.Width).Height

            text = "备注:" & En.Note
            e.Graphics.DrawString(text, PrintContent, Brushes.Black, left, top)
            top += e.Graphics.MeasureString(text, PrintContent, e.MarginBounds.Width).Height

            'Draw footer
            DrawFooter(e)
            ' The receipt always ends after one page, however much text was drawn.
            e.HasMorePages = False

        Catch ex As Exception
            ' An error while drawing is only reported. HasMorePages keeps its default of False, so
            ' the job ends after this page.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Shared Sub DrawFooter(ByVal e As Printing.PrintPageEventArgs)
        ' With PageNo and TotalPages both reset to 1 and only one page printed, this always reads
        ' as page 1 of 1.
        Dim PageString As String = "页" & PageNo.ToString() & "/" & TotalPages.ToString()
        Dim PageStringSize As Single = e.Graphics.MeasureString(PageString, DefaultFont, e.MarginBounds.Width).Width
        ' The footer is centred in the margin area. Its text bottom sits 20 units above the
        ' physical page edge, not the bottom margin.
        e.Graphics.DrawString(PageString, DefaultFont, Brushes.Black, e.MarginBounds.Left + (e.MarginBounds.Width - PageStringSize) / 2, e.PageBounds.Height - e.Graphics.MeasureString(PageString, DefaultFont, e.MarginBounds.Width).Height - 20)
    End Sub


End Class
