' Event handlers and helpers for the advance-payment sale form's header fields: payment condition,
' budget, professional and work site. They also load a stored budget into the form, recompute net
' prices on the detail rows, ask yes/no questions and update a client's RUC or ID number. Lookups
' go through sentfuncion and are always scoped by Principal.EmpCodigo, and a resolved internal key
' is kept in each TextBox's Tag while the typed number stays in Text. AsignarDataBindsPresupuesto
' sets porcen, which DescuentaPrecioNeto later reads. The confirmation dialogs leave their
' upper-cased answer in the shared sino field for the caller to check. Option Compare Text makes
' every string comparison in the file case-insensitive, including the "SI" answers and button-text
' checks.
Option Compare Text

Imports stock.Funcion
Imports stock.BD
Imports MetroFramework
Imports System.IO.Ports
Imports MetroFramework.Forms
Imports MetroFramework.Styles
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports stock.sent
Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits Form

    '----------------------------- TEXTBOX DATA  ----------------------------------------------------
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCondicionVenta.Validated
        ' Validation runs only while the record is editable, meaning the save button is enabled;
        ' otherwise leaving the field does nothing.
        If CmdGrabar.Enabled = True Then
            If TxtCondicionVenta.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar la Condición de Pago")
                TxtCondicionVenta.Focus()
                Exit Sub
            End If
            TxtCondicionVenta.Text = TxtCondicionVenta.Text.ToUpper()
            LblCondicionVenta.Text = ""
            ' Validar_Tabla turns the typed NUMCONDICION into its CODCONDICION key and stores it
            ' in Tag; 0 means no match for this company.
            TxtCondicionVenta.Tag = sentfuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TxtCondicionVenta.Text, Principal.EmpCodigo, True)
            ' On an unknown code only a message is shown; the text stays and the field remains
            ' editable.
            If TxtCondicionVenta.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Dim modalidadCondicion As String
                ' The modality is looked up by the internal key in Tag, not by the typed number.
                modalidadCondicion = sentfuncion.Descripcion_Tabla("MODALIDADPAGO", "CONDICIONPAGO", "CODCONDICION", TxtCondicionVenta.Tag, Principal.EmpCodigo, True)
                ' ModalidadPago is form-level state set for the voucher; on a mismatch focus
                ' returns here while Tag still holds the key just found.
                If (ModalidadPago <> modalidadCondicion) Then
                    Mensaje("Modalidad de pago no corresponde al comprobante")
                    TxtCondicionVenta.Focus()
                    Exit Sub
                End If
                LblCondicionVenta.Text = sentfuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TxtCondicionVenta.Text, Principal.EmpCodigo, True)
                ' Locking the field also disables the '*' lookup, because KeyPress checks
                ' ReadOnly.
                TxtCondicionVenta.ReadOnly = True
                If TxtCliente.Text.Trim.Length <> 0 Then
                    ' Only modality "1" is checked against the client's RUC.
                    If modalidadCondicion = "1" Then
                        Dim rucCliente As String
                        rucCliente = sentfuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), Principal.EmpCodigo, True)
                        ' This hard-coded RUC is refused for modality "1": the condition is
                        ' cleared and unlocked, and focus goes back to the client so another one
                        ' can be chosen.
                        If rucCliente = "44444401-7" Then
                            Mensaje("No se puede facturar a crédito a este cliente")
                            TxtCondicionVenta.Text = ""
                            TxtCondicionVenta.Tag = 0
                            TxtCondicionVenta.ReadOnly = False
                            TxtCliente.Focus()
                        Else
                        End If
                    Else
                    End If
                Else
                    ' Without a client the RUC check above cannot be done, so the accepted
                    ' condition is undone and the client is requested first.
                    TxtCondicionVenta.Text = ""
                    TxtCondicionVenta.Tag = 0
                    TxtCliente.Focus()
                    TxtCondicionVenta.ReadOnly = False
                    Mensaje("Debe ingresar un cliente")
                End If
            End If
        Else
        End If
    End Sub

    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCondicionVenta.KeyPress
        ' Asc gives the character code: 13 is Enter and 42 is '*'.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtCondicionPago.Focus()
        End If
        ' '*' opens the lookup only while the field is editable. The result comes back through the
        ' shared campo_*_tablas fields, and a key of 0 means nothing was picked. Marking the key
        ' handled keeps '*' out of the text.
        If KeyAscii = 42 And TxtCondicionVenta.ReadOnly = False Then
            Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condicion", "", "", "", "PORCENTAJE", "Porcentaje", "", "", "", "", "", "", "", "")
            If Not campo_clave_tablas = 0 Then
                Me.TxtCondicionVenta.Tag = campo_clave_tablas
                TxtCondicionVenta.Text = campo_numero_tablas
                LblCondicionVenta.Text = campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtCondicionVenta.KeyDown
        ' Arrow keys move between header fields: Down goes to the client payment condition, Up
        ' goes to the shipping address.
        Select Case e.KeyCode
            Case Keys.Down       'FLECHA ABAJO
                TxtCondicionPago.Focus()
            Case Keys.Up       'FLECHA ARRIBA
                TxtDirEnvio.Focus()
        End Select
    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtPresupuesto.KeyDown
        Select Case e.KeyCode
            Case Keys.Down       'FLECHA ABAJO
                TxtCliente.Focus()
            Case Keys.Up       'FLECHA ARRIBA
                TxtPresupuestoCompro.Focus()
        End Select
    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPresupuesto.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter goes to the vendor, while the Down arrow goes to the client field.
        If KeyAscii = 13 Then
            TxtVendedor.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the header from the budget whose key is in TxtCodPresupuesto.Tag: client, currency,
    ''' vendor, exchange rates, totals, sale type and discount.
    ''' </summary>
    Private Sub AsignarDataBindsPresupuesto(ByVal parametro_busqueda As Long)
        Dim SentPresupuesto As New SentPresupuestoVenta.PresupuestoVenta
        ' The old table is cleared before the reference is replaced by the query result.
        dtMoverVentas.Clear()
        dtMoverVentas = SentPresupuesto.DTRecorrerDescripcion(TxtCodPresupuesto.Tag, Principal.EmpCodigo)
        ' When no row comes back the form keeps its previous values.
        If (dtMoverVentas.Rows.Count > 0) Then
            TxtCliente.Text = dtMoverVentas.Rows(0)("NUMCLIENTE")
            TxtCliente.Tag = dtMoverVentas.Rows(0)("CODCLIENTE")
            LblCliente.Text = dtMoverVentas.Rows(0)("NOMBRECLIENTE")
            TxtMonedaPrincipal.Text = dtMoverVentas.Rows(0)("NUMMONEDA")
            TxtMonedaPrincipal.Tag = dtMoverVentas.Rows(0)("CODMONEDA")
            LblMonedaPrincipal.Text = dtMoverVentas.Rows(0)("DESMONEDA")
            ' Currency and rate precision are recalculated after the currency changes and before
            ' the amounts below are formatted.
            DecimalMoneda()
            DecimalCotizacion()
            TxtVendedor.Text = dtMoverVentas.Rows(0)("NUMVENDEDOR")
            TxtVendedor.Tag = dtMoverVentas.Rows(0)("CODVENDEDOR")
            LblVendedor.Text = dtMoverVentas.Rows(0)("DESVENDEDOR")

            ' A temporary TxtMoneda with 2 decimals formats the CONSULTA value; a nonzero result
            ' is put in front of the vendor label and kept in CONSULTADESC.
            Dim TxtConsulta As New TxtMoneda.TxtMoneda
            TxtConsulta.TxtMonedaDecimales = 2
            TxtConsulta.TextoSQL(dtMoverVentas.Rows(0)("CONSULTA"))
            If (TxtConsulta.Text <> 0) Then
                LblVendedor.Text = TxtConsulta.Text + "-" + dtMoverVentas.Rows(0)("DESVENDEDOR")
                CONSULTADESC = TxtConsulta.Text
            End If


            TxtCotizacion1.Text = dtMoverVentas.Rows(0)("COTIZACION1")
            TxtCotizacion2.Text = dtMoverVentas.Rows(0)("COTIZACION2")
            ' A normal sale copies the budget's subtotals. An advance sale shows only the grand
            ' total, exenta + gravada − descuento + iva rounded to canDecimales; for example
            ' 100000 + 50000 − 10000 + 4545 gives 144545.
            If Not VentaAnticipo Then

                TxtSubTotalExenta.Text = dtMoverVentas.Rows(0)("TOTALEXENTA")
                TxtSubTotalGravada.Text = dtMoverVentas.Rows(0)("TOTALGRAVADA")
                TxtTotalDescuento.Text = dtMoverVentas.Rows(0)("TOTALDESCUENTO")
                TxtTotalIva.Text = dtMoverVentas.Rows(0)("TOTALIVA")
            Else
                TxtTotalPresupuestos.Text = sentfuncion.AjusteDecimalesString((((dtMoverVentas.Rows(0)("TOTALEXENTA") + dtMoverVentas.Rows(0)("TOTALGRAVADA")) - dtMoverVentas.Rows(0)("TOTALDESCUENTO")) + dtMoverVentas.Rows(0)("TOTALIVA")), canDecimales)
            End If
            TxtTipoventa.Text = dtMoverVentas.Rows(0)("TIPOVENTA")
            TxtDescuento.Text = dtMoverVentas.Rows(0)("PORCENTAJEDESCUENTO")
            ' The payment condition comes from the client's default, not from the budget.
            TxtCondicionPago.Text = sentfuncion.Descripcion_Tabla("CONDICIONVENTA", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, Principal.EmpCodigo, True)
            ' TextoSQL is run again on every amount box so each one is formatted with the current
            ' decimals, including TxtTotal and TxtTotalFactura, which are not assigned here.
            TxtCotizacion1.TextoSQL(TxtCotizacion1.Text)
            TxtCotizacion2.TextoSQL(TxtCotizacion2.Text)
            TxtSubTotalExenta.TextoSQL(TxtSubTotalExenta.Text)
            TxtSubTotalGravada.TextoSQL(TxtSubTotalGravada.Text)
            TxtTotal.TextoSQL(TxtTotal.Text)
            TxtTotalDescuento.TextoSQL(TxtTotalDescuento.Text)
            TxtTotalIva.TextoSQL(TxtTotalIva.Text)
            TxtTotalFactura.TextoSQL(TxtTotalFactura.Text)
            TxtDescuento.TextoSQL(TxtDescuento.Text)
            ' Default VAT setup runs only when Principal.CALCIVA is 1.
            If Principal.CALCIVA = 1 Then
                IvaPredeterminado()
            End If

            Saldocliente()
            ' An empty discount becomes 0 so CDec does not throw; porcen is the percentage
            ' DescuentaPrecioNeto applies later.
            If TxtDescuento.Text.Length = 0 Then TxtDescuento.Text = 0
            porcen = CDec(Me.TxtDescuento.Text)

        End If
    End Sub

    ''' <summary>
    ''' Shows a modal that asks for a number of days. The due date is the sale date plus that many
    ''' days (typing 30 gives sale date + 30), and the installment count is reset to 0. Val returns
    ''' 0 for non-numeric input, which makes the due date equal to the sale date.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim FRMFecha As New frmVencimiento
        FRMFecha.TextBox19.Focus()
        FRMFecha.ShowDialog()
        frecuencia = Val(FRMFecha.TextBox19.Text)
        FRMFecha.Dispose()
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(Me.TxtFechaVenta.Text).AddDays(frecuencia)
    End Sub

    Private Sub TxtMoneda27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtComisionProfesional.Validated
    End Sub

    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtComisionProfesional.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter and the Down arrow both move from the commission to the professional field.
        If KeyAscii = 13 Then
            TxtProfesional.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda27_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtComisionProfesional.KeyDown
        Select Case e.KeyCode
            Case Keys.Down       'FLECHA ABAJO
                TxtProfesional.Focus()
            Case Keys.Up       'FLECHA ARRIBA
                TxtDirEnvio.Focus()
        End Select
    End Sub

    Private Sub Textbox29_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProfesional.TextChanged

    End Sub

    ''' <summary>
    ''' The professional is required only in "&amp;Grabar" mode and only when a commission has been
    ''' typed.
    ''' </summary>
    Private Sub Textbox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProfesional.Validated
        If CmdGrabar.Enabled = True Then
            If CmdGrabar.Text = "&Grabar" And TxtComisionProfesional.Text.Length > 0 Then
                TxtProfesional.Text = TxtProfesional.Text.ToUpper()
                LblProfesional.Text = ""
                If Not TxtProfesional.Text = "" Then
                    ' The label is filled only when the client number resolves; an unknown number
                    ' leaves the label blank with no message.
                    TxtProfesional.Tag = sentfuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TxtProfesional.Text, Principal.EmpCodigo, True)
                    If (TxtProfesional.Tag > 0) Then
                        LblProfesional.Text = sentfuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TxtProfesional.Text, Principal.EmpCodigo, True)
                    End If
                Else
                    Mensaje("Debe cargar un Profesional asignado")
                    TxtProfesional.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub Textbox29_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtProfesional.KeyDown
        Select Case e.KeyCode
            Case Keys.Down       'FLECHA ABAJO
                TxtDirEnvio.Focus()
            Case Keys.Up       'FLECHA ARRIBA
        End Select
    End Sub

    Private Sub Textbox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtProfesional.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Characters not in Principal.StringCadena are rejected by setting KeyAscii to 0, so only
        ' allowed characters reach the Enter and '*' checks.
        If InStr(Principal.StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtDirEnvio.Focus()
            End If
            If KeyAscii = 42 Then
                ' Searches the clients table, showing ID number and RUC columns, and fills the
                ' professional from the selected row.
                Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "", "", "", "", "", "")
                If Not campo_clave_tablas = 0 Then
                    Me.TxtProfesional.Tag = campo_clave_tablas
                    TxtProfesional.Text = campo_numero_tablas
                    LblProfesional.Text = campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtObra.KeyDown
        Select Case e.KeyCode
            Case Keys.Down       'FLECHA ABAJO
                TxtVendedor.Focus()
            Case Keys.Up       'FLECHA ARRIBA
                TxtCliente.Focus()
        End Select
    End Sub

    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtObra.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtVendedor.Focus()
        End If
        If KeyAscii = 42 Then
            ' The obra lookup is filtered by the current client's key from TxtCliente.Tag. The key
            ' is compared as the string "0" here and converted with Val before it is stored.
            Buscar_Tabla_Ultimo("OBRA", "DESOBRA", "CODOBRA", "NUMOBRA", "Buscar Obra de Cliente", "CODCLIENTE = " & TxtCliente.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not campo_clave_tablas = "0" Then
                Me.TxtObra.Tag = Val(campo_clave_tablas)
                TxtObra.Text = campo_numero_tablas
                LblObra.Text = campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda17_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDescuento.Click

    End Sub

    ''' <summary>
    ''' Recomputes precioventaneto for each detail row in three steps. First the discount porcen is
    ''' taken off the gross price. Then, for VAT rows when TipoVenta is 1, VAT is removed. Finally
    ''' the commission percentage is subtracted, with each step rounded to canDecimales. Example:
    ''' gross 110000 with porcen 10 leaves 99000; VAT 10 gives 99000/1.1 = 90000; a commission of 5
    ''' takes off 4500, leaving 85500.
    ''' </summary>
    Private Sub DescuentaPrecioNeto()
        Dim I As Integer
        Dim A As Boolean
        Dim CODPRODUCTO As Long
        Dim ESDEVOLUCION As Long

        ' CDec needs numeric text in the commission box.
        porcencomision = CDec(Me.TxtComisionProfesional.Text)
        If detVentas.Rows.Count > 0 Then
            A = True
            For I = 0 To detVentas.Rows.Count - 1
                CODPRODUCTO = detVentas.Rows(I)("codproducto")
                ESDEVOLUCION = sentfuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CODPRODUCTO, Principal.EmpCodigo, True)
                Dim CANTIDAD1 As Decimal
                CANTIDAD1 = detVentas.Rows(I)("cantidad")
                Dim PRECIO As Decimal
                Dim PRECIO1 As Decimal
                Dim PRECIO2 As Decimal
                Dim PRECIONETO As Decimal
                PRECIO = detVentas.Rows(I)("precioventabruto")
                ' The discount amount is rounded before it is subtracted, so the net price has the
                ' currency's decimals.
                PRECIO1 = (PRECIO * porcen) / 100
                PRECIO1 = Math.Round(PRECIO1, canDecimales)
                detVentas.Rows(I)("precioventaneto") = detVentas.Rows(I)("precioventabruto") - PRECIO1
                PRECIONETO = detVentas.Rows(I)("precioventaneto")
                If detVentas.Rows(I)("iva") > 0 Then
                    If TxtTipoventa.Text = 1 Then
                        PRECIONETO = detVentas.Rows(I)("precioventaneto")
                        Dim IVA As Decimal
                        IVA = detVentas.Rows(I)("poriva")
                        ' Dividing by (100+IVA)/100 takes out VAT that is included in the price;
                        ' with IVA 10 the divisor is 1.1.
                        PRECIONETO = Math.Round(PRECIONETO / ((100 + IVA) / 100), canDecimales)
                        detVentas.Rows(I)("precioventaneto") = PRECIONETO
                    End If
                End If
                ' The commission is a percentage of the price after discount and without VAT, not
                ' of the gross price.
                PRECIO2 = (PRECIONETO * porcencomision) / 100
                PRECIO2 = Math.Round(PRECIO2, canDecimales)
                PRECIONETO = PRECIONETO - PRECIO2
                detVentas.Rows(I)("precioventaneto") = PRECIONETO

            Next
        End If
    End Sub

    ''' <summary>
    ''' Asks whether the discount is printed: an answer of "SI" in any case sets IMPDESC to 1, and
    ''' any other answer sets it to 0.
    ''' </summary>
    Private Sub ConfirmarImpresiondescuento()
        Dim frmSiNo = New frmMensajeImprimeDesc
        sino = ""
        frmSiNo.TextBox19.Focus()
        frmSiNo.ShowDialog()
        sino = frmSiNo.TextBox19.Text.Trim.ToUpper
        If sino = "SI" Then
            IMPDESC = 1
        Else
            IMPDESC = 0
        End If
        frmSiNo.Dispose()
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCliente.TextChanged

    End Sub
    ''' <summary>
    ''' Sets the currency to "GS" and loads its key and description. codmoneda is set before the
    ''' precision and rate helpers run. Any exception clears the currency fields and leaves Tag at
    ''' 0.
    ''' </summary>
    Private Sub MonedaPredeterminadaGS()
        Try
            TxtMonedaPrincipal.Text = "GS"
            TxtMonedaPrincipal.Tag = sentfuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text.Trim, Principal.EmpCodigo, True)
            LblMonedaPrincipal.Text = sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TxtMonedaPrincipal.Text.Trim, Principal.EmpCodigo, True)
            codmoneda = TxtMonedaPrincipal.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            TxtMonedaPrincipal.Tag = 0
            TxtMonedaPrincipal.Text = ""
            LblMonedaPrincipal.Text = ""
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Warns that the client has neither RUC nor ID number; the caller reads the answer from sino.
    ''' </summary>
    Private Sub ConfirmarCliente()
        Dim frmSiNo = New frmMensajeSiNo
        sino = ""
        frmSiNo.TextBox19.Focus()
        frmSiNo.Text = "ADVERTENCIA "
        frmSiNo.Label35.Text = "ESTE CLIENTE NO REGISTRA EL RUC NI CEDULA "
        frmSiNo.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        frmSiNo.ShowDialog()
        sino = frmSiNo.TextBox19.Text.Trim.ToUpper
        frmSiNo.Dispose()
    End Sub

    ''' <summary>
    ''' Asks for the RUC. A blank answer switches to asking for the ID number. A RUC must be at most
    ''' 20 characters, contain a hyphen and use none of the characters in CadenaValida: "1234567-8"
    ''' passes, while "ABC-1" is rejected. A non-blank ID number must be numeric and at most 20
    ''' characters. Both values are then read back, and a warning is shown if both are empty.
    ''' </summary>
    Private Function ActualizarRucCliente() As Integer
        Dim CadenaValida As String
        ' Any character in this list rejects the RUC, so letters, punctuation, backspace, Enter
        ' and space are all refused.
        CadenaValida = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" + ChrW(Keys.Back) + ChrW(Keys.Enter) + ChrW(Keys.Space)
        Dim valor As String
        ' The current RUC is offered as the default; cancelling the box returns an empty string,
        ' which goes to the ID branch.
        valor = InputBox("Ingrese el Ruc del Cliente", "Clientes - Ruc", ruc)
        valor = valor.Trim
        Select Case valor.ToUpper
            Case "" 'NO SE ACTUALIZA EL RUC
                Mensaje("El Ruc no fue actualizado")
                Dim valor2 As String
                valor2 = InputBox("Ingrese el C.I. del Cliente", "Clientes - C.I.", cedula)
                If valor2.Trim <> "" Then
                    If valor2.Length > 20 Then
                        Mensaje("La cantidad de digitos ingresados supera al limite")
                        TxtCliente.Focus()
                        Exit Function
                    End If
                    If Not IsNumeric(valor2) Then
                        Mensaje("N° de C.I. no válido, solo debe ingresar números")
                        TxtCliente.Focus()
                        Exit Function
                    End If
                End If
                ' The ID update passes flag 1 and an empty RUC, and it runs even when the ID was
                ' left blank.
                If (sentVentas.ActualizaRucCI(Val(TxtCliente.Tag), "", valor2.Trim, 1, Principal.EmpCodigo)) Then
                    Mensaje("CI actualizado")
                Else
                    Mensaje("CI no fue actualizado")
                    TxtCliente.Focus()
                    Exit Function
                End If
            Case Else
                If valor.Length > 20 Then
                    Mensaje("La cantidad de digitos ingresados supera al limite")
                    TxtCliente.Focus()
                    Exit Function
                End If
                ' At least one hyphen is required, in any position.
                If valor.LastIndexOf("-") < 0 Then
                    Mensaje("El formato ingresado es incorrecto")
                    TxtCliente.Focus()
                    Exit Function
                End If
                Dim Cadena As Integer
                Cadena = valor.Trim.Length
                Dim N As Integer
                For N = 0 To Cadena - 1
                    Dim cad As String
                    cad = valor.Substring(N, 1)
                    If InStr(CadenaValida, cad, CompareMethod.Text) <> 0 Then
                        Mensaje("Sólo debe ingresar números y guión(-)")
                        TxtCliente.Focus()
                        Exit Function
                    End If
                Next
                ' The RUC update passes flag 0 and an empty ID number.
                If (sentVentas.ActualizaRucCI(Val(TxtCliente.Tag), valor.Trim, "", 0, Principal.EmpCodigo)) Then
                    Mensaje("Ruc actualizado")
                Else
                    Mensaje("El Ruc no fue actualizado")
                    TxtCliente.Focus()
                    Exit Function
                End If
        End Select
        ' Reloading from the database makes the form-level ruc and cedula reflect what was
        ' actually stored.
        ruc = sentfuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), Principal.EmpCodigo, True)
        cedula = sentfuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), Principal.EmpCodigo, True)
        If ruc = "" And cedula = "" Then
            Mensaje("No puede facturar con este Cliente")
            TxtCliente.Focus()
        Else
        End If
    End Function

    ''' <summary>
    ''' Warns that the cash register is already closed; the answer is left in sino.
    ''' </summary>
    Private Sub ConfirmarCierreCaja()
        Dim frmSiNo = New frmMensajeSiNo
        sino = ""
        frmSiNo.TextBox19.Focus()
        frmSiNo.Text = "ADVERTENCIA "
        frmSiNo.Label35.Text = "ESTA CAJA YA FUE CERRADA "
        frmSiNo.Label1.Text = "DESEA CONTINUAR DE TODOS MODOS? "
        frmSiNo.ShowDialog()
        sino = frmSiNo.TextBox19.Text.Trim.ToUpper
        frmSiNo.Dispose()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Sends the electronic voucher for the current sale code and branch key; CShort throws if
        ' the branch Tag is not numeric.
        EnviarComprobanteElectronico(TxtCodventa.Text, CShort(TxtSucursal.Tag))
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Cancel hides the panel and discards the table kept in its Tag.
        Panel3.Tag = Nothing
        Panel3.Visible = False
        If (CmdGrabar.Enabled = True) Then TxtProducto.Focus()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click


        Panel3.Visible = False
        ' Accept copies the table held in Panel3.Tag into dtPresupuestos.
        dtPresupuestos = Panel3.Tag
        TxtProducto.Focus()

    End Sub

    ''' <summary>
    ''' Warns that the named product lacks stock in this branch; the answer is left in sino.
    ''' </summary>
    Private Sub ConfirmarVentaMercaderiaSinStock23(ByVal PRODUCTO As String)
        Dim frmSiNo = New frmMensajeSiNo
        sino = ""
        frmSiNo.TextBox19.Focus()
        frmSiNo.Text = "ADVERTENCIA "
        frmSiNo.Label35.Text = "EL PRODUCTO " + PRODUCTO + " NO TIENE SUFICIENTE STOCK EN ESTA SUCURSAL "
        frmSiNo.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        frmSiNo.ShowDialog()
        sino = frmSiNo.TextBox19.Text.Trim.ToUpper
        frmSiNo.Dispose()
    End Sub


    ''' <summary>
    ''' Opens the stock form modally and passes the product key through its Tag.
    ''' </summary>
    Public Function Verexistencias(ByVal codigo_producto As Long)
        Dim f As New existencias
        f.Tag = codigo_producto
        f.ShowDialog()
        f.Dispose()
    End Function

End Class
End Namespace
