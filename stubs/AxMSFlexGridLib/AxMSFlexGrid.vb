' Stand-in for the MSFlexGrid ActiveX control and its Windows interop wrapper, which cannot be had
' here: a plain Windows Forms control with only the members and events the schedule code calls.
' It keeps ten columns, rows 0-1 and columns 0-1 fixed, and measures positions in twips, 15 to a
' pixel, as the callers divide them.
Imports System.Collections.Generic

Public Class DMSFlexGridEvents_KeyDownEvent
    Public keyCode As Short
    Public shift As Short
    Public Sub New(ByVal keyCode As Short, ByVal shift As Short)
        Me.keyCode = keyCode
        Me.shift = shift
    End Sub
End Class

Public Class DMSFlexGridEvents_KeyUpEvent
    Inherits DMSFlexGridEvents_KeyDownEvent
    Public Sub New(ByVal keyCode As Short, ByVal shift As Short)
        MyBase.New(keyCode, shift)
    End Sub
End Class

Public Class DMSFlexGridEvents_MouseDownEvent
    Public button As Short
    Public shift As Short
    Public x As Integer
    Public y As Integer
    Public Sub New(ByVal button As Short, ByVal shift As Short, ByVal x As Integer, ByVal y As Integer)
        Me.button = button
        Me.shift = shift
        Me.x = x
        Me.y = y
    End Sub
End Class

Public Class DMSFlexGridEvents_MouseUpEvent
    Inherits DMSFlexGridEvents_MouseDownEvent
    Public Sub New(ByVal button As Short, ByVal shift As Short, ByVal x As Integer, ByVal y As Integer)
        MyBase.New(button, shift, x, y)
    End Sub
End Class

