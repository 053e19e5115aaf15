' Handles keystrokes and radio-button changes on the Debitos form, and builds the in-memory detail
' table detVentas that dgDetalle displays. Pressing Enter in any TxtMoneda32–60 box runs
' Cantidades and then agregarDetalle_Debito, which calls MakeDataSet_Debitos to insert or
' overwrite the row for a product code, then rebinds the grid and selects that row. The two
' methods share form-level state: EstadoDetalle and Linea mark a match during the search, and
' ultimaLinea tells agregarDetalle_Debito which row to select. TextBox35–39 form an entry chain
' where Enter moves focus onward and a colon is inserted after two characters. The radio pairs
' store a mode value in the Tag of GroupBox10 or GroupBox14.
Imports System.Data
Imports System.Data.SqlClient
Imports BD.Datos
Imports BD.SentenciasSQL
Imports WinPopup.csPopup_Manager
Imports sentLimiteCredito.ClaseLimiteCredito
Imports TxtMoneda
Imports Stock.SentRangoComprobanteDetalle
Imports Emailer.EnvioMails
Imports Stock.FacturacionElectronica
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs after TxtMoneda51 validates. The test reads Text, so a zero or non-numeric entry makes
    ''' Val return 0, the If is skipped and TxtMoneda52 keeps its old value. Otherwise the base
    ''' amount is divided by _iva: a base of 121 with _iva 1.21 puts 100 in TxtMoneda52.
    ''' </summary>
    Private Sub TxtMoneda51_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda51.Validated
        If Val(TxtMoneda51.Text) Then
            Dim d As Decimal = Val(TxtMoneda51.TxtMonedaBase) / Val(_iva)
            TxtMoneda52.Text = d
        End If
    End Sub


    ''' <summary>
    ''' Limits TextBox35 to one character: once it holds one, every key except backspace (8) is
    ''' swallowed. Enter still moves focus to TextBox36, because the focus change does not depend on
    ''' e.Handled.
    ''' </summary>
    Private Sub TextBox35_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii <> 8 Then
            If TextBox35.Text.Length = 1 Then
                e.Handled = True
            End If
        End If
        If KeyAscii = 13 Then
            TextBox36.Focus()
        End If
        ' A keypress whose code is 0 is marked handled, so it never reaches the box.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Helps enter a time-like value. When the box holds exactly two characters, a colon is
    ''' appended before the pressed key lands, so typing 1, 2, 3, 0 gives "12:30". Backspace is
    ''' excluded, so deleting back to two characters adds no colon, but the next key typed does.
    ''' Enter at length two also appends one, since only 8 is excluded.
    ''' </summary>
    Private Sub TextBox36_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox36.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii <> 8 Then
            If TextBox36.Text.Length = 2 Then
                TextBox36.AppendText(":")
            End If
        End If
        If KeyAscii = 13 Then
            ' Enter moves on to the next field of the chain.
            TextBox37.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same colon rule as TextBox36; Enter moves to TextBox38.
    ''' </summary>
    Private Sub TextBox37_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox37.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii <> 8 Then
            If TextBox37.Text.Length = 2 Then
                TextBox37.AppendText(":")
            End If
        End If
        If KeyAscii = 13 Then
            TextBox38.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same colon rule as TextBox36; Enter moves to TextBox39.
    ''' </summary>
    Private Sub TextBox38_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox38.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii <> 8 Then
            If TextBox38.Text.Length = 2 Then
                TextBox38.AppendText(":")
            End If
        End If
        If KeyAscii = 13 Then
            TextBox39.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same colon rule as TextBox36; Enter moves focus to cmdGrabar, which ends the chain.
    ''' </summary>
    Private Sub TextBox39_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox39.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii <> 8 Then
            If TextBox39.Text.Length = 2 Then
                TextBox39.AppendText(":")
            End If
        End If
        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' RadioButton5 and RadioButton6 share GroupBox10.Tag as a mode value of 1 or 2. On a switch
    ''' both handlers fire: the one losing its check writes the other's value and the one gaining it
    ''' writes the same value. The Tag therefore ends consistent in either event order. Only the
    ''' newly checked button calls MostrarDataGridCaja, so the grid refreshes once per switch.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked = True Then
            GroupBox10.Tag = 1
            MostrarDataGridCaja()
        Else
            GroupBox10.Tag = 2
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the RadioButton5 handler with 1 and 2 swapped.
    ''' </summary>
    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        If RadioButton6.Checked = True Then
            GroupBox10.Tag = 2
            MostrarDataGridCaja()
        Else
            GroupBox10.Tag = 1
        End If
    End Sub

    ''' <summary>
    ''' RadioButton10 and RadioButton9 set GroupBox14.Tag to 0 or 1 the same way, without a refresh
    ''' call.
    ''' </summary>
    Private Sub RadioButton10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton10.CheckedChanged
        If RadioButton10.Checked = True Then
            GroupBox14.Tag = 0
        Else
            GroupBox14.Tag = 1
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the RadioButton10 handler with 0 and 1 swapped.
    ''' </summary>
    Private Sub RadioButton9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton9.CheckedChanged
        If RadioButton9.Checked = True Then
            GroupBox14.Tag = 1
        Else
            GroupBox14.Tag = 0
        End If
    End Sub

    ''' <summary>
    ''' Adds or updates one detail line for product code Cod, then refreshes the grid. Cod is a
    ''' String, and callers pass integer codes such as 12, which arrive as "12".
    ''' </summary>
    Sub agregarDetalle_Debito(ByVal Cod As String, ByVal cantidad As Decimal)
        ' Blank TxtMoneda3 and TxtMoneda4 fields are set to 0 before the line is built.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0

        MakeDataSet_Debitos(Cod, cantidad, 0)
        MakeDataStyle()
        ' Rebinding after every change makes dgDetalle show the edited table with the styles
        ' MakeDataStyle just built.
        dgDetalle.DataSource = myDataSet.Tables("detVentas")
        ' Once any line exists, GroupBox2 and GroupBox7 are disabled, which locks those inputs
        ' while detail lines are present. With no rows the grid is unbound and its styles are
        ' cleared.
        If detVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        limpiarDetalle()
        ' After an append, MakeDataSet_Debitos leaves ultimaLinea at 0, so it is replaced by the
        ' row count to point at the new last row. With three rows before the append, the count is
        ' 4 and cell (3,0) is selected. After an update it holds the 1-based matched line, so 2
        ' selects row index 1.
        If ultimaLinea = 0 Then
            ultimaLinea = detVentas.Rows.Count
        End If
        ' DataGridCell takes a 0-based row, hence the minus one.
        Dim posCelda As New DataGridCell(ultimaLinea - 1, 0)
        dgDetalle.CurrentCell = posCelda
    End Sub
    ''' <summary>
    ''' Writes one product line into detVentas. A row whose Codigo equals CodProducto is
    ''' overwritten; otherwise a new row is appended. Both branches write 0 to the price, tax,
    ''' discount and cost columns. Descripcion and CodMoneda come from PRODUCTOS through
    ''' sentFuncion.Validar_Tabla, keyed by CodProducto and EmpCodigo. The method also sets
    ''' ultimaLinea so the caller can select the row.
    ''' </summary>
    Private Sub MakeDataSet_Debitos(ByVal CodProducto As String, ByVal cantidad As Decimal, Optional ByVal lineaPedido As Integer = 0)
        Dim precio As Decimal = 0
        Dim GrabadaN10 As Decimal
        Dim gravadaN102 As Decimal
        Dim IvaN102 As Decimal
        Dim precionetoN10 As Decimal
        Dim descProducto As Decimal
        Dim FGravada10 As Decimal
        Dim FIva10 As Decimal
        Dim cIva10 As Decimal
        Dim precioNeto As Decimal
        precioNeto = 0
        Dim precioLista As Decimal
        Dim precioventabruto As Decimal
        Dim precioventaneto As Decimal
        Dim tipoimpuesto As Decimal
        Dim indice As Integer = 0
        Dim ultimoprecioBruto As Decimal
        Dim precioUnitario As Decimal
        Dim precioSoloUnitario As Decimal
        Dim precioventaneto105 As Decimal
        Dim precioventaneto21 As Decimal
        Dim precioventaneto105B As Decimal
        Dim precioventaneto21B As Decimal
        Dim tipoimpuesto105 As Decimal
        Dim tipoimpuesto21 As Decimal
        Dim precioventaneto105noventa As Decimal
        Dim precioventaneto21noventa As Decimal
        Dim precioventaneto105nobrutoNoventa As Decimal
        Dim precioventaneto105bnobrutoNoventa As Decimal
        Dim precioventaneto21nobrutoNoventa As Decimal
        Dim precioventaneto21bnobrutoNoventa As Decimal
        Dim precioventabrutonoventa105 As Decimal
        Dim precioventabruto105noventa As Decimal
        Dim cIva105 As Decimal
        Dim porcDesc As Decimal
        precioventaneto = 0
        precioventabruto = 0
        ultimoprecioBruto = 0
        ' ultimocosto is a form-level field; it is reset here and later shown in TxtMoneda18.
        ultimocosto = 0
        precioLista = 0
        precioSoloUnitario = 0
        Dim pu As Decimal
        pu = 0
        Dim impuesto1015 As Boolean
        ' CALCIVA = 1 chooses which pair of locals supplies pu and precioUnitario. In that branch,
        ' a zero in TxtMoneda6 chooses between the two pairs.
        impuesto1015 = CALCIVA = 1
        Dim verdadero As Boolean
        If impuesto1015 = True Then
            verdadero = TxtMoneda6.Text = 0
            If verdadero = True Then
                pu = precioventabrutonoventa105
                precioUnitario = precioventaneto105nobrutoNoventa
            Else
                pu = precioventabruto105noventa
                precioUnitario = precioventaneto105noventa
            End If
        Else
            pu = precioventabrutonoventa105
            precioUnitario = precioventaneto105nobrutoNoventa
        End If
        Dim descuentoLinea As Decimal
        descuentoLinea = porcDesc
        ' Discounts above 100 percent are capped, so 150 becomes 100 and the unit discount cannot
        ' exceed pu.
        If descuentoLinea > 100 Then
            descuentoLinea = 100
        End If
        Dim porcentajeDescuento As Decimal
        ' porcentajeDescuento is the discount on one unit and porcentajeDescuentolinea the
        ' discount over the whole quantity. With pu 50, cantidad 2 and 10 percent, they are 5 and
        ' 10.
        porcentajeDescuento = (pu * descuentoLinea) / 100
        Dim porcentajeDescuentolinea As Decimal
        porcentajeDescuentolinea = (pu * cantidad * descuentoLinea) / 100
        Dim precionetoT10 As Decimal
        ' The per-unit discount is rounded to canDecimales before it is subtracted, and the total
        ' is rounded again. With pu 9.99, 15 percent, 2 decimals and quantity 3: 9.99 - 1.50 =
        ' 8.49, and 8.49 × 3 = 25.47.
        precionetoT10 = cantidad * (pu - Math.Round(pu * porcDesc / 100, canDecimales))
        precionetoT10 = Math.Round(precionetoT10, canDecimales)
        Dim precio2 As Decimal
        Dim precioNeto2 As Decimal
        precioNeto2 = 0
        precio2 = 0
        ' cIva105 falls back to the discounted unit price when it is zero.
        If cIva105 = 0 Then cIva105 = pu - porcentajeDescuento
        ' DataSet.Tables.Add throws if the table already belongs to the set, so detVentas is
        ' attached only on the first line.
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If
        TxtMoneda18.Text = ultimocosto
        TxtMoneda5.TextoSQL(precionetoT10)
        TxtMoneda6.TextoSQL(precioNeto2)
        ' Linear search by Codigo. The first match wins: its 1-based position goes into Me.Linea
        ' and EstadoDetalle becomes 2. A non-matching row sets EstadoDetalle to 0.
        For indice = 0 To detVentas.Rows.Count - 1
            If detVentas.Rows(indice).Item("Codigo") = CodProducto Then
                EstadoDetalle = 2
                Me.Linea = indice + 1
                Exit For
            Else
                EstadoDetalle = 0
            End If
        Next
        If EstadoDetalle = 2 Then
            ' An update replaces Cantidad instead of adding to it. A code already listed with 2
            ' becomes 5 when entered again with 5. The other columns are rewritten just as in the
            ' append path.
            detVentas.Rows(Me.Linea - 1).Item("Codigo") = CodProducto
            detVentas.Rows(Me.Linea - 1).Item("Descripcion") = sentFuncion.Validar_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CodProducto, EmpCodigo)
            detVentas.Rows(Me.Linea - 1).Item("Cantidad") = cantidad
            detVentas.Rows(Me.Linea - 1).Item("precioventabruto") = 0
            detVentas.Rows(Me.Linea - 1).Item("precioventaneto") = 0
            detVentas.Rows(Me.Linea - 1).Item("precioventalista") = 0
            detVentas.Rows(Me.Linea - 1).Item("Exenta") = 0
            detVentas.Rows(Me.Linea - 1).Item("Gravada") = 0
            detVentas.Rows(Me.Linea - 1).Item("Iva") = 0
            detVentas.Rows(Me.Linea - 1).Item("DescuentoLinea") = 0

            detVentas.Rows(Me.Linea - 1).Item("PorIva") = 0
            detVentas.Rows(Me.Linea - 1).Item("PorDesc") = 0
            detVentas.Rows(Me.Linea - 1).Item("Descuento") = 0

            detVentas.Rows(Me.Linea - 1).Item("UltimoCosto") = 0
            detVentas.Rows(Me.Linea - 1).Item("Costopromedio") = 0
            detVentas.Rows(Me.Linea - 1).Item("Eliminado") = 0
            detVentas.Rows(Me.Linea - 1).Item("Porcencomi") = 0
            detVentas.Rows(Me.Linea - 1).Item("CodProducto") = CodProducto
            detVentas.Rows(Me.Linea - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", CodProducto, EmpCodigo)
            detVentas.Rows(Me.Linea - 1).Item("LINEAPEDIDO") = lineaPedido
            ' agregarDetalle_Debito keeps this 1-based line because it is nonzero.
            ultimaLinea = Me.Linea
            ' Linea and EstadoDetalle are cleared so the next call starts from a clean state.
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            ' Lin numbers rows from 1. Rows.Add puts the new row at the end, so its index is conta
            ' - 1: the fourth row gets Lin 4 and index 3.
            Dim conta As Integer = detVentas.Rows.Count + 1
            'agregar lineas 
            Dim fila As DataRow
            fila = detVentas.NewRow

            fila("Lin") = conta
            ' The row must be added before the Rows(conta - 1) lookups below can reach it.
            detVentas.Rows.Add(fila)
            detVentas.Rows(conta - 1).Item("Codigo") = CodProducto
            detVentas.Rows(conta - 1).Item("Descripcion") = sentFuncion.Validar_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CodProducto, EmpCodigo)
            detVentas.Rows(conta - 1).Item("Cantidad") = cantidad
            detVentas.Rows(conta - 1).Item("precioventabruto") = 0
            detVentas.Rows(conta - 1).Item("precioventaneto") = 0
            detVentas.Rows(conta - 1).Item("precioventalista") = 0
            detVentas.Rows(conta - 1).Item("Exenta") = 0
            detVentas.Rows(conta - 1).Item("Gravada") = 0
            detVentas.Rows(conta - 1).Item("Iva") = 0
            detVentas.Rows(conta - 1).Item("PorIva") = 0
            detVentas.Rows(conta - 1).Item("PorDesc") = 0
            detVentas.Rows(conta - 1).Item("Descuento") = 0
            detVentas.Rows(conta - 1).Item("DescuentoLinea") = 0
            detVentas.Rows(conta - 1).Item("UltimoCosto") = 0
            detVentas.Rows(conta - 1).Item("Costopromedio") = 0
            detVentas.Rows(conta - 1).Item("Eliminado") = 0
            detVentas.Rows(conta - 1).Item("Porcencomi") = 0
            detVentas.Rows(conta - 1).Item("CodProducto") = CodProducto
            detVentas.Rows(conta - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", CodProducto, EmpCodigo)
            detVentas.Rows(conta - 1).Item("LINEAPEDIDO") = lineaPedido
            ' 0 tells agregarDetalle_Debito to select the last row.
            ultimaLinea = 0
        End If
    End Sub
    ''' <summary>
    ''' Enter in TxtMoneda32 adds a line for product code 1 with quantity cCorto, read after
    ''' Cantidades has run. A zero base value adds nothing. Focus moves to the next box either way,
    ''' so the operator can step through the boxes with Enter.
    ''' </summary>
    Private Sub TxtMoneda32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda32.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda32.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(1, cCorto)
            End If
            TxtMoneda33.Focus()
        End If
        ' Keypresses with code 0 are swallowed, as in the other handlers.
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter adds product code 2 with quantity cLargo, unless the base value is zero.
    ''' </summary>
    Private Sub TxtMoneda33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda33.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda33.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(2, cLargo)
            End If
            TxtMoneda34.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter adds product code 3 with cCortado; focus then skips to TxtMoneda36.
    ''' </summary>
    Private Sub TxtMoneda34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda34.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda34.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(3, cCortado)
            End If
            TxtMoneda36.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter adds product code 4 with cCL, unless the base value is zero.
    ''' </summary>
    Private Sub TxtMoneda36_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda36.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda36.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(4, cCL)
            End If
            TxtMoneda37.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter adds product code 5 with cCapu, unless the base value is zero.
    ''' </summary>
    Private Sub TxtMoneda37_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda37.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda37.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(5, cCapu)
            End If
            TxtMoneda38.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter adds product code 10 with cLeche, unless the base value is zero.
    ''' </summary>
    Private Sub TxtMoneda38_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda38.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda38.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(10, cLeche)
            End If
            TxtMoneda39.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter adds product code 11 with cChoco, unless the base value is zero.
    ''' </summary>
    Private Sub TxtMoneda39_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda39.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda39.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(11, cChoco)
            End If
            TxtMoneda40.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter adds product code 12 with cCocido and then moves to TxtMoneda41.
    ''' </summary>
    Private Sub TxtMoneda40_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda40.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            'revision del valor diferente de 0 donde obtiene el precio 
            If TxtMoneda40.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(12, cCocido)
            End If
            TxtMoneda41.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The TxtMoneda42–49 chain maps the same product codes to the same quantity fields as
    ''' TxtMoneda32–40, so a repeated code overwrites the earlier line's quantity. This box adds
    ''' code 1 with cCorto.
    ''' </summary>
    Private Sub TxtMoneda42_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda42.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda42.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(1, cCorto)
            End If
            TxtMoneda43.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Code 2 with cLargo; focus moves to TxtMoneda44.
    ''' </summary>
    Private Sub TxtMoneda43_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda43.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda43.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(2, cLargo)
            End If
            TxtMoneda44.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Code 3 with cCortado; focus moves to TxtMoneda45.
    ''' </summary>
    Private Sub TxtMoneda44_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda44.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda44.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(3, cCortado)
            End If
            TxtMoneda45.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Code 4 with cCL; focus moves to TxtMoneda46.
    ''' </summary>
    Private Sub TxtMoneda45_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda45.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda45.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(4, cCL)
            End If
            TxtMoneda46.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Code 5 with cCapu; focus moves to TxtMoneda47.
    ''' </summary>
    Private Sub TxtMoneda46_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda46.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda46.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(5, cCapu)
            End If
            TxtMoneda47.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Code 10 with cLeche; focus moves to TxtMoneda48.
    ''' </summary>
    Private Sub TxtMoneda47_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda47.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda47.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(10, cLeche)
            End If
            TxtMoneda48.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Code 11 with cChoco; focus moves to TxtMoneda49.
    ''' </summary>
    Private Sub TxtMoneda48_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda48.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda48.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(11, cChoco)
            End If
            TxtMoneda49.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Code 12 with cCocido; this chain ends by moving focus to TxtMoneda50.
    ''' </summary>
    Private Sub TxtMoneda49_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda49.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            'revision del valor diferente de 0 donde obtiene el precio 
            If TxtMoneda49.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(12, cCocido)
            End If
            TxtMoneda50.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The TxtMoneda53–60 chain repeats the same code-to-quantity mapping. This box adds code 1
    ''' with cCorto.
    ''' </summary>
    Private Sub TxtMoneda53_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda53.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda53.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(1, cCorto)
            End If
            TxtMoneda54.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Code 2 with cLargo; focus moves to TxtMoneda55.
    ''' </summary>
    Private Sub TxtMoneda54_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda54.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda54.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(2, cLargo)
            End If
            TxtMoneda55.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Code 3 with cCortado; focus moves to TxtMoneda56.
    ''' </summary>
    Private Sub TxtMoneda55_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda55.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda55.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(3, cCortado)
            End If
            TxtMoneda56.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Code 4 with cCL; focus moves to TxtMoneda57.
    ''' </summary>
    Private Sub TxtMoneda56_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda56.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda56.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(4, cCL)
            End If
            TxtMoneda57.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Code 5 with cCapu; focus moves to TxtMoneda58.
    ''' </summary>
    Private Sub TxtMoneda57_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda57.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda57.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(5, cCapu)
            End If
            TxtMoneda58.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Code 10 with cLeche; focus moves to TxtMoneda59.
    ''' </summary>
    Private Sub TxtMoneda58_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda58.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda58.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(10, cLeche)
            End If
            TxtMoneda59.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Code 11 with cChoco; focus moves to TxtMoneda60.
    ''' </summary>
    Private Sub TxtMoneda59_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda59.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda59.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(11, cChoco)
            End If
            TxtMoneda60.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Code 12 with cCocido; focus then leaves the chain for TxtMoneda61.
    ''' </summary>
    Private Sub TxtMoneda60_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda60.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda60.TxtMonedaBase = 0 Then
            Else
                Cantidades()
                agregarDetalle_Debito(12, cCocido)
            End If
            TxtMoneda61.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

End Class
End Namespace
