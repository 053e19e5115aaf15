Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Namespace pricebook
''' <summary>
''' The price book's page printing, in the manner of a VB6 printer: a current font (PFontName,
''' PFontSize, PFontBold...), pen width and colours, then text, lines and boxes at x, y in
''' hundredths of an inch. e is the page being drawn, a PrintPageEventArgs or a PrintGraphicsWrapper
''' (the export's page), and is read through e.Graphics. Every position is moved by the page
''' alignment alinex, aliney, which the screens set from the setup (3.935 a millimetre).
''' </summary>
Module Printing
    Public PFontName As String = "Arial"
    Public PFontSize As Single = 8
    Public PFontBold As Boolean
    Public PFontItalic As Boolean
    Public PFontUnderline As Boolean
    Public PForeColor As Color = Color.Black
    Public PFillColor As Color = Color.White
    Public PDrawWidth As Single = 1
    Public alinex As Single
    Public aliney As Single
    ''' <summary>The paper's height, read by the sticker printing to know where a page ends.</summary>
    Public pagelenth As Integer

    Private Function CurrentFont() As Font
        Dim style As FontStyle = FontStyle.Regular
        If PFontBold Then style = style Or FontStyle.Bold
        If PFontItalic Then style = style Or FontStyle.Italic
        If PFontUnderline Then style = style Or FontStyle.Underline
        Return New Font(PFontName, If(PFontSize > 0, PFontSize, 8), style)
    End Function

    ''' <summary>
    ''' Prints text with its top at y. With leftAlign the text starts at x; without it, it ends at x,
    ''' as the figures of a column and a right-justified price do.
    ''' </summary>
    Public Sub PrintText(ByVal e As Object, ByVal text As String, ByVal x As Single, ByVal y As Single, Optional ByVal leftAlign As Boolean = False)
        Dim g As Graphics = e.Graphics
        Using f As Font = CurrentFont(), b As New SolidBrush(PForeColor)
            If Not leftAlign Then x -= g.MeasureString(text, f).Width
            g.DrawString(text, f, b, x + alinex, y + aliney)
        End Using
    End Sub

    Public Sub PrintLine(ByVal e As Object, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
        Dim g As Graphics = e.Graphics
        Using p As New Pen(PForeColor, PDrawWidth)
            g.DrawLine(p, x1 + alinex, y1 + aliney, x2 + alinex, y2 + aliney)
        End Using
    End Sub

    ''' <summary>
    ''' A box with corners rounded by radius. fillStyle 0 fills it with PFillColor (solid, as the
    ''' VB6 FillStyle 0); the border is drawn in PForeColor at PDrawWidth.
    ''' </summary>
    Public Sub PrintRectangle(ByVal e As Object, ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single, ByVal fillStyle As Integer, ByVal radius As Single)
        Dim g As Graphics = e.Graphics
        x += alinex : y += aliney
        Using path As New GraphicsPath()
            If radius > 0 Then
                Dim d As Single = radius * 2
                path.AddArc(x, y, d, d, 180, 90)
                path.AddArc(x + width - d, y, d, d, 270, 90)
                path.AddArc(x + width - d, y + height - d, d, d, 0, 90)
                path.AddArc(x, y + height - d, d, d, 90, 90)
                path.CloseFigure()
            Else
                path.AddRectangle(New RectangleF(x, y, width, height))
            End If
            If fillStyle = 0 Then
                Using b As New SolidBrush(PFillColor)
                    g.FillPath(b, path)
                End Using
            End If
            Using p As New Pen(PForeColor, PDrawWidth)
                g.DrawPath(p, path)
            End Using
        End Using
    End Sub

    ''' <summary>The width that text takes in the current font.</summary>
    Public Function TextWidth(ByVal e As Object, ByVal text As String) As Integer
        Dim g As Graphics = e.Graphics
        Using f As Font = CurrentFont()
            Return CInt(g.MeasureString(text, f).Width)
        End Using
    End Function

    ''' <summary>
    ''' Prints text word-wrapped to width, at most maxLines lines lineHeight apart (the font's height
    ''' when 0); lines after the first start indent further right. y comes back moved down by one
    ''' lineHeight for each line printed.
    ''' </summary>
    Public Sub TextLongprint(ByVal e As Object, ByVal text As String, ByVal width As Single, ByVal x As Single, ByRef y As Integer, ByVal maxLines As Integer, Optional ByVal lineHeight As Single = 0, Optional ByVal indent As Integer = 0)
        Dim g As Graphics = e.Graphics
        Dim words() As String = Trim(text).Split(" "c)
        Dim w As Integer = 0
        Using f As Font = CurrentFont()
            If lineHeight = 0 Then lineHeight = f.GetHeight(g)
            For n As Integer = 1 To maxLines
                If w > words.GetUpperBound(0) Then Exit For
                Dim line As String = words(w)
                w += 1
                While w <= words.GetUpperBound(0) AndAlso g.MeasureString(line & " " & words(w), f).Width <= width
                    line &= " " & words(w)
                    w += 1
                End While
                PrintText(e, line, x + If(n > 1, indent, 0), y, True)
                y += CInt(lineHeight)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Prints the picture of a PictureBox at x, y, height high; a width of 0 keeps the picture's
    ''' proportions.
    ''' </summary>
    Public Sub PrintPicture(ByVal e As Object, ByVal picture As PictureBox, ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single)
        If picture.Image Is Nothing Then Exit Sub
        If width = 0 Then width = height * picture.Image.Width / picture.Image.Height
        Dim g As Graphics = e.Graphics
        g.DrawImage(picture.Image, x + alinex, y + aliney, width, height)
    End Sub

    ''' <summary>
    ''' Sets the document's orientation, paper and copies and, with showDialog, lets the user choose
    ''' the printer. Returns the dialog's answer (DialogResult.OK without it).
    ''' </summary>
    Public Function PrinterSetup(ByVal document As PrintDocument, ByVal showDialog As Boolean, ByVal landscape As Boolean, ByVal paper As PaperKind, ByVal copies As Short) As Integer
        document.DefaultPageSettings.Landscape = landscape
        For Each size As PaperSize In document.PrinterSettings.PaperSizes
            If size.Kind = paper Then document.DefaultPageSettings.PaperSize = size : Exit For
        Next
        document.PrinterSettings.Copies = copies
        If Not showDialog Then Return DialogResult.OK
        Using dialog As New PrintDialog()
            dialog.Document = document
            dialog.UseEXDialog = True
            Return dialog.ShowDialog()
        End Using
    End Function

    ''' <summary>
    ''' Lets the user choose the docket (sticker) printer; its name goes into printerName, padded to
    ''' the field's width.
    ''' </summary>
    Public Sub GetDocketPrinter(ByRef printerName As String)
        Using dialog As New PrintDialog()
            dialog.UseEXDialog = True
            If Trim(printerName) <> "" Then dialog.PrinterSettings.PrinterName = Trim(printerName)
            If dialog.ShowDialog() = DialogResult.OK Then
                printerName = dialog.PrinterSettings.PrinterName.PadRight(Len(printerName))
            End If
        End Using
    End Sub

    ''' <summary>
    ''' A page of an export document that the report routines draw on as on a printed page: a page of
    ''' 8.5 by 11.7 inches at a hundred dots an inch, so that positions are in hundredths of an inch
    ''' as on the printer. The routines set HasMorePages as they do on PrintPageEventArgs.
    ''' </summary>
    Public Class PrintGraphicsWrapper
        Private ReadOnly page As Bitmap
        Public ReadOnly Property Document As RareFind.DigitalDocumentCreation.Graphics
        Public ReadOnly Property Graphics As Graphics
        Public Property HasMorePages As Boolean

        Public Sub New(ByVal document As RareFind.DigitalDocumentCreation.Graphics)
            Me.Document = document
            page = New Bitmap(850, 1170)
            page.SetResolution(100, 100)
            Graphics = System.Drawing.Graphics.FromImage(page)
            Graphics.Clear(Color.White)
        End Sub
    End Class
End Module
End Namespace
