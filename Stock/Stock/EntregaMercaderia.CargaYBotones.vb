' Loads and drives a delivery form that records goods handed over against a sale. A sale's header
' is fetched into a dataset and bound to the header controls. Its lines are read one by one: each
' row is written into the entry controls, appended to an in-memory table by MakeDataSet, and the
' controls are cleared, so those controls serve as a staging buffer. Tables are attached to grids
' only when they hold rows. Button handlers call methods of the same class, and key handlers on
' the voucher and sale fields open searches on '*' and move focus on Enter.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class EntregaMercaderia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Voucher key passed to sentdetpc.Ultimo when TextBox3 is validated, to read the last number
    ''' issued for it.
    ''' </summary>
    Dim codcompro As Long

    ''' <summary>
    ''' Holds the CODENTREGA of the row being read in CargarDetalle; its value is kept in
    ''' textoEntrega for the remission-number lookup after the loop.
    ''' </summary>
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Receives the amount returned by Entrega_Ventas2 for the current product and sale, before it
    ''' becomes a detail line.
    ''' </summary>
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Grid of earlier deliveries, filled by CargarDetalleVenta from the DetEntregaVentas table.
    ''' </summary>
    Friend WithEvents dgDetEntregas As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' Quantity of the delivery row being staged in CargarDetalleVenta.
    ''' </summary>
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Delivery date of the row being staged in CargarDetalleVenta.
    ''' </summary>
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Delivery code of the row being staged in CargarDetalleVenta.
    ''' </summary>
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Its Tag is the third key passed to drTotalVentas.
    ''' </summary>
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Grid bound to the detEntregaDetVentas table built in CargarDetalle.
    ''' </summary>
    Friend WithEvents dgDetVentas As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' Shows the name of the user tied to the loaded delivery, set only when CargarDetalle runs
    ''' with TIPO 0.
    ''' </summary>
    Friend WithEvents Label49 As System.Windows.Forms.Label
    ''' <summary>
    ''' Warning showing how many products must leave the warehouse; shown only for branch code 17.
    ''' </summary>
    Friend WithEvents Label50 As System.Windows.Forms.Label

    ''' <summary>
    ''' Rebuilds the header bindings for the sale whose code is in TextBox1. Old bindings are
    ''' dropped first, because adding a second Text binding to a control that already has one
    ''' throws. The old dataset is released before a new one replaces it. For code fields, Text
    ''' binds to the visible number and Tag to the internal code, so later lookups read the Tag.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long, ByVal TIPO As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' Val stops at the first non-numeric character and gives 0 for an empty box, so a blank
        ' TextBox1 loads the sale with code 0 rather than failing.
        dsMoverVentas = sentEntregaMercaderia.DsRecorrerDescripcion2(CLng(Val(TextBox1.Text.Trim())), Principal.EmpCodigo)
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
        ' The detail lines load only after the header, because CargarDetalle falls back to
        ' TextBox17 when a row has no branch number.
        CargarDetalle(TIPO)
    End Sub

    ''' <summary>
    ''' Copies detEntrega into detEntregaCopy in branch order and renumbers Lin from 1. With three
    ''' lines whose CodSucursal values are 5, 2 and 5, the copy holds the branch-2 line as Lin 1 and
    ''' the two branch-5 lines as Lin 2 and 3.
    ''' </summary>
    Private Sub MakeDataSetCopy()
        ' Clearing first makes each new row's index equal to Lin - 1, which the assignments below
        ' rely on.
        detEntregaCopy.Rows.Clear()
        Dim vista As DataView = detEntrega.DefaultView
        ' Sorting vista also sorts detEntrega.DefaultView, because they are the same view object;
        ' the loop reads through DefaultView in that order.
        vista.Sort = "CodSucursal"
        For i As Integer = 0 To detEntrega.DefaultView.Count - 1
            Dim fila As DataRow
            Dim lin As Integer = detEntregaCopy.Rows.Count + 1
            fila = detEntregaCopy.NewRow()
            fila("Lin") = lin
            detEntregaCopy.Rows.Add(fila)
            detEntregaCopy.Rows(lin - 1)("CodProducto") = detEntrega.DefaultView(i)("CodProducto")
            detEntregaCopy.Rows(lin - 1)("Codigo") = detEntrega.DefaultView(i)("Codigo")
            detEntregaCopy.Rows(lin - 1)("Descripcion") = detEntrega.DefaultView(i)("Descripcion")
            detEntregaCopy.Rows(lin - 1)("Cantidad") = detEntrega.DefaultView(i)("Cantidad")
            detEntregaCopy.Rows(lin - 1)("Saldo") = detEntrega.DefaultView(i)("Saldo")
            detEntregaCopy.Rows(lin - 1)("CostoUltimo") = detEntrega.DefaultView(i)("CostoUltimo")
            detEntregaCopy.Rows(lin - 1)("CostoPromedio") = detEntrega.DefaultView(i)("CostoPromedio")
            detEntregaCopy.Rows(lin - 1)("Total") = detEntrega.DefaultView(i)("Total")
            detEntregaCopy.Rows(lin - 1)("CodProducto") = detEntrega.DefaultView(i)("CodProducto")
            detEntregaCopy.Rows(lin - 1)("Lote") = detEntrega.DefaultView(i)("Lote")
            detEntregaCopy.Rows(lin - 1)("vencimiento") = detEntrega.DefaultView(i)("vencimiento")
            detEntregaCopy.Rows(lin - 1)("ManejaVenc") = detEntrega.DefaultView(i)("ManejaVenc")
        Next
    End Sub

    ''' <summary>
    ''' Reads the sale lines for the sale in TextBox1 and the given TIPO into new tables, then binds
    ''' the two detail grids. The tables are rebuilt on a fresh DataSet each call, so earlier lines
    ''' are discarded.
    ''' </summary>
    Public Sub CargarDetalle(ByVal TIPO As Long)
        limpiarDetalle()
        myDataSet = New DataSet
        dr = sentEntregaMercaderia.drDetalleVentas3(CLng(Val(TextBox1.Text)), TIPO)
        MakeTable()
        MakeTableDetVenta()
        Dim codUsuario As Integer
        Dim textoEntrega As String
        Dim fechaEntrega As String
        Dim codVenta As String
        Dim contador As Integer = 0
        Try
            ' Each row passes through the entry controls: they are filled, MakeDataSet turns them
            ' into a line, and limpiarDetalle empties them. An error here skips the remaining
            ' rows; the Finally block still runs, and then the exception propagates.
            While dr.Read()
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TextBox12.Text = dr.Item("CODENTREGA")
                textoEntrega = TextBox12.Text
                fechaEntrega = dr.Item("FECHAENTREGA")
                codVenta = dr.Item("CODVENTA")
                codUsuario = dr.Item("CODUSUARIO")
                ' Resolves the product's internal code from its barcode, because Entrega_Ventas2
                ' is keyed by product code, not barcode.
                Dim codProducto As String = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
                TxtMoneda2.Text = sentEntregaMercaderia.Entrega_Ventas2(CLng(codProducto), CLng(TextBox1.Text))
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda3.Text = dr.Item("CANTIDADVENTA")
                TxtMoneda4.Text = dr.Item("CANTIDADENTREGADA")
                TextBox8.Text = dr.Item("NROSUCURSAL")
                ' An empty branch number on a row falls back to the header's branch.
                If TextBox8.Text = "" Then TextBox8.Text = TextBox17.Text
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                MakeDataSet()
                contador += 1
                limpiarDetalle()
            End While
        Finally
            dr.Close()
            ' codUsuario, textoEntrega and fechaEntrega keep the values of the last row read. With
            ' no rows, codUsuario stays 0 and the delivery header is not filled.
            If TIPO = 0 And codUsuario <> 0 Then
                Label49.Text = sentFuncion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", codUsuario, Principal.EmpCodigo, True)
                TextBox29.Text = sentFuncion.Descripcion_Tabla("ISNULL(NUMREMISION, '')", "VENTASENTREGA", "CODENTREGA", textoEntrega, Principal.EmpCodigo, True)
                TextBox30.Text = fechaEntrega
                TextBox35.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, Principal.EmpCodigo, True)
                Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, Principal.EmpCodigo, True)
            End If
            MakeDataStyle()
            MakeDataStyleDetVentas()
            Try
                ' An empty table is not bound. The grid's styles and source are cleared instead,
                ' so lines from a previous sale do not remain visible.
                If detEntrega.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detEntrega")
                    ' contador counts the rows read. For example, 4 rows at branch 17 show
                    ' "...RETIRADOS DEL DEPOSITO: 4".
                    If contador > 0 Then
                        If Principal.SucCodigo = 17 Then
                            Dim total As String = contador
                            Label50.Text = "ATENCIÓN TOTAL DE PRODUCTOS A SER RETIRADOS DEL DEPOSITO: " & total
                            Label50.Font = New Font("Microsoft Sans Serif", 14.0F, FontStyle.Bold)
                            Label50.ForeColor = Color.IndianRed
                            Label50.TextAlign = ContentAlignment.MiddleCenter
                            Label50.Visible = True
                        End If
                    End If
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
                If detEntregaDetVentas.Rows.Count <> 0 Then
                    dgDetVentas.DataSource = myDataSet.tables("detEntregaDetVentas")
                Else
                    dgDetVentas.TableStyles.Clear()
                    dgDetVentas.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Lists the deliveries already made for the sale in TextBox1, using the company and
    ''' TextBox25's Tag as further keys. Each row is staged in the delivery controls and added by
    ''' MakeDataSetDetVenta.
    ''' </summary>
    Public Sub CargarDetalleVenta()
        limpiarDetalleEnt()
        myDataSet = New DataSet
        dr = sentEntregaMercaderia.drTotalVentas(Principal.EmpCodigo, CLng(TextBox1.Text), CLng(TextBox25.Tag))
        MakeTableDetEntregas()
        Try
            Dim cantidad As String
            While dr.Read()
                TextBox28.Text = dr.Item("CODENTREGA")
                ' TextBox17 takes the branch description and its Tag the branch code. These
                ' overwrite the header branch number bound by AsignarDataBindsBuscar.
                TextBox17.Text = dr.Item("DESSUCURSAL")
                TextBox17.Tag = dr.Item("CODSUCURSAL")
                TextBox26.Text = dr.Item("FECHAENTREGA")
                cantidad = dr.Item("CANTIDAD")
                ' The quantity's decimal point becomes a comma before it reaches the currency box.
                ' For example, "12.5" becomes "12,5".
                TxtMoneda9.Text = cantidad.Replace(".", ",")
                MakeDataSetDetVenta()
                limpiarDetalleEntrega()
            End While
        Finally
            dr.Close()
            MakeDataStyleDetEntrega()
            Try
                If DetEntregaVentas.Rows.Count <> 0 Then
                    dgDetEntregas.DataSource = myDataSet.tables("DetEntregaVentas")
                Else
                    dgDetEntregas.TableStyles.Clear()
                    dgDetEntregas.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Carries no Handles clause here. After EntregaTotal, it takes the highest CODVENTA in
    ''' VentasEntrega and shows that sale's voucher type in TextBox3 and Label20.
    ''' </summary>
    Private Sub cmdTotal_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        EntregaTotal()
        Dim codVenta As Long = sentFuncion.Maximo("CODVENTA", "VentasEntrega")
        ' The Tag gets the voucher code, and the number and description are looked up from it.
        TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", codVenta, Principal.EmpCodigo, True)
        TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo, True)
        Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo, True)
        TextBox3.Focus()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    ''' <summary>
    ''' Hides Panel2 and clears RadioButton1 before deleting, so the form does not keep that option
    ''' selected after the record is gone.
    ''' </summary>
    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Panel2.Visible = False
        RadioButton1.Checked = False
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' Writes "linea" into txtFocus and focuses it. Code reacting to txtFocus receiving focus can
    ''' tell from the text which action was requested.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Volcar1 and Volcar2 swap visibility as a hover effect: hovering shows Volcar2, and leaving
    ''' it restores Volcar1. Only Volcar2 reacts to clicks.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' The four detail entry controls call MoverLinea with True on focus and False on leaving,
    ''' passing themselves as sender.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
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

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Filters keys for the voucher field. Characters absent from Principal.StringCadena are
    ''' discarded, Enter moves to the sale number, and '*' opens a voucher-type search.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' A discarded key is set to 0. A '*' not present in StringCadena therefore never reaches
        ' the search check below.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 means the search was closed without a choice, so the current values are
            ' kept.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
            End If
            KeyAscii = 0
        End If

        ' Every key reduced to 0 is marked handled so it does not reach the text box.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' On Enter, moves to TextBox35. On '*', reloads the detail lines with TIPO 0, since TIPO is
    ''' never assigned, and opens a search over open sales (ESTADO 0) of the company. The results
    ''' show the sale date in dd/mm/yyyy form (style 103), voucher type, client surname, RUC and
    ''' cédula.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox35.Focus()
        End If

        Dim TIPO As Long

        If KeyAscii = 42 Then
            CargarDetalle(TIPO)
            Dim dsVentas As DataSet = New DataSet

            MdBuscador.Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE",
                                           "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta",
                                           "V.ESTADO =0 " & " AND V.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante",
                                           "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(C.NUMCEDULA,'')", "Cédula")

            ' These lookups use the codes already held in the controls' Tag values. A client with
            ' a RUC is shown by RUC; otherwise the cédula is shown, and the name is found by that
            ' same identifier.
            Dim valor As Object = sentFuncion.Descripcion_Tabla("ISNULL(RUC,'')", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo, True)
            If Not valor = "" Then
                TextBox2.Text = CStr(valor)
                Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(NOMBRE+APELLIDO))", "CLIENTES", "RTRIM(RUC)", TextBox2.Text, Principal.EmpCodigo, True)
            Else
                TextBox2.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMCEDULA)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo, True)
                Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(NOMBRE+APELLIDO))", "CLIENTES", "RTRIM(NUMCEDULA)", TextBox2.Text, Principal.EmpCodigo, True)
            End If

            TextBox3.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMTIPOCOMPRO)", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo, True)
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo, True)

            TextBox7.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMVENDEDOR)", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, Principal.EmpCodigo, True)
            Label29.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESVENDEDOR)", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, Principal.EmpCodigo, True)
            TextBox6.Text = sentFuncion.Descripcion_Tabla("RTRIM(DIRECCION)", "CLIENTES", "CODCLIENTE", TextBox6.Tag, Principal.EmpCodigo, True)
            TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox17.Tag, Principal.EmpCodigo, True)
            Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo, True)

            TextBox35.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, Principal.EmpCodigo, True)
            ' The delivery voucher is forced to number 21. Its description is reloaded only when
            ' the number had to be changed.
            If Not TextBox35.Text = 21 Then
                TextBox35.Text = 21
                Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, Principal.EmpCodigo, True)
            End If

            ' When a sale was picked, its code goes to the Tag and its date to TextBox5. The
            ' visible number is then replaced by the trimmed NUMVENTA read back from VENTAS.
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                TextBox5.Text = MdBuscador.Campo_descripcion_tablas
                TextBox4.Text = sentFuncion.Descripcion_Tabla("RTRIM(NUMVENTA)", "VENTAS", "CODVENTA", TextBox4.Tag, Principal.EmpCodigo, True)
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

