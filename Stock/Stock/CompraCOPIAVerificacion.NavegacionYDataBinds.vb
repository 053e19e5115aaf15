' Lets the user browse stored purchases and delete one after a chain of dependency checks. Each
' navigation method first reloads the list of purchase codes when CargarDatos is set, then moves
' the position on dtCodigo and calls AsignarDataBinds. AsignarDataBinds briefly binds the header
' controls to one purchase's row in dtDescripcion, clears the bindings, and loads the detail
' grids. A successful Eliminar sets CargarDatos and calls VerificarDatos, so the code list is
' rebuilt without the deleted purchase. State is shared through form fields such as dtCodigo,
' dtDescripcion, detCompra, CargarDatos and EstadoDetalle.
Imports BD.Datos
Imports Funcion.Funciones
Imports System.Data.SqlClient
Imports System.Drawing.Printing


Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Each check below ends the routine with a message when a blocking dependency is found. Only
    ''' when none blocks does the user get the final confirmation and sentCompras.Eliminar run.
    ''' </summary>
    Private Sub Eliminar()
        ' With no purchase shown there is nothing to delete.
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        Dim NumOrdenPago As Long
        Dim CodRetencion As Long
        Dim NumRetencion, CodComproRetencion As String
        ' Val reads the leading digits of the text, so text that does not start with a number
        ' gives code 0.
        Dim CodCompra As Long = Val(TextBox1.Text)
        ' funcion.Maximo results greater than zero are read here as "a matching row exists".
        If funcion.Maximo("CODCOMPRA", "FACTURAPAGOAFECTADA WHERE CODCOMPRA = " & CodCompra & " ") > 0 Then
            Mensaje("Esta compra no se puede eliminar porque ya tiene pagos aplicados", WinPopup1)
            Exit Sub
        End If

        If funcion.Maximo("CODCOMPRA", "COMPRASRRHH WHERE CODCOMPRA = " & CodCompra & " ") > 0 Then
            Mensaje("Esta compra no se puede eliminar porque esta generada en Recursos Humanos", WinPopup1)
            Exit Sub
        End If

        ' The payment order number of this purchase is used to find cheques written against that
        ' order.
        NumOrdenPago = funcion.Validar_Tabla("NROORDEN", "COMPRAS", "CODCOMPRA", CodCompra, EmpCodigo)
        If funcion.Maximo("CODAFECTADA", "ORDENPAGOCHEQUE WHERE NROORDEN = " & NumOrdenPago & " ") > 0 Then
            Dim numochequeString As String = funcion.Maximo("CODDEBITO", "ORDENPAGOCHEQUE WHERE NROORDEN = " & NumOrdenPago & "")
            Dim numBoletaString As String = funcion.Maximo("NUMBOLETA", "DEBITOS WHERE CODDEBITO = " & Val(numochequeString) & "")
            Dim compParaPagarChequeString As String = funcion.Maximo("CODDEBITO", "COMPRASCHEQUESEMITIDOS WHERE CODDEBITO = " & Val(numochequeString) & "")

            ' When the cheque has both a bank slip and a link in COMPRASCHEQUESEMITIDOS, the user
            ' may still go on. Answering No sets TieneCheque to 1 and stops.
            If Val(numBoletaString) <> 0 And Val(compParaPagarChequeString) <> 0 Then
                If MsgBox("La Factura ya tiene cheque gerado. " & vbNewLine & "Desea continuar de todas formas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.No Then
                    TieneCheque = 1
                    Exit Sub
                End If
            Else
                ' A slip with no link in COMPRASCHEQUESEMITIDOS always blocks. When neither value
                ' is set, the check passes.
                If Val(numBoletaString) <> 0 Then
                    Mensaje("No se puede eliminar porque tiene un cheque emitido Nº " & numBoletaString & " ", WinPopup1)
                    Exit Sub
                End If
            End If
        End If

        ' Only retentions whose ESTADO is 0 are checked. This condition uses Val(TextBox1.Text),
        ' which is the same value as CodCompra.
        If funcion.Maximo("RF.CODCOMPRA", "PAGORETENFACTURA RF INNER JOIN PAGORETENCION PR ON RF.CODRETEN = PR.CODRETEN WHERE PR.ESTADO = 0 AND RF.CODCOMPRA = " & Val(TextBox1.Text) & "  ") > 0 Then
            CodRetencion = funcion.Validar_Tabla("CODRETEN", "PAGORETENFACTURA", "CODCOMPRA", CodCompra, EmpCodigo)
            NumRetencion = funcion.Descripcion_Tabla("NUMRETEN", "PAGORETENCION", "CODRETEN", CodRetencion, EmpCodigo)
            CodComproRetencion = funcion.Maximo("CODRETEN", "COMPRASRETENCION WHERE CODRETEN = " & Val(CodRetencion) & "")

            ' This follows the cheque rule. A retention number plus a COMPRASRETENCION row lets
            ' the user choose. A retention number alone blocks.
            If Val(NumRetencion) <> 0 And Val(CodComproRetencion) <> 0 Then
                If MsgBox("La Factura ya tiene una Retención generada. " & vbNewLine & "Desea continuar de todas formas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.No Then
                    TieneCheque = 1
                    Exit Sub
                End If
            Else
                If Val(NumRetencion) <> 0 Then
                    Mensaje("No se puede eliminar porque tiene aplicada la Retención Nº " & NumRetencion & " ", WinPopup1)
                    Exit Sub
                End If
            End If
        End If

        If (funcion.Maximo("CODCOMPRA", "MOVIASIENTOMOVI WHERE CODCOMPRA = " & CodCompra & " ") > 0) Then
            Mensaje("Esta compra no se puede eliminar porque ya fue generado el asiento correspondiente", WinPopup1)
            Exit Sub
        End If

        ' A purchase whose CODCONCOMPRA is set counts as already entered in the purchase ledger.
        If (funcion.Maximo("CODCOMPRA", "COMPRAS WHERE CODCOMPRA = " & CodCompra & " And CODCONCOMPRA Is NOT NULL ") > 0) Then
            Mensaje("Esta compra no se puede eliminar porque ya fue generado en el Libro de Compras", WinPopup1)
            Exit Sub
        End If

        'verifica si la compra actual posee una nota de credito

        If funcion.Maximo("CODCOMPRA", "PAGONOTACREDITO WHERE CODCOMPRA = " & CodCompra & " ") > 0 Then
            Mensaje("Esta compra no se puede eliminar porque tiene Nota de Crédito", WinPopup1)
            Exit Sub
        End If

        If MsgBox("¿Desea eliminar el Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compras") = MsgBoxResult.Yes Then
            ' Header values are passed from the controls' Tag and Text properties, which
            ' AsignarDataBinds filled for the record on screen.
            If sentCompras.Eliminar(Val(TextBox1.Text), _
                                    detCompra, _
                                    TextBox8.Tag, _
                                    EmpCodigo, _
                                    TextBox3.Tag, _
                                    UsuCodigo, _
                                    TextBox6.Tag, _
                                    TxtMoneda12.TxtMonedaBase, _
                                    TxtMoneda1.TxtMonedaBase, _
                                    TxtMoneda2.TxtMonedaBase, _
                                    Fecha1.FechaCadena, _
                                    TextBox4.Text, _
                                    "") Then

                Mensaje("Registro eliminado correctamente", WinPopup1)
                limpiar()
                ' Setting CargarDatos before VerificarDatos forces dtCodigo to be fetched again,
                ' because the deleted code is still in the current list.
                CargarDatos = True
                VerificarDatos()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Returns False at the first product in detCompra that appears in a COMPRASDETALLE row with a
    ''' higher CODCOMPRA. The test assumes a higher code means a later purchase.
    ''' </summary>
    Private Function VerificarComprasPosteriores() As Boolean
        'retorna false si algun producto ya tiene compras posteriores
        Dim x As Long
        ' Exit Function without a value returns the Boolean default, False, so an empty code reads
        ' as "has later purchases".
        If TextBox1.Text.Trim.Length = 0 Then Exit Function
        ' An empty detCompra skips the loop and returns True.
        For x = 0 To detCompra.Rows.Count - 1
            If funcion.Maximo("CODPRODUCTO", _
                              "COMPRASDETALLE WHERE CODPRODUCTO = " & detCompra.Rows(x).Item("CodProducto") & " AND CODCOMPRA > " _
                                & Val(TextBox1.Text)) > 0 Then

                Return False
            End If
        Next
        Return True
    End Function

    Public Sub Primero()
        'Direccionar el cursor al primer registro no eliminado
        EstadoDetalle = 0
        ' Any pending reload happens before the position moves, so the move applies to the current
        ' list.
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        'Direccionar el cursor al registro siguiente
        EstadoDetalle = 0
        VerificarDatos()
        ' The CurrencyManager keeps Position inside the list, so moving past the last row leaves
        ' the position on the last row.
        Me.BindingContext.Item(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        'Direccionar el cursor al registro anterior
        EstadoDetalle = 0
        VerificarDatos()
        ' Likewise, moving before the first row leaves the position at 0.
        Me.BindingContext.Item(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        'Direccionar el cursor al ultimo registro
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext.Item(dtCodigo).Position = Me.BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Public Sub VerificarDatos()
        'Verifica si se deben actualizar los datos
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            ' dtCodigo becomes a new table object, and the BindingContext gives it its own
            ' position manager. The bindings must therefore be rebuilt right away.
            dtCodigo = sentCompras.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Bindings here serve as a one-time copy. The controls take the current row's values, then the
    ''' bindings are removed. Edits on screen are therefore not written back to the tables.
    ''' </summary>
    Private Sub AsignarDataBinds()
        'Asignar los Data to Bind

        'Datos de la Cabecera
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' TextBox1 takes the code at dtCodigo's current position. That value is read on the next
        ' line to fetch the full header.
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODCOMPRA"))
        dtDescripcion.Rows.Clear()
        ' dtDescripcion holds the header of only the purchase whose code is now in TextBox1.
        dtDescripcion = sentCompras.DsRecorrerDescripcion(Val(TextBox1.Text), EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBREPROVEEDOR"))

        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPRA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHACOMPRA"))

        TextBox12.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCENTRO"))
        TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTIPOGASTODET"))

        TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCENTRO"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOGASTODET"))
        Label32.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCENTRO"))
        Label35.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTIPOGASTO"))

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        cmdFormaPago.DataBindings.Add(New Binding("Tag", dtDescripcion, "FECHAPROCESO"))
        TextBox23.DataBindings.Add(New Binding("Text", dtDescripcion, "NROORDEN"))

        TextBox24.DataBindings.Add(New Binding("Text", dtDescripcion, "NROTIMBRADO"))
        TextBox26.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMEROTOL"))
        Label64.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBREPDA"))
        TextBox27.DataBindings.Add(New Binding("Text", dtDescripcion, "CELGIRO"))

        ' When a NUMEROTOL is present, the bound NOMBREPDA text is replaced by the trimmed last
        ' name and first name from PROVEEDOR.
        If TextBox26.Text.Length > 0 Then
            Label64.Text = funcion.Descripcion_Tabla("max((RTRIM(APELLIDO)+' ' + RTRIM(NOMBRE)))", "PROVEEDOR", "NUMEROTOL", TextBox26.Text.Trim, EmpCodigo)
        End If

        ' The printer is looked up by branch, voucher type and this machine's IP. The column
        ' argument carries the first part of the WHERE clause, so IpMaquina is compared against
        ' IP.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Val(TextBox8.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP", IpMaquina, EmpCodigo)

        ' These run after the currency tag is bound and before the amount boxes are bound.
        decimalmoneda()
        DecimalCotizacion()
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRESPONSABLE"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRESPONSABLE"))

        'Tenemos que controlar cual cuadro de texto moneda utilizamosen esta ventana. 

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))

        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALCOMPRA"))
        TxtMoneda23.DataBindings.Add(New Binding("Text", dtDescripcion, "BASEIMPONIBLE"))
        TxtMoneda29.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTEORDENPAGO"))
        TxtMoneda33.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTERETENCION"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "MODALIDADPAGO"))
        Label62.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        TextBox28.DataBindings.Add(New Binding("TEXT", dtDescripcion, "VERIFICADO"))

        ' Only the exact text "1" in VERIFICADO checks the box. Any other value, empty text
        ' included, clears it.
        If TextBox28.Text = "1" Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False

        End If

        ' Once the values are copied into the controls, the header bindings are removed, so the
        ' next call can add them again without duplicates.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount box is passed its own current text through TextoSQL after unbinding.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        TxtMoneda33.TextoSQL(TxtMoneda33.Text)

        CargaPorcentajePrecio()

        ' The purchase detail is reloaded only when actualizaDetalle is set, so otherwise
        ' detCompra keeps its earlier rows.
        If actualizaDetalle Then
            CargaDetalle(0)
        End If

        ' The installment counter is reset before the invoices to pay are loaded.
        cuentacuota = 0
        CargaFacturaPagar()

        CargaOrdenCompra()
        CargaGastoCompra()

        ' MODALIDADPAGO "1" selects RadioButton2 and disables cmdFormaPago. Any other value
        ' selects RadioButton1 and enables it.
        If TextBox13.Text = "1" Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
            cmdFormaPago.Enabled = False
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
            cmdFormaPago.Enabled = True
        End If
        CargarTarjetas()
        CargarDsnBinds()
        CargarSimCardBinds()
        CargarRangoGenerados()
        CargarFormaDePago()
        CargarTipoGasto()
        ' COD_SUCURSAL copies the branch code from the Tag bound earlier.
        COD_SUCURSAL = TextBox8.Tag
    End Sub

    ''' <summary>
    ''' With no purchase code shown, the grid is left as it was.
    ''' </summary>
    Private Sub CargarTarjetas()
        If TextBox1.Text.Trim.Length > 0 Then
            detTarjeta = sentCompras.CargarTarjetas(TextBox1.Text)
            If detTarjeta.Rows.Count > 0 Then
                ' An empty result unbinds the grid instead of binding an empty table.
                dgTarjeta.DataSource = detTarjeta
            Else
                dgTarjeta.DataSource = Nothing
            End If
        End If
    End Sub

    Private Sub CargarDsnBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detDsn = sentCompras.CargarDsn(TextBox1.Text)
            If detDsn.Rows.Count > 0 Then
                dgDsn.DataSource = detDsn
                ' The style is applied only when there are rows to show.
                MakeStyleDSN()
            Else
                dgDsn.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' This follows the same rule as the DSN grid. Without a code nothing changes, an empty result
    ''' unbinds, and rows are bound and then styled.
    ''' </summary>
    Private Sub CargarSimCardBinds()
        If TextBox1.Text.Trim.Length > 0 Then
            detSimcard = sentCompras.CargarSimCard(TextBox1.Text)
            If detSimcard.Rows.Count > 0 Then
                dgSimcard.DataSource = detSimcard
                MakeStyleSimcard()
            Else
                dgSimcard.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' This follows the same rule for the ranges generated by the purchase.
    ''' </summary>
    Private Sub CargarRangoGenerados()
        If TextBox1.Text.Trim.Length > 0 Then
            detRango = sentCompras.CargarRangosGenerados(TextBox1.Text)
            If detRango.Rows.Count > 0 Then
                dgRangosGenerados.DataSource = detRango
                MakeStyleRangosGenerados()
            Else
                dgRangosGenerados.DataSource = Nothing
            End If
        End If
    End Sub

End Class
End Namespace
