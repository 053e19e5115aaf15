' Prints sheets of barcode stickers and a letterhead, and passes mouse and key events on the list
' form to its button handlers. barcodeprint lays stickers out in a grid NumColumns wide, drawing
' each sticker's barcode, name, note, price, cost code, description and optional outline. J, a
' counter shared across calls, lets the next call resume at the first sticker not yet printed.
' pageNum is raised when another page is needed and set to 0 when all stickers are done or an
' error occurs. PrintLetterhead draws a logo, eight styled text lines taken from HEAD0, and then a
' boxed Rub line.
Imports RareFind.DigitalDocumentCreation
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    Sub barcodeprint(e)
        ' Zeroing the offsets makes PrintImage and the outline box draw at unshifted positions for
        ' stickers.
        alinex = 0
        aliney = 0

        Dim columct, sepx, sepy As Integer
        columct = 0
        sepx = 0
        Dim sepy0 As Integer
        sepy0 = 0

        ' J = 0 marks the first page. Printing starts at sticker 1 and skips startrow - 1 rows, so
        ' a partly used sheet can be reused. On later pages J keeps its value and sepy0 stays 0,
        ' so printing starts at the top row.
        If J = 0 Then
            J = 1
            sepy0 = startrow - 1
        End If

        On Error GoTo err_
        PFontItalic = False

        ' The business name comes from letterhead entry 1 and is computed once for every sticker
        ' on the page.
        Rub = BCaseF(Trim(HEAD0(1).textdata0), 0, 0)

        While J <= stickercount

            ' Example: with stkPageTop 10, stkHeight 100, sepy0 2, stkWidth 200 and columct 1, the
            ' sticker's corner is at stkPageLeft + 200, y = 210.
            sepy = stkPageTop + stkHeight * sepy0

            sepx = stkPageLeft + stkWidth * columct
            ' barcode
            barcodeForm.bcodeBox.TextToEncode = Trim(barcode0(J).Bpartnum0)

            ' The barcode image is always drawn at a fixed size of 232 by 128, whatever the
            ' sticker's size.
            PrintImage(e, barcodeForm.bcodeBox.Picture, sepx + LeftMargin + 5, sepy + BarcodeTop, 232, 128)

            ' On barcodeForm a checked box hides its field, so each field prints only when its box
            ' is unchecked.
            If barcodeForm.bNameCk.Checked = False Then
                PFontBold = False
                PFontName = "times new roman"
                PFontSize = Val(barcodeForm.bNameCombo.Text)
                TextLongprint(e, Rub, stkWidth - LeftMargin, sepx + LeftMargin, sepy + BusNameTop, 1)
            End If
            ' notelines
            If barcodeForm.bnoteCk.Checked = False Or barcodeForm.catlogCk.Checked = True Then
                ' The note also prints while the catalogue box is checked, even if the note box is
                ' checked.
                PFontBold = False
                PFontName = "times new roman"
                PFontSize = Val(barcodeForm.noteFontcombo.Text)
                TextLongprint(e, Trim(barcode0(J).Bnote0), stkWidth - LeftMargin, sepx + LeftMargin, sepy + notetop, 2, PFontSize * 1.5)
            End If

            ' price
            If barcodeForm.PriceCk.Checked = False Then
                PFontBold = True
                PFontName = "Arial"
                PFontSize = Val(barcodeForm.PriceCombo.Text)

                ' A right-justified price is anchored at the sticker's right margin, and the cost
                ' code then goes on the left.
                If barcodeForm.priceRightJustCk.Checked = True Then
                    If barcodeForm.extaxCk.Checked = True Then
                        Dim exstr As String
                        ' The ex-tax price uses the cy prefix with 2 to 4 decimals and appends "
                        ' ex". Example: 12.5 becomes cy & "12.50 ex". Otherwise the culture's
                        ' currency format "C" is used.
                        exstr = Format(Val(barcode0(J).BRetail0), cy & "0.00##") & " ex"
                        PrintText(e, exstr, sepx + stkWidth - rightMargin, sepy + PriceTop)
                    Else
                        PrintText(e, Format(Val(barcode0(J).BRetail0), "C"), sepx + stkWidth - rightMargin, sepy + PriceTop)
                    End If

                    ' lcfBox values 1, 2 and 3 pick the Bwhole0, Bbulk0 or Btrade0 field. The code
                    ' is built from characters 3-4 of dateyear0, the unpadded month, "0" and the
                    ' value times 100. Example: month 7 and value 4.5 give yy & "70450". It is
                    ' printed 9pt, not bold, 5 units below the price.
                    If Val(barcodeForm.lcfBox.Text) > 0 Then
                        PFontBold = False
                        PFontSize = 9
                        If Val(barcodeForm.lcfBox.Text) = 1 Then PrintText(e, Mid(dateyear0, 3, 2) & (Val(datemonth0).ToString) & "0" & (Val(barcode0(J).Bwhole0) * 100).ToString, sepx + LeftMargin, sepy + PriceTop + 5, True)
                        If Val(barcodeForm.lcfBox.Text) = 2 Then PrintText(e, Mid(dateyear0, 3, 2) & (Val(datemonth0).ToString) & "0" & (Val(barcode0(J).Bbulk0) * 100).ToString, sepx + LeftMargin, sepy + PriceTop + 5, True)
                        If Val(barcodeForm.lcfBox.Text) = 3 Then PrintText(e, Mid(dateyear0, 3, 2) & (Val(datemonth0).ToString) & "0" & (Val(barcode0(J).Btrade0) * 100).ToString, sepx + LeftMargin, sepy + PriceTop + 5, True)
                    End If

                Else
                    ' left just
                    If barcodeForm.extaxCk.Checked = True Then
                        Dim exstr As String
                        exstr = Format(Val(barcode0(J).BRetail0), cy & "0.00##") & " ex"
                        PrintText(e, exstr, sepx + LeftMargin, sepy + PriceTop, True)

                    Else
                        PrintText(e, Format(Val(barcode0(J).BRetail0), "C"), sepx + LeftMargin, sepy + PriceTop, True)
                    End If
                    ' This mirrors the right-justified case: the price goes on the left and the
                    ' cost code on the right.
                    If Val(barcodeForm.lcfBox.Text) > 0 Then
                        PFontBold = False
                        PFontSize = 9
                        If Val(barcodeForm.lcfBox.Text) = 1 Then PrintText(e, Mid(dateyear0, 3, 2) & (Val(datemonth0).ToString) & "0" & (Val(barcode0(J).Bwhole0) * 100).ToString, sepx + stkWidth - rightMargin, sepy + PriceTop + 5, False)
                        If Val(barcodeForm.lcfBox.Text) = 2 Then PrintText(e, Mid(dateyear0, 3, 2) & (Val(datemonth0).ToString) & "0" & (Val(barcode0(J).Bbulk0) * 100).ToString, sepx + stkWidth - rightMargin, sepy + PriceTop + 5, False)
                        If Val(barcodeForm.lcfBox.Text) = 3 Then PrintText(e, Mid(dateyear0, 3, 2) & (Val(datemonth0).ToString) & "0" & (Val(barcode0(J).Btrade0) * 100).ToString, sepx + stkWidth - rightMargin, sepy + PriceTop + 5, False)
                    End If
                End If
            End If


            ' product description
            If barcodeForm.DescripCk.Checked = False Then
                PFontBold = False
                PFontName = "times new roman"
                PFontSize = Val(barcodeForm.DescriptionCombo.Text)

                ' Unlike the note, the description's width subtracts both margins.
                TextLongprint(e, barcode0(J).Bpartname0, stkWidth - LeftMargin - rightMargin, sepx + LeftMargin, sepy + DescriptionTop, 2, PFontSize * 1.5)
            End If
            ' show box
            If barcodeForm.showboxCk.Checked = True Then
                ' The pen is created and disposed for each sticker, so none outlives the draw.
                Dim cs As New Pen(Color.Black, 0.2)
                e.Graphics.DrawRectangle(cs, sepx + alinex, sepy + aliney, stkWidth, stkHeight)
                cs.Dispose()
            End If
            ' J advances before the row check, so an early exit leaves J on the next unprinted
            ' sticker.
            columct += 1
            J += 1
            ' When a row fills, the code checks whether two more rows would pass pagelenth +
            ' stkPageLenAdj while stickers remain. If so, it requests another page and returns.
            ' Landscape measures with stkWidth instead of stkHeight.
            If columct = (NumColumns) Then
                sepy0 += 1
                columct = 0
                If PrintDocument1.DefaultPageSettings.Landscape Then
                    If sepy + stkWidth * 2 > pagelenth + stkPageLenAdj And J <= stickercount Then
                        pageNum += 1
                        Exit Sub
                    End If
                Else
                    If sepy + stkHeight * 2 > pagelenth + stkPageLenAdj And J <= stickercount Then
                        pageNum += 1
                        Exit Sub
                    End If
                End If
            End If
        End While
        ' Every sticker is printed: pageNum 0 tells the caller that no further page follows.
        pageNum = 0
        Exit Sub
