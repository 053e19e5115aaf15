' Handles the delivery-note printing path, keyboard navigation and lookup on several entry fields,
' a net-price recalculation for discount and commission, and yes/no confirmation dialogs. Printing
' runs from ImprimirRemision, which resolves a printer name, to Impremision. Impremision rebuilds
' detRemision with MakeTableRemision and then MakeDataSetRemision, in that order because the
' second fills the table the first creates, before it shows the Remision form and prints. The
' confirmation dialogs leave the typed, trimmed and uppercased answer in the shared field sino for
' the caller to test. Option Compare Text makes every string "=" here case-insensitive, including
' "&Grabar" and "bin".
Option Compare Text

Imports Funcion.Funcion
Imports SentCliente.Cliente
Imports SentFacturaVenta.FacturaVenta
Imports SentCierre.Cierre
Imports SentCaja.Caja
Imports System.Math
Imports SentContactoCliente.ContactoCliente
Imports SentDetRemision.DetRemision
Imports SentRemision.Remision
Imports SentMoneda.Moneda
Imports SentTomarPedido.TomarPedido
Imports Sentusuario.usuario
Imports SentConvenio.Convenio
Imports SentAutorizacion.Autorizacion
Imports SentDevolucion.Devolucion
Imports SentLote.Lote
Imports SentFacturaPresupuesto
Imports SentPresupuesto.Presupuesto
Imports SentDetallePc.DetPc
Imports SentFacturaNota
Imports SentFacturaNota.FacturaNota
Imports SentCargoFun.CargoFun
Imports SentDetallePresupuesto
Imports SentComprobante.Comprobante
Imports SentSucursal.clssucursal
Imports SentFacturaRemision
Imports SentFacturaRemision.FacturaRemision