Public Class AxMSFlexGrid
    Inherits Control
    Implements System.ComponentModel.ISupportInitialize

    ''' <summary>
    ''' Fixed at ten in this stub. In MSFlexGrid, Cols is a settable property, so TextArray's index
    ''' of 10 * row + col holds here only because the width cannot change.
    ''' </summary>
    Private Const Cols As Integer = 10
    ''' <summary>
    ''' Two fixed rows and two fixed columns can never be changed here. MSFlexGrid makes FixedRows
    ''' and FixedCols settable properties that default to 1.
    ''' </summary>
    Private Const FixedRows As Integer = 2
    Private Const FixedCols As Integer = 2
    ''' <summary>
    ''' A constant 15 in this stub. On the real control, twips per pixel follow the screen's DPI,
    ''' and 15 is only the value at 96 DPI.
    ''' </summary>
    Private Const TwipsPerPixel As Integer = 15

    Private cellText As New List(Of String())
    Private cellColor As New List(Of Color())
    Private rowHeight As New List(Of Integer)
    Private colWidth() As Integer = {65, 65, 65, 65, 65, 65, 65, 65, 65, 65}
    Private colAlign(Cols - 1) As Short
    Private currentRow As Integer
    Private currentCol As Integer
    Private firstRow As Integer = FixedRows
    Private WithEvents scrollBar As New VScrollBar

    ''' <summary>
    ''' A plain field that nothing reads, so the rows follow the thumb as it is dragged. MSFlexGrid
    ''' scrolls while tracking only when ScrollTrack is True and otherwise waits for the thumb to be
    ''' released.
    ''' </summary>
    Public ScrollTrack As Boolean
    ''' <summary>
    ''' Never read. On an AxHost-based control, OcxState restores the properties saved at design
    ''' time.
    ''' </summary>
    Public OcxState As AxHost.State

    Public Event EnterCell As EventHandler
    Public Event LeaveCell As EventHandler
    Public Event Scroll As EventHandler
    Public Event KeyDownEvent(ByVal sender As Object, ByVal e As DMSFlexGridEvents_KeyDownEvent)
    Public Event KeyUpEvent(ByVal sender As Object, ByVal e As DMSFlexGridEvents_KeyUpEvent)
    Public Event MouseDownEvent(ByVal sender As Object, ByVal e As DMSFlexGridEvents_MouseDownEvent)
    Public Event MouseUpEvent(ByVal sender As Object, ByVal e As DMSFlexGridEvents_MouseUpEvent)

    Public Sub New()
        SetStyle(ControlStyles.Selectable Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        BackColor = SystemColors.Window
        scrollBar.Dock = DockStyle.Right
        scrollBar.Visible = False
        Controls.Add(scrollBar)
        Rows = 2
    End Sub

    ''' <summary>
    ''' Both ISupportInitialize members are empty, so the designer's BeginInit and EndInit calls
    ''' have no effect here.
    ''' </summary>
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub

#Region "Cells"
    ''' <summary>
    ''' A new row count keeps the text of the rows that remain.
    ''' </summary>
    Public Property Rows() As Integer
        Get
            Return cellText.Count
        End Get
        Set(ByVal value As Integer)
            Do While cellText.Count < value
                cellText.Add(New String(Cols - 1) {})
                cellColor.Add(New Color(Cols - 1) {})
                rowHeight.Add(16)
            Loop
            If cellText.Count > value Then
                cellText.RemoveRange(value, cellText.Count - value)
                cellColor.RemoveRange(value, cellColor.Count - value)
                rowHeight.RemoveRange(value, rowHeight.Count - value)
            End If
            If currentRow >= value Then currentRow = value - 1
            LayoutRows()
        End Set
    End Property

    Public Property Row() As Integer
        Get
            Return currentRow
        End Get
        Set(ByVal value As Integer)
            MoveTo(value, currentCol)
        End Set
    End Property

    Public Property Col() As Integer
        Get
            Return currentCol
        End Get
        Set(ByVal value As Integer)
            MoveTo(currentRow, value)
        End Set
    End Property

    Public Shadows Property Text() As String
        Get
            Return get_TextMatrix(currentRow, currentCol)
        End Get
        Set(ByVal value As String)
            set_TextMatrix(currentRow, currentCol, value)
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes only the current cell. MSFlexGrid's Clip covers the whole selected range,
    ''' with cells separated by tabs and rows by carriage returns.
    ''' </summary>
    Public Property Clip() As String
        Get
            Return Text
        End Get
        Set(ByVal value As String)
            Text = value
        End Set
    End Property

    Public Function get_TextMatrix(ByVal row As Integer, ByVal col As Integer) As String
        Dim value As String = cellText(row)(col)
        If value Is Nothing Then Return ""
        Return value
    End Function

    Public Sub set_TextMatrix(ByVal row As Integer, ByVal col As Integer, ByVal value As String)
        cellText(row)(col) = value
        Invalidate()
    End Sub

    ''' <summary>
    ''' Cells numbered row by row, ten to a row: index 10 * row + col.
    ''' </summary>
    Public Function get_TextArray(ByVal index As Integer) As String
        Return get_TextMatrix(index \ Cols, index Mod Cols)
    End Function

    Public Sub set_TextArray(ByVal index As Integer, ByVal value As String)
        set_TextMatrix(index \ Cols, index Mod Cols, value)
    End Sub

    Public Property CellBackColor() As Color
        Get
            Return cellColor(currentRow)(currentCol)
        End Get
        Set(ByVal value As Color)
            cellColor(currentRow)(currentCol) = value
            Invalidate()
        End Set
    End Property

    Public Sub RemoveItem(ByVal row As Integer)
        cellText.RemoveAt(row)
        cellColor.RemoveAt(row)
        rowHeight.RemoveAt(row)
        If currentRow >= Rows Then currentRow = Rows - 1
        LayoutRows()
    End Sub
#End Region

#Region "Layout"
    Public Sub set_RowHeight(ByVal row As Integer, ByVal twips As Integer)
        rowHeight(row) = twips \ TwipsPerPixel
        LayoutRows()
    End Sub

    Public Sub set_ColWidth(ByVal col As Integer, ByVal twips As Integer)
        colWidth(col) = twips \ TwipsPerPixel
        Invalidate()
    End Sub

    ''' <summary>
    ''' 0 to 2 align left, 3 to 5 centre, 6 to 8 right; each group runs top, centre, bottom.
    ''' </summary>
    Public Sub set_ColAlignment(ByVal col As Integer, ByVal value As Short)
        colAlign(col) = value
        Invalidate()
    End Sub

    Public Property TopRow() As Integer
        Get
            Return firstRow
        End Get
        Set(ByVal value As Integer)
            firstRow = Math.Max(FixedRows, Math.Min(value, LastTopRow()))
            If scrollBar.Visible Then scrollBar.Value = firstRow - FixedRows
            Invalidate()
        End Set
    End Property

    Public ReadOnly Property CellLeft() As Integer
        Get
            Return ColumnLeft(currentCol) * TwipsPerPixel
        End Get
    End Property

    Public ReadOnly Property CellTop() As Integer
        Get
            Return RowTop(currentRow) * TwipsPerPixel
        End Get
    End Property

    Public ReadOnly Property CellWidth() As Integer
        Get
            Return colWidth(currentCol) * TwipsPerPixel
        End Get
    End Property

    Public Function get_RowIsVisible(ByVal row As Integer) As Boolean
        If row < FixedRows Then Return True
        Return row >= firstRow And RowTop(row) + rowHeight(row) <= ClientSize.Height
    End Function

    Public Function get_ColIsVisible(ByVal col As Integer) As Boolean
        Return ColumnLeft(col) + colWidth(col) <= GridWidth()
    End Function

    Private Function ColumnLeft(ByVal col As Integer) As Integer
        Dim left As Integer = 0
        For c As Integer = 0 To col - 1
            left += colWidth(c)
        Next
        Return left
    End Function

    ''' <summary>
    ''' Fixed rows stay at the top; the others follow from TopRow on.
    ''' </summary>
    Private Function RowTop(ByVal row As Integer) As Integer
        Dim top As Integer = 0
        For r As Integer = 0 To Math.Min(row, FixedRows) - 1
            top += rowHeight(r)
        Next
        If row < FixedRows Then Return top
        If row >= firstRow Then
            For r As Integer = firstRow To row - 1
                top += rowHeight(r)
            Next
        Else
            For r As Integer = row To firstRow - 1
                top -= rowHeight(r)
            Next
        End If
        Return top
    End Function

    Private Function GridWidth() As Integer
        If scrollBar.Visible Then Return ClientSize.Width - scrollBar.Width
        Return ClientSize.Width
    End Function

    ''' <summary>
    ''' The highest TopRow that still fills the window down to the last row.
    ''' </summary>
    Private Function LastTopRow() As Integer
        Dim room As Integer = ClientSize.Height - RowTop(FixedRows - 1) - rowHeight(FixedRows - 1)
        Dim top As Integer = Rows
        Do While top > FixedRows AndAlso room >= rowHeight(top - 1)
            top -= 1
            room -= rowHeight(top)
        Loop
        Return Math.Max(FixedRows, Math.Min(top, Rows - 1))
    End Function

    Private Sub LayoutRows()
        Dim lastTop As Integer = LastTopRow()
        scrollBar.Visible = lastTop > FixedRows
        If firstRow > lastTop Then firstRow = lastTop
        scrollBar.Minimum = 0
        scrollBar.LargeChange = Math.Max(1, Rows - FixedRows - (lastTop - FixedRows))
        scrollBar.Maximum = Math.Max(0, Rows - FixedRows - 1)
        scrollBar.Value = firstRow - FixedRows
        Invalidate()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        If cellText IsNot Nothing AndAlso Rows >= FixedRows Then LayoutRows()
    End Sub

    Private Sub scrollBar_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles scrollBar.Scroll
        firstRow = Math.Min(FixedRows + e.NewValue, LastTopRow())
        Invalidate()
        RaiseEvent Scroll(Me, EventArgs.Empty)
    End Sub
