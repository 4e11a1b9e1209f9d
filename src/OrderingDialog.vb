' A form collects a customer's ordering details and a quantity, shows a line-item table on screen,
' and prints a one-page invoice. The Load handler sets the box sizes, the corner sizes and an
' invoice number. OnPaint draws the table on the form and moves the quantity box, the total label
' and rtb1 into it. The quantity handlers keep Label2's total in step with the quantity at a fixed
' unit price of 49. Clicking Button1 prints a page through PrintPageComing, which moves the shared
' yPos cursor down the page. Printing reads xAdd, d3, e1, t1 and invNum, so Load must run first.
Option Strict On

Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing


Partial Public Class OrderingDialog
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region " Global Variables "


    Private cnt As Short
    Private xOrigin As Integer = 200, yOrigin As Integer = 50
    ''' <summary>
    ''' Diameter of each corner arc in DoubleBox. Load sets it to 2 * d3, which gives 20.
    ''' </summary>
    Private xAdd As Integer
    Private d As Integer, r As Integer
    Private d2 As Integer, d3 As Integer
    ''' <summary>
    ''' Pen shared by painting and printing. PrintPageComing sets its width to 3 for one rule and
    ''' back to 1, so every other drawing uses width 1.
    ''' </summary>
    Private p1 As New Pen(Color.Black, 1)
    Private gr As Graphics
    Private f1 As New Font("Arial", 12)
    Private f2 As New Font("Arial", 10)
    Private f3 As New Font("Arial", 14, FontStyle.Italic)
    ''' <summary>
    ''' Layout cursor shared by OnPaint and PrintPageComing. Each method resets both values before
    ''' it uses them.
    ''' </summary>
    Private yPos As Integer, xPos As Integer
    Private subTot As Single 'Sub-total amount
    Private invNum As String
    ''' <summary>
    ''' Wrapping rectangle for printed text. Load sets X, Width and Height, but PrintPageComing
    ''' overwrites all of them before it draws.
    ''' </summary>
    Private r1 As Rectangle
    ''' <summary>
    ''' X positions where field values start after their measured labels: pos for the left column,
    ''' pos2 for the right.
    ''' </summary>
    Private pos As Integer, pos2 As Integer
    ''' <summary>
    ''' Height (e1) and width (t1) of the left rounded box on the printout.
    ''' </summary>
    Private e1 As Integer, t1 As Integer


