' Saves, cancels, deletes and browses order records on this form. Grabar checks the header fields
' and then inserts or updates through sentPedidos, depending on the caption of cmdGrabar. The
' navigation methods call VerificarDatos, which re-queries the code list dtCodigo only while
' CargarDatos is True. They then move the BindingContext position and call AsignarDataBinds, which
' briefly binds the controls to that order's dtDescripcion row, copies the values out, removes the
' bindings and loads the detail lines. Saving, cancelling and deleting set CargarDatos to True so
' the next refresh re-reads the list. HabilitarBotones and DeshabilitarBotones switch the buttons
' between browsing and editing.
Imports Stock.Funcion
Imports System.Data
Imports Stock.sentPedidos
Imports Stock.SentConfiguracion
Imports Stock.Ventas
Imports Stock.SentFichaClie
Imports System.Data.OleDb
Namespace Stock
Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()
        ' A Tag of 0 means no client code has been chosen. The checks run in order, and the first
        ' one that fails shows a message, focuses its field and leaves without saving.
        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese Cliente")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox6.Tag = 0 Then
            Mensaje("Ingrese Moneda")
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese Cotización")
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese Cotización")
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0")
            TxtMoneda2.Focus()
            Exit Sub
        End If
        ' An order with no rows in dtDetalle is refused before anything is sent to the database.
        If dtDetalle.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Exit Sub
        End If
        If TextBox21.Tag = 0 Then
            Mensaje("No existe Lista de Precio")
            TextBox21.Focus()
            Exit Sub
        End If
        ' The "&Grabar" caption marks a new record. Only in that case is the typed NUMPEDIDO
        ' looked up in PEDIDO, filtered by company and by the voucher code in TextBox3.Tag. If the
        ' lookup returns the same number, the voucher already exists.
        If Me.cmdGrabar.Text = "&Grabar" Then
            If funcion.Descripcion_Tabla("NUMPEDIDO", "PEDIDO", "NUMPEDIDO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag) = TextBox4.Text Then
                Mensaje("Comprobante ya Existe")
                Exit Sub
            End If
        End If
        ' Payment mode is stored as 0 when RadioButton1 is checked and 1 otherwise;
        ' AsignarDataBinds maps MODALIDADPAGO back to the buttons the same way.
        If (RadioButton1.Checked) Then
            modalidad = 0
        Else
            modalidad = 1
        End If
        If Me.cmdGrabar.Text = "&Grabar" Then
            ' Insertar returns the new CODPEDIDO, which is written into TextBox1; a result of 0 is
            ' treated as a failed insert. The literal after TextBox7.Tag is 1 here but 0 in the
            ' Modificar call below.
            TextBox1.Text = sentPedidos.Insertar(CLng(TextBox6.Tag), UsuCodigo, _
                                                   EmpCodigo, TextBox17.Tag, _
                                                   TextBox2.Tag, TextBox3.Tag, _
                                                   TextBox4.Text, CDate(Fecha1.FechaCadena), _
                                   TxtMoneda1.TxtMonedaBase, _
                                   TxtMoneda2.TxtMonedaBase, _
                                   TxtMoneda7.Tag, _
                                   TxtMoneda8.Tag, _
                                   TxtMoneda11.Tag, _
                                   TxtMoneda10.TxtMonedaBase, 0, TextBox7.Tag, 1, _
                                   TextBox11.Text, dtDetalle, IpMaquina, tipoprecio, TextBox18.Text, IpMaquina2, TextBox24.Tag, TextBox21.Tag, TextBox17.Text, 0, modalidad)
            If CDbl(TextBox1.Text) = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")

                Exit Sub
            End If
            ' The number actually stored is re-read by the new code. If 100 was typed but the row
            ' holds 101, the message reports 101 instead of the plain success text.
            Dim numComp As String = funcion.Descripcion_Tabla("NUMPEDIDO", "PEDIDO", "CODPEDIDO", TextBox1.Text, EmpCodigo)
            If Not numComp = TextBox4.Text Then
                Mensaje("Registro grabado con Numero de Comprobante: " & numComp)
            Else
                Mensaje("Registro grabado correctamente")
            End If

        End If
        ' The "&GrabarMod." caption selects an update of the order whose code is in TextBox1;
        ' Modificar returns True on success.
        If Me.cmdGrabar.Text = "&GrabarMod." Then
            If sentPedidos.Modificar(Val(TextBox1.Text), CLng(TextBox6.Tag), _
                                    UsuCodigo, EmpCodigo, _
                                    TextBox17.Tag, _
                                    TextBox2.Tag, TextBox3.Tag, _
                                    TextBox4.Text, CDate(Fecha1.FechaCadena), _
                                    TxtMoneda1.TxtMonedaBase, _
                                    TxtMoneda2.TxtMonedaBase, _
                                    TxtMoneda7.Tag, _
                                    TxtMoneda8.Tag, _
                                    TxtMoneda11.Tag, _
                                    TxtMoneda10.TxtMonedaBase, 0, _
                                    TextBox7.Tag, 0, _
                                    TextBox11.Text, dtDetalle, IpMaquina, tipoprecio, _
                                    TextBox18.Text, IpMaquina2, TextBox24.Tag, TextBox21.Tag, TextBox17.Text, 0, modalidad) Then

                Mensaje("Registro grabado correctamente")
            Else
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If
        End If
        ' After a save the form returns to browsing, and CargarDatos is set so the next
        ' VerificarDatos re-queries dtCodigo. Nuevo is called last.
        HabilitarBotones()

        Me.cmdNuevo.Focus()
        CargarDatos = True
        TextBox3.ReadOnly = False
        TextBox2.ReadOnly = False
        Nuevo()
    End Sub

    Private Sub Cancelar()
        ' Answering No leaves the form exactly as it was.
        If MsgBox("¿Desea cancelar la operación actual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pedidos") = MsgBoxResult.No Then
            Exit Sub
        End If
        TextBox3.ReadOnly = False
        limpiar()
        HabilitarBotones()
        ' CargarDatos is set before VerificarDatos so the list is re-queried right away and the
        ' first record is shown again after limpiar.
        CargarDatos = True
        VerificarDatos()
        Me.cmdNuevo.Focus()
    End Sub

    Private Sub Eliminar()
        ' TextBox1 holds CODPEDIDO; an empty or zero value means no record is loaded, so there is
        ' nothing to delete.
        If Val(TextBox1.Text) = 0 Then
            Exit Sub
        End If
        ' Deletion is refused if the order appears in ACOPIODETALLE (this check is not filtered by
        ' company) or in VENTAS for the current company. Both checks treat a result above zero as
        ' a match.
        If funcion.Validar_Tabla_Sin_Empresa("CODACOPIO", "ACOPIODETALLE", "CODPEDIDO", Val(TextBox1.Text)) > 0 Then
            Mensaje("Este pedido ya ingresó a un Acopio, no se puede eliminar...")
            Exit Sub
        End If

        If funcion.Validar_Tabla("CODVENTA", "VENTAS", "CODPEDIDO", Val(TextBox1.Text), EmpCodigo) > 0 Then
            Mensaje("Este pedido ya fue facturado")
            Exit Sub
        End If
        If MsgBox("¿Desea eliminar el comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pedidos") = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Eliminar receives the header values and the detail table and returns True on success. On
        ' success the form is cleared and the code list is reloaded.
        If sentPedidos.Eliminar(Val(TextBox1.Text), _
                    TextBox17.Tag, _
                    dtDetalle, _
                    UsuCodigo, EmpCodigo, TextBox4.Text, _
                    TextBox3.Tag, CLng(TextBox6.Tag), _
                    CLng(TextBox2.Tag), _
                    TxtMoneda12.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, _
                    TxtMoneda2.TxtMonedaBase, Fecha1.FechaCadena) = True Then
            Mensaje("Registro eliminado correctamente")
            limpiar()
            CargarDatos = True
            VerificarDatos()
        Else
            Mensaje("El registro no se ha eliminado")

        End If
        Me.cmdNuevo.Focus()
    End Sub

    Public Sub Primero()
        ' Each navigation method resets EstadoDetalle, refreshes the list if needed, moves the
        ' position on the BindingContext of dtCodigo, and rebinds so TextBox1 picks up the code at
        ' the new position.
        EstadoDetalle = 0
        VerificarDatos()

        Me.BindingContext(dtCodigo).Position = 0

        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()

        ' The CurrencyManager clamps Position to the valid range, so Siguiente on the last row and
        ' Anterior on the first row leave the position unchanged.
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

        ' With 5 rows the position becomes 4, the last index.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1

        AsignarDataBinds()
    End Sub


    Public Sub VerificarDatos()
        ' Re-queries only when flagged, so plain navigation reuses the loaded list. The list comes
        ' from RecorrerCodigo for the current company and branch.
        If CargarDatos = True Then

            dtCodigo.Clear()

            dtCodigo = sentPedidos.RecorrerCodigo(EmpCodigo, SucCodigo)
            AsignarDataBinds()

            CargarDatos = False
        End If
    End Sub

    Private Sub AsignarDataBinds()
        ' With no orders nothing is bound, and the controls keep whatever they currently show.
        If dtCodigo.Rows.Count = 0 Then
            Exit Sub
        End If
        ' Existing bindings are removed first, because adding a second binding to the same
        ' property of a control raises an exception.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()


        ' TextBox1 is the only control bound to dtCodigo, so its Text follows the current
        ' position. That code is read immediately to fetch the full order row into dtDescripcion.
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODPEDIDO"))
        dtDescripcion.Clear()
        dtDescripcion = sentPedidos.RecorrerDescripcion(Val(TextBox1.Text), SucCodigo)

        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPEDIDO"))

        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAPEDIDO"))


        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))

        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        ' DecimalMoneda and DecimalCotizacion run after the currency is bound and before the
        ' exchange-rate fields are bound.
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))


        TextBox21.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLISTA"))
        TextBox21.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLISTA"))
        Label39.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLISTA"))

        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOPEDIDO"))

        GroupBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))

        ' MODALIDADPAGO 0 checks RadioButton1, and any other value checks RadioButton2.
        If Val(GroupBox4.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True

        End If
        Label50.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        Label7.DataBindings.Add(New Binding("Tag", dtDescripcion, "ESTADO"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "VENTA"))
        ' VENTA is empty for an order that has no sale. Otherwise the label shows "FACTURADO EN "
        ' followed by that value and is widened from 216 to 500.
        If Label7.Text = "" Then
            Label7.Text = ""
            Label7.Width = 216
        Else
            Label7.Text = "FACTURADO EN " & Label7.Text
            Label7.Width = 500
        End If

        ' The bindings are dropped right after reading, so the controls keep the values as plain
        ' text and later edits do not write back into dtDescripcion. Each amount is then passed
        ' through CDec to TextoSQL, which requires every value to be numeric text.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))
        TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
        TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
        TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
        TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))
        ' The detail lines are loaded last, once the header fields hold the current order.
        CargarDetalle()

    End Sub

    ''' <summary>
    ''' Follows the same steps as AsignarDataBinds but neither clears existing bindings nor rebinds
    ''' TextBox1. It therefore uses the CODPEDIDO already in TextBox1, and the controls must have no
    ''' bindings when it is called.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()
        If dtCodigo.Rows.Count = 0 Then
            Exit Sub
        End If

        dtDescripcion.Clear()
        dtDescripcion = sentPedidos.RecorrerDescripcion(Val(TextBox1.Text), SucCodigo)


        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPEDIDO"))

        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAPEDIDO"))


        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))

        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))


        TextBox21.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLISTA"))
        TextBox21.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLISTA"))
        Label39.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLISTA"))

        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOPEDIDO"))

        GroupBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))

        If Val(GroupBox4.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True

        End If
        Label50.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        Label7.DataBindings.Add(New Binding("Tag", dtDescripcion, "ESTADO"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "VENTA"))
        If Label7.Text = "" Then
            Label7.Text = ""
            Label7.Width = 216
        Else
            Label7.Text = "FACTURADO EN " & Label7.Text
            Label7.Width = 500
        End If

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))
        TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
        TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
        TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
        TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))
        CargarDetalle()

    End Sub


    ''' <summary>
    ''' Browsing state: the record and navigation buttons are enabled, Grabar and Cancelar are
    ''' disabled, and the Volcar and Borrar controls are hidden. DeshabilitarBotones sets every one
    ''' of these to the opposite value.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True

        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False

        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False

        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' Predeterminado returns a DataSet, and the binding paths "Table.x" read its table named
    ''' Table. codmoneda is copied from the Tag after binding and before MonedaCotizacion runs.
    ''' Unlike AsignarDataBinds, these bindings are left in place.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()

            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            MonedaCotizacion()
        Catch
            MsgBox("No existe moneda predeterminada")
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Each button handler only delegates to the matching method, so the behaviour lives in those
    ''' methods.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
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

    ''' <summary>
    ''' Writes the marker "linea" into txtFocus before moving focus to it.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
End Class
End Namespace
