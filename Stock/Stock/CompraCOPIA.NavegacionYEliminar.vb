Imports System.Data.SqlClient


Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form


#Region "PAGARES - 20 MAYO 2009"

    Private Sub MakeTotalesCobranza2()
        Dim total As Decimal
        For i As Integer = 1 To detPaganza.Rows.Count
            total += detPaganza.Rows(i - 1)("Importe")
        Next
        TxtMoneda14.Text = total
        TxtMoneda14.TextoText(TxtMoneda14.Text)
    End Sub

#End Region

    Private Sub ImprimirOrden()

        Dim mensajeimp As New frmMensaje
        mensajeimp.lblMensaje.Text = "Desea Imprimir el Comprobante de Orden de Pago?"
        mensajeimp.BringToFront()
        mensajeimp.ShowDialog()
        If mensajeimp.DialogResult = DialogResult.Yes Then
            ImprimirOrdenPago()
        Else
            Mensaje("Comprobante no Impreso...", WinPopup1)
        End If
        mensajeimp.Dispose()
    End Sub

    Private Sub ImprimirOrdenPago()
        Dim Cadena As String
        Cadena = " AND O.CODCOMPRA = " & Val(TextBox1.Text.Trim) & " "

        ' Crea el reporte
        Ver = New VerInformes
        reporte = New Reportes.infOrdenPago
        reporte.SetDataSource(informe.InfOrdenPago(Cadena))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.ShowDialog()
    End Sub

    Private Sub VerConsulta()

    End Sub


    Private Sub Cancelar()
        detCompra.Clear()
        limpiar()
        GroupBox2.Enabled = True
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        HabilitarShow()
        cmdNuevo.Focus()
    End Sub
    Private Sub Eliminar()
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        Dim codigo As Long
        codigo = Val(TextBox1.Text)
        'VER SI LA FACTURA TIENE PAGOS APLICADOS
        If funcion.Maximo("CODCOMPRA", "FACTURAPAGOAFECTADA WHERE CODCOMPRA = " & codigo & " ") > 0 Then Mensaje("Esta compra no se puede eliminar porque ya tiene pagos aplicados", WinPopup1) : Exit Sub
        If funcion.Maximo("CODCOMPRA", "COMPRASRRHH WHERE CODCOMPRA = " & codigo & " ") > 0 Then Mensaje("Esta compra no se puede eliminar porque esta generada en Recursos Humanos", WinPopup1) : Exit Sub

        Dim codordencompra As Long
        codordencompra = funcion.Validar_Tabla("NROORDEN", "COMPRAS", "CODCOMPRA", CStr(codigo), EmpCodigo)
        'VER SI SE GENERO UN CHEQUE AUTOMATICAMENTE AL MOMENTO DE GENERAR LA ORDEN DE PAGO
        If funcion.Maximo("CODAFECTADA", "ORDENPAGOCHEQUE WHERE NROORDEN = " & codordencompra & " ") > 0 Then
            Dim coddebito As String = funcion.Maximo("CODDEBITO", "ORDENPAGOCHEQUE WHERE NROORDEN = " & codordencompra & "")
            Dim numboleta As String = funcion.Maximo("NUMBOLETA", "DEBITOS WHERE CODDEBITO = " & Val(coddebito) & "")
            Dim codigcheq As String = funcion.Maximo("CODDEBITO", "COMPRASCHEQUESEMITIDOS WHERE CODDEBITO = " & Val(coddebito) & "")
            If Val(numboleta) <> 0 And Val(codigcheq) <> 0 Then
                If MsgBox("La Factura ya tiene cheque gerado. " & vbNewLine + "Desea continuar de todas formas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.No Then
                    TieneCheque = 1
                    Exit Sub
                End If
            ElseIf Val(numboleta) <> 0 Then
                Mensaje("No se puede eliminar porque tiene un cheque emitido Nº " & numboleta & " ", WinPopup1)
                Exit Sub
            End If
        End If

        'VERIFICAR LA RETENCION GENERADA
        If funcion.Maximo("RF.CODCOMPRA", "PAGORETENFACTURA RF INNER JOIN PAGORETENCION PR ON RF.CODRETEN = PR.CODRETEN WHERE PR.ESTADO = 0 AND RF.CODCOMPRA = " & Val(TextBox1.Text) & "  ") > 0 Then
            Dim CODTRETEN As Long = 0
            CODTRETEN = funcion.Validar_Tabla("CODRETEN", "PAGORETENFACTURA", "CODCOMPRA", Val(TextBox1.Text) & "' ---", EmpCodigo)
            Dim NUMRETENSQL As String = funcion.Descripcion_Tabla("NUMRETEN", "PAGORETENCION", "CODRETEN", CStr(CODTRETEN), EmpCodigo)
            Dim compraretenscado As String = funcion.Maximo("CODRETEN", "COMPRASRETENCION WHERE CODRETEN = " & Val(CODTRETEN) & "")
            If Val(NUMRETENSQL) <> 0 And Val(compraretenscado) <> 0 Then
                If MsgBox("La Factura ya tiene una Retención generada. " & vbNewLine + "Desea continuar de todas formas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.No Then
                    TieneCheque = 1
                    Exit Sub
                End If
            Else
                If Val(NUMRETENSQL) <> 0 Then
                    Mensaje("No se puede eliminar porque tiene aplicada la Retención Nº " & NUMRETENSQL & " ", WinPopup1)
                    Exit Sub
                End If

            End If
        End If

        If funcion.Maximo("CODCOMPRA", "MOVIASIENTOMOVI WHERE CODCOMPRA = " & codigo & " ") > 0 Then Mensaje("Esta compra no se puede eliminar porque ya fue generado el asiento correspondiente", WinPopup1) : Exit Sub
        If funcion.Maximo("CODCOMPRA", "COMPRAS WHERE CODCOMPRA = " & codigo & " And CODCONCOMPRA Is NOT NULL ") > 0 Then Mensaje("Esta compra no se puede eliminar porque ya fue generado en el Libro de Compras", WinPopup1) : Exit Sub

        'VER SI TIENE NOTA DE CREDITO
        If funcion.Maximo("CODCOMPRA", "PAGONOTACREDITO WHERE CODCOMPRA = " & codigo & " ") > 0 Then Mensaje("Esta compra no se puede eliminar porque tiene Nota de Crédito", WinPopup1) : Exit Sub

        If MsgBox("¿Desea eliminar el Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compras") = MsgBoxResult.Yes Then
            If sentCompras.Eliminar(Val(TextBox1.Text), detCompra, TextBox8.Tag, EmpCodigo, TextBox3.Tag, UsuCodigo, TextBox6.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Fecha1.FechaCadena, TextBox4.Text, "") Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                limpiar()
                CargarDatos = True
                VerificarDatos()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
            cmdNuevo.Focus()
        End If

    End Sub

    Private Function VerificarComprasPosteriores() As Boolean
        If TextBox1.Text.Trim.Length = 0 Then Return False
        For i As Long = 0 To detCompra.Rows.Count - 1
            If funcion.Maximo("CODPRODUCTO", "COMPRASDETALLE WHERE CODPRODUCTO = " & detCompra.Rows(i)("CodProducto") & " AND CODCOMPRA > " & Val(TextBox1.Text)) > 0 Then
                Return False
            End If
        Next
        Return True
    End Function


    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentCompras.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODCOMPRA"))
        dtDescripcion.Rows.Clear()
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
        If TextBox26.Text.Length > 0 Then
            Label64.Text = funcion.Descripcion_Tabla("max((RTRIM(APELLIDO)+' ' + RTRIM(NOMBRE)))", "PROVEEDOR", "NUMEROTOL", TextBox26.Text.Trim, EmpCodigo)
        End If
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Val(TextBox8.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP", IpMaquina, EmpCodigo)

        decimalmoneda()
        DecimalCotizacion()

        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRESPONSABLE"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRESPONSABLE"))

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
        If TextBox28.Text = "1" Then CheckBox1.Checked = True Else CheckBox1.Checked = False

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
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
        If actualizaDetalle = True Then
            CargaDetalle(0)
        End If

        cuentacuota = 0
        CargaFacturaPagar()
        CargaOrdenCompra()
        CargaGastoCompra()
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
        COD_SUCURSAL = TextBox8.Tag
    End Sub

    Private Sub CargarTarjetas()
        If TextBox1.Text.Trim.Length > 0 Then
            detTarjeta = sentCompras.CargarTarjetas(TextBox1.Text)
            If detTarjeta.Rows.Count > 0 Then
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
                MakeStyleDSN()
            Else
                dgDsn.DataSource = Nothing
            End If
        End If
    End Sub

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
