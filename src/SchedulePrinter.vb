' Prints schedule lists, column grids, weekly tables and a bar chart through
' System.Drawing.Printing. Each public entry function copies the caller's arrays into module
' fields, builds a SchedulePrintDocument over a string array, and attaches one private PrintPage
' handler. It then shows a preview, shows a print dialog or prints directly. The grid and week
' handlers walk the document's Lines from LineIndex, set HasMorePages while cells remain, and
' reset LineIndex to 0 on the last page so the document can be rendered again. All layout state
' lives in module fields, so an entry function must run before its handler, and values such as
' SSFont carry over from one job to the next.
Option Strict On
Imports System.Drawing.Printing

Module SchedulePrinter
    ''' <summary>
    ''' Strings for the current job, replaced by each entry function and passed to the document's
    ''' constructor. Daily list pages read it directly; the grid and week handlers read the
    ''' document's Lines instead.
    ''' </summary>
    Private ary() As String
    Private Dt As String
    ''' <summary>
    ''' Top edge of the data rows in the week tables, where the vertical column rules begin.
    ''' </summary>
    Private NameOldBottom As Single
    Private icnt As Int32
    Private ctr As Int32
    Private iSched As Int32
    ''' <summary>
    ''' Reused for two things: the centred title's x in the daily list and the left inset of each
    ''' cell row in the week tables.
    ''' </summary>
    Private xAdj As Int32
    Private colRW0 As Int16
    Private hdrCtr As Int16
    ''' <summary>
    ''' Bar labels and amounts for PrintBarChart, paired by index; ThL's bound sets how many bars
    ''' are drawn.
    ''' </summary>
    Private ThH() As String
    Private ThL() As Single
    Private Title As String
    ''' <summary>
    ''' Divisor that scales each amount to a bar length; an amount equal to it gets the full bar
    ''' span.
    ''' </summary>
    Private thfactor As Single
    Private colrW() As SizeF
    ''' <summary>
    ''' Header texts, resized per job to 4, iSched+1, 18 or 20 entries, so each handler relies on
    ''' the layout its own entry function set.
    ''' </summary>
    Private SSHdrs(19) As String
    ''' <summary>
    ''' Font size in points. The daily list sets 12 and the week handlers set 8 or 10; PrintGridPage
    ''' reads it without setting it, so a grid uses whatever the previous job left.
    ''' </summary>
    Private SSFont As Int16 = 8
    Private CntSSHdrs As Int16 = 0
    Private OK As Boolean = True
    Private outputPen As New System.Drawing.Pen(Drawing.Color.Black)



''' <summary>
''' OA_sd is an OLE Automation date, which the "D" format renders in the culture's long date pattern
''' as the page title. All of A is copied, index 0 included, but the page handler starts at 1.
''' </summary>
Public Function PrintDailyList(ByVal OA_sd As Integer, ByVal A As System.Array) As Object

    icnt = A.GetUpperBound(0)

    ReDim ary(icnt)
    Array.Copy(A, ary, icnt + 1)

    Dt = Format(Date.FromOADate(OA_sd), "D")

    Dim pd As SchedulePrintDocument = New SchedulePrintDocument(ary)

    AddHandler pd.PrintPage, AddressOf PrintDailyListPage
    Dim pv As PrintPreviewDialog = New PrintPreviewDialog
    pv.Document = pd

    ' The preview opens only when at least one printer is installed; otherwise a message box is
    ' shown.
    If PrinterSettings.InstalledPrinters.Count > 0 Then
        pv.ShowDialog()
    Else
        MsgBox("Belsarel cannot print due to a problem with the current printer setup")
    End If

    Return Nothing

End Function

