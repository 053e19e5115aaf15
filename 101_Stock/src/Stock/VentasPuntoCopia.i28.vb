Namespace stock
''' <summary>
''' What the copy of the point-of-sale screen calls and its files do not hold, as its original
''' VentasPunto keeps it: its start joined to its Load (its lines' and payments' tables made), its
''' messages, the sale's header and line cleared, its bindings cleared, its buttons' two states, its
''' lines' table, its own public fields (as VentasPuntoCambio declares them) and the notices of the
''' electronic document's service.
''' </summary>
Partial Public Class VentasPuntoCopia

    Public puertoBoleta As String
    Public CodEncargado As String

    Private Sub VentasPuntoCopia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MakeTable()
        MakeTableFormaCobro() : MakeTableCheque() : MakeTableTarjeta() : MakeTableNotaCredito()

        NumeroCaja1 = sentFuncion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", Label40.Text, EmpCodigo)
        HabilitarBotones()
        limpiar()
        limpiarDetalle()
        MoverLinea(Me, False)
        CargarDatos = True
        Configuraciones()
        VerificarDatos()
        OrdenPrioridad()
        WinPopup1.BringToFront()
        tipoprecio = 2
        txtCliente.Focus()
        Nuevo()
    End Sub

    Sub Mensaje(ByVal mensaje_desplegar As String)
        Principal.Mensaje(mensaje_desplegar, WinPopup1)
    End Sub

    ''' <summary>The sale on screen emptied: header, totals, payment and its tables, ready for a new one (Contado, rates 0).</summary>
    Sub limpiar()
        SinEnlaces(Me, False)
        Vaciar(TextBox1, txtCliente, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox9, TextBox10, TextBox12, TextBox17, TextBox18, TextBox19,
               TextBox20, TextBox22, TextBox24, TextBox25, TextBox26, TextBox27, TextBox28, TextBox29, TextBox30, TextBox31, TextBox32, TextBox33,
               Label19, Label20, Label21, Label29, Label31, Label45, Label48, Label51, Label55, Label56, Label64, Label65, Label70)
        For Each importe As TxtMoneda.TxtMoneda In {TxtMoneda1, TxtMoneda2, TxtMoneda3, TxtMoneda4, TxtMoneda5, TxtMoneda6, TxtMoneda7, TxtMoneda8, TxtMoneda9,
                                                    TxtMoneda10, TxtMoneda11, TxtMoneda12, TxtMoneda13, TxtMoneda14, TxtMoneda15, TxtMoneda16, TxtMoneda17,
                                                    TxtMoneda18, TxtMoneda26, TxtMoneda28, TxtMoneda29, TxtMoneda30, TxtMoneda32, TxtMoneda33}
            importe.Text = ""
        Next
        For Each cero As Control In {TxtMoneda19, TxtMoneda20, TxtMoneda21, TxtMoneda22, TxtMoneda23, TxtMoneda25, TxtMoneda27, TxtMoneda31, TextBox8, TextBox13,
                                     Label37, cotizacion, cotizacion1, cotizacion2, importeFactura, importeFormaCobro}
            cero.Text = "0"
        Next
        TextBox11.Text = "1" : TextBox23.Text = "EFE"
        dgDetalle.TableStyles.Clear() : dgDetalle.DataSource = Nothing : DgCuotas.TableStyles.Clear() : DgCuotas.DataSource = Nothing
        detVentasPunto.Rows.Clear() : detCobranza.Rows.Clear() : detRemision.Rows.Clear()
        dtFormaCobro.Rows.Clear() : dtCheque.Rows.Clear() : dtTarjeta.Rows.Clear() : dtNotaCredito.Rows.Clear()
        Estado = 0 : cuentacuota = 0
        NumericUpDown1.Value = 0 : NumericUpDown2.Value = 1
        rbCotizacion1Venta.Checked = True : rbCotizacion2Venta.Checked = True
        RadioButton1.Checked = True : RadioButton5.Checked = False : RadioButton6.Checked = False : RadioButton7.Checked = False : cmdGrabar.Text = ""
        GroupBox2.Enabled = True : GroupBox4.Enabled = True : GroupBox7.Enabled = True : TextBox6.Enabled = True
        Panel1.Visible = False : Panel3.Visible = False : cmdCobro.Enabled = True
        importeAuxiliar = 0 : importeIngresado = 0 : importeTotal = 0 : vuelto = 0
        Panel4.SendToBack() : Panel4.Visible = False : CargarFormaPago = 3
        lblDatoComprobanteDE.Visible = False
        TextBox17.Focus()
    End Sub

    Sub LimpiarDatabindsMoneda()
        SinEnlaces(Me, True)
    End Sub

    Sub LimpiarDatabinds()
        SinEnlaces(Me, False)
    End Sub

    ''' <summary>The line being entered: the product and its amounts, the line's icons back in their first state.</summary>
    Private Sub limpiarDetalle()
        Nuevo1.BringToFront() : Nuevo2.SendToBack() : Copiar1.BringToFront() : Copiar2.SendToBack()
        Zoom1.BringToFront() : Zoom2.SendToBack() : Volcar1.BringToFront() : Volcar2.SendToBack()
        Vaciar(TextBox9, TextBox10, TxtMoneda3, TxtMoneda4, TxtMoneda5, TxtMoneda6)
        TxtMoneda29.Text = 0 : TxtMoneda29.ReadOnly = False : TxtMoneda32.Text = 0 : TxtMoneda32.ReadOnly = False
    End Sub

    Private Function funFecha() As String
        Return Format(Now, "dd/MM/yyyy")
    End Function

    Public Sub HabilitarBotones()
        Botones(Me, True)
        cmdAnular.Enabled = True : cmdCobro.Enabled = True : cmdAceptaFormaCobro.Enabled = False : cmdEliminaFormaCobro.Enabled = False
        cmdEnviarMail.Enabled = True : cmdImprimir.Enabled = True : cmdImprimirTicketCambio.Enabled = True : btnReenviarWebService.Enabled = True
    End Sub

    Public Sub DeshabilitarBotones()
        Botones(Me, False)
        cmdAnular.Enabled = False : cmdCobro.Enabled = True
        cmdEnviarMail.Enabled = False : cmdImprimir.Enabled = False : cmdImprimirTicketCambio.Enabled = False : btnReenviarWebService.Enabled = False
    End Sub

    ''' <summary>The sale's lines, as SentVentasPunto.VentasPunto.Insertar reads them.</summary>
    Private Sub MakeTable()
        detVentasPunto = New DataTable("detVentasPunto")
        detVentasPunto.Columns.Add("Lin", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "Cantidad", "Precioventabruto", "Precioventaneto", "Precioventalista", "Exenta", "Gravada"}
            detVentasPunto.Columns.Add(columna, GetType(String))
        Next
        detVentasPunto.Columns.Add("Eliminado", GetType(Short))
        detVentasPunto.Columns.Add("CodProducto", GetType(Long))
        For Each columna As String In {"Iva", "PorIva", "PorDesc", "Costopromedio", "UltimoCosto", "DescuentoLinea", "Descuento"}
            detVentasPunto.Columns.Add(columna, GetType(String))
        Next
        detVentasPunto.Columns.Add("CodMoneda", GetType(Long))
        detVentasPunto.Columns.Add("Porcencomi", GetType(String))
    End Sub

    ''' <summary>The service approved the sale's electronic document: it is printed (ImprimirComprobante asks first).</summary>
    Private Sub oVentaDE_DocumentoElectronicoAprobado(ByVal cdc As String)
        ImprimirComprobante()
    End Sub

    Private Sub oVentaDE_DocumentoElectronicoRecibido(ByVal cdc As String)
        Mensaje("Documento Electrónico recibido, CDC " & cdc)
    End Sub

End Class
End Namespace
