' Drives keyboard and focus behaviour for a customer collection form and loads an existing
' collection into its controls. Arrow-key handlers move focus around fixed groups of fields, and
' some GotFocus handlers pass focus straight on to another field. EncontrarCobro rebinds the
' header controls to a freshly fetched dataset, then fills the payment and invoice details and
' their totals. The handlers share form state: LineaFP and EstadoFP track the selected payment
' line, detFormaCobro holds those lines, and cmdGrabar.Enabled decides whether lookups and rate
' changes are allowed.
Imports Stock.Funciones
Imports System.Data.SqlClient


Namespace Stock
Partial Public Class CobroClienteAnular
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Up and Down walk a small ring: TextBox50 goes down to TxtMoneda4, TxtMoneda4 goes down to
    ''' TextBox51, and Up from TxtMoneda4 comes back to TextBox50.
    ''' </summary>
    Private Sub TextBox50_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox50.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox51.Focus()

            Case Keys.Down
                TxtMoneda4.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' TxtMoneda5 and TxtMoneda6 form a side branch. Down runs TxtMoneda5 to TxtMoneda6 to
    ''' TxtMoneda4, but Up from TxtMoneda4 skips the branch and goes to TextBox50.
    ''' </summary>
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox50.Focus()

            Case Keys.Down
                TxtMoneda6.Focus()

        End Select

    End Sub

    Private Sub TxtMoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda5.Focus()

            Case Keys.Down
                TxtMoneda4.Focus()

        End Select

    End Sub

    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox50.Focus()

            Case Keys.Down
                TextBox51.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Any entry into TextBox24, by click or Tab, hands focus straight to TextBox50, so TextBox24
    ''' never keeps the caret.
    ''' </summary>
    Private Sub TextBox24_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.GotFocus
        TextBox50.Focus()
    End Sub

    ''' <summary>
    ''' TextBox25 redirects focus to TxtMoneda5 in the same way.
    ''' </summary>
    Private Sub TextBox25_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.GotFocus
        TxtMoneda5.Focus()
    End Sub

    ''' <summary>
    ''' TextBox7, TextBox11, TextBox13 and TextBox14 form a closed loop on Down, with TextBox14
    ''' wrapping back to TextBox7. Up from TextBox7 leaves the loop for TxtMoneda4.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda4.Focus()

            Case Keys.Down
                TextBox11.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' TextBox8 never keeps focus; it passes it to TextBox7, the head of the four-field loop.
    ''' </summary>
    Private Sub TextBox8_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.GotFocus
        TextBox7.Focus()
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox13.Focus()

        End Select

    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox14.Focus()

        End Select

    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox13.Focus()

            Case Keys.Down
                TextBox7.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' TextBox15 leads into TextBox16, and both arrows from TextBox16 return to TextBox15.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox16.Focus()

        End Select

    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox15.Focus()

        End Select

    End Sub


    ''' <summary>
    ''' Starts a new payment line. LineaFP = -1 means no line is selected, which makes CmdBorrar2
    ''' refuse to delete, and EstadoFP is set back to 0.
    ''' </summary>
    Private Sub CmdNuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        limpiarFP()
        LineaFP = -1
        EstadoFP = 0

        TextBox51.Focus()

    End Sub


    ''' <summary>
    ''' Removes the selected payment line after a Yes/No confirmation. It then renumbers the
    ''' remaining lines, rebinds the grid and recomputes the payment total through TotalFP.
    ''' </summary>
    Private Sub CmdBorrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdBorrar2.Click
        Dim Linea As Integer
        Dim r As New DataSet

        ' LineaFP is a 1-based line number, so 0 or the -1 set by CmdNuevo2 both mean nothing is
        ' selected.
        If LineaFP <= 0 Then
            Mensaje("No ha selecionado ningún detalle para eliminar")
            Exit Sub
        End If

        Dim msg As frmMensaje
        msg = New frmMensaje
        msg.lblMensaje.Text = "Desea eliminar la Forma de Cobro " & TextBox51.Text.Trim & "?"
        msg.ShowDialog()
        ' Any answer other than Yes, including closing the dialog, cancels the delete. The dialog
        ' is disposed on both paths.
        If msg.DialogResult <> DialogResult.Yes Then
            msg.Dispose()
            Exit Sub
        End If
        msg.Dispose()

        ' Converts the 1-based line number into a 0-based row index. For example, LineaFP = 2
        ' targets Rows(1).
        Linea = LineaFP - 1

        detFormaCobro.Rows(Linea).Delete()

        Dim ultimalinea As Integer = detFormaCobro.Rows.Count - 1

        ' Rewrites Lin so line numbers stay consecutive. After removing the second of three lines,
        ' the remaining rows read 1 and 2, which keeps them in step with the 1-based LineaFP.
        For Linea = 0 To ultimalinea
            detFormaCobro.Rows(Linea).Item("Lin") = Linea + 1
        Next

        ' Once no payment lines remain, the receipt currency and its two rate boxes are enabled
        ' again so they can be changed.
        If detFormaCobro.Rows.Count = 0 Then

            TextBox6.Enabled = True
            TxtMoneda25.Enabled = True
            TxtMoneda26.Enabled = True

        End If

        ' The grid is restyled and rebound to the detFormaCobro table held in myDataSet before the
        ' entry fields are cleared and the total is recalculated.
        MakeStyleFormaCobro()
        dgformas.DataSource = myDataSet.tables("detFormaCobro")

        limpiarFP()
        EstadoFP = 0

        TotalFP()

    End Sub

    Private Sub CmdCargar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        AgregarFP()

    End Sub

    Private Sub TextBox17_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.GotFocus


    End Sub

    Private Sub TextBox19_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.GotFocus

    End Sub
    Private Sub TxtMoneda9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda9.GotFocus


    End Sub
    ''' <summary>
    ''' Converts an amount using the receipt rate: TxtMoneda9 times TxtMoneda11 divided by
    ''' TxtMoneda25, rounded to the decimals of the currency whose key is in TextBox20.Tag. Example:
    ''' 100 × 40 / 20 = 200 at 2 decimals. CDbl raises an error on empty or non-numeric text, and a
    ''' zero rate gives Double infinity rather than an exception.
    ''' </summary>
    Private Sub CalcularImporteFactura()
        Dim dec As Integer

        dec = DecimalMoneda(TextBox20.Tag)

        TxtMoneda13.Text = Math.Round(CDbl(TxtMoneda9.Text) * CDbl(TxtMoneda11.Text) / CDbl(TxtMoneda25.Text), dec)

        TxtMoneda13.TextoSQL(TxtMoneda13.Text)
        TxtMoneda13.TextoText(TxtMoneda13.Text)

    End Sub

    Private Sub TextBox26_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.GotFocus

    End Sub

    Private Sub TextBox28_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.GotFocus

    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox28. An asterisk opens the document-type lookup, but only while
    ''' cmdGrabar is enabled, and writes the chosen code into TextBox26.
    ''' </summary>
    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox28.Focus()
        End If

        If KeyAscii = 42 And cmdGrabar.Enabled Then
            ' This local dataset hides the form-level myDataSet, so the lookup does not disturb
            ' the collection data bound elsewhere.
            Dim myDataSet As New DataSet

            Call MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")

            ' Earlier bindings are cleared first because binding Text a second time to the same
            ' control raises an error.
            TextBox26.DataBindings.Clear()

            myDataSet.Dispose()
            myDataSet.Clear()
            ' The key picked in the lookup arrives as text in MdBuscador.Campo_clave_tablas and is
            ' turned into a number with Val, which yields 0 when it is not numeric.
            myDataSet = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(MdBuscador.Campo_clave_tablas), EmpCodigo)

            TextBox26.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMCODIGO"))

            TextBox26.Text = TextBox26.Text.Trim
            ' Setting KeyAscii to 0 marks the key as handled below, so the asterisk itself is not
            ' typed into the box.
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox28.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Normalises the code to upper case and resolves it against TIPOCOMPROBANTE for the current
    ''' company. The returned key is kept in Tag, and 0 means not found, which sends focus back to
    ''' the box. The description is cleared first so a failed lookup does not leave the old text
    ''' showing.
    ''' </summary>
    Private Sub TextBox26_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.Validated


        TextBox26.Text = TextBox26.Text.ToUpper
        TextBox27.Text = ""

        Dim Retorna As Long

        Retorna = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox26.Text, EmpCodigo)

        TextBox26.Tag = Retorna

        If Retorna = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox26.Focus()
        Else

            Dim Descripcion As String

            Descripcion = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox26.Text, EmpCodigo)

            TextBox27.Text = Descripcion

        End If

    End Sub


    ''' <summary>
    ''' Only digits, Backspace, Enter and asterisk pass the filter, and every other key is
    ''' discarded. Enter jumps to cmdGrabar2, while an asterisk passes and is typed because nothing
    ''' here acts on it.
    ''' </summary>
    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim ListaTeclaValida As Object = "0123456789" & Microsoft.VisualBasic.vbBack & Microsoft.VisualBasic.vbCr & "*"

        If InStr(ListaTeclaValida, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                cmdGrabar2.Focus()
            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' TextBox26 and TextBox28 alternate on Down, and Up from TextBox28 goes to cmdGrabar2.
    ''' </summary>
    Private Sub TextBox28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                cmdGrabar2.Focus()
            Case Keys.Down
                TextBox26.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Each call builds a new, empty detNCredito table, replacing the previous one. Columns take
    ''' the order of the Add calls (Lin, CodTipoFP, TipCom, …), not the order of the declarations,
    ''' so any code that reads columns by position depends on this sequence.
    ''' </summary>
    Private Sub MakeTablaNCredito()
        'detalle

        detNCredito = New DataTable("detNCredito")

        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim TipCom As New DataColumn("TipCom", GetType(System.String))
        Dim DesTipCom As New DataColumn("DesTipCom", GetType(System.String))
        Dim CodTipCom As New DataColumn("CodTipCom", GetType(System.Int64))
        Dim NroCredito As New DataColumn("NroCredito", GetType(System.String))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(System.Int64))
        Dim Moneda As New DataColumn("Moneda", GetType(System.String))
        Dim Importe As New DataColumn("Importe", GetType(System.Decimal))
        Dim ImpRecibo As New DataColumn("ImpRecibo", GetType(System.Decimal))
        Dim Cotizacion1 As New DataColumn("Cotizacion1", GetType(System.Decimal))
        Dim Cotizacion2 As New DataColumn("Cotizacion2", GetType(System.Decimal))
        Dim CantidadDecimales As New DataColumn("CantidadDecimales", GetType(System.Int64))
        ' This local column variable hides the form's LineaFP field for the rest of this method.
        Dim LineaFP As New DataColumn("LineaFP", GetType(System.Int64))
        Dim CodTipoFP As New DataColumn("CodTipoFP", GetType(System.Int64))

        detNCredito.Columns.Add(Lin)
        detNCredito.Columns.Add(CodTipoFP)
        detNCredito.Columns.Add(TipCom)
        detNCredito.Columns.Add(DesTipCom)
        detNCredito.Columns.Add(NroCredito)
        detNCredito.Columns.Add(CodTipCom)
        detNCredito.Columns.Add(CodMoneda)
        detNCredito.Columns.Add(Moneda)
        detNCredito.Columns.Add(Importe)
        detNCredito.Columns.Add(ImpRecibo)
        detNCredito.Columns.Add(Cotizacion1)
        detNCredito.Columns.Add(Cotizacion2)
        detNCredito.Columns.Add(CantidadDecimales)
        detNCredito.Columns.Add(LineaFP)

    End Sub

    ''' <summary>
    ''' Enter jumps to cmdGrabar2. Every key is still passed on to the box.
    ''' </summary>
    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            cmdGrabar2.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox51.Focus()
            Case Keys.Down
                cmdGrabar2.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Builds a new, empty detDefinido table on each call, with columns in the order of the Add
    ''' calls below.
    ''' </summary>
    Private Sub MakeTablaDefinido()
        'detalle

        detDefinido = New DataTable("detDefinido")

        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(System.Int64))
        Dim Moneda As New DataColumn("Moneda", GetType(System.String))
        Dim Importe As New DataColumn("Importe", GetType(System.Decimal))
        Dim ImpRecibo As New DataColumn("ImpRecibo", GetType(System.Decimal))
        Dim Cotizacion1 As New DataColumn("Cotizacion1", GetType(System.Decimal))
        Dim Cotizacion2 As New DataColumn("Cotizacion2", GetType(System.Decimal))
        Dim CantidadDecimales As New DataColumn("CantidadDecimales", GetType(System.Int64))
        Dim LineaFP As New DataColumn("LineaFP", GetType(System.Int64))
        Dim CodTipoFP As New DataColumn("CodTipoFP", GetType(System.Int64))
        Dim DesDefinido As New DataColumn("DesDefinido", GetType(System.String))

        detDefinido.Columns.Add(Lin)
        detDefinido.Columns.Add(CodTipoFP)
        detDefinido.Columns.Add(CodMoneda)
        detDefinido.Columns.Add(Moneda)
        detDefinido.Columns.Add(Importe)
        detDefinido.Columns.Add(ImpRecibo)
        detDefinido.Columns.Add(Cotizacion1)
        detDefinido.Columns.Add(Cotizacion2)
        detDefinido.Columns.Add(CantidadDecimales)
        detDefinido.Columns.Add(LineaFP)
        detDefinido.Columns.Add(DesDefinido)

    End Sub

    ''' <summary>
    ''' An empty TextBox29 defaults to the first 40 characters of Label10, which EncontrarCobro
    ''' binds to the customer name. A 55-character name is cut to 40, and a shorter one is kept
    ''' whole by Mid.
    ''' </summary>
    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        If TextBox29.Text.Length = 0 Then
            TextBox29.Text = Mid(Label10.Text.Trim, 1, 40)
        End If
    End Sub

    Private Sub TextBox29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.GotFocus

    End Sub

    Private Sub TextBox18_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.GotFocus

    End Sub

    ''' <summary>
    ''' TextBox17, TextBox18, TextBox19 and TxtMoneda9 form a Down loop that wraps back to
    ''' TextBox17. Up from TextBox17 leaves the loop for TextBox9.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox18.Focus()

        End Select


    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox19.Focus()

        End Select

    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox18.Focus()

            Case Keys.Down
                TxtMoneda9.Focus()

        End Select


    End Sub

    Private Sub TxtMoneda9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda9.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox19.Focus()

            Case Keys.Down
                TextBox17.Focus()

        End Select


    End Sub

    ''' <summary>
    ''' Starts a new invoice line. LineaFactu = -1 means no line is selected, EstadoFactura goes
    ''' back to 0, and focus goes to TextBox17, the first field of the invoice loop.
    ''' </summary>
    Private Sub CmdNuevo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        limpiarFactura()
        LineaFactu = -1
        EstadoFactura = 0

        TextBox17.Focus()

    End Sub


    Private Sub CmdCargar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        AgregarFactura()

    End Sub

    Private Sub TextBox3_Click(sender As Object, e As EventArgs) Handles TextBox3.Click

    End Sub

    ''' <summary>
    ''' Loads one collection, identified by CodCobranza for the company in EmpCodigo, into the
    ''' header controls. The step order matters: unbind, fetch, bind, trim, detach the money boxes,
    ''' then load details and totals.
    ''' </summary>
    Private Sub EncontrarCobro(ByVal CodCobranza As Long)

        ' All bindings are cleared before the new dataset is fetched, because adding a second
        ' binding to the same property would raise an error. TextBox1 is cleared and trimmed below
        ' but is not rebound here.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox30.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label12.DataBindings.Clear()
        Label16.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()

        myDataSet.Dispose()
        myDataSet.Clear()

        myDataSet = ZalroRex.DsRecorrerDescripcion(Val(CodCobranza), EmpCodigo)

        ' Code fields bind Text to the visible number and Tag to the internal key. The key is what
        ' later lookups read, such as TextBox6.Tag for the receipt currency's decimals.
        TextBox2.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("tag", myDataSet, "Table.CODSUCURSAL"))
        Label9.DataBindings.Add(New Binding("Text", myDataSet, "Table.DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMCLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Tag", myDataSet, "Table.CODCLIENTE"))
        Label10.DataBindings.Add(New Binding("Text", myDataSet, "Table.NOMBRECLIENTE"))

        TextBox4.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMTIPOCOMPRO"))
        TextBox4.DataBindings.Add(New Binding("Tag", myDataSet, "Table.CODCOMPROBANTE"))
        Label11.DataBindings.Add(New Binding("Text", myDataSet, "Table.DESCOMPROBANTE"))
        TextBox5.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMCOMPROBANTE"))

        TextBox6.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMMONEDARECIBO"))
        TextBox6.DataBindings.Add(New Binding("Tag", myDataSet, "Table.MONEDARECIBO"))
        TxtMoneda25.DataBindings.Add(New Binding("Text", myDataSet, "Table.COTIZACION1MR"))
        TxtMoneda26.DataBindings.Add(New Binding("Text", myDataSet, "Table.COTIZACION2MR"))
        Label12.DataBindings.Add(New Binding("Text", myDataSet, "Table.DESMONEDARECIBO"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", myDataSet, "Table.IMPORTERECIBONETO"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", myDataSet, "Table.TOTALDESCUENTO"))
        TextBox9.DataBindings.Add(New Binding("Text", myDataSet, "Table.FECHACOBRO"))

        TextBox10.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMCOBRADOR"))
        TextBox10.DataBindings.Add(New Binding("Tag", myDataSet, "Table.CODCOBRADOR"))
        Label16.DataBindings.Add(New Binding("Text", myDataSet, "Table.DESCOBRADOR"))

        TextBox12.DataBindings.Add(New Binding("Text", myDataSet, "Table.TIPCOBRO"))
        TxtMoneda3.DataBindings.Add(New Binding("Text", myDataSet, "Table.SALDOMONEDARECIBO"))

        TextBox30.DataBindings.Add(New Binding("Text", myDataSet, "Table.FECHAPROCESO"))

        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim
        TextBox3.Text = TextBox3.Text.Trim
        TextBox4.Text = TextBox4.Text.Trim
        TextBox5.Text = TextBox5.Text.Trim
        TextBox6.Text = TextBox6.Text.Trim
        TextBox9.Text = TextBox9.Text.Trim
        TextBox30.Text = TextBox30.Text.Trim
        TextBox10.Text = TextBox10.Text.Trim
        TextBox12.Text = TextBox12.Text.Trim
        Label9.Text = Label9.Text.Trim
        Label10.Text = Label10.Text.Trim
        Label11.Text = Label11.Text.Trim
        Label12.Text = Label12.Text.Trim
        Label16.Text = Label16.Text.Trim

        ' The money boxes keep the values they loaded but are detached from the dataset, so later
        ' edits to them no longer write back to the dataset.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        ' Must follow the bindings, because TextBox6.Tag only holds MONEDARECIBO once it is bound.
        cantdecimalRecibo = DecimalMoneda(TextBox6.Tag)

        CargarFormadePago()

        'Facturas afectada
        CargarFacturaAfectada()

        ' Totals are computed after both detail sets are loaded, since they add up those rows.
        TotalFP()
        TotalFacturas()

        ' TIPCOBRO "1" selects the first entry of the list. Any other value, including empty text,
        ' selects the second.
        If TextBox12.Text = "1" Then
            CheckedListBox1.SelectedIndex = 0
        Else
            CheckedListBox1.SelectedIndex = 1
        End If

    End Sub

    ''' <summary>
    ''' Accepts digits, slash, Backspace, Enter and asterisk. A slash is added before a digit typed
    ''' when the text is 2 or 5 characters long. Typing 0,1,0,3,2 gives "01/0", then "01/03", then
    ''' "01/03/2".
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim ListaTeclaValida As Object = "0123456789/" & Microsoft.VisualBasic.vbBack & Microsoft.VisualBasic.vbCr & "*"

        If InStr(ListaTeclaValida, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox30.Text.Length = 2 Or TextBox30.Text.Length = 5) Then

                TextBox30.AppendText("/")

            End If

            If KeyAscii = 13 Then
                TextBox51.Focus()
            End If


            ' An asterisk fills in today's short date and tells the user so. Marking the key
            ' handled keeps the asterisk out of the text.
            If KeyAscii = 42 Then

                TextBox30.Text = Now.ToShortDateString()
                Mensaje("Fecha de hoy cargada como fecha de Proceso")
                e.Handled = True

            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A non-empty entry that is not a date brings up a warning, but the closing-date check below
    ''' still runs. A date that fails ControlFechaCierre is erased.
    ''' </summary>
    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated


        If TextBox30.Text.Trim <> "" Then

            If Not IsDate(TextBox30.Text) Then

                Mensaje("No ha ingresado una fecha correcta")
                TextBox30.Focus()

            End If

        End If

        If Not ControlFechaCierre(TextBox30.Text) Then

            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual")
            TextBox30.Text = ""
            TextBox30.Focus()

        Else

            ' The comparison is on text, so the same day written in a different format still
            ' counts as different. Level 1 users are only warned, while everyone else has the date
            ' reset to today.
            If TextBox30.Text <> Now.ToShortDateString Then
                If UsuNivel = 1 Then
                    MsgBox("La fecha ingresada es distinta a la fecha del sistema...", vbInformation, "Validación de Fecha")
                Else
                    MsgBox("La fecha ingresada es distinta a la fecha del sistema...", vbInformation, "Validación de Fecha")
                    TextBox30.Text = Now.ToShortDateString()
                    TextBox30.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TextBox6.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' While cmdGrabar is enabled, the rate stored in this option's Tag is copied into TxtMoneda25.
    ''' The buy and sell options both write the same box, so the last one to fire decides the value.
    ''' CheckedChanged also fires when an option is unchecked.
    ''' </summary>
    Private Sub cot1compra_CheckedChanged(sender As Object, e As EventArgs) Handles cot1compra.CheckedChanged

        If cmdGrabar.Enabled Then

            TxtMoneda25.Text = cot1compra.Tag
            TxtMoneda25.TextoText(TxtMoneda25.Text)

        End If

    End Sub

    ''' <summary>
    ''' Same as cot1compra, but writes the second rate, TxtMoneda26.
    ''' </summary>
    Private Sub cot2compra_CheckedChanged(sender As Object, e As EventArgs) Handles cot2compra.CheckedChanged

        If cmdGrabar.Enabled Then

            TxtMoneda26.Text = cot2compra.Tag
            TxtMoneda26.TextoText(TxtMoneda26.Text)

        End If

    End Sub

    Private Sub cot1venta_CheckedChanged(sender As Object, e As EventArgs) Handles cot1venta.CheckedChanged

        If cmdGrabar.Enabled Then

            TxtMoneda25.Text = cot1venta.Tag
            TxtMoneda25.TextoText(TxtMoneda25.Text)

        End If

    End Sub

    Private Sub cot2venta_CheckedChanged(sender As Object, e As EventArgs) Handles cot2venta.CheckedChanged

        If cmdGrabar.Enabled Then

            TxtMoneda26.Text = cot2venta.Tag
            TxtMoneda26.TextoText(TxtMoneda26.Text)

        End If

    End Sub

    ''' <summary>
    ''' F2 and F3 call the payment-form and debit handlers directly with Nothing as the event
    ''' arguments. These keys only reach this handler while a child control has focus if the form's
    ''' KeyPreview is set.
    ''' </summary>
    Private Sub CobroCliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 Then
            cmdFormaCobro_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F3 Then
            cmdDebitos_Click(Me, Nothing)
        End If

    End Sub

End Class
End Namespace