Private Sub PrintDailyListPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

    Dim doc As SchedulePrintDocument = CType(sender, SchedulePrintDocument)

    ReDim SSHdrs(3)
    ' This is the module field, so the 12-point size carries over to a later PrintGridPage.
    SSFont = 12
    Dim f9Rect As Rectangle
    Dim f9Size As SizeF, f9Ht As Single
    Dim frstBlnk As Int16
    Dim lstBlnk As Int16
    Dim lastPos As Int32


    Dim g As Graphics = e.Graphics
    Dim f8, f9 As Font
    Dim x, y As Single

    f8 = New Font("Arial", SSFont)
    f9 = New Font("Arial", 18, FontStyle.Bold)
    x = e.PageBounds.Left + 50
    y = e.PageBounds.Top + 50

    'Print title
    f9Size = e.Graphics.MeasureString(Dt, f9)
    ' Rows are 1.2 body lines apart. f9Rect is one body line tall and 125 wide, so a long name
    ' stays confined to the first column.
    f9Ht = 1.2F * f8.Height

    f9Rect.Height = f8.Height
    f9Rect.Width = 125
    f9Rect.X = CType(x, Int32)

    ' Centres the title in the page width that is left over, e.g. (850 - 300) / 2 = 275.
    xAdj = CType((e.PageBounds.Width - f9Size.Width) / 2, Int32)
    e.Graphics.DrawString(Dt, f9, Brushes.Black, xAdj, y)
    y += f9.Height

    ' Each entry is split on '+'. The part before the first '+' goes in the first column. With one
    ' '+', the rest goes at x+125; with more, the middle part goes at x+125 and the part after the
    ' last '+' at x+240.
    For ctr = 1 To ary.GetUpperBound(0)
        frstBlnk = CType(ary(ctr).IndexOf("+"), Int16)
        lastPos = ary(ctr).LastIndexOf("+")
        lstBlnk = CType(lastPos.ToString, Int16)
        y += f9Ht
        f9Rect.Y = CType(y, Int32)
        e.Graphics.DrawString(Mid(ary(ctr), 1, frstBlnk), f8, Brushes.Black, f9Rect, StringFormat.GenericDefault)

        ' For "Ann+9-5+Desk", frstBlnk is 3 and lstBlnk is 7. Mid(s, 1, 3) gives "Ann", Mid(s, 5,
        ' 3) gives "9-5" and Mid(s, 9, ...) gives "Desk"; Mid is 1-based, hence the +2 to step
        ' past the '+'.
        If lstBlnk = frstBlnk Then
            ' The requested length runs past the end of the string; Mid just stops at the last
            ' character.
            e.Graphics.DrawString(Mid(ary(ctr), frstBlnk + 2, ary(ctr).Length - frstBlnk + 1), f8, Brushes.Black, x + 125, y)
        Else
            e.Graphics.DrawString(Mid(ary(ctr), frstBlnk + 2, lstBlnk - frstBlnk - 1), f8, Brushes.Black, x + 125, y)
            e.Graphics.DrawString(Mid(ary(ctr), lstBlnk + 2, ary(ctr).Length - lstBlnk + 1), f8, Brushes.Black, x + 240, y)
        End If

        ' When the next row would cross the bottom margin, output wraps to a column 375 units to
        ' the right. It restarts just under the title and a divider is drawn near mid-page.
        ' HasMorePages is never set, so the list stays on one page.
        If y + f9Ht > e.MarginBounds.Bottom Then
            x += 375
            y = CType(e.PageBounds.Top + 50, Int32) + f9.Height
            e.Graphics.DrawLine(outputPen, CType(e.PageBounds.Width / 2 - 10, Single), y, CType(e.PageBounds.Width / 2 - 10, Single), e.MarginBounds.Bottom)
            f9Rect.X = CType(x, Int32)
        End If

    Next ctr


End Sub