Namespace stock
Partial Public Class VentasTigre
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks whether to print, then prints only if a printer name is known. The name stays in the
    ''' nomImpresora field, so the lookup runs only while that field is empty.
    ''' </summary>
    Private Sub ImprimirRemision()
        Dim frm As New frmMensaje()
        frm.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"
        frm.ShowDialog()


        If frm.DialogResult = DialogResult.Yes Then
            If nomImpresora = "" Then
                Try
                    ' Reads the printer recorded for the user in TextBox3.Tag, this machine,
                    ' company and branch. If several rows come back, the last one read wins. Any
                    ' error is swallowed, which leaves the name empty and leads to the message
                    ' below.
                    dr = sentdetpc.Ultimo(CType(Me.TextBox3.Tag, Long), IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read()
                            nomImpresora = CType(dr.Item("impresora"), String)
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impremision(nomImpresora)
            End If
        End If
        frm.Dispose()

    End Sub

    Sub Impremision(nomImpresora As String)

        Dim sentfun As New Funcion.Sistema
        Dim sentrep As New SentInformes.Informes

        Dim impRe As New impRemision
        Dim RUTARPT As String
        Dim cadena As String

        ' Works out the folder of the report schema. A path ending in "bin" loses its last four
        ' characters, so "C:\App\bin" becomes "C:\App". A path shorter than three characters makes
        ' Substring throw, and the empty Finally lets that exception through.
        RUTARPT = sentfun.AppPath(False)
        Dim frmImp As Remision
        Try
            cadena = RUTARPT.Substring(RUTARPT.Length - 3, 3)
            If cadena = "bin" Then
                RUTARPT = RUTARPT.Substring(0, RUTARPT.Length - 4)
            End If
        Finally

        End Try

        RUTARPT &= "\DsBalance.xsd"

        ' The table must be created before it is filled, and both steps must finish before the
        ' Remision dialog receives it.
        Call MakeTableRemision()
        Call MakeDataSetRemision()
        frmImp = New Remision()
        ' The Remision dialog gets the same DataTable object that is later handed to the report,
        ' so the dialog and the printout share one table.
        frmImp.Tag = detRemision
        frmImp.ShowDialog()
        frmImp.Dispose()
        ' TextBox1 must hold numeric text, or the conversion to Long throws before anything is
        ' printed.
        impRe.SetDataSource(sentrep.ImpRemision(RUTARPT, EmpCodigo, EmpDescripcion, SucCodigo,
        SucDescripcion, CType(Me.TextBox1.Text, Long), canDecimales, detRemision))
        impRe.PrintOptions.PrinterName = nomImpresora
        ' Prints one copy with no collation, using the page range 0 to 0.
        impRe.PrintToPrinter(1, False, 0, 0)
        impRe.Close()
        impRe.Dispose()

    End Sub

    ''' <summary>
    ''' Replaces detRemision with a new, empty table on every call, so each print starts without
    ''' rows from an earlier run. Columns are added in an order that differs from their declaration,
    ''' with CodProducto last.
    ''' </summary>
    Private Sub MakeTableRemision()

        detRemision = New DataTable("detRemision")
        Dim lin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim Cod As DataColumn = New DataColumn("Codigo", GetType(String))
        Dim CodPro As DataColumn = New DataColumn("CodProducto", GetType(Long))
        Dim Descrip As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim cant As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim Elim As DataColumn = New DataColumn("Eliminado", GetType(Short))

        detRemision.Columns.Add(lin)
        detRemision.Columns.Add(Cod)
        detRemision.Columns.Add(Descrip)
        detRemision.Columns.Add(cant)
        detRemision.Columns.Add(Elim)
        detRemision.Columns.Add(CodPro)

    End Sub

    ''' <summary>
    ''' Copies every row of detVentas, including rows whose Eliminado value is set. Because the
    ''' table starts empty, Lin numbers run 1 to n; three sale lines give Lin 1, 2 and 3.
    ''' </summary>
    Private Sub MakeDataSetRemision()

        Dim row As DataRow
        Dim pos, lin As Integer

        lin = Me.detVentas.Rows.Count()
        For pos = 1 To lin
            Dim iNumDet As Integer = detRemision.Rows.Count() + 1
            row = detRemision.NewRow
            row.Item("Lin") = iNumDet
            ' The row is added first with only Lin set. The other fields are then written through
            ' its index iNumDet - 1.
            detRemision.Rows.Add(row)
            detRemision.Rows(iNumDet - 1).Item("Codigo") = detVentas.Rows(pos - 1).Item("Codigo")
            detRemision.Rows(iNumDet - 1).Item("Descripcion") = detVentas.Rows(pos - 1).Item("Descripcion")
            detRemision.Rows(iNumDet - 1).Item("Cantidad") = detVentas.Rows(pos - 1).Item("Cantidad")
            detRemision.Rows(iNumDet - 1).Item("Eliminado") = detVentas.Rows(pos - 1).Item("Eliminado")
            detRemision.Rows(iNumDet - 1).Item("CodProducto") = detVentas.Rows(pos - 1).Item("CodProducto")
        Next

    End Sub

    Private Sub TxtMoneda27_Validated(sender As Object, e As EventArgs) Handles TxtMoneda27.Validated

    End Sub

    Private Sub TxtMoneda27_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.TextBox29.Focus()
        End If
        ' A NUL character is suppressed rather than typed.
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda27_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox18.Focus()
            Case Keys.Down
                Me.TextBox29.Focus()
        End Select
    End Sub

    Private Sub textbox29_Validated(sender As Object, e As EventArgs) Handles TextBox29.Validated
        If Me.cmdGrabar.Enabled Then
            ' Validation runs only while saving is possible, the button caption is "&Grabar" and
            ' the commission field holds text.
            If cmdGrabar.Text = "&Grabar" And TxtMoneda27.Text.Length > 0 Then
                Me.TextBox29.Text = Me.TextBox29.Text.ToUpper
                Me.Label47.Text = ""
                If Me.TextBox29.Text <> "" Then
                    ' The Tag receives the client key found for this number. Label47 gets the name
                    ' only when that key is positive, so an unknown number leaves the label blank.
                    Me.TextBox29.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", Me.TextBox29.Text, EmpCodigo, True)
                    If Me.TextBox29.Tag > 0 Then
                        Me.Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", Me.TextBox29.Text, EmpCodigo, True)

                    End If
                Else
                    ' An empty field shows a message and takes the focus back, so the user cannot
                    ' leave it blank.
                    Mensaje("Debe cargar un Profesional asignado")
                    Me.TextBox29.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub textbox29_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down
                Me.TextBox18.Focus()
        End Select
    End Sub

    Private Sub textbox29_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Any character not listed in StringCadena is zeroed and swallowed below. Enter (13) and
        ' '*' (42) act only if StringCadena contains them.
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                Me.TextBox18.Focus()
            End If


            ' '*' opens the client lookup, which reports the chosen key, number and description
            ' through the shared Campo_*_tablas fields.
            If tecla = 42 Then
                Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", "", "", "", "NUMCEDULA", "Cedula", "RUC", "Ruc",
                 "TELEFONO", "Teléfono", "", "", "", "")
                ' A cancelled lookup returns "0" and clears the field. TextBox20 and TextBox30
                ' instead keep their previous value.
                If Campo_clave_tablas = "0" Then
                    Me.TextBox29.Tag = 0
                    Me.TextBox29.Text = ""
                    Me.Label47.Text = ""
                Else
                    Me.TextBox29.Tag = Campo_clave_tablas
                    Me.TextBox29.Text = Campo_numero_tablas
                    Me.Label47.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' With tipoprecio 1 the field always takes the authorised maximum discount. Otherwise it
    ''' changes only when that maximum exceeds PorcientoDescuento, and the sum then equals the
    ''' maximum: 10 + (15 - 10) = 15. A maximum of 8 against 10 leaves the field as it was.
    ''' </summary>
    Private Sub TxtMoneda17_Click(sender As Object, e As EventArgs) Handles TxtMoneda17.Click

        If tipoprecio = 1 Then
            TxtMoneda17.Text = sentautorizacion.MaximoDescuento(Me.TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)
            TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        Else
            If sentautorizacion.MaximoDescuento(Me.TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo) > PorcientoDescuento Then
                TxtMoneda17.Text = PorcientoDescuento + (sentautorizacion.MaximoDescuento(Me.TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo) - PorcientoDescuento)
                TxtMoneda17.TextoSQL(TxtMoneda17.Text)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Recomputes precioventaneto for each sale line in place. First porcen is taken off the gross
    ''' price, then VAT is removed when TextBox11 is 1, then the commission percentage is taken off.
    ''' Each step is rounded to canDecimales.
    ''' </summary>
    Private Sub descuentaPrecioNeto()

        Dim x As Integer
        Dim i, codProd As Long
        Dim precioIva, piva, cant, canIva, canNeto, tot, porCento, totIva, totNeto, porIva As Decimal

        ' The commission field must hold numeric text, or this conversion throws before any line
        ' is touched.
        porcenComision = Me.TxtMoneda27.Text

        If detVentas.Rows.Count > 0 Then

            For x = 0 To detVentas.Rows.Count - 1 Step 1

                codProd = detVentas.Rows(x).Item("codproducto")
                i = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codProd, EmpCodigo, True)
                cant = detVentas.Rows(x).Item("cantidad")
                precioIva = detVentas.Rows(x).Item("precioventabruto")
                ' With gross 100, porcen 10 and canDecimales 0, the deduction is 10 and the net
                ' price becomes 90.
                canIva = (precioIva * porcen) / 100
                canIva = Round(canIva, canDecimales)
                detVentas.Rows(x).Item("precioventaneto") = detVentas.Rows(x).Item("precioventabruto") - canIva
                canNeto = detVentas.Rows(x).Item("precioventaneto")
                If detVentas.Rows(x).Item("iva") > 0 Then
                    If TextBox11.Text = 1 Then
                        canNeto = detVentas.Rows(x).Item("precioventaneto")
                        porIva = detVentas.Rows(x).Item("poriva")
                        ' Removes VAT that is included in the price. At poriva 10, 90 / 1.1 =
                        ' 81.818, which rounds to 82. Math.Round uses banker's rounding at exact
                        ' midpoints.
                        canNeto = Round(canNeto / ((100 + porIva) / 100), canDecimales)
                        detVentas.Rows(x).Item("precioventaneto") = canNeto
                    End If
                End If
                ' The commission is taken from the current net price: 5% of 82 is 4.1, which
                ' rounds to 4 and leaves 78.
                canIva = (canNeto * porcenComision) / 100
                canIva = Round(canIva, canDecimales)
                canNeto = canNeto - canIva
                detVentas.Rows(x).Item("precioventaneto") = canNeto
            Next
        End If

    End Sub
    ''' <summary>
    ''' Stores the names of both gradient colours in shared fields after repainting the form.
    ''' </summary>
    Private Sub ColorChanged(sender As Object, e As EventArgs) Handles TopLeftColor.ColorChanged,
    BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Sets IMPDESC1 to 1 only when the user typed SI in any case. Any other text, including none,
    ''' gives 0.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim frm As New frmMensajeImprimeDesc

        sino = ""
        frm.TextBox19.Focus()
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        If sino = "SI" Then
            IMPDESC1 = 1
        Else
            IMPDESC1 = 0
        End If
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' sino is reset first, so a dialog closed without typing leaves an empty answer rather than a
    ''' stale one. The three dialogs below follow the same pattern.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim frm As New frmMensajeSiNo
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        frm.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub

    Private Sub confirmarCliente()
        Dim frm As New frmMensajeSiNo
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "ESTE CLIENTE NO REGISTRA EL RUC NI CEDULA "
        frm.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub
    Private Sub confirmarCierreCaja()
        Dim frm As New frmMensajeSiNo
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "ESTA CAJA YA FUE CERRADA "
        frm.Label1.Text = "DESEA CONTINUAR DE TODOS MODOS? "
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' The warning text names 50%, but the check on the discount happens in the caller.
    ''' </summary>
    Private Sub confirmardescuento()
        Dim frm As New frmMensajeSiNo
        sino = ""
        frm.TextBox19.Focus()
        frm.Text = "ADVERTENCIA "
        frm.Label35.Text = "ESTA REGISTRANDO UN DESCUENTO MAYOR AL 50%"
        frm.Label1.Text = "DESEA CONTINUAR? "
        frm.ShowDialog()
        sino = frm.TextBox19.Text.Trim.ToUpper
        frm.Dispose()
    End Sub

    Private Sub TextBox30_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.TextBox9.Focus()
        End If
        ' '*' opens the payment-form lookup only while the field is editable, filtered on CAJA = 1
        ' and the company clause.
        If tecla = 42 And Not Me.TextBox30.ReadOnly Then
            Buscar_Tabla_Ultimo("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO",
                               "Buscar Forma Cobro", "CAJA = 1 AND CODEMPRESA = ", "", "", "", "", "", "",
                               "", "", "", "", "", "")
            ' The field and label change only when the lookup returns a nonzero key, so cancelling
            ' keeps the earlier choice.
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox30.Tag = Campo_clave_tablas
                Me.TextBox30.Text = Campo_numero_tablas
                Me.Label41.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox30_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox20.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox30. '*' opens the payment-condition lookup, which also shows the
    ''' percentage column, only while the field is editable.
    ''' </summary>
    Private Sub TextBox20_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox20.KeyPress

        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.TextBox30.Focus()
        End If
        If tecla = 42 And Not Me.TextBox20.ReadOnly Then
            Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION",
                               "Buscar Condicion", "", "", "", "PORCENTAJE", "Porcentaje", "", "",
                               "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                Me.TextBox20.Tag = Campo_clave_tablas
                Me.TextBox20.Text = Campo_numero_tablas
                Me.Label40.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox20_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox18.Focus()
            Case Keys.Down
                Me.TextBox30.Focus()
        End Select
    End Sub

End Class
End Namespace