#Region "OCULTAR09"

    ''' <summary>
    ''' Checks the voucher type through validacion_codigo_tabla_dependiente and reports its message.
    ''' It then proposes the next document number by reading the last one for codcompro, this
    ''' machine's IP, the company and the branch.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim aux As String

        aux = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo)
        Mensaje(aux)

        If TextBox3.Text.Length > 0 Then
            If Not TextBox3.Tag = 0 Then
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo)
                ' An empty description for a valid code is treated as a voucher with no number
                ' range. The field is reset and focus returns so the user must pick another.
                If Label20.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
            End If
        End If
        Try
            TextBox4.Text = ""
            dr = sentdetpc.Ultimo(codcompro, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
            Try
                While dr.Read()
                    ' Next number is the stored last one plus 1; for example, a last number of 120
                    ' proposes 121. The printer name is stored globally on each row read.
                    numero = dr.Item("ultimo") + 1
                    Principal.nomImpresora = dr.Item("impresora")
                    ' The number is written only while the save button reads "&Grabar". In other
                    ' modes, TextBox4 stays blank after being cleared above.
                    If cmdGrabar.Text = "&Grabar" Then
                        TextBox4.Text = numero
                    End If
                End While
            Catch
            Finally
                dr.Close()
            End Try
        Catch
        End Try
    End Sub

#End Region

#Region "OCULTAR10"

    ''' <summary>
    ''' Enter in the sold-quantity box moves focus to TxtMoneda2. All other keys pass through
    ''' unchanged.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up moves from the delivered quantity back to the sold quantity. Down keeps focus on the same
    ''' box.
    ''' </summary>
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select

    End Sub

#End Region
End Class
End Namespace