''' <summary>
''' e holds the column headers, f their sizes as SizeF and A the cells row by row. Copying with
''' iSched as the length takes every header and width except the last, so the grid has iSched
''' columns and the final colrW slot stays an empty SizeF of zero width.
''' </summary>
Public Function PrintGridPreview(ByVal e As System.Array, ByVal f As System.Array, ByVal A As System.Array, ByVal dy As Int16) As Object

    Dim i2, i3 As Int32
    Dim tW As Single = 0
    Dim pSet As Printing.PageSettings

    CntSSHdrs = 0
    i2 = A.GetUpperBound(0) + 1
    iSched = e.GetUpperBound(0)
    colRW0 = dy

    ReDim SSHdrs(iSched), colrW(iSched), ary(i2 - 1)

    Array.Copy(e, SSHdrs, iSched)
    Array.Copy(f, colrW, iSched)
    Array.Copy(A, ary, i2)

    For i3 = 0 To iSched
        tW += colrW(i3).Width
    Next i3
    ' tW is the grid width plus 5 per gap, e.g. widths 100, 200 and 150 give 450 + 15 = 465.
    tW += CType(iSched * 5, Single)

    Dim SR As SchedulePrintDocument = New SchedulePrintDocument(ary)
    AddHandler SR.PrintPage, AddressOf PrintGridPage

    If PrinterSettings.InstalledPrinters.Count > 0 Then
        pSet = SR.DefaultPageSettings
        ' PaperSize and Margins are in hundredths of an inch. On Letter with 1-inch margins the
        ' printable width is 850 - 200 = 650, so 465 stays portrait and anything wider switches to
        ' landscape.
        If tW > pSet.PaperSize.Width - pSet.Margins.Left - pSet.Margins.Right Then
            SR.DefaultPageSettings.Landscape = True
        Else
            SR.DefaultPageSettings.Landscape = False
        End If
        Dim pv As PrintPreviewDialog = New PrintPreviewDialog
        pv.Document = SR
        pv.ShowDialog()
    Else
        MsgBox("Belsarel cannot print due to a problem with the current printer setup")
    End If

    Return Nothing

End Function

''' <summary>
''' Draws a bold header row, then rows of iSched cells taken from doc.Lines starting at
''' doc.LineIndex, which persists from page to page.
''' </summary>
Private Sub PrintGridPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)


    Dim doc As SchedulePrintDocument = CType(sender, SchedulePrintDocument)
    Dim leftMargin As Single = e.PageBounds.Left + 50

    Dim SR(iSched) As SizeF

    Dim topMargin As Single = e.PageBounds.Top + 50
    Dim x0 As Single = 0
    Dim NameOldTop As Single

    Dim Font1 As Font = New Font("Arial", SSFont)
    Dim Font1b As Font = New Font("Arial", SSFont, FontStyle.Bold)
    ' Row pitch is 1.1 times the font height, and every band is shaded at the same height.
    Dim y As Single = Font1.GetHeight(e.Graphics) * 1.1F

    Dim g As Graphics = e.Graphics

    Dim x, buf As Single
    x = e.MarginBounds.Right
    NameOldTop = leftMargin
    ' icnt is the module field, reused here as the column counter. Each column advances by its
    ' width plus 2, the same step the cell rows use, so headers and cells line up.
    For icnt = 0 To iSched - 1
        g.DrawString(SSHdrs(icnt), Font1b, Brushes.Black, NameOldTop, topMargin)
        NameOldTop += colrW(icnt).Width + 2
    Next icnt
    ' buf is the full header width, less the left margin it started from, and is the width of
    ' each shaded band.
    buf = NameOldTop - leftMargin
    CntSSHdrs = 0
    OK = True
    ctr = 0
    doc.PageCount += 1

    Do
        NameOldTop = leftMargin
        topMargin += y
        If OK = True Then
            g.FillRectangle(Brushes.LightGray, NameOldTop, topMargin, buf, y)
        End If
        ' Flips after every row so shading alternates, and it is set back to True per page, so
        ' each page starts with a shaded row.
        OK = Not CBool(OK)
        icnt = 0
        Do
            g.DrawString(doc.Lines(doc.LineIndex), Font1, Brushes.Black, NameOldTop, topMargin)
            NameOldTop += colrW(icnt).Width + 2
            icnt = icnt + 1
            doc.LineIndex += 1
            ' A row ends after iSched cells or when the cells run out, so a short final row is
            ' left partly empty.
            If doc.LineIndex > doc.Lines.GetUpperBound(0) Or icnt = iSched Then Exit Do
        Loop
        ctr = ctr + 1
        ' The page ends when another row would pass the bottom margin or when no cells are left.
        If topMargin + y > e.MarginBounds.Bottom Or doc.LineIndex > doc.Lines.GetUpperBound(0) Then Exit Do
    Loop

    ' Resetting LineIndex after the last page lets the same document render again from the start,
    ' such as when printing from the preview.
    If doc.LineIndex < doc.Lines.GetUpperBound(0) Then
        e.HasMorePages = True
    Else
        doc.LineIndex = 0
    End If

End Sub

''' <summary>
''' The first 18 entries of ft are headers and the rest are cells; iSched is the cell count. For
''' example, 45 entries give an upper bound of 44 and 27 cells, which is three rows of nine.
''' </summary>
Public Function PreviewAllDepartments(ByVal ft As System.Array) As Object

    iSched = ft.GetUpperBound(0) - 17
    ReDim ary(iSched), SSHdrs(17)
    Array.Copy(ft, SSHdrs, 18)
    Array.Copy(ft, 18, ary, 0, iSched)

    Dim pd As SchedulePrintDocument = New SchedulePrintDocument(ary)
    AddHandler pd.PrintPage, AddressOf PrintAllDepartmentsPage
    pd.DefaultPageSettings.Landscape = False

    Dim pv As PrintPreviewDialog = New PrintPreviewDialog
    pv.Document = pd
    pv.ShowDialog()

    Return Nothing

End Function


''' <summary>
''' Same split with 20 header entries. SettingValues(2) = 1 selects landscape.
''' </summary>
Public Function PrintWeekSchedule(ByVal ft As System.Array) As Object

    iSched = ft.GetUpperBound(0) - 19
    ReDim ary(iSched)
    SSHdrs = New String(19) {}
    Array.Copy(ft, SSHdrs, 20)
    Array.Copy(ft, 20, ary, 0, iSched)

    Dim pd As SchedulePrintDocument = New SchedulePrintDocument(ary)
    AddHandler pd.PrintPage, AddressOf PrintWeekPage
    If ScheduleState.SettingValues(2) = 1 Then
        pd.DefaultPageSettings.Landscape = True
    Else
        pd.DefaultPageSettings.Landscape = False
    End If

    pd.DocumentName = "Belsarel Week Schedule"

    Dim printDialog1 As PrintDialog
    ' PrintSource picks the output path. 0 shows the print dialog and previews only on OK, 1
    ' previews directly, and any other value prints straight to the printer.
    If ScheduleState.PrintSource = 0 Then
        printDialog1 = New PrintDialog
        printDialog1.AllowPrintToFile = False
        printDialog1.Document = pd
        Dim result As DialogResult = printDialog1.ShowDialog()

        If result = DialogResult.OK Then
            Dim pv As PrintPreviewDialog = New PrintPreviewDialog
            pv.Document = pd
            pv.ShowDialog()
        End If
    ElseIf ScheduleState.PrintSource = 1 Then

        Dim pv As PrintPreviewDialog = New PrintPreviewDialog
        pv.Document = pd
        pv.ShowDialog()

    Else

        If PrinterSettings.InstalledPrinters.Count > 0 Then
            pd.Print()
        Else
            MsgBox("Belsarel cannot print due to a problem with the current printer setup")
        End If
    End If

    Return Nothing

