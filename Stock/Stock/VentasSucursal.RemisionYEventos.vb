' Reloads the lines of an earlier sale into the entry grid, decides when a delivery note is still
' needed, and validates the payment method against the client's cheque and blocked flags. It also
' handles the branch radio buttons, a reusable search dialog, and sending or showing the
' electronic invoice. These members share form-level state: the reader dr, the detVentas table
' inside myDataSet, the _asd flag and the Campo_* search results. The entry controls (TextBox9,
' TextBox10, the TxtMoneda boxes) act as a staging area: a line is first written into them, then
' copied into detVentas, then cleared. Several handlers reuse others by calling them with Nothing
' arguments, so those handlers must tolerate a null sender and event args.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared


Imports System.Drawing.Printing
Imports System.Drawing.Bitmap

Imports FacturacionElectronica
Imports Emailer

Namespace Stock
Partial Public Class VentasSucursal
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the detail grid from sale codventaBase. Each stored line is pushed through the same
    ''' entry controls used for manual input and re-checked against the current branch stock. Only
    ''' lines that pass are added to detVentas with their original LINEAPEDIDO. The grid is then
    ''' bound and focus returns to the barcode box.
    ''' </summary>
    Public Sub CargarDetalleAnterior(ByVal codventaBase As Long)
        Dim tasa As Decimal
        Dim totaliva As Decimal
        Dim cantBase As Decimal
        Dim codProductoB As String
        Dim actualizarStock As Long

        'LIMPIAR ANTES
        limpiarDetalle()
        ' A fresh DataSet is created before MakeTable, and the Finally block later binds the grid
        ' to its detVentas table.
        myDataSet = New DataSet

        dr = sentVentas.drDetalle(codventaBase)
        MakeTable()
        Try


            While dr.Read
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                codProductoB = dr.Item("CODPRODUCTO")
                TxtMoneda3.TextoSQL(dr.Item("CANTIDADVENTA"))
                ' The quantity is formatted by TxtMoneda3 and read back as Decimal, so the stock
                ' check and the amounts below use the value the box shows.
                cantBase = TxtMoneda3.Text

                '--------------------------------------------------
                'verificar STOCK DEL PRODUCTO
                '--------------------------------------------------
                dr2 = sentVentas.Producto_Sucursal(codProductoB, txtNumSucursal.Tag)
                Dim existenciaActual As Decimal
                Dim cantidadActual As Decimal = cantBase
                ' Reads ACTUALIZARSTOCK for this barcode. The stock checks below reject a line
                ' only when this returns 1 and StockNegativo is 0.
                actualizarStock = sentFuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "") 'Funcion:Validar_Tabla
                ' Worked case: the branch has 3 units, the line asks for 5, and StockNegativo is 0
                ' with actualizarStock 1. The line takes the insufficient-stock path, _asd becomes
                ' 1, and the line is not copied to the grid. With 0 units it takes the
                ' no-existence message instead.
                If dr2.HasRows Then
                    While dr2.Read
                        existenciaActual = dr2.Item("cantidad")
                        If existenciaActual = 0 And StockNegativo = 0 Then
                            If actualizarStock = 1 Then
                                men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                ' men holds the warning text before agregarNuevoDetalle is called.
                                agregarNuevoDetalle()
                                _asd = 1
                            Else
                                _asd = 0
                            End If
                        Else
                            If actualizarStock = 1 Then
                                If cantidadActual > existenciaActual And StockNegativo = 0 Then
                                    men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                    agregarNuevoDetalle()
                                    _asd = 1
                                Else
                                    _asd = 0
                                End If
                            Else
                                _asd = 0
                            End If
                        End If
                    End While
                Else
                    ' The product has no row for this branch, so it is treated like zero existence
                    ' whenever negative stock is not allowed.
                    If StockNegativo = 0 Then
                        If actualizarStock = 1 Then
                            men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            agregarNuevoDetalle()
                            _asd = 1
                        Else
                            _asd = 0
                        End If
                    End If
                End If
                ' dr2 must be closed before the next line is read, because the outer reader dr is
                ' still open and the next iteration reopens dr2.
                dr2.Close()
                '-------FIN DE VERIFICACION DE STOCK---
                actualizarStock = sentFuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "") 'Funcion:Validar_Tabla

                TxtMoneda4.TextoSQL(dr.Item("PRECIOVENTABRUTO"))
                tasa = TxtMoneda4.Text
                ' A line with IVA above 0 puts price times quantity in TxtMoneda6 and zeroes
                ' TxtMoneda5; otherwise the amount goes to TxtMoneda5. Example: a price of 10000
                ' and a quantity of 2 puts 20000 in TxtMoneda6 when iva is 5.
                If dr.Item("iva") > 0 Then
                    totaliva = dr.Item("iva")
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(tasa * cantBase)
                Else
                    TxtMoneda5.TextoSQL(tasa * cantBase)
                    TxtMoneda6.Text = 0
                End If
                TextBox10.Tag = dr.Item("codmoneda")
                TxtMoneda18.TextoSQL(dr.Item("costoultimo"))
                TxtMoneda28.TextoSQL(dr.Item("costopromedio"))
                TxtMoneda19.TextoSQL(dr.Item("IVA"))
                TxtMoneda29.TextoSQL(dr.Item("DESC"))
                ' The stored DESC value fills both TxtMoneda29 and TxtMoneda21.
                TxtMoneda21.TextoSQL(dr.Item("DESC"))
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(dr.Item("PORCENCOMI"))
                ' DecimalCotizacionProducto and CotizacionMonedaProducto are called only after
                ' every control for this line is filled.
                DecimalCotizacionProducto() 'funcion para calculos
                CotizacionMonedaProducto()
                ' A line rejected by the stock check (_asd = 1) is skipped, so the reloaded sale
                ' can have fewer lines than the original.
                If _asd <> 1 Then
                    MakeDataSet(dr.Item("LINEAPEDIDO"))
                End If
                ' Entry fields are cleared after each line so the next stored line starts from
                ' blank controls.
                limpiarDetalle()
            End While
        Finally
            ' The reader is closed even if a line throws. An error from the read loop still
            ' propagates after this block, because the outer Try has no Catch.
            dr.Close()
            MakeDataStyle()

            Try
                ' When no line survived, the table styles are cleared and the grid is unbound
                ' rather than left bound to an empty table.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")

                    ' Se posiciona en la ultima fila, por defecto
                    Dim posi As Integer = detVentas.Rows.Count - 1
                    Dim triste As New DataGridCell(posi, 0)
                    dgDetalle.CurrentCell = triste
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try

        DeshabilitarBotones()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Leaving TextBox24 always sends focus to TextBox2, whatever key or click caused the focus
    ''' change.
    ''' </summary>
    Private Sub TextBox24_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.LostFocus
        TextBox2.Focus()
    End Sub

    Private Sub Ventas_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub Ventas_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus

    End Sub

    Private Sub btnRefrescarSaldoCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefrescarSaldoCliente.Click
        ' Reuses the client validation to reload the balance; TextBox2_Validated must accept
        ' Nothing for both arguments.
        TextBox2_Validated(Nothing, Nothing)
    End Sub


    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged

    End Sub

    Private Sub RadioButton5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton5.Validated

        Dim var As Integer
        Dim Suc As String
        Dim cod As String

        ' TextBox27 takes "001" or "002" from whichever radio button is checked. If neither is
        ' checked, it keeps its previous text.
        If RadioButton5.Checked = True Then
            cod = 17
            TextBox27.Text = "001"
        ElseIf RadioButton6.Checked = True Then
            cod = 18
            TextBox27.Text = "002"
        End If


        ' The duplicate check runs only while EstadoDetalle is 2. The first row whose codigo and
        ' SUC match the barcode and branch shows the message, clears the entry fields and ends the
        ' loop.
        For var = 1 To detVentas.Rows.Count
            Suc = detVentas.Rows(var - 1).Item("SUC")
            If detVentas.Rows(var - 1).Item("codigo") = TextBox9.Text And detVentas.Rows(var - 1).Item("SUC") = TextBox27.Text And RadioButton5.Checked = True And EstadoDetalle = 2 Then
                MsgBox("Este producto ya fue ingresado 2 veces.Para esta sucursal")
                TextBox9.Text = ""
                TextBox10.Text = ""
                TxtMoneda3.Text = ""
                TxtMoneda4.Text = ""
                TxtMoneda5.Text = ""
                TxtMoneda6.Text = ""
                TextBox9.Focus()
                Exit For
            ElseIf detVentas.Rows(var - 1).Item("codigo") = TextBox9.Text And Suc = TextBox27.Text And RadioButton6.Checked = True And EstadoDetalle = 2 Then
                MsgBox("Este producto ya fue ingresado 2 veces.Para esta sucursal")
                TextBox9.Text = ""
                TextBox10.Text = ""
                TxtMoneda3.Text = ""
                TxtMoneda4.Text = ""
                TxtMoneda5.Text = ""
                TxtMoneda6.Text = ""
                TextBox9.Focus()
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same branch assignment and duplicate check as RadioButton5_Validated, except that focus is
    ''' not sent back to TextBox9 after a duplicate.
    ''' </summary>
    Private Sub RadioButton6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton6.Validated
        Dim var As Integer
        Dim Suc As String
        Dim cod As String

        If RadioButton5.Checked = True Then
            cod = 17
            TextBox27.Text = "001"
        ElseIf RadioButton6.Checked = True Then
            cod = 18
            TextBox27.Text = "002"
        End If


        For var = 1 To detVentas.Rows.Count
            Suc = detVentas.Rows(var - 1).Item("SUC")
            If detVentas.Rows(var - 1).Item("codigo") = TextBox9.Text And detVentas.Rows(var - 1).Item("SUC") = TextBox27.Text And RadioButton5.Checked = True And EstadoDetalle = 2 Then
                MsgBox("Este producto ya fue ingresado 2 veces.Para esta sucursal")
                TextBox9.Text = ""
                TextBox10.Text = ""
                TxtMoneda3.Text = ""
                TxtMoneda4.Text = ""
                TxtMoneda5.Text = ""
                TxtMoneda6.Text = ""
                Exit For
            ElseIf detVentas.Rows(var - 1).Item("codigo") = TextBox9.Text And Suc = TextBox27.Text And RadioButton6.Checked = True And EstadoDetalle = 2 Then
                MsgBox("Este producto ya fue ingresado 2 veces.Para esta sucursal")
                TextBox9.Text = ""
                TextBox10.Text = ""
                TxtMoneda3.Text = ""
                TxtMoneda4.Text = ""
                TxtMoneda5.Text = ""
                TxtMoneda6.Text = ""
                Exit For
            End If
        Next
    End Sub

    Private Sub RadioButton5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter (13) moves straight to the barcode box so the user can continue entering products.
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub RadioButton6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Public Sub Buscar_Tabla2(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal Titulo_Buscador As String = "", Optional ByVal sentencia_where As String = "", Optional ByVal group_by As String = "", Optional ByVal having As String = "", Optional ByVal opCampo1 As String = "", Optional ByVal opCampo1Text As String = "", Optional ByVal opCampo2 As String = "", Optional ByVal opCampo2Text As String = "", Optional ByVal opCampo3 As String = "", Optional ByVal opCampo3Text As String = "", Optional ByVal opCampo4 As String = "", Optional ByVal opCampo4Text As String = "", Optional ByVal PrimerasPalabras As String = "")

        ' Opens the generic search dialog. Table and field names go through Principal's shared
        ' properties, and filters and optional columns go through the dialog's own properties.
        Dim bus As New BuscadoresGrilla

        ' Se inicializan las variables
        Campo_clave_tablas = 0 'recibe codigo de tabla
        ' The results are reset to 0 before the dialog opens, so a caller can detect a closed or
        ' cancelled search by Campo_clave_tablas still being 0.
        Campo_numero_tablas = 0 'recibe el codigo de busquedad
        Campo_descripcion_tablas = 0
        Campo1_clave = 0 'recibe codigo de tabla
        Campo2_clave = 0 'recibe codigo de tabla
        Campo3_clave = 0 'recibe codigo de tabla
        Campo4_clave = 0 'recibe codigo de tabla

        ' Se envian los parametros al formulario de Busqueda
        Principal.CodigoBus = nombre_campo_codigo 'parameter output caja
        Principal.NumCodigoBus = nombre_campo_numcodigo 'parameter output cajanumerica
        Principal.DescripcionBus = nombre_campo_descripcion 'parameter input desccripcion
        Principal.NombretablaBus = nombre_tabla
        bus.Titulo_Buscador = Titulo_Buscador
        bus.sentencia_where = sentencia_where
        bus.group_by = group_by
        bus.having = having
        bus.opCampo1 = opCampo1
        bus.opCampo2 = opCampo2
        bus.opCampo3 = opCampo3
        bus.opCampo4 = opCampo4
        bus.opCampo1Text = opCampo1Text
        bus.opCampo2Text = opCampo2Text
        bus.opCampo3Text = opCampo3Text
        bus.opCampo4Text = opCampo4Text
        bus.PrimerasPalabras = PrimerasPalabras
        bus.ShowDialog()

        ' Results are copied only on OK. Otherwise the zeroed values from above remain in place.
        If bus.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim p As parametros = bus.ResultadoBusqueda

            ' Se reciben los parametros del formulario de Busqueda
            Campo_clave_tablas = p.CodigoBuscar 'copia codigo de campo buscado y lo coloca en codigo table
            Campo_numero_tablas = p.NumeroBuscar 'copia numero de campo buscado y lo coloca en numeros de table
            Campo_descripcion_tablas = p.DescripcionBuscar
            Campo1_clave = p.Campo1
            Campo2_clave = p.Campo2
            Campo3_clave = p.Campo3
            Campo4_clave = p.Campo4
        End If

        ' The dialog is disposed only after ResultadoBusqueda has been read.
        bus.Dispose()

    End Sub

    Private Sub cmdenviarmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdenviarmail.Click
        Try
            ' The e-mail is sent only when ESTADOSET for this sale, compared in lower case, equals
            ' "aprobado". A non-numeric sale number becomes 0 through Val and CLng.
            If sentFuncion.Descripcion_Tabla("ESTADOSET", "VENTASDE", "CODVENTA = " & CLng(Val(TextBox1.Text)) & "-----------", 1, EmpCodigo).ToLower = "aprobado" Then
                Mensaje("Se esta enviando el correo...")
                ' The button is disabled while DocumentoAprobado runs and re-enabled on both
                ' success and failure, so the mail cannot be triggered twice at once.
                cmdenviarmail.Enabled = False
                Dim docDE As New FacturacionElectronica.VentaDE(EmpCodigo)
                ' The CDC value read with the same filter as the status is the value handed to
                ' DocumentoAprobado.
                docDE.DocumentoAprobado(sentFuncion.Descripcion_Tabla("CDC", "VENTASDE", "CODVENTA = " & CLng(Val(TextBox1.Text)) & "-----------", 1, EmpCodigo))
                cmdenviarmail.Enabled = True
            Else
                Mensaje("El comprobante aun no esta con un estadO APROBADO, intente enviarlo una vez que este aprobado")
            End If
        Catch ex As Exception
            cmdenviarmail.Enabled = True
            Mensaje(ex.Message)
        End Try
    End Sub

    Private Sub LinkLblFacturaDE_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLblFacturaDE.LinkClicked

        ' The electronic document window opens only when a sale number is shown.
        If TextBox1.Text <> "" Then
            Dim datosComp As New FacturacionElectronica.DatosComprobanteDE(Val(TextBox1.Text), VentaDE.getDatosTabla, UsuCodigo, EmpCodigo, NumSistemas)
            datosComp.ShowDialog()
            datosComp.Dispose()
        End If
    End Sub


    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub cmdRemision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemision.Click
        Dim todoentregado As Boolean = True
        Dim entregado As Long = 0
        Dim noentregado As Long = 0
        dr = sentVentas.drDetalleRemision2(TextBox1.Text, 0)
        If dr.HasRows Then
            While dr.Read
                If dr.Item("CANTIDADVENTA") = dr.Item("CANTIDADENTREGA") Then
                    entregado = entregado + 1
                Else
                    noentregado = noentregado + 1
                    todoentregado = False
                End If
            End While
            dr.Close()
        Else
            dr.Close()
            todoentregado = False
        End If

        If todoentregado = False Then
            Me.Remision()
        Else
            Mensaje("Este comprobante ya fue entregado en su totalidad")
        End If
    End Sub


    Public Sub verificarRemision()
        Dim entregado As Long = 0
        Dim noentregado As Long = 0
        dr = sentVentas2.drDetalleRemisiones18(TextBox1.Text, 0)
        While dr.Read
            If dr.Item("CANTIDADVENTA") = dr.Item("CANTIDADENTREGA") Then
                entregado = entregado + 1
            Else
                noentregado = noentregado + 1
                todoentregado = False
            End If
        End While
        dr.Close()
    End Sub

    Private Sub subirlineadet(ByVal lineadet As Long)
        ' With saving disabled, the sale cannot be edited, so the line is not loaded and focus
        ' goes to cmdNuevo.
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
        Else
            Try
                Dim var As Integer
                Linea = lineadet
                dgDetalle.Select(Linea)
                ' The grid row is selected before CargarLinea is called. When the barcode box is
                ' disabled, the barcode validation is then run directly.
                CargarLinea()
                If TextBox9.Enabled = False Then
                    TextBox9_Validated(Me, Nothing)
                End If


                ' Every row is visited without exiting, so the last row's Suc value sets
                ' TextBox27: "001" with tag 17 when it is True, otherwise "002" with tag 18.
                For var = 0 To detVentas.Rows.Count - 1

                    If detVentas.Rows(var).Item("Suc") = True Then
                        detVentas.Select(var)
                        TextBox27.Text = "001"
                        TextBox27.Tag = 17
                        RadioButton5.Text = "001"


                    Else
                        TextBox27.Text = "002"
                        TextBox27.Tag = 18
                        RadioButton5.Text = "002"

                    End If


                Next

            Catch
            Finally
                ' The empty Catch ignores any error while loading. Focus then goes to the discount
                ' box when the barcode is locked, and to the barcode box otherwise.
                If TextBox9.Enabled = False Then
                    TxtMoneda29.Focus()

                Else
                    TextBox9.Focus()
                End If
            End Try
        End If
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox28_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.TextChanged

    End Sub

    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Characters not found in StringCadena are turned into 0 and swallowed at the end. Enter
        ' and '*' are therefore handled only if StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else


            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If

            ' '*' (42) opens the payment-type search limited to the listed CODFORCOBRO codes for
            ' this company. A Campo_clave_tablas of 0 means the search was closed without a
            ' choice, so the box is left unchanged.
            If KeyAscii = 42 Then
                ' permite activar el buscador sin usar el codigo
                Buscar_Tabla_Ultimo("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Tipo Forma de Cobro", "/*CAJA = 1 AND*/ CODFORCOBRO in (1,3,2,7,9,10,11)/*CODFORCOBRO NOT IN (4,5,6,8)*/ AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then 'busfdor no ha sido cerrado por el aspa
                    TextBox28.Tag = Campo_clave_tablas
                    Label56.Text = Campo_descripcion_tablas
                    TextBox28.Text = Campo_numero_tablas
                End If
                e.Handled = True
            End If

        End If
        'sólo acepta numeros y punto decimal
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            TextBox2.Focus()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            TextBox18.Focus()
        End If
    End Sub

    Private Sub TextBox28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.Validated
        Dim Existe As Short
        ' Nothing is validated when saving is disabled. A TextBox13 of 1 skips both the required
        ' check and the cheque and blocked-client checks.
        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox13.Text <> 1 Then
            If TextBox28.Text.Trim = "" Then
                Mensaje("DEBE INDICAR LA FORMA DE PAGO DEL CLIENTE!!!")
                TextBox28.Focus()
                Exit Sub
            End If
        End If
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox28, Label56, "CODFORCOBRO", "TIPOFORMACOBRO", "DESFORCOBRO", "CAJA = 1 AND NUMFORCOBRO", EmpCodigo))
        If Not TextBox13.Text = 1 Then
            ' CHE, DIFER and ECHE are accepted only when the client's MANEJACHEQUE is 1; otherwise
            ' the code, tag and label are cleared and focus stays here.
            If TextBox28.Text = "CHE" Then
                Existe = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, "")
                If Existe <> 1 Then
                    Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                    TextBox28.Text = ""
                    TextBox28.Tag = 0
                    Label56.Text = ""
                    TextBox28.Focus()
                    Exit Sub
                End If
            ElseIf TextBox28.Text = "DIFER" Then
                Existe = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, "")
                If Existe <> 1 Then
                    Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                    TextBox28.Text = ""
                    TextBox28.Tag = 0
                    Label56.Text = ""
                    TextBox28.Focus()
                    Exit Sub
                End If
            ElseIf TextBox28.Text = "ECHE" Then
                Existe = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, "")
                If Existe <> 1 Then
                    Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                    TextBox28.Text = ""
                    TextBox28.Tag = 0
                    Label56.Text = ""
                    TextBox28.Focus()
                    Exit Sub
                End If
            End If
            ' ISNULL makes a client with no BLOQUEADO value count as not blocked. A blocked client
            ' may use only CHE, EFE or ECHE.
            bloqueado = sentFuncion.Validar_Tabla("ISNULL(BLOQUEADO,0)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, "")
            If bloqueado = 1 Then
                If TextBox28.Text <> "CHE" And TextBox28.Text <> "EFE" And TextBox28.Text <> "ECHE" Then
                    MsgBox("Este cliente solo puede pagar con Efectivo o cheque al dia", MsgBoxStyle.Information, "Cliente bloqueado")
                    TextBox28.Text = ""
                    TextBox28.Tag = 0
                    Label56.Text = ""
                    TextBox28.Focus()
                    Exit Sub
                End If
            End If

            Dim CantDetalleAcreditar As Short = 1

            ' For any payment other than CHE, EFE or ECHE, TxtMoneda17 is forced to 0 and, when
            ' there are lines, its validation is rerun; focus then moves on to TextBox7.
            If TextBox28.Text <> "CHE" And TextBox28.Text <> "EFE" And TextBox28.Text <> "ECHE" Then
                TxtMoneda17.Text = 0
                If detVentas.Rows.Count <> 0 Then
                    TxtMoneda17_Validated(Nothing, Nothing)

                End If
            Else
                CantDetalleAcreditar = 0
            End If

            ' Example: EFE with TxtMoneda17 editable and codpresuX 0 leaves CantDetalleAcreditar
            ' at 0, so the advance amount is reset to 0 and receives focus.
            If CantDetalleAcreditar = 0 And TxtMoneda17.ReadOnly = False And codpresuX = 0 Then 'habilita el acreditar saldo con anticipo

                TxtMoneda17.Text = 0
                TxtMoneda17.Focus()
            Else

                TextBox7.Focus()
            End If

        End If
    End Sub

    Private Sub TxtMoneda29_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda29.TextChanged

    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged

    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
    Private Sub TextBox24_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox24.TextChanged

    End Sub

    Private Sub Label35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label35.Click

    End Sub


    Private Sub Label36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label36.Click

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TxtMoneda17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda17.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub lblPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPedido.Click

    End Sub
End Class
End Namespace