err_:
        ' The message names the sticker index J, and resetting pageNum stops further pages.
        MsgBox("line" & Str(J) & " Error in document " & Str(Err.Number) & Err.Description)
        pageNum = 0
    End Sub

    Private Sub PrintLetterhead(ByVal e As Object)
        On Error GoTo err_
        ' A width or height below 1 is replaced with "5" and written back into HEAD0(17).
        If Val(HEAD0(17).width0) < 1 Then HEAD0(17).width0 = "5"
        If Val(HEAD0(17).height0) < 1 Then HEAD0(17).height0 = "5"
        PrintImage(e, LogoImage, Val(Trim(HEAD0(17).leftpos0)), Val(Trim(HEAD0(17).toppos0)), Val(Trim(HEAD0(17).width0)), Val(Trim(HEAD0(17).height0)))
        ' Entries 1 to 8 each print one text line with their own font settings. A size of 0 falls
        ' back to 8pt.
        For J As Integer = 1 To 8
            PFontName = Trim(HEAD0(J).fontname0)
            PFontSize = Val(Trim(HEAD0(J).sizenum0))
            If PFontSize = 0 Then PFontSize = 8
            PFontBold = IIf(Val(Trim(HEAD0(J).boldtype0)) = 1, True, False)
            PFontItalic = IIf(Val(Trim(HEAD0(J).ittype0)) = 1, True, False)
            PFontUnderline = IIf(Val(Trim(HEAD0(J).underline0)) = 1, True, False)
            PForeColor = Color.FromName(Trim(HEAD0(J).colorname0))
            PrintText(e, Trim(HEAD0(J).textdata0), Val(HEAD0(J).leftpos0), Val(HEAD0(J).toppos0), True)
        Next
        PDrawWidth = 0.8
        PForeColor = Color.Black

        ' Entry 1's width0 and height0 act as the position of a 255 by 34 box, and Rub is printed
        ' inside it offset by 20 and 6.
        PrintRectangle(e, Val(HEAD0(1).width0), Val(HEAD0(1).height0), 255, 34, 0, 5)
        PDrawWidth = 0.5
        PFontName = "Times New Roman"
        PFontSize = 14
        PFontBold = True
        PFontItalic = False
        PFontUnderline = False
        PForeColor = Color.Black
        PrintText(e, Rub, Val(HEAD0(1).width0) + 20, Val(HEAD0(1).height0) + 6, True)
        Exit Sub
