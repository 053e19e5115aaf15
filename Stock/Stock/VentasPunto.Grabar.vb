' Runs the lifecycle of a point-of-sale invoice on this form. It resets the form for a new sale,
' checks whether a stored sale may be modified or deleted, validates and saves a sale, sends it as
' an electronic document, prints it and moves through the loaded list of sales. A new sale starts
' in Nuevo; the user fills it in; Grabar validates it, inserts it through InsertarCopia2023,
' prints it and calls Nuevo again. The steps share form state: cmdGrabar.Text decides whether the
' insert runs, and CargarDatos tells VerificarDatos to reload dsRecorrer after a save, cancel or
' delete.
Imports MetroFramework
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.ComponentModel

Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form

#Region "Nuevo"
    ''' <summary>
    ''' Clears header and detail first, then fills in the branch from SucCodigo and reloads the
    ''' point-of-sale configuration before reading ModificaPrecio and CALCIVA.
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        ' The Text shows the branch number and the Tag keeps its code; Grabar later passes
        ' CInt(TextBox17.Tag) to the insert and CShort(TextBox17.Tag) to the electronic send.
        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox17.Tag = SucCodigo
        Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        CargarVentasPuntoConfig()

        ' A ModificaPrecio of 0 locks the price field; any other value leaves it editable.
        If ModificaPrecio = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        ' A date already present in the field is kept; funFecha only fills an empty field.
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If

        ' Only a CALCIVA value of exactly 1 applies the default VAT.
        If CDbl(CALCIVA) = 1 Then
            IvaPredeterminado()
        End If

        ' Sets the default currency for the invoice and then the one used for collection.
        MonedaPredeterminada()
        MonedaPredeterminadaCobro()

        TxtMoneda17.Text = 0
        TxtMoneda31.Text = 0
        ' Method names are stored here only as text; nothing in this file runs them.
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"

        ' TextBox13 = 0 puts Grabar on the non-credit path, where installments are cleared and the
        ' cash checks apply; TextBox11 and Estado are passed unchanged to the insert.
        TextBox8.Text = 0
        Estado = 0
        TextBox11.Text = 1
        TextBox13.Text = 0

        ' The caption "&Grabar" is what lets Grabar run the insert block.
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        CheckBox1.Enabled = False

        txtCliente.Focus()
    End Sub
    ''' <summary>
    ''' Binds the first row of the returned "Table" to the currency fields. The empty Catch swallows
    ''' any failure, so the Finally check on TextBox6 warns both when no default exists and when the
    ''' lookup failed.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dataset As New DataSet
            dataset = sentFuncion.Predeterminado("CODMONEDA", _
                                                 "NUMMONEDA", _
                                                 "DESMONEDA", _
                                                 "MONEDA", _
                                                 EmpCodigo, _
                                                 "PRIORIDAD")
            ' Bindings are cleared before adding, because binding a property that is already bound
            ' raises an ArgumentException on each later call.
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dataset, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dataset, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dataset, "Table.CODMONEDA"))

            ' The Tag is read only after binding, so codmoneda holds the bound CODMONEDA before
            ' MonedaCotizacion runs.
            codmoneda = TextBox6.Tag
            MonedaCotizacion()
        Catch
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If

        End Try
    End Sub
#End Region
#Region "Modificar"
    ''' <summary>
    ''' A sale with any row in FACTURAAFECTADA (collections applied) cannot be edited. CodVenta is
    ''' converted from TextBox1 before the query text is built.
    ''' </summary>
    Private Sub Modificar()

        Dim CodVenta As Long = TextBox1.Text

        If sentFuncion.Maximo("CODVENTA", _
                              "FACTURAAFECTADA WHERE CODVENTA = " & CodVenta & " ") > 0 Then

            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
            Exit Sub
        End If

        Dim moviasiento As New frmMensaje
        moviasiento.lblMensaje.Text = "Desea modificar el Comprobante"
        moviasiento.ShowDialog()
        ' Only a Yes answer switches to edit mode: the buttons are disabled and the caption
        ' changes, so Grabar no longer takes the insert branch.
        If moviasiento.DialogResult = Windows.Forms.DialogResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&GrabarMod."
        End If
        moviasiento.Dispose()
    End Sub
#End Region
#Region "Grabar"
    ''' <summary>
    ''' Validates in a fixed order, and any failure exits before saving: card client codes, then the
    ''' credit schedule or the cash checks, then the wholesale quantity, then the line limit.
    ''' </summary>
    Private Sub Grabar()
        Dim contador As Integer
        ' Every card in dtTarjeta must resolve to a CODCLIENTE in TIPOTARJETA; the first card that
        ' yields 0 aborts the save.
        For contador = 0 To dtTarjeta.Rows.Count - 1
            If sentFuncion.Validar_Tabla("CODCLIENTE", "TIPOTARJETA", "CODTARJETA", dtTarjeta.Rows(contador).Item("CODTARJETA"), Principal.EmpCodigo) = 0 Then
                Mensaje("Una de las tarjetas utilizadas en la forma de cobro no tiene codigo de cliente")
                Exit Sub
            End If
        Next
        Dim descripcion As String


        ' TextBox13 = 1 is a credit sale. With no installment rows, a schedule is built from
        ' diasVencimiento; with existing rows, their total must match the invoice total.
        If CDbl(TextBox13.Text) = 1 Then
            If detCobranza.Rows.Count = 0 Then
                Call PrimerVencimiento()
                If IsDate(TextBox22.Text) = True Then
                    TextBox22.Text = CDate(TextBox22.Text)
                    Call GeneraCuotas()
                Else
                    Mensaje("Configurar en VentasPunto el Vencimiento de facturas")
                End If
            Else
                MakeTotalesCobranza2()

                ' Example: installments adding up to 500,000 against an invoice of 520,000 abort
                ' the save, set CargarFormaPago to 3 and put focus on RadioButton2.
                If CDec(TxtMoneda14.Text) <> CDec(TxtMoneda12.Text) Then
                    Mensaje("El importe total del Crédito debe coincidir con el importe total del Comprobante")
                    CargarFormaPago = 3
                    RadioButton2.Focus()
                    Exit Sub
                End If
            End If
        Else
            ' A non-credit sale drops any installment rows and their grid, so no schedule is saved
            ' with it.
            detCobranza.Rows.Clear()
            DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing

            ' The date and cash-closing checks run only while collection is enabled. For today's
            ' date, an existing closing stops users whose level is not 1, while level 1 passes
            ' with a warning. A future date is always refused. For an earlier date, a closing
            ' found with "<=" stops users whose level is not 1, while level 1 only gets a warning.
            If cmdCobro.Enabled = True Then

                If CDate(TextBox5.Text) = CDate(Now.ToShortDateString) Then
                    If Me.SentCierreCaja.VerificarCierre(Principal.NumCaja, Principal.EmpCodigo, TextBox5.Text, "=") Then
                        Mensaje("Atención.!!! La Caja " & Principal.NumeroCaja & " ya está cerrada el dia hoy.!")
                        If Principal.UsuNivel = 1 Then

                        Else
                            TextBox5.Focus()
                            Exit Sub
                        End If
                    End If

                ElseIf CDate(TextBox5.Text) > CDate(Now.ToShortDateString) Then
                    Mensaje("Atención.!!! No puede ingresar movimientos con fecha mayor a la del día!")
                    TextBox5.Focus()
                    Exit Sub

                ElseIf Me.SentCierreCaja.VerificarCierre(Principal.NumCaja, Principal.EmpCodigo, TextBox5.Text, "<=") Then
                    If Principal.UsuNivel = 1 Then
                        Mensaje("Atención.!!! Ya existe un cierre con fecha mayor a la ingresada")
                    Else
                        Mensaje("Atención.!!! No puede ingresar movimientos " & vbNewLine & "por que existe un cierre con fecha mayor a la ingresada")
                        TextBox5.Focus()
                        Exit Sub
                    End If

                End If
                ' Example: a total of 100,000 with 80,000 received shows Panel3 with the cash grid
                ' and stops the save; an equal or larger amount passes, and vuelto goes to the
                ' insert.
                If importeTotal > importeIngresado Then
                    Mensaje("El importe cobrado debe ser" & vbNewLine & "mayor o igual al importe total!")
                    Panel3.Visible = True
                    MostrarDataGridCaja()

                    Exit Sub
                End If
            End If
        End If

        ' The client type code is mapped to NUMTIPOCLIENTE, and only "MAY" triggers the quantity
        ' rule.
        descripcion = sentFuncion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", tipocliente, Principal.EmpCodigo)

        If descripcion = "MAY" Then
            Dim i As Integer
            Dim cantidadTotal As Decimal = 0

            Dim cantProductos As Integer = detVentasPunto.Rows.Count

            ' Sums Cantidad over all detail rows, so an empty detail gives 0. Example: quantities
            ' 5 and 4 give 9, which is below 12, so the save needs VentaAnterior to return True
            ' for this branch, client and TextBox4.
            For i = 1 To cantProductos
                cantidadTotal += detVentasPunto.Rows(i - 1).Item("Cantidad")

            Next

            If cantidadTotal < 12 Then
                If sentFuncion.VentaAnterior(CLng(TextBox17.Tag), CLng(txtCliente.Tag), TextBox4.Text) = False Then
                    MsgBox("Para facturar como cliente mayorista," & vbNewLine & " la cantidad total debe superar 12 unidades !!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "VentasPunto")
                    Exit Sub
                End If
            End If
        End If


        ' The insert and its follow-ups run only when the caption is exactly "&Grabar".
        If Me.cmdGrabar.Text = "&Grabar" Then
            If impresion = 2 Then
                ' And binds tighter than Or, so the test reads as (more than 12 rows and
                ' TxtMoneda17 not 0) or (more than 13 rows and TxtMoneda17 = 0). With a non-zero
                ' TxtMoneda17, 13 lines already fail; with 0, 14 lines fail. On failure the other
                ' voucher option is selected and collection is re-enabled.
                If detVentasPunto.Rows.Count > 12 And TxtMoneda17.Text <> 0 Or detVentasPunto.Rows.Count > 13 And TxtMoneda17.Text = 0 Then
                    MsgBox("Ha superado el lìmite de lineas para emitir FACTURA," & vbNewLine & " debe cambiar el tipo de comprobante a emitir !!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "VentasPunto")
                    opcion = 0
                    RadioButton1.Checked = True
                    GroupBox4.Enabled = True
                    cmdCobro.Enabled = True
                    Exit Sub
                End If
            End If
            If TxtMoneda31.Text.Length > 0 Then

            End If
            ' Optional client type, document type, number and business name default to 0 or ""
            ' when their boxes are empty; otherwise the Tag or Text is passed on.
            Dim codtipocliente As Integer
            If TextBox21.Text = "" Then

                codtipocliente = 0
            Else
                codtipocliente = TextBox21.Tag
            End If
            Dim codtipodocumento As Integer
            If TextBox34.Text = "" Then
                codtipodocumento = 0
            Else
                codtipodocumento = TextBox34.Tag
            End If
            Dim nrodocumento As String
            If TextBox35.Text = "" Then
                nrodocumento = ""
            Else
                nrodocumento = TextBox35.Text
            End If

            Dim razonsocial As String
            If TextBox36.Text = "" Then
                razonsocial = ""
            Else
                razonsocial = TextBox36.Text
            End If

            ' Sends the header, detail, installment and payment tables to the insert, which
            ' returns the new sale code into TextBox1; 0 is treated as a failed save.
            TextBox1.Text = sentVentasPunto.InsertarCopia2023(CLng(TextBox6.Tag), _
                                                  UsuCodigo, _
                                                  EmpCodigo, _
                                                  CInt(TextBox17.Tag), _
                                                  CLng(txtCliente.Tag), _
                                                  CInt(TextBox3.Tag), _
                                               Val(codcompro), _
                                                  TextBox4.Text, _
                                                  CDate(TextBox5.Text), _
                                                  TxtMoneda1.TxtMonedaBase, _
                                                  TxtMoneda2.TxtMonedaBase, _
                                                  TxtMoneda7.TxtMonedaBase, _
                                                  TxtMoneda8.Tag, _
                                                  TxtMoneda11.Tag, _
                                                  TxtMoneda10.TxtMonedaBase, _
                                                  TxtMoneda17.Text, _
                                                  TextBox7.Tag, _
                                                  Estado, _
                                                  TextBox11.Text, _
                                                  detVentasPunto, _
                                                  detCobranza, _
                                                  TextBox13.Text, _
                                                  TextBox18.Text, _
                                                  IpMaquina, _
                                                  NumCaja, _
                                                  vuelto, dtFormaCobro, dtCheque, _
                                                  dtTarjeta, _
                                                  dtNotaCredito, _
                                                  tipoprecio, _
                                                  TxtMoneda31.Text, _
                                                  CodEncargado, _
                                                  PorEncargado, PorVendedor, _
                                                  IpMaquinaSuc,
                                                  IpMaquina,
                                                  TxtMoneda12.TxtMonedaBase,
                                                  NroTimbrado,
                                                  codtipocliente,
                                                  codtipodocumento,
                                                  nrodocumento,
                                                  razonsocial,
                                                  serie,
                                                  inicioValidezTimbrado,
                                                  Principal.PuntoExpedicion,
                                                  CInt(txtKmRecorridos.Text))

            If CDbl(TextBox1.Text) = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            Else
                Mensaje("Registro grabado correctamente")

                ' The electronic send runs right after a successful insert, using the new code and
                ' branch; its return value is not checked.
                EnviarComprobanteElectronico(CLng(TextBox1.Text), CShort(TextBox17.Tag))

                ' No is preselected. InputBox returns "" on Cancel, which shows the cancel
                ' message; a parsed count prints that many tickets, so 0 or a negative count
                ' prints none.
                Dim frm As New frmMensaje
                frm.lblMensaje.Text = "Desea Generar Tickets de Devolucion?"
                frm.cmdNo.Select()
                frm.ShowDialog()

                If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                    Dim input As String = InputBox("Ingrese la cantidad de tickets que desea imprimir:", "Cantidad de Tickets")

                    If input <> "" Then
                        Dim cantidadTickets As Integer
                        If Integer.TryParse(input, cantidadTickets) Then
                            For i As Integer = 1 To cantidadTickets
                                ImprimirTicketCambio(nomImpresora)
                            Next
                        Else
                            MsgBox("Por favor, ingrese un valor numérico válido.")
                        End If
                    Else
                        MsgBox("Se canceló la operación.")
                    End If

                End If
                frm.Dispose()

            End If

        End If

        ' Re-enables the groups and sets CargarDatos, so the next VerificarDatos reloads the
        ' navigation dataset with the new sale.
        CheckBox1.Enabled = True
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        opcion = 0
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True

        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else

        End If
        ' Printing uses the code still in TextBox1, so it must happen before Nuevo clears the
        ' form.
        ImprimirComprobante(CLng(TextBox1.Text), False)
        Nuevo()
    End Sub
#End Region

    ''' <summary>
    ''' Acts only when the voucher type in TextBox3.Tag has ELECTRONICO = "1". In asynchronous mode,
    ''' it subscribes DocumentoElectronicoAprobado, wraps the sale code in a one-row CODVENTA table
    ''' and takes the series from the first three characters of TextBox4, so that text must have at
    ''' least three characters or Substring throws. Otherwise the document is processed
    ''' synchronously by code.
    ''' </summary>
    Private Function EnviarComprobanteElectronico(ByVal CodVenta As Long, ByVal CodSucursal As Short) As Boolean

        Dim descripcion As String

        descripcion = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
        If descripcion = "1" Then

            Dim docElectronico As FacturacionElectronica.IDocumentoElectronico
            docElectronico = New FacturacionElectronica.VentaDE(EmpCodigo)

            If FacturacionElectronica.Configuracion.config.Asincrono = 1 Then
                AddHandler docElectronico.ProcesarDE.DocumentoElectronicoAprobado, AddressOf DocumentoElectronicoAprobado
                Dim dt As DataTable = FnFE.FuncionFE.makeDataTable("CODVENTA") 'creamos la tabla
                dt.Rows.Add(CodVenta) 'agregamos la fila
                Dim codSerie As String = TextBox4.Text.Substring(0, 3)
                docElectronico.ProcesarDocumentoElectronicoAsincrono(dt, codSerie, TextBox3.Tag, FacturacionElectronica.Ws.TipoProcesado.Generar, True)
            Else
                docElectronico.ProcesarDocumentoElectronicoSincrono(CodVenta, True)

            End If

        End If

    End Function


    ''' <summary>
    ''' Turns diasVencimiento into an installment count and a first due date, which GeneraCuotas
    ''' then uses. Example: 15 days gives frequency 15, 0 installments and a due date 15 days after
    ''' the invoice date. 90 days gives 3 installments every 30 days, with the first due at +30. A
    ''' quotient that is not whole falls back to a single term of the full day count.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If

        NumericUpDown1.Value = cantidadcuotas

        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)


    End Sub

#Region "Cancelar"
    ''' <summary>
    ''' No is preselected. On Yes, discounts are reset through ModificarDescuento with zeros; a
    ''' failure there only shows a message, and clearing continues. The detail is then emptied and
    ''' the navigation data reloaded.
    ''' </summary>
    Private Sub Cancelar()
        Dim moviasiento As New frmMensaje
        moviasiento.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        moviasiento.cmdNo.Select()
        moviasiento.ShowDialog()
        If moviasiento.DialogResult = Windows.Forms.DialogResult.Yes Then
            If Not sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, UsuCodigo) Then

                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If

            detVentasPunto.Clear()

            limpiar()
            limpiarDetalle()
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            CheckBox1.Enabled = True
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            Me.cmdNuevo.Focus()
        End If
        moviasiento.Dispose()

        Me.cmdNuevo.Focus()

    End Sub