#End Region

#Region "Current cell"
    ''' <summary>
    ''' LeaveCell and EnterCell are raised whenever the current cell changes, by code or by the
    ''' user.
    ''' </summary>
    Private Sub MoveTo(ByVal row As Integer, ByVal col As Integer)
        If row = currentRow And col = currentCol Then Return
        RaiseEvent LeaveCell(Me, EventArgs.Empty)
        currentRow = row
        currentCol = col
        Invalidate()
        RaiseEvent EnterCell(Me, EventArgs.Empty)
    End Sub

    Private Sub ShowCurrentRow()
        If currentRow >= FixedRows And Not get_RowIsVisible(currentRow) Then
            If currentRow < firstRow Then
                TopRow = currentRow
            Else
                Do While Not get_RowIsVisible(currentRow) And firstRow < LastTopRow()
                    TopRow = firstRow + 1
                Loop
            End If
            RaiseEvent Scroll(Me, EventArgs.Empty)
        End If
    End Sub

    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        Select Case keyData And Keys.KeyCode
            Case Keys.Left, Keys.Right, Keys.Up, Keys.Down
                Return True
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function

    Private Shared Function ShiftState(ByVal modifiers As Keys) As Short
        Dim state As Short = 0
        If (modifiers And Keys.Shift) <> 0 Then state = state Or 1S
        If (modifiers And Keys.Control) <> 0 Then state = state Or 2S
        If (modifiers And Keys.Alt) <> 0 Then state = state Or 4S
        Return state
    End Function

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        RaiseEvent KeyDownEvent(Me, New DMSFlexGridEvents_KeyDownEvent(CShort(e.KeyCode), ShiftState(e.Modifiers)))
        Select Case e.KeyCode
            Case Keys.Left
                If currentCol > FixedCols Then MoveTo(currentRow, currentCol - 1)
            Case Keys.Right
                If currentCol < Cols - 1 Then MoveTo(currentRow, currentCol + 1)
            Case Keys.Up
                If currentRow > FixedRows Then MoveTo(currentRow - 1, currentCol)
            Case Keys.Down
                If currentRow < Rows - 1 Then MoveTo(currentRow + 1, currentCol)
        End Select
        ShowCurrentRow()
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        RaiseEvent KeyUpEvent(Me, New DMSFlexGridEvents_KeyUpEvent(CShort(e.KeyCode), ShiftState(e.Modifiers)))
    End Sub

    Private Shared Function ButtonState(ByVal button As MouseButtons) As Short
        Select Case button
            Case MouseButtons.Left
                Return 1
            Case MouseButtons.Right
                Return 2
            Case MouseButtons.Middle
                Return 4
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' A click takes focus first, then moves the current cell, then raises MouseDownEvent.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        Focus()
        Dim hitRow As Integer = -1, hitCol As Integer = -1
        For r As Integer = FixedRows To Rows - 1
            If get_RowIsVisible(r) And e.Y >= RowTop(r) And e.Y < RowTop(r) + rowHeight(r) Then hitRow = r
        Next
        For c As Integer = FixedCols To Cols - 1
            If e.X >= ColumnLeft(c) And e.X < ColumnLeft(c) + colWidth(c) Then hitCol = c
        Next
        If hitRow >= 0 And hitCol >= 0 Then MoveTo(hitRow, hitCol)
        MyBase.OnMouseDown(e)
        RaiseEvent MouseDownEvent(Me, New DMSFlexGridEvents_MouseDownEvent(ButtonState(e.Button), ShiftState(ModifierKeys), e.X, e.Y))
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        RaiseEvent MouseUpEvent(Me, New DMSFlexGridEvents_MouseUpEvent(ButtonState(e.Button), ShiftState(ModifierKeys), e.X, e.Y))
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        Invalidate()
    End Sub