#End Region

    ''' <summary>
    ''' The runs of spaces act as blank fields. Measuring a prefix of this line gives the x where
    ''' each value goes.
    ''' </summary>
    Public Const Revline1 As String = _
    "City:                                  State:       Zip:"
    Public Const Revline5 As String = _
    "Offer Valid until 01/01/05. See www.belsarel.com for the latest price. Please send this invoice along with your check or money order made payable to 'Belsarel.com' to the address above." & _
    "You will receive the latest version of this program by email when payment is received. " & _
    "Checks returned because of 'Insufficient Funds' are subject to a $20.00 fee."

    ''' <summary>
    ''' Draws a 640x110 table at (50,220) with column dividers at offsets 75, 460 and 550. The
    ''' controls are moved into its first row on every paint.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        gr = e.Graphics
        yPos = 220
        xPos = 50
        gr.DrawRectangle(p1, xPos, yPos, 640, 110)
        gr.DrawLine(p1, xPos + 75, yPos, xPos + 75, yPos + 110) 'Dividers
        gr.DrawLine(p1, xPos + 460, yPos, xPos + 460, yPos + 110)
        gr.DrawLine(p1, xPos + 550, yPos, xPos + 550, yPos + 110)
        gr.DrawString("Quantity", f1, Brushes.Black, xPos + 8, yPos)
        gr.DrawString("Description", f1, Brushes.Black, xPos + 208, yPos)
        gr.DrawString("Unit Price", f1, Brushes.Black, xPos + 470, yPos)
        gr.DrawString("TOTAL", f1, Brushes.Black, xPos + 570, yPos)

        yPos = yPos + f1.Height

        gr.DrawLine(p1, xPos, yPos + 1, xPos + 640, yPos + 1)
        yPos = yPos + 3
        ' Places the quantity box and the total label inside the first data row so they look like
        ' table cells.
        TextBox8.Location = New Point(xPos + 8, yPos)
        Label2.Location = New Point(xPos + 555, yPos)

        gr.DrawString("Belsarel 1.0 license", f1, Brushes.Black, xPos + 85, yPos)
        gr.DrawString("$49.00", f1, Brushes.Black, xPos + 470, yPos)

        ' rtb1 goes 95 pixels below the row top, which puts it past the bottom of the 110-high
        ' table that starts at y 220.
        rtb1.Location = New Point(xPos, (yPos) + 95)

    End Sub

    ''' <summary>
    ''' Draws one rounded outline: four quarter arcs of diameter xAdd joined by four lines inset by
    ''' cornerSize. The arcs meet the lines only when xAdd = 2 * cornerSize. Example: cx=50,
    ''' boxwid=400, cornerSize=10, xAdd=20 gives a top line from 60 to 440, a right arc spanning 430
    ''' to 450, and a right edge at 450.
    ''' </summary>
    Private Sub DoubleBox(ByVal e As Graphics, ByVal cx As Integer, ByVal cy As Integer, ByVal boxht As Integer, ByVal boxwid As Integer, ByVal cornerSize As Integer)

        e.DrawArc(p1, cx, cy, xAdd, xAdd, 180, 90)   'First Box
        e.DrawLine(p1, cornerSize + cx, cy, boxwid - cornerSize + cx, cy)
        e.DrawArc(p1, boxwid - xAdd + cx, cy, xAdd, xAdd, 270, 90)
        e.DrawLine(p1, boxwid + cx, cy + cornerSize, boxwid + cx, cy + boxht - cornerSize)
        e.DrawArc(p1, boxwid - xAdd + cx, cy + boxht - xAdd, xAdd, xAdd, 0, 90)
        e.DrawLine(p1, cornerSize + cx, boxht + cy, boxwid - cornerSize + cx, boxht + cy)
        e.DrawArc(p1, cx, cy + boxht - xAdd, xAdd, xAdd, 90, 90)
        e.DrawLine(p1, cx, cy + boxht - cornerSize, cx, cy + cornerSize)


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new PrintDocument is built on each click. PrintPageComing never sets HasMorePages, so
        ' exactly one page prints.
        Dim Doc1 As New PrintDocument()
        AddHandler Doc1.PrintPage, AddressOf PrintPageComing
        Doc1.DocumentName = "Belsarel Invoice"
        Doc1.DefaultPageSettings.Landscape = False

        ' Printing starts only if at least one printer is installed; otherwise a message box is
        ' shown.
        If PrinterSettings.InstalledPrinters.Count > 0 Then
            Doc1.Print()
        Else : MsgBox("Belsarel cannot print due to a problem with the current printer setup")
        End If

    End Sub


#Region "EndUser Info"

    Private Sub frmOrder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = "Currently, Belsarel is only accepting company checks and money orders by mail.  Upon receipt of this paid invoice, you will receive the latest version of this program by email." & _
                "  To better serve you, please provide all information requested. " & _
                "OFFER VALID UNTIL 01/01/05. SEE WWW.BELSAREL.COM FOR THE LATEST PRICE"


        d = 0
        d2 = 10
        d3 = 10
        ' Keeps the arc diameter at twice the corner inset, which is what DoubleBox needs for its
        ' arcs and lines to join.
        xAdd = 2 * d3
        t1 = 400
        e1 = 140
        ' The OLE Automation date counts days and fractions of a day, so s1 grows with time.
        ' Example: a difference of 1.5 days gives 15000, which formats as "001-5000".
        Dim s1 As Integer = CInt((Now.ToOADate - 38239) * 10000)

        invNum = Format(s1, "000-####")

        r1.X = 470 : r1.Height = 150 : r1.Width = 200
    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Leave
        'Quanitity changed. calculate price
        If IsNumeric((TextBox8.Text)) = True Then
            ' Multiplies the quantity by the unit price of 49. For example, 3 gives 147, shown as
            ' "$147.00".
            subTot = CSng(TextBox8.Text) * 49 'set to $49.00

            ' Totals above 1000 use a smaller font so longer strings fit the cell. For example, 25
            ' gives 1225, shown as "$1,225.00" in 10 point.
            If subTot > 1000 Then
                Label2.Font = New Font("Arial", 10)
            Else : Label2.Font = New Font("Microsoft San Serif", 12)
            End If
            Label2.Text = Format(subTot, "$#,###.00")
        ElseIf TextBox8.Text = "" Then
            TextBox8.Text = "1"
            Label2.Text = "$49.00"
        End If
    End Sub


    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        'Limit input to numbers in quantity box

        If e.KeyChar = ChrW(8) Then
            If TextBox8.SelectionStart = 1 Then
                TextBox8.Text = Microsoft.VisualBasic.Right(TextBox8.Text, TextBox8.TextLength - 1)
                'Backpspace, 1st place
            ElseIf TextBox8.SelectionStart = 2 Then
                TextBox8.Text = Microsoft.VisualBasic.Left(TextBox8.Text, TextBox8.TextLength - 1)
                TextBox8.SelectionStart = 1
            End If


        End If
        ' Any non-numeric key, including backspace, is swallowed. This stops the default backspace
        ' from deleting a second character after the manual edit.
        If Not IsNumeric(e.KeyChar.ToString) Then
            e.Handled = True
        End If


    End Sub
#End Region


    Private Sub PrintPageComing(ByVal sender As Object, ByVal e As PrintPageEventArgs)

        Dim c As Integer
        Dim g As Graphics = e.Graphics
        yPos = 50

        ' Subtracting the page bounds' left edge measures the 50-unit margin from the page edge.
        xPos = (50 - e.PageBounds.Left)

        g.DrawString("Belsarel.com", f1, Brushes.Black, xPos, yPos)
        g.DrawString("Invoice No. " & invNum, f1, Brushes.Black, 500, yPos)

        yPos = yPos + f1.Height

        g.DrawString("P.O. Box 123", f1, Brushes.Black, xPos, yPos)
        yPos = yPos + f1.Height

        g.DrawString("Anytown, ST 00000", f1, Brushes.Black, xPos, yPos)


        yPos = yPos + (2 * f1.Height)
        ' A width-3 rule followed by a width-1 rule 5 units lower draws a double line under the
        ' address.
        p1.Width = 3

        e.Graphics.DrawLine(p1, xPos, yPos, 700, yPos)
        p1.Width = 1
        yPos = yPos + 5
        g.DrawLine(p1, xPos, yPos, 700, yPos)

        'Cheat
        g.FillRectangle(Brushes.White, 580, yPos - 8, 90, 10)
        ' The white rectangle drawn just before this clears a gap in both rules, so the italic
        ' title appears to interrupt them.
        g.DrawString("INVOICE", f3, Brushes.Black, 583, yPos - 14)

        yPos = yPos + 10
        ' Two rounded boxes share a top edge: the left one is t1 wide (400) and e1 high (140), the
        ' right one starts at x 460 and is 240 wide.
        DoubleBox(e.Graphics, xPos, yPos, e1, t1, d3) 'First DoubleBox
        DoubleBox(e.Graphics, 460, yPos, e1, 240, d3) 'Second DoubleBox

        yPos = yPos + 3
        xPos = xPos + 10
        g.DrawString("Company:", f1, Brushes.Black, xPos, yPos)
        ' Each value starts where its measured label ends. Its underline runs from there to 430,
        ' inside the left box, which ends at 450.
        pos = CInt(e.Graphics.MeasureString("Company:", f1).Width) + xPos

        g.DrawString(TextBox1.Text, f1, Brushes.Black, pos, yPos)


        g.DrawString("Date:", f1, Brushes.Black, 470, yPos)
        pos2 = CInt(g.MeasureString("Date:", f1).Width) + 470
        ' The date uses a fixed x of 540, while its underline starts at pos2, the end of the
        ' "Date:" label.
        g.DrawString(Now.ToShortDateString, f1, Brushes.Black, 540, (yPos))


        yPos = yPos + f1.Height
        g.DrawLine(p1, pos, yPos, 430, yPos)
        g.DrawLine(p1, pos2, yPos, 685, yPos)


        yPos = yPos + 3
        g.DrawString("Contact Name:", f1, Brushes.Black, xPos, yPos)
        pos = CInt(e.Graphics.MeasureString("Contact Name:", f1).Width) + xPos

        g.DrawString(TextBox2.Text, f1, Brushes.Black, pos, yPos)
        g.DrawString("Purchase Order:", f1, Brushes.Black, 470, yPos)
        pos2 = CInt(e.Graphics.MeasureString("Purchase Order:", f1).Width) + 470

        g.DrawString(TextBox9.Text, f1, Brushes.Black, pos2, yPos)


        yPos = yPos + f1.Height
        g.DrawLine(p1, pos, yPos, 430, yPos)
        g.DrawLine(p1, pos2, yPos, 685, yPos)
        yPos = yPos + 3
        g.DrawString("Address:", f1, Brushes.Black, xPos, yPos)
        pos = CInt(e.Graphics.MeasureString("Address:", f1).Width) + xPos

        g.DrawString(TextBox3.Text, f1, Brushes.Black, pos, yPos)
        g.DrawString("SIC: (Optional)", f1, Brushes.Black, 470, yPos)
        pos2 = CInt(e.Graphics.MeasureString("SIC: (Optional)", f1).Width) + 470

        g.DrawString(TextBox10.Text, f1, Brushes.Black, pos2, yPos)

        yPos = yPos + f1.Height
        g.DrawLine(p1, pos, yPos, 430, yPos)
        g.DrawLine(p1, pos2, yPos, 685, yPos)
        yPos = yPos + 3
        e.Graphics.DrawString(Revline1, f1, Brushes.Black, xPos, yPos)
        ' c is the y for the city, state and zip underlines. yPos stays on the text line so all
        ' three values share it.
        c = yPos + f1.Height

        pos = CInt(e.Graphics.MeasureString("City:", f1).Width) + xPos

        g.DrawString(TextBox4.Text, f1, Brushes.Black, pos, yPos)
        e.Graphics.DrawLine(p1, pos, c, 240, c)

        ' Measuring the line up to "State:" in the same font gives where the state value begins.
        pos = CInt(e.Graphics.MeasureString("City:                                  State:", f1).Width) + xPos

        g.DrawString(TextBox5.Text, f1, Brushes.Black, pos, yPos)
        e.Graphics.DrawLine(p1, pos, c, 325, c)

        ' The zip value follows the whole Revline1 string.
        pos = CInt(e.Graphics.MeasureString(Revline1, f1).Width) + xPos

        g.DrawString(TextBox6.Text, f1, Brushes.Black, pos, yPos)
        e.Graphics.DrawLine(p1, pos, c, 430, c)

        yPos = yPos + (f1.Height + 3)


        e.Graphics.DrawString("Phone:", f1, Brushes.Black, xPos, yPos)
        pos = CInt(e.Graphics.MeasureString("Phone:", f1).Width) + xPos

        g.DrawString(TextBox7.Text, f1, Brushes.Black, pos, yPos)
        yPos = yPos + f1.Height
        g.DrawLine(p1, pos, yPos, 430, yPos)
        yPos = yPos + 3
        g.DrawString("Email:", f1, Brushes.Black, xPos, yPos)
        pos2 = CInt(g.MeasureString("Email:", f1).Width) + xPos

        g.DrawString(TextBox11.Text, f1, Brushes.Black, pos2, yPos)

        yPos = yPos + f1.Height
        g.DrawLine(p1, pos2, yPos, 430, yPos)

        yPos = yPos + 15
        ' Returns to the margin for a 650-wide table, 10 wider than the on-screen one.
        xPos = xPos - 10
        e.Graphics.DrawRectangle(p1, xPos, yPos, 650, 110)
        e.Graphics.DrawLine(p1, xPos + 75, yPos, xPos + 75, yPos + 110) 'Dividers
        e.Graphics.DrawLine(p1, xPos + 460, yPos, xPos + 460, yPos + 110)
        e.Graphics.DrawLine(p1, xPos + 550, yPos, xPos + 550, yPos + 110)
        g.DrawString("Quantity", f1, Brushes.Black, xPos + 7, yPos)
        g.DrawString("Description", f1, Brushes.Black, xPos + 208, yPos)
        g.DrawString("Unit Price", f1, Brushes.Black, xPos + 470, yPos)
        g.DrawString("TOTAL", f1, Brushes.Black, xPos + 575, yPos)

        yPos = yPos + f1.Height

        g.DrawLine(p1, xPos, yPos + 1, xPos + 650, yPos + 1)
        yPos = yPos + 3
        g.DrawString(TextBox8.Text, f1, Brushes.Black, xPos + 7, yPos)
        g.DrawString("Belsarel 1.0 license", f1, Brushes.Black, xPos + 85, yPos)
        g.DrawString("$49.00", f1, Brushes.Black, xPos + 470, yPos)


        ' Right-aligns the total at x 700 by subtracting its measured width.
        pos = 700 - CInt(e.Graphics.MeasureString(Label2.Text, f1).Width)
        g.DrawString(Label2.Text, f1, Brushes.Black, pos, yPos)

        yPos = yPos + 100

        ' Wraps rtb1's text into a 650x400 area in the smaller font, then moves the cursor past
        ' that area.
        r1.X = xPos : r1.Y = yPos : r1.Width = 650 : r1.Height = 400
        e.Graphics.DrawString(rtb1.Text, f2, Brushes.Black, CType(r1, RectangleF), StringFormat.GenericDefault)
        yPos = yPos + 400
        ' Centres the thank-you line on x 400 by subtracting half its width.
        pos = 400 - CInt(g.MeasureString("Thank You For Your Purchase!", f1).Width / 2)
        g.DrawString("Thank You For Your Purchase!", f1, Brushes.Black, pos, yPos)
        yPos = yPos + (f1.Height + 5)
        ' r1 keeps its X and 650 width, so the closing text wraps to the same width within 150
        ' units of height.
        r1.Y = yPos : r1.Height = 150
        g.DrawString(Revline5, f1, Brushes.Black, CType(r1, RectangleF), StringFormat.GenericDefault)


    End Sub
End Class