#End Region
#Region "Eliminar"
    ''' <summary>
    ''' ESTADO is read before any check and passed to eliminar. Each check that follows stops the
    ''' delete: collections applied, accounting entry made, entered in cash, recorded in the sales
    ''' book, or an electronic document approved by the SET. Val turns non-numeric text into 0.
    ''' </summary>
    Private Sub Eliminar()
        EstadoAnulado = sentFuncion.Validar_Tabla("ESTADO", "Ventas", "CODVENTA", Val(TextBox1.Text), EmpCodigo)

        If sentFuncion.Maximo("CODVENTA", _
                               "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then

            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
            Me.cmdNuevo.Focus()
            Exit Sub
        End If
        If sentFuncion.Maximo("CODVENTA", _
                              "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
            Me.cmdNuevo.Focus()
            Exit Sub
        End If
        If sentFuncion.Maximo("CODVENTA", _
                              "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")
            Me.cmdNuevo.Focus()
            Exit Sub
        End If
        If sentFuncion.Maximo("CODVENTA", _
                              "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de VentasPunto")
            Me.cmdNuevo.Focus()
            Exit Sub
        End If
        If sentFuncion.Maximo("CODVENTA", _
                              "VENTASDE WHERE CODVENTA = " & Val(TextBox1.Text) & " And ISNULL(ESTADOSET,'') = 'Aprobado' ") > 0 Then
            Mensaje("Esta venta electrónica no se puede eliminar porque ya fue aprobado en la SET")
            Exit Sub
        End If
        Dim moviasiento As New frmMensaje
        moviasiento.lblMensaje.Text = "Desea eliminar el Comprobante"
        moviasiento.ShowDialog()
        ' Only a Yes answer calls eliminar with the detail and installment tables and the totals.
        ' On success the form is cleared and the navigation data reloaded; failure only shows a
        ' message.
        If moviasiento.DialogResult = Windows.Forms.DialogResult.Yes Then

            If sentVentasPunto.eliminar(Val(TextBox1.Text), _
                                     TextBox17.Tag, _
                                     detVentasPunto, _
                                     detCobranza, _
                                     Val(TextBox3.Tag), _
                                     Label65.Text, _
                                     Val(TextBox6.Tag), _
                                     TxtMoneda1.TxtMonedaBase, _
                                     TxtMoneda2.TxtMonedaBase, _
                                     Val(txtCliente.Tag), _
                                     TxtMoneda12.TxtMonedaBase, _
                                     TextBox5.Text, _
                                     UsuCodigo, _
                                     EmpCodigo, EstadoAnulado) Then

                Mensaje("Registro eliminado correctamente")

                limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        moviasiento.Dispose()

        Me.cmdNuevo.Focus()

    End Sub
#End Region

#Region "Recorrer Dataset"
    ''' <summary>
    ''' Each navigation method resets EstadoDetalle, reloads only when CargarDatos is set, moves the
    ''' binding position and rebinds the fields. The CurrencyManager clamps positions, so moving
    ''' past either end stays on the first or last row.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)

    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' An empty table gives Count - 1 = -1, which the position setter clamps.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub
#End Region

#Region "Verificar datos"
    ''' <summary>
    ''' Reloads only when CargarDatos is True: it clears the old dataset, fetches sales by company,
    ''' branch, user level and cash branch, rebinds the fields and resets the flag, so later calls
    ''' reuse the loaded data.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentVentasPunto.DsRecorrerCodigo(EmpCodigo, SucCodigo, UsuNivel, CodSucursalCaja)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
            dtcodigo = dsRecorrer.Tables("table")

        End If
    End Sub
#End Region
End Class
End Namespace
