Imports System.Drawing.Printing

''' <summary>
''' Prints a ListView as a report: the title, the column headers and every row, from the given
''' point on, over as many pages as it takes, shown in a print preview from which it can be sent
''' to a printer.
''' </summary>
Public Class listViewPrinter
    ''' <summary>
    ''' The ListView being printed; print reads its groups or items once, and PrintPage reads its
    ''' columns on every page.
    ''' </summary>
    Private lv As ListView
    ''' <summary>
    ''' X is the left edge of every line and, with fit to page, the space also kept free on the
    ''' right; Y is the top of the first line and the space kept free above the page bottom.
    ''' </summary>
    Private location As Point
    Private fitToPage As Boolean
    Private printGroups As Boolean
    Private printHeaders As Boolean
    Private landscape As Boolean
    Private title As String

    ''' <summary>
    ''' WithEvents lets the BeginPrint and PrintPage handlers below run for this document, whether
    ''' the preview renders it or it is sent to a printer from the preview.
    ''' </summary>
    Private WithEvents doc As New PrintDocument
    ''' <summary>
    ''' Index into rows of the next row to draw; it carries over from one PrintPage call to the
    ''' next, and BeginPrint resets it so each new rendering starts again from the first row.
    ''' </summary>
    Private rowIdx As Integer
    ''' <summary>
    ''' Mixed list of ListViewGroup and ListViewItem objects in print order, built by print;
    ''' PrintPage tells the two kinds apart with TypeOf.
    ''' </summary>
    Private rows As List(Of Object)

    Public Sub New(ByVal listView As ListView, ByVal location As Point, ByVal fitToPage As Boolean, ByVal printGroups As Boolean, ByVal printHeaders As Boolean, ByVal landscape As Boolean, ByVal title As String)
        Me.lv = listView
        Me.location = location
        Me.fitToPage = fitToPage
        Me.printGroups = printGroups
        Me.printHeaders = printHeaders
        Me.landscape = landscape
        Me.title = title
    End Sub

    Public Sub print()
        ' The rows in list order, with each group's header before its rows when groups are printed.
        rows = New List(Of Object)
        ' With groups, only each group's own Items are walked, so items that belong to no group
        ' are left out of the report.
        If printGroups Then
            For Each grp As ListViewGroup In lv.Groups
                rows.Add(grp)
                For Each item As ListViewItem In grp.Items
                    rows.Add(item)
                Next
            Next
        Else
            For Each item As ListViewItem In lv.Items
                rows.Add(item)
            Next
        End If

        doc.DocumentName = title
        doc.DefaultPageSettings.Landscape = landscape
        Dim preview As New PrintPreviewDialog
        preview.Document = doc
        preview.Text = title
        preview.WindowState = FormWindowState.Maximized
        ' Printing happens inside this modal call through the document's events, so rows must be
        ' built before it.
        preview.ShowDialog()
        preview.Dispose()
    End Sub

    Private Sub doc_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles doc.BeginPrint
        rowIdx = 0
    End Sub

    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles doc.PrintPage
        Dim g As Graphics = e.Graphics
        Dim bodyFont As New Font("Arial", 8)
        Dim boldFont As New Font("Arial", 8, FontStyle.Bold)
        ' Row pitch is the body font height plus 2; every row, group header and the header line
        ' advance y by it.
        Dim lineHeight As Single = bodyFont.GetHeight(g) + 2
        Dim x As Single = location.X
        Dim y As Single = location.Y
        Dim bottom As Single = e.PageBounds.Bottom - location.Y

        ' Column widths as on screen, or stretched or shrunk to the page width.
        Dim widths(lv.Columns.Count - 1) As Single
        Dim total As Single = 0
        For i As Integer = 0 To lv.Columns.Count - 1
            widths(i) = lv.Columns(i).Width
            total += widths(i)
        Next
        ' Every width is scaled by the same factor so the widths sum to the page width minus both
        ' side margins; e.g. columns of 100 and 300 on an 850-wide page with X = 25 become 200 and
        ' 600. The total > 0 check keeps a list with no width from dividing by zero.
        If fitToPage And total > 0 Then
            For i As Integer = 0 To widths.Length - 1
                widths(i) = widths(i) * (e.PageBounds.Width - 2 * location.X) / total
            Next
        End If

        ' The title goes only on a page that begins at the first row.
        If rowIdx = 0 Then
            Dim titleFont As New Font("Arial", 14, FontStyle.Bold)
            g.DrawString(title, titleFont, Brushes.Black, x, y)
            y += titleFont.GetHeight(g) + 6
            titleFont.Dispose()
        End If

        ' Column headers repeat at the top of every page, each clipped to its column width, and
        ' are underlined across all columns.
        If printHeaders Then
            Dim cx As Single = x
            For i As Integer = 0 To lv.Columns.Count - 1
                g.DrawString(lv.Columns(i).Text, boldFont, Brushes.Black, New RectangleF(cx, y, widths(i), lineHeight))
                cx += widths(i)
            Next
            y += lineHeight
            g.DrawLine(Pens.Black, x, y, cx, y)
            y += 2
        End If

        ' A row is drawn only if its full height fits above bottom; the first row that does not
        ' fit stays at rowIdx for the next page.
        Do While rowIdx < rows.Count And y + lineHeight <= bottom
            If TypeOf rows(rowIdx) Is ListViewGroup Then
                g.DrawString(CType(rows(rowIdx), ListViewGroup).Header, boldFont, Brushes.Black, x, y)
            Else
                Dim item As ListViewItem = rows(rowIdx)
                Dim cx As Single = x
                ' At most one cell per column is drawn; an item with fewer subitems leaves the
                ' remaining cells blank.
                For i As Integer = 0 To Math.Min(item.SubItems.Count, widths.Length) - 1
                    g.DrawString(item.SubItems(i).Text, bodyFont, Brushes.Black, New RectangleF(cx, y, widths(i), lineHeight))
                    cx += widths(i)
                Next
            End If
            y += lineHeight
            rowIdx += 1
        Loop

        bodyFont.Dispose()
        boldFont.Dispose()
        ' While rows remain, this makes the print system call PrintPage again for a new page,
        ' continuing from rowIdx.
        e.HasMorePages = rowIdx < rows.Count
    End Sub
End Class