err_:
        MsgBox(" Error in document " & Str(Err.Number) & Err.Description)

    End Sub

    Sub PrintImage(ByRef PrintArgs As Object, ByRef Image As Image, ByVal LeftPos As Integer, ByVal TopPos As Integer, ByVal Width As Integer, ByVal Height As Integer)
        ' PrintArgs is late-bound, so Graphics is resolved at run time. The alinex and aliney
        ' offsets shift every image.
        PrintArgs.Graphics.DrawImage(Image, LeftPos + alinex, TopPos + aliney, Width, Height)
    End Sub

    Private Sub Listall_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Listall.MouseDoubleClick
        ' A double-click acts as OK only while the list panel is enabled.
        If listPanel.Enabled = True Then
            okbut_Click(" ", e)
        End If
    End Sub

    Private Sub Listall_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Listall.MouseClick
        ' The focused row is recorded and keysfind cleared on any click. A right-click opens the
        ' change handler only while the panel is enabled.
        Ipos = Listall.FocusedItem.Index  ' last row selected
        keysfind = ""
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If listPanel.Enabled = False Then
                Exit Sub
            End If
            changebut_Click(" ", e)
        End If
    End Sub


    Private Sub helpBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles helpBut.Click
        loadhelp("stlist.htm")
    End Sub

    Private Sub listForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyData = Keys.Escape Then
            ' Escape exits and F1 opens help. SuppressKeyPress keeps the key from reaching the
            ' focused control.
            texitbut_Click(0, e)
            e.SuppressKeyPress = True
        End If

        If e.KeyData = Keys.F1 Then
            helpBut_Click(0, e)
            e.SuppressKeyPress = True
        End If

    End Sub


    Private Sub Listall_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Listall.MouseLeave
        ' rf is set to 1 when the mouse leaves the list and back to 0 over PictureBox1, Panel2 or
        ' toplabel.
        rf = 1
    End Sub
    Private Sub totalPanel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter, Panel2.MouseEnter
        rf = 0
    End Sub
    Private Sub toplabel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles toplabel.MouseEnter
        rf = 0
    End Sub

End Class
End Namespace