End Function

''' <summary>
''' The page width less 100 is cut into nine units (Width95): a 1.5-unit name column, seven 1-unit
''' day columns and a 0.5-unit last column. On an 850-wide portrait page a unit is 750 / 9 ≈ 83.3,
''' giving columns of 125, 83.3 and 41.7.
''' </summary>
Private Sub PrintWeekPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

    Dim doc As SchedulePrintDocument = CType(sender, SchedulePrintDocument)
    Dim leftMargin As Single

    ' Landscape gets a larger font and a wider cell inset.
    If e.PageSettings.Landscape Then
        SSFont = 10
        xAdj = 8
    Else
        SSFont = 8
        xAdj = 3
    End If

    Dim Font1 As Font = New Font("Arial", SSFont)
    Dim Font1b As Font = New Font("Arial", SSFont, FontStyle.Bold)
    Dim y As Single = Font1.GetHeight(e.Graphics)

    Dim reg As Rectangle, f1 As SizeF, x, y0, right, bottom As Single
    Dim mrgnL, mrgnT, mrgnR, Width95, SSbuf As Single

    x = e.PageBounds.Width - 100
    y0 = e.PageBounds.Height - 100
    'margins Left and Right
    mrgnL = e.PageBounds.Left + 30
    mrgnT = e.PageBounds.Top + 50
    mrgnR = e.MarginBounds.Right
    Width95 = x / 9
    leftMargin = mrgnL + 1.5F * Width95
    right = mrgnL + 8.5F * Width95
    bottom = mrgnT + 2 * y

    ' The title box spans both header rows of the name column. The second-row rectangle covers the
    ' seven days plus the half unit, 7.5 units in all.
    e.Graphics.DrawRectangle(outputPen, mrgnL, mrgnT, 1.5F * Width95, 2 * y)
    e.Graphics.DrawString(ScheduleState.ScheduleTitle, Font1b, Brushes.Black, mrgnL + 5, mrgnT + 5)
    e.Graphics.DrawLine(outputPen, leftMargin, mrgnT, right, mrgnT)
    e.Graphics.DrawRectangle(outputPen, leftMargin, mrgnT + y, 7.5F * Width95, y)

    'print headers
    For hdrCtr = 2 To 8
        e.Graphics.DrawLine(outputPen, leftMargin, mrgnT, leftMargin, bottom)
        f1 = e.Graphics.MeasureString(SSHdrs(hdrCtr), Font1)
        SSbuf = (Width95 - f1.Width) / 2
        e.Graphics.DrawString(SSHdrs(hdrCtr), Font1, Brushes.Black, leftMargin + SSbuf, mrgnT)
        f1 = e.Graphics.MeasureString(SSHdrs(hdrCtr + 10), Font1)
        SSbuf = (Width95 - f1.Width) / 2
        e.Graphics.DrawString(SSHdrs(hdrCtr + 10), Font1, Brushes.Black, leftMargin + SSbuf, mrgnT + y)
        leftMargin += Width95
    Next hdrCtr

    e.Graphics.DrawLine(outputPen, leftMargin, mrgnT, leftMargin, bottom)
    f1 = e.Graphics.MeasureString(SSHdrs(19), Font1)
    SSbuf = CType((Width95 * 0.5 - f1.Width) / 2, Single)
    e.Graphics.DrawString(SSHdrs(19), Font1, Brushes.Black, leftMargin + SSbuf, mrgnT + y)
    e.Graphics.DrawString(SSHdrs(9), Font1, Brushes.Black, leftMargin, mrgnT)

    'Print dates
    mrgnT = mrgnT + 2 * y
    NameOldBottom = mrgnT
    reg.Height = CType(2 * y, Int32)
    doc.PageCount += 1
    ' Each record is nine cells. A row advances y before drawing and 2y after, so it takes 3y,
    ' with text boxes 2y tall and a rule under each row across the full grid width.
    Do
        reg.X = CType(mrgnL + xAdj, Int32)
        ctr = 1
        mrgnT = mrgnT + y
        reg.Y = CType(mrgnT, Int32)
        Do
            If ctr = 1 Then
                reg.Width = CType(1.5 * Width95, Int32)
            Else
                reg.Width = CType(Width95, Int32)
            End If
            ' The ninth cell is shifted a further 10 units right.
            If ctr = 9 Then
                reg.X = reg.X + 10
            End If
            e.Graphics.DrawString(doc.Lines(doc.LineIndex), Font1, Brushes.Black, reg, StringFormat.GenericTypographic)
            ctr = ctr + 1
            doc.LineIndex += 1
            If ctr = 2 Then
                reg.X = CType(reg.X + 1.5F * Width95, Int32)
            Else : reg.X = CType(reg.X + Width95, Int32)
            End If
            If doc.LineIndex > doc.Lines.GetUpperBound(0) Or ctr = 10 Then Exit Do
        Loop
        mrgnT = mrgnT + 2 * y
        e.Graphics.DrawLine(outputPen, mrgnL, mrgnT + y / 2, mrgnL + x, mrgnT + y / 2)
        reg.Y = CType(mrgnT, Int32)
        ' The page stops when the next row would pass the bottom margin or when fewer than nine
        ' cells remain.
        If mrgnT + y > e.MarginBounds.Bottom Or doc.LineIndex > doc.Lines.GetUpperBound(0) - 8 Then Exit Do
    Loop

    ' Draws ten vertical rules at 0, 1.5, 2.5 … 8.5 and 9 units, running from the bottom of the
    ' headers to just below the last row.
    ctr = 1
    Do
        e.Graphics.DrawLine(outputPen, mrgnL, NameOldBottom, mrgnL, mrgnT + y / 2)
        If ctr = 1 Then
            mrgnL = mrgnL + 1.5F * Width95
        ElseIf ctr = 9 Then
            mrgnL = mrgnL + 0.5F * Width95
        Else : mrgnL = mrgnL + Width95
        End If
        ctr = ctr + 1
        If ctr > 10 Then Exit Do
    Loop

    ' Another page is requested only while more than nine cells remain; otherwise LineIndex is
    ' reset so the document can render again.
    If doc.LineIndex < doc.Lines.GetUpperBound(0) - 8 Then
        e.HasMorePages = True
    Else : doc.LineIndex = 0
    End If

End Sub

''' <summary>
''' Same grid as PrintWeekPage, always with the portrait font. It uses headers 1 to 7 and 10
''' to 16 for the days, with 17 and 8 for the last column.
''' </summary>
Private Sub PrintAllDepartmentsPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

    Dim doc As SchedulePrintDocument = CType(sender, SchedulePrintDocument)
    Dim leftMargin As Single

    ' Fixed whatever the orientation; the value stays in the module field for later jobs.
    SSFont = 8
    xAdj = 3

    Dim Font1 As Font = New Font("Arial", SSFont)
    Dim Font1b As Font = New Font("Arial", SSFont, FontStyle.Bold)
    Dim y As Single = Font1.GetHeight(e.Graphics)

    Dim reg As Rectangle, f1 As SizeF, x, y0, right, bottom As Single
    Dim mrgnL, mrgnT, mrgnR, Width95, SSbuf As Single

    x = e.PageBounds.Width - 100
    y0 = e.PageBounds.Height - 100
    'margins Left and Right
    mrgnL = e.PageBounds.Left + 30
    mrgnT = e.PageBounds.Top + 50
    mrgnR = e.MarginBounds.Right
    Width95 = x / 9
    leftMargin = mrgnL + 1.5F * Width95
    right = mrgnL + 8.5F * Width95
    bottom = mrgnT + 2 * y

    e.Graphics.DrawRectangle(outputPen, mrgnL, mrgnT, 1.5F * Width95, 2 * y)
    e.Graphics.DrawString("All Departments", Font1b, Brushes.Black, mrgnL + 5, mrgnT + 5)
    e.Graphics.DrawLine(outputPen, leftMargin, mrgnT, right, mrgnT)
    e.Graphics.DrawRectangle(outputPen, leftMargin, mrgnT + y, 7.5F * Width95, y)

    'print headers
    For hdrCtr = 1 To 7
        e.Graphics.DrawLine(outputPen, leftMargin, mrgnT, leftMargin, bottom)
        f1 = e.Graphics.MeasureString(SSHdrs(hdrCtr), Font1)
        SSbuf = (Width95 - f1.Width) / 2
        e.Graphics.DrawString(SSHdrs(hdrCtr), Font1, Brushes.Black, leftMargin + SSbuf, mrgnT)
        f1 = e.Graphics.MeasureString(SSHdrs(hdrCtr + 9), Font1)
        SSbuf = (Width95 - f1.Width) / 2
        e.Graphics.DrawString(SSHdrs(hdrCtr + 9), Font1, Brushes.Black, leftMargin + SSbuf, mrgnT + y)
        leftMargin += Width95
    Next hdrCtr

    e.Graphics.DrawLine(outputPen, leftMargin, mrgnT, leftMargin, bottom)
    f1 = e.Graphics.MeasureString(SSHdrs(17), Font1)
    SSbuf = CType((Width95 * 0.5 - f1.Width) / 2, Single)
    e.Graphics.DrawString(SSHdrs(17), Font1, Brushes.Black, leftMargin + SSbuf, mrgnT + y)
    e.Graphics.DrawString(SSHdrs(8), Font1, Brushes.Black, leftMargin, mrgnT)

    'Print dates
    mrgnT = mrgnT + 2 * y
    NameOldBottom = mrgnT
    reg.Height = CType(2 * y, Int32)
    doc.PageCount += 1
    Do
        reg.X = CType(mrgnL + xAdj, Int32)
        ctr = 1
        mrgnT = mrgnT + y
        reg.Y = CType(mrgnT, Int32)
        Do
            If ctr = 1 Then
                reg.Width = CType(1.5 * Width95, Int32)
            Else
                reg.Width = CType(Width95, Int32)
            End If
            If ctr = 9 Then
                reg.X = reg.X + 10
            End If
            e.Graphics.DrawString(doc.Lines(doc.LineIndex), Font1, Brushes.Black, reg, StringFormat.GenericTypographic)
            ctr = ctr + 1
            doc.LineIndex += 1
            If ctr = 2 Then
                reg.X = CType(reg.X + 1.5F * Width95, Int32)
            Else : reg.X = CType(reg.X + Width95, Int32)
            End If
            If doc.LineIndex > doc.Lines.GetUpperBound(0) Or ctr = 10 Then Exit Do
        Loop
        mrgnT = mrgnT + 2 * y
        e.Graphics.DrawLine(outputPen, mrgnL, mrgnT + y / 2, mrgnL + x, mrgnT + y / 2)
        reg.Y = CType(mrgnT, Int32)
        If mrgnT + y > e.MarginBounds.Bottom Or doc.LineIndex > doc.Lines.GetUpperBound(0) - 8 Then Exit Do
    Loop

    ctr = 1
    Do
        e.Graphics.DrawLine(outputPen, mrgnL, NameOldBottom, mrgnL, mrgnT + y / 2)
        If ctr = 1 Then
            mrgnL = mrgnL + 1.5F * Width95
        ElseIf ctr = 9 Then
            mrgnL = mrgnL + 0.5F * Width95
        Else : mrgnL = mrgnL + Width95
        End If
        ctr = ctr + 1
        If ctr > 10 Then Exit Do
    Loop

    If doc.LineIndex < doc.Lines.GetUpperBound(0) - 8 Then
        e.HasMorePages = True
    Else : doc.LineIndex = 0
    End If

End Sub

''' <summary>
''' A holds the labels and G the amounts as Single; gr is the scale divisor and L the title. Unlike
''' the other entry functions, this one prints straight to the printer without a preview.
''' </summary>
Public Function PrintBarChart(ByVal A As Array, ByVal G As Array, ByVal gr As Single, ByVal L As String) As Object

    ReDim ThH(A.GetUpperBound(0))
    ReDim ThL(G.GetUpperBound(0))
    Array.Copy(A, ThH, A.GetUpperBound(0) + 1)
    Array.Copy(G, ThL, G.GetUpperBound(0) + 1)
    thfactor = gr
    Title = L

    Dim pd As SchedulePrintDocument = New SchedulePrintDocument(ThH)
    AddHandler pd.PrintPage, AddressOf PrintBarChartPage
    If PrinterSettings.InstalledPrinters.Count > 0 Then
        pd.Print()
    Else
        MsgBox("Belsarel cannot print due to a problem with the current printer setup")
    End If

    Return Nothing

End Function

Private Sub PrintBarChartPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

    Dim doc As SchedulePrintDocument = CType(sender, SchedulePrintDocument)
    Dim j As Int16
    Dim right As Int32
    Dim f3 As SizeF
    Dim f1 As Font
    Dim Ht As Int32
    Dim clr As String
    Dim mrgn As Int32 = e.PageBounds.Left + 150
    Dim Y As Int32 = e.PageBounds.Top + 50

    f1 = New Font("Arial", 10)
    f3 = New SizeF

    Dim txtSize As SizeF = e.Graphics.MeasureString(Title, f1)
    right = CType(txtSize.Width, Int32)
    right = e.PageBounds.Left + CType(right / 2, Int32)
    e.Graphics.DrawString(Title, f1, Brushes.Black, mrgn, Y)
    Y += 25

    For j = 0 To CType(ThL.GetUpperBound(0), Int16)
        ' Bars start at mrgn and are (450 - mrgn) × amount / thfactor long. With PageBounds.Left
        ' at 0 the span is 300, so an amount of 250 with thfactor 1000 gives 75.
        Ht = CType((450 - mrgn) * ThL(j) / thfactor, Int32)
        f3 = e.Graphics.MeasureString(ThH(j), f1)
        e.Graphics.FillRectangle(Brushes.Gray, mrgn, Y, Ht, f3.Height)
        ' The label is right-aligned to end 1 unit left of the bar's start.
        e.Graphics.DrawString(ThH(j), f1, Brushes.Black, mrgn - f3.Width - 1, Y)
        clr = Format(ThL(j), "$#,###.00")
        txtSize = e.Graphics.MeasureString(clr, f1)
        ' An amount whose text is wider than the bar less 2 is drawn in black just past the bar's
        ' end; otherwise it is drawn in white inside the bar.
        If CType(txtSize.Width, Int32) > Ht - 2 Then
            e.Graphics.DrawString(clr, f1, Brushes.Black, mrgn + Ht + 2, Y)
        Else : e.Graphics.DrawString(clr, f1, Brushes.White, mrgn + 2, Y)
        End If
        ' Rows are the label height plus 2 apart.
        Y = CType(Y + (f3.Height + 2), Int32)
    Next j

    ' The axis runs from just below the title down to the bottom of the last bar.
    e.Graphics.DrawLine(Pens.Black, mrgn, e.PageBounds.Top + 70, mrgn, Y)

End Sub

End Module
