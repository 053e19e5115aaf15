' Lets the user browse sales records one by one, delete a sale's deliveries, cancel an edit and
' reload the delivery detail grids. Navigation moves a position in dsRecorrer, then
' AsignarDataBinds binds TextBox1 to that row's codventa. It uses that value to fetch
' dsMoverVentas, which fills the header controls, and then CargarDetalle fills the grids.
' TextBox1's sale code and TextBox4.Tag are the keys for the detail queries and the delete. The
' CargarDatos flag decides whether VerificarDatos refetches dsRecorrer, and the detail loaders
' rebuild myDataSet from the shared reader dr.
Option Compare Text

Imports System.Data.SqlClient
Imports Funcion.Sistema
Imports Funcion.TipoCampo

Namespace stock
Partial Public Class EntregaMercaderiaRemision
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a path to DsBalance.xsd next to the application, stepping out of a trailing bin
    ''' folder, and passes it to info.ImpTransferenciaAuto. The current company, its branch and the
    ''' codTransferencia field go along with it, and the DataSet that call returns is handed back
    ''' unchanged.
    ''' </summary>
    Function ImpTransferenciaAuto() As DataSet
        Dim Sistema As New Funcion.Sistema
        Dim info As New SentInformes.Informes

        Dim Informes As New VerInformes
        Dim appPath As String
        'Ruta de la aplicaciòn
        appPath = Sistema.AppPath(False)

        Try

            Dim retVal As String
            ' With Option Compare Text this match ignores case. For a path such as "C:\App\bin",
            ' four characters are cut, the separator and the folder name, which leaves "C:\App". A
            ' path shorter than three characters makes Substring throw, and the empty Finally lets
            ' that exception reach the caller.
            retVal = appPath.Substring(appPath.Length - 3, 3)
            If retVal = "bin" Then
                appPath = appPath.Substring(0, appPath.Length - 4)
            End If
        Finally

        End Try
        ' The result is always the folder followed by "\DsBalance.xsd", for example
        ' "C:\App\DsBalance.xsd".
        appPath &= "\DsBalance.xsd"

        Return info.ImpTransferenciaAuto(appPath, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, codTransferencia)
    End Function

    ''' <summary>
    ''' Throws away the lines being edited and the form contents, makes the voucher fields TextBox3
    ''' and TextBox4 read-only again, and blanks and hides the optional extra fields.
    ''' </summary>
    Private Sub Cancelar()
        detEntrega.Clear()
        limpiar()
        limpiarDetalle()
        HabilitarBotones()

        TextBox3.ReadOnly = True
        TextBox4.ReadOnly = True
        TextBox29.Text = ""
        TextBox30.Text = ""
        TextBox31.Text = ""
        TextBox32.Text = ""
        TextBox33.Text = ""
        TextBox37.Text = ""
        Label53.Text = ""
        Label54.Text = ""
        Label59.Text = ""
        Label48.Visible = False
        Label49.Visible = False
        Label50.Visible = False
        Label51.Visible = False
        Label52.Visible = False
        Label56.Visible = False
        Label57.Visible = False
        Label59.Visible = False
        Label60.Visible = False
        Label61.Visible = False
        Label62.Visible = False
        TextBox35.Visible = False
        TextBox29.Visible = False
        TextBox30.Visible = False
        TextBox31.Visible = False
        TextBox32.Visible = False
        TextBox33.Visible = False
        TextBox37.Visible = False
        TextBox38.Visible = False
        TextBox39.Visible = False
        TextBox40.Visible = False
        TextBox41.Visible = False
        TextBox42.Visible = False

        ' Setting CargarDatos before VerificarDatos forces dsRecorrer to be fetched again and
        ' rebound, so the form shows the current database state after the cancel. EstadoDetalle is
        ' left at 1 here, while the navigation methods set it to 0.
        CargarDatos = True
        EstadoDetalle = 1
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' The detail areas are cleared and GroupBox3 is shown on every call. The delete itself runs
    ''' only while RadioButton1 is checked. cmdEliminar_Click unchecks RadioButton1 before calling
    ''' this method, so from the toolbar button only the clearing and the GroupBox3 display take
    ''' place.
    ''' </summary>
    Private Sub Eliminar()
        limpiarDetalle()
        limpiarDetalleEnt()
        GroupBox3.Visible = True
        If RadioButton1.Checked = True Then
            Dim frm As New frmMensaje
            Dim msg As String

            frm.lblMensaje.Text = "Desea eliminar las entregas de este comprobante,se borrará todo el historial"
            frm.ShowDialog()

            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                msg = ""
                ' The list of preparation orders tied to the sale in TextBox4.Tag comes back as
                ' text. Val turns a missing or non-numeric tag into 0. An empty string means no
                ' orders, which leads to the single-prompt delete further down.
                msg = sentEntregaMercaderia.drOrdenPreparacion(Val(TextBox4.Tag))
                If Not msg = "" Then
                    frm.lblMensaje.Text = "Desea eliminar las ordenes," & vbCrLf & msg & " ," & vbCrLf & "asociadas de este comprobante,se borrará todo el historial"
                    frm.ShowDialog()
                    If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
                        ' The same dialog instance is shown a second time. This call differs from
                        ' the other two Eliminar calls only in its fifth argument: it passes 1
                        ' when the user also accepts removing the listed orders, and 0 otherwise.
                        If sentEntregaMercaderia.Eliminar(Val(TextBox4.Tag), 0, 1, Principal.EmpCodigo, 1, Principal.UsuCodigo, 0, "", "") Then
                            Mensaje("Registro eliminado correctamente")
                            limpiar()
                            CargarDatos = True
                            VerificarDatos()
                            limpiarDetalle()
                            GroupBox3.Visible = False
                            Panel2.Visible = True
                            CargarDetalle()
                        Else
                            ' On failure RadioButton1 is unchecked, so the delete is not tried
                            ' again until the option is selected once more, and the form keeps the
                            ' current record.
                            RadioButton1.Checked = False
                            Mensaje("El registro no se ha eliminado")
                        End If
                    Else
                        ' The user declined removing the orders, so the deliveries are still
                        ' deleted, but the fifth argument is 0.
                        If sentEntregaMercaderia.Eliminar(Val(TextBox4.Tag), 0, 1, Principal.EmpCodigo, 0, Principal.UsuCodigo, 0, "", "") Then
                            Mensaje("Registro eliminado correctamente")
                            limpiar()
                            CargarDatos = True
                            VerificarDatos()
                            limpiarDetalle()
                            GroupBox3.Visible = False
                            Panel2.Visible = True
                            CargarDetalle()
                        Else
                            RadioButton1.Checked = False
                            Mensaje("El registro no se ha eliminado")
                        End If
                    End If
                Else
                    ' No associated orders were found, so one confirmation is enough and the fifth
                    ' argument is 0.
                    If sentEntregaMercaderia.Eliminar(Val(TextBox4.Tag), 0, 1, Principal.EmpCodigo, 0, Principal.UsuCodigo, 0, "", "") Then
                        Mensaje("Registro eliminado correctamente")
                        limpiar()
                        CargarDatos = True
                        VerificarDatos()
                        limpiarDetalle()
                        GroupBox3.Visible = False
                        Panel2.Visible = True
                        CargarDetalle()
                    Else
                        RadioButton1.Checked = False
                        Mensaje("El registro no se ha eliminado")
                    End If
                End If
            End If
            ' Disposed only after both possible ShowDialog calls, because the second prompt reuses
            ' this form.
            frm.Dispose()
        End If
    End Sub


    ''' <summary>
    ''' Each navigation method sets EstadoDetalle to 0 and calls VerificarDatos first, so a pending
    ''' reload happens before the position moves. Each then rebinds the header and detail from the
    ''' new row.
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
        ' The CurrencyManager keeps Position within the rows, so Siguiente on the last row stays
        ' there and Anterior on the first row stays on row 0.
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
        ' Count minus one is the last row index. For a table of 5 rows that is position 4.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub
    ''' <summary>
    ''' dsRecorrer is fetched from the database only when CargarDatos is True, and the flag is then
    ''' reset. Until Cancelar or a successful delete sets it again, navigation reuses the loaded
    ''' rows.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentEntregaMercaderia.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox1 must be bound to codventa before DsRecorrerDescripcion runs, because that query
    ''' reads the sale code from TextBox1.Text. Every other header control is then bound to the
    ''' single-sale dataset dsMoverVentas, not to dslocal.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))
        ' The previous per-sale dataset is disposed and emptied before it is replaced, so bindings
        ' made in earlier navigation steps cannot show its old rows.
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()

        dsMoverVentas = sentEntregaMercaderia.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRECCION"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENTA"))
        ' DecimalMoneda runs in the middle of the bindings and reads TextBox11.Text as it is at
        ' that moment.
        DecimalMoneda()
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        ' LimpiarDatabinds is called a second time once every control has been bound, and only
        ' then are the grids reloaded for the sale now in TextBox1.
        LimpiarDatabinds()
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Same header binding as AsignarDataBinds, but TextBox1 is not rebound. The caller must
    ''' already have put the sale code to look up into TextBox1 before calling this method.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()

        dsMoverVentas = sentEntregaMercaderia.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRECCION"))
        DecimalMoneda()
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        LimpiarDatabinds()
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Rebuilds myDataSet with the delivery lines and the sale lines of the sale in TextBox1. Each
    ''' reader row is written into the line-editing controls, appended to the tables by MakeDataSet,
    ''' and cleared again by limpiarDetalle before the next row.
    ''' </summary>
    Public Sub CargarDetalle()

        limpiarDetalle()
        myDataSet = New DataSet
        dr = sentEntregaMercaderia.drDetalleVentas(Val(TextBox1.Text))


        MakeTable()
        MakeTableDetVenta()
        Try
            Dim DecimalesCantidad As Decimal
            Dim DecimalesCosto As Decimal
            Dim DecimalesCantidadSUC As Decimal


            While dr.Read
                TextBox9.Text = (dr("CODIGOBARRA"))
                TextBox10.Text = (dr("DESPRODUCTO"))
                TextBox12.Text = (dr("CODENTREGA"))
                ' The product code is looked up from the barcode just read, because Entrega_Ventas
                ' and Entrega_Suc take a product code, not a barcode.
                Dim codproducto As String = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
                'cantidad pedida
                TxtMoneda3.Text = (dr("CANTIDADVENTA"))
                'cantidad entregada
                TxtMoneda2.Text = (dr("CANTIDADENTREGADA"))
                'cantidad remision
                TxtMoneda4.Text = (sentEntregaMercaderia.Entrega_Ventas(CLng(codproducto), CLng(TextBox1.Text)))
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                ' A plain sale has no order quantity, so TxtMoneda13 is always set to zero here.
                ' CargarDetalleOrdenTransfer fills it from CANTIDADORDEN instead.
                TxtMoneda13.TextoSQL("0")

                TextBox8.Text = sentEntregaMercaderia.Entrega_Suc(CLng(codproducto), CLng(TextBox1.Text))
                ' When no branch is recorded for the product's deliveries, the line falls back to
                ' the branch number of the sale itself, taken from TextBox17.
                If TextBox8.Text = "" Then
                    TextBox8.Text = TextBox17.Text
                End If
                TxtMoneda11.Text = (dr("ULTIMOCOSTO"))
                TxtMoneda12.Text = (dr("COSTOPROMEDIO"))
                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            ' Runs even when a read or a conversion throws: the reader is closed and the grid
            ' styles are built, so a partial load still leaves dr free for the next query.
            dr.Close()
            MakeDataStyle()
            MakeDataStyleDetVentas()
            Try

                ' A grid is bound only when its table has rows. An empty table clears the grid's
                ' styles and data source, so the grid shows nothing instead of the previous sale.
                If detEntrega.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.Tables("detEntrega")
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If

                If detEntregaDetVentas.Rows.Count <> 0 Then
                    dgDetVentas.DataSource = myDataSet.Tables("detEntregaDetVentas")
                Else
                    dgDetVentas.TableStyles.Clear()
                    dgDetVentas.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as CargarDetalle, but the reader is filtered by the order in TextBox38.Tag. The
    ''' quantities shown treat that order as if it were already delivered.
    ''' </summary>
    Public Sub CargarDetalleOrdenTransfer()
        limpiarDetalle()
        myDataSet = New DataSet
        dr = sentEntregaMercaderia.drDetalleOrdenTransfer(Val(TextBox1.Text), TextBox38.Tag)


        MakeTable()
        MakeTableDetVenta()
        Try

            While dr.Read
                Dim CantidadEntergada As Decimal
                Dim CantidadAEntregar As Decimal
                Dim CantidadOrdenes As Decimal

                TextBox9.Text = (dr("CODIGOBARRA"))
                TextBox10.Text = (dr("DESPRODUCTO"))
                TextBox12.Text = (dr("CODENTREGA"))
                Dim codproducto As String = sentFuncion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
                'cantidad pedida
                TxtMoneda3.Text = (dr("CANTIDADVENTA"))
                'cantidad entregada
                CantidadEntergada = CDec(dr("CANTIDADENTREGADA"))

                CantidadAEntregar = CDec(dr("CANTIDADORDEN"))
                ' The shown delivered amount adds the order quantity to the existing deliveries.
                ' For example, with 4 delivered and an order of 3, this shows 7.
                TxtMoneda2.Text = CantidadAEntregar + CantidadEntergada
                'cantidad remision

                CantidadOrdenes = CDec(sentEntregaMercaderia.Entrega_Ventas(CLng(codproducto), CLng(TextBox1.Text)))
                ' The remaining quantity subtracts this order's amount from the amount
                ' Entrega_Ventas returns. For example, 10 minus the order of 3 gives 7. This is
                ' the same amount CargarDetalle shows for that product, reduced by this order.
                TxtMoneda4.Text = CantidadOrdenes - CantidadAEntregar
                TxtMoneda13.Text = (dr("CANTIDADORDEN"))

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TxtMoneda11.Text = (dr("ULTIMOCOSTO"))
                TxtMoneda12.Text = (dr("COSTOPROMEDIO"))
                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            MakeDataStyle()
            MakeDataStyleDetVentas()
            Try

                If detEntrega.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.Tables("detEntrega")
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If

                If detEntregaDetVentas.Rows.Count <> 0 Then
                    dgDetVentas.DataSource = myDataSet.Tables("detEntregaDetVentas")
                Else
                    dgDetVentas.TableStyles.Clear()
                    dgDetVentas.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Lists the past deliveries of the sale in TextBox1, filtered by the value in TextBox25.Tag,
    ''' in the dgDetEntregas grid. It rebuilds myDataSet with only the DetEntregaVentas table, using
    ''' the same row-by-row staging through the entry controls.
    ''' </summary>
    Public Sub CargarDetalleVenta()
        limpiarDetalleEnt()
        myDataSet = New DataSet
        dr = sentEntregaMercaderia.drTotalVentas(Principal.EmpCodigo, CLng(TextBox1.Text), CLng(TextBox25.Tag))
        MakeTableDetEntregas()
        Try
            Dim CantidadEnt As String

            While dr.Read
                TextBox28.Text = (dr("CODENTREGA"))
                TextBox27.Text = (dr("DESSUCURSAL"))
                TextBox27.Tag = dr("CODSUCURSAL")
                TextBox26.Text = (dr("FECHAENTREGA"))
                TextBox34.Text = (dr("NUMREMISION"))

                CantidadEnt = dr("CANTIDAD")
                ' The quantity text uses a comma as the decimal mark before it goes into the
                ' amount field. For example, "12.5" becomes "12,5".
                TxtMoneda9.Text = CantidadEnt.Replace(".", ",")

                TextBox36.Text = (dr("NUMREPARTO"))
                MakeDataSetDetVenta()
                limpiarDetalleEntrega()
            End While
        Finally
            dr.Close()
            MakeDataStyleDetEntrega()
            Try

                ' As in the other loaders, an empty result clears dgDetEntregas instead of leaving
                ' the previous sale's deliveries on screen.
                If DetEntregaVentas.Rows.Count <> 0 Then
                    dgDetEntregas.DataSource = myDataSet.Tables("DetEntregaVentas")
                Else
                    dgDetEntregas.TableStyles.Clear()
                    dgDetEntregas.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

    ' Click en el boton nuevo situado en la toolbar
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Prepares a new entry. The voucher type is taken from the sale that sentFuncion.Maximo
        ' returns for CODVENTA over VENTASENTREGA. Both its number and its description are then
        ' looked up by CODCOMPROBANTE for the current company.
        EntregaTotal()

        Dim codigo As Long


        Dim dato As String

        codigo = sentFuncion.Maximo("CODVENTA", "VENTASENTREGA")

        dato = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", CStr(codigo), CStr(Principal.EmpCodigo), True)
        TextBox3.Tag = dato
        TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), Principal.EmpCodigo, True)
        Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), Principal.EmpCodigo, True)


        TextBox3.Focus()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        ' Panel2 is hidden and the delete option reset before Eliminar runs. A successful delete
        ' makes Panel2 visible again.
        Panel2.Visible = False
        RadioButton1.Checked = False
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub


    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' Writing "linea" into txtFocus before it takes focus lets that control's handlers tell
        ' that the request came from this button.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    '##############################POSICIONAMIENTO ABAJO####################

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        ' The two pictures swap on hover: moving over Volcar1 shows Volcar2, and leaving Volcar2
        ' shows Volcar1 again.
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub


    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        ' The four line fields call MoverLinea with True when they gain focus and with False when
        ' they lose it, passing the control itself.
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub


    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Sub DecimalMoneda()
        ' The currency is found by the number in TextBox11. A currency whose DECIMALES value is 0
        ' gets no decimal places, and any other value uses the company-wide setting in
        ' Principal.CANDECIMALESIMPORTE.
        decimales = CInt(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox11.Text, Principal.EmpCodigo, True))

        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CInt(Principal.CANDECIMALESIMPORTE)
        End If

    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' Picking a line from the grid only works while cmdGrabar is enabled. Otherwise clicks are
        ' ignored.
        If Not cmdGrabar.Enabled Then
            Exit Sub
        End If
        Try
            Dim myGrid As DataGrid
            myGrid = CType(sender, DataGrid)
            Dim myHitTestInfo As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)

            ' Column 0 of the clicked row holds the line number that CargarLinea loads. A click on
            ' a header or an empty area gives row -1, and the resulting exception is caught and
            ' ignored, so nothing changes.
            Linea = CInt(dgDetalle.Item(myHitTestInfo.Row, 0))

            dgDetalle.Select(myHitTestInfo.Row)
            CargarLinea()
        Catch ex As Exception

        Finally


        End Try
    End Sub

    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        Panel2.Enabled = False
    End Sub


    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        Panel2.Enabled = True
    End Sub

    ''' <summary>
    ''' The Up and Down arrow keys move focus through the header fields in the order TextBox3,
    ''' TextBox4, TextBox5, TextBox6, then TextBox29 to TextBox32.
    ''' </summary>
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox29.Focus()
        End Select
    End Sub

    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            ' Up does nothing in TextBox17, while Down moves to the customer field TextBox2.
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox29_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select
    End Sub

    Private Sub TextBox30_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox29.Focus()
            Case Keys.Down
                TextBox31.Focus()
        End Select
    End Sub

    Private Sub TextBox31_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox31.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TextBox32.Focus()
        End Select
    End Sub

End Class
End Namespace