#End Region

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim width As Integer = GridWidth()
        g.Clear(SystemColors.AppWorkspace)
        For r As Integer = 0 To Rows - 1
            If r >= FixedRows And r < firstRow Then Continue For
            Dim top As Integer = RowTop(r)
            If top > ClientSize.Height Then Exit For
            For c As Integer = 0 To Cols - 1
                Dim cell As New Rectangle(ColumnLeft(c), top, colWidth(c), rowHeight(r))
                If cell.Left > width Then Exit For
                Dim fill As Color = cellColor(r)(c)
                If r < FixedRows Or c < FixedCols Then
                    fill = SystemColors.Control
                ElseIf fill.IsEmpty Then
                    fill = BackColor
                End If
                Using brush As New SolidBrush(fill)
                    g.FillRectangle(brush, cell)
                End Using
                g.DrawRectangle(SystemPens.ControlDark, cell)
                Dim format As New StringFormat(StringFormatFlags.NoWrap)
                ' Alignment 9 is always drawn left-aligned and centred vertically here.
                ' MSFlexGrid's flexAlignGeneral (9) puts text on the left but numbers on the
                ' right.
                format.Alignment = CType(If(colAlign(c) = 9, 0, colAlign(c) \ 3), StringAlignment)
                format.LineAlignment = CType(If(colAlign(c) = 9, 1, colAlign(c) Mod 3), StringAlignment)
                format.Trimming = StringTrimming.Character
                g.DrawString(get_TextMatrix(r, c), Font, SystemBrushes.ControlText, RectangleF.op_Implicit(cell), format)
                If r = currentRow And c = currentCol And r >= FixedRows Then
                    cell.Inflate(-1, -1)
                    g.DrawRectangle(Pens.Black, cell)
                End If
            Next
        Next
    End Sub

End Class
