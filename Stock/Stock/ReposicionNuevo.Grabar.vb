' Saves, cancels, deletes, navigates and searches replenishment orders (ORDENREPOSICION) on the
' ReposicionNuevo form, and fills its controls from the selected order. Grabar validates the
' header, then inserts or modifies through the JalvoTec object depending on the caption of
' cmdGrabar, and finally prints the positive, negative and detail vouchers. Navigation moves the
' position of dtCodigo, the list of order codes, and AsignarDataBinds reloads dtDescripcion for
' whichever code TextBox8 then shows. The CargarDatos flag tells VerificarDatos when dtCodigo must
' be reloaded, so every save, cancel, delete or search sets it to True.
Imports Reportes
Imports JalvoTec
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class ReposicionNuevo
    Inherits System.Windows.Forms.Form
    'DataTable

#Region "Funciones/Procedimientos"

    ''' <summary>
    ''' Checks run in order and stop at the first failure, moving focus to the offending control. A
    ''' cotization such as "abc" is not empty, but Val gives 0 for it, so it is rejected by the
    ''' second check on that field. Only detReposicionPos is checked for detail lines.
    ''' </summary>
    Private Sub Grabar()

        If Me.TextBox2.Text = "" Then
            Mensaje("Ingrese Sucursal Destino", WinPopup1)
            Me.TextBox2.Focus()
        ElseIf Me.TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            Me.TextBox3.Focus()
        ElseIf Me.TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            Me.TextBox4.Focus()
        ElseIf Me.Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha", WinPopup1)
            Me.Fecha1.Focus()
        ElseIf Me.TextBox5.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            Me.TextBox5.Focus()
        ElseIf Me.TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            Me.TxtMoneda1.Focus()
        ElseIf Val(Me.TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            Me.TxtMoneda1.Focus()
        ElseIf Me.TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            Me.TxtMoneda2.Focus()
        ElseIf Val(Me.TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            Me.TxtMoneda2.Focus()
        ElseIf Me.detReposicionPos.Rows.Count = 0 Then
            Mensaje("El comprobante número " & Me.TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            Me.TextBox6.Focus()
        Else
            ' The caption of cmdGrabar selects the mode: "&Grabar" inserts a new order, and any
            ' other caption modifies the order whose code is in TextBox8.
            If Me.cmdGrabar.Text = "&Grabar" Then
                ' The insert receives the four detail tables (positive, negative, per-branch and
                ' per-branch due dates). Its result is the new CODREPOSICION, which is stored in
                ' TextBox8 for the steps that follow.
                Me.TextBox8.Text = Me.JalvoTec.InsertarReposicion(Me.TextBox2.Tag, Me.TextBox3.Tag, Me.TextBox4.Text, _
                Me.Fecha1.FechaCadena, Me.TextBox5.Tag, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, EmpCodigo, UsuCodigo, Me.detReposicionPos, Me.detReposicionNeg, Me.detReposicionDetSucursal, Me.detReposicionDetSucursalVenc, IpMaquina, Me.TxtMoneda6.TxtMonedaBase, Me.TextBox9.Text.Trim, Me.Fecha2.FechaCadena, Me.Fecha4.FechaCadena, Me.TextBox12.Text, Me.TextBox10.Text, Me.TextBox11.Text, Me.TextBox13.Tag, CType(Me.tipoProveedor, Long), Me.condicionesVentas)

                ' A returned code of 0 means nothing was saved; leaving here skips the refresh and
                ' printing below.
                If Me.TextBox8.Text = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                    Exit Sub
                Else
                    Me.ActualizarTransferibles()
                    ' The saved number is read back from the database because it can differ from
                    ' the one typed. For example, if 15 was entered and the order was stored as
                    ' 16, TextBox4 is changed to 16 and the message reports that number.
                    Me.TextBox4.Tag = funcion.Descripcion_Tabla("NUMREPOSICION", "ORDENREPOSICION", "CODREPOSICION", Me.TextBox8.Text, EmpCodigo)
                    If Me.TextBox4.Text <> Me.TextBox4.Tag Then
                        Me.TextBox4.Text = Me.TextBox4.Tag
                        Mensaje("Registro grabado con Numero " & Me.TextBox4.Text, WinPopup1)
                    Else
                        Mensaje("Registro grabado correctamente", WinPopup1)
                    End If
                End If
            Else
                ' Modification sends only the combined detReposicion table, not the separate
                ' positive and negative tables used on insert.
                If Me.JalvoTec.ModificarReposicion(Me.TextBox8.Text, Me.TextBox5.Tag, UsuCodigo, EmpCodigo, Me.TextBox1.Tag, Me.TextBox2.Tag, Me.TextBox3.Tag, Me.TextBox4.Text, Me.Fecha1.FechaCadena, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.TxtMoneda6.TxtMonedaBase, Me.detReposicion, Me.TextBox9.Text.Trim) = False Then
                    Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                    Exit Sub
                Else
                    Mensaje("Registro modificado correctamente", WinPopup1)
                End If
            End If
            Me.HabilitarBotones()
            Me.cmdNuevo.Focus()
            ' Forces VerificarDatos to reload the list of codes on the next navigation, so a newly
            ' inserted order is included.
            Me.CargarDatos = True
            ' After a modification the caption goes back to insert mode. After an insert the form
            ' is refilled from the database for the new code.
            If Me.cmdGrabar.Text = "&Grabar Mod." Then
                Me.cmdGrabar.Text = "&Grabar"
            Else
                Me.AsignarDataBindsBuscar(Me.TextBox8.Text)
            End If

            ' Printing happens only after a successful save or modification, because both failure
            ' branches exit earlier.
            Me.ImprimirComprobantePos()
            Me.ImprimirComprobanteNeg()

            Me.Imprimir_DetReposicion()

        End If

    End Sub

    ''' <summary>
    ''' Runs only after an insert, using the new code in TextBox8. The update call and its message
    ''' happen only when the lookup returns at least one row, so an order with no rows from it shows
    ''' no extra message.
    ''' </summary>
    Private Sub ActualizarTransferibles()
        Me.detTransferibles.Rows.Clear()
        Me.detTransferibles = JalvoTec.DsProductosNoTransferibles(Val(Me.TextBox8.Text))

        If Me.detTransferibles.Rows.Count > 0 Then
            If Me.JalvoTec.ActualizarTransferibles(Me.TextBox8.Text, Me.detTransferibles) = False Then
                Mensaje("No se pudieron actualizar los productos no transferibles", WinPopup1)
            Else
                Mensaje("Modificado correctamente", WinPopup1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Nothing changes if the user answers No. On Yes the form is cleared and CargarDatos is set so
    ''' VerificarDatos reloads the code list at once.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ORDEN REPOSICION") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Me.Limpiar()
            Me.HabilitarBotones()
            Me.CargarDatos = True
            Me.VerificarDatos()
            Me.cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A code of 0 or a non-numeric code means no order is loaded, so there is nothing to delete.
    ''' </summary>
    Private Sub Eliminar()
        If Val(Me.TextBox8.Text) = 0 Then Exit Sub

        ' Deletion is refused when the highest CODORDENCOMPRA among this order's detail rows is
        ' above 0, that is, when a detail line is already tied to a purchase order.
        If funcion.Maximo("CODORDENCOMPRA", "ORDENREPOSICIONDETALLE WHERE CODREPOSICION = " & CLng(Val(Me.TextBox8.Text.Trim)) & " ") > 0 Then
            Mensaje("No se puede eliminar. Tiene generada la orden de compra", WinPopup1)
        Else
            If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ORDEN COMPRA REPOSICION") = MsgBoxResult.Yes Then
                If Me.JalvoTec.EliminarMensual(Me.TextBox8.Text, Me.detReposicion, Me.TextBox1.Tag, Me.TextBox2.Tag, UsuCodigo, EmpCodigo, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, _
                Me.TextBox3.Tag, Me.TextBox6.Tag, Me.Fecha1.FechaCadena, Me.TextBox4.Text, Me.TxtMoneda6.TxtMonedaBase) = True Then
                    Mensaje("Registro eliminado correctamente", WinPopup1)
                    Me.CargarDatos = True
                    Me.Limpiar()
                    Me.LimpiarDetalle()
                    Me.VerificarDatos()
                Else
                    Mensaje("El registro no se ha eliminado", WinPopup1)
                End If
            End If
        End If
        ' Focus returns to cmdNuevo whether the delete succeeded, failed or was refused.
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation method resets EstadoDetalle and reloads dtCodigo first if needed, then moves
    ''' the binding position. The CurrencyManager clamps Position to the valid range, so Siguiente
    ''' on the last row or Anterior on the first leaves the position unchanged before the refill.
    ''' </summary>
    Public Sub Primero()
        Me.EstadoDetalle = 0
        Me.VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        Me.AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        Me.EstadoDetalle = 0
        Me.VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        Me.AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        Me.EstadoDetalle = 0
        Me.VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        Me.AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        Me.EstadoDetalle = 0
        Me.VerificarDatos()
        ' Count - 1 is the last row; with an empty list the position stays clamped.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        Me.AsignarDataBinds()
    End Sub

    Public Sub Buscar()
        ' Buscar_Tabla shows a search over orders joined to their voucher type and branch,
        ' filtered by company, and leaves the chosen CODREPOSICION in
        ' MdBuscador.Campo_clave_tablas.
        Buscar_Tabla("ORDENREPOSICION T INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL S ON T.CODSUCURSAL = S.CODSUCURSAL", "RTRIM(S.DESSUCURSAL)", "CODREPOSICION", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMREPOSICION)", "Buscar ORDEN REPOSICION", "T.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), T.FECHAREPOSICION,103)", "Fecha", "", "", "", "", "", "", "")
        ' A key of 0 means no order was chosen, so the form keeps its current content.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            Me.TextBox8.Text = MdBuscador.Campo_clave_tablas
            Me.AsignarDataBindsBuscar(Val(Me.TextBox8.Text))
            Me.CargarDatos = True
        End If
    End Sub
#End Region

#Region "DataBinds"
    ''' <summary>
    ''' Reloads the list of order codes for the company only when CargarDatos is True, then clears
    ''' the flag so plain navigation does not query it again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            Me.dtCodigo.Rows.Clear()
            Me.dtCodigo = Me.JalvoTec.DsRecorrerCodigoOrdenReposicion(EmpCodigo)
            Me.AsignarDataBinds()
            Me.CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox8 is bound to dtCodigo, so it shows the code at the current binding position. That
    ''' code is then used to fetch the order's header into dtDescripcion.
    ''' </summary>
    Private Sub AsignarDataBinds()
        Me.LimpiarDatabinds()
        Me.TextBox8.DataBindings.Add(New Binding("Text", Me.dtCodigo, "CODREPOSICION"))
        Me.dtDescripcion.Rows.Clear()
        Me.dtDescripcion = Me.JalvoTec.DsRecorrerDescripcionOrdenReposicion(Val(Me.TextBox8.Text))
        ' A code of 0 (an empty list) leaves the rest of the controls unbound and no detail is
        ' loaded.
        If Val(Me.TextBox8.Text) <> 0 Then

            Me.TextBox1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSAL"))
            Me.TextBox1.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODSUCURSAL"))
            Me.Label2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSAL"))

            ' The same branch columns feed both the origin (TextBox1) and destination (TextBox2)
            ' controls.
            Me.TextBox2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSAL"))
            Me.TextBox2.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODSUCURSAL"))
            Me.Label3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSAL"))

            Me.TextBox3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMTIPOCOMPRO"))
            Me.TextBox3.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODCOMPROBANTE"))

            Me.TextBox4.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODREPOSICION"))
            Me.TextBox4.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMREPOSICION"))

            Me.TextBox13.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMPROVEEDOR"))
            Me.TextBox13.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODPROVEEDOR"))
            Me.Label29.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESPROVEEDOR"))

            Me.Fecha1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHAREPOSICION"))

            Me.Fecha2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHAREPOSICIONDESDE"))
            Me.Fecha4.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHAREPOSICIONHASTA"))
            Me.TextBox12.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DIASVENTA"))

            Me.TextBox5.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMMONEDA"))
            Me.TextBox5.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODMONEDA"))
            Me.Label9.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESMONEDA"))

            Me.Label12.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "USUARIO"))

            Me.TextBox9.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "OBSERVACION"))

            Me.TextBox10.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "STOCKMANTENER"))
            Me.TextBox11.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "STOCKTOPE"))
            Me.CheckBox1.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "TIPOPROVEEDOR"))
            ' Any non-zero TIPOPROVEEDOR checks the box, and 0 or an empty value clears it.
            If Val(Me.CheckBox1.Tag) = 0 Then
                Me.CheckBox1.Checked = False
            Else
                Me.CheckBox1.Checked = True
            End If
            ' DecimalMonedas runs before the cotizations are bound, presumably so their values
            ' display with the right number of decimals.
            DecimalMonedas()
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION1"))
            Me.TxtMoneda2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION2"))
            ' The printer name is looked up for the origin branch, the voucher type and this
            ' machine's IP. TextBox1.Tag and TextBox3.Tag must already hold their bound values for
            ' this query.
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Me.TextBox1.Tag & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)


            ' Bindings are dropped once the values are in place, so the controls keep them as
            ' plain values and later edits do not write back into dtDescripcion.
            Me.LimpiarDatabinds()

            ' TextoSQL is applied to each cotization after unbinding, so it works on the loaded
            ' text.
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)

            Me.CargarDetalleOrdenReposicionPos()
            Me.CargarDetalleOrdenReposicionNeg()

        End If

    End Sub

    ''' <summary>
    ''' Same fill as AsignarDataBinds, except TextBox8 is not bound to dtCodigo. The order shown is
    ''' the code already placed in TextBox8 by Grabar or Buscar, not the current position in the
    ''' list.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        Me.LimpiarDatabinds()
        Me.dtDescripcion.Rows.Clear()

        Me.dtDescripcion = Me.JalvoTec.DsRecorrerDescripcionOrdenReposicion(Val(Me.TextBox8.Text))

        If Val(Me.TextBox8.Text) <> 0 Then
            Me.TextBox1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSAL"))
            Me.TextBox1.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODSUCURSAL"))
            Me.Label2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSAL"))

            Me.TextBox2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMSUCURSAL"))
            Me.TextBox2.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODSUCURSAL"))
            Me.Label3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESSUCURSAL"))

            Me.TextBox3.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMTIPOCOMPRO"))
            Me.TextBox3.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODCOMPROBANTE"))

            Me.TextBox4.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODREPOSICION"))
            Me.TextBox4.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMREPOSICION"))

            Me.TextBox13.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMPROVEEDOR"))
            Me.TextBox13.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODPROVEEDOR"))
            Me.Label29.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESPROVEEDOR"))

            Me.Fecha1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHAREPOSICION"))

            Me.Fecha2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHAREPOSICIONDESDE"))
            Me.Fecha4.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "FECHAREPOSICIONHASTA"))
            Me.TextBox12.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DIASVENTA"))
            ' The box is bound both through Checked and through Tag, then set explicitly from the
            ' Tag value below, so the explicit assignment decides what the box finally shows.
            Me.CheckBox1.DataBindings.Add(New Binding("Checked", Me.dtDescripcion, "TIPOPROVEEDOR"))
            Me.TextBox5.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "NUMMONEDA"))
            Me.TextBox5.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "CODMONEDA"))
            Me.Label9.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "DESMONEDA"))

            Me.Label12.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "USUARIO"))

            Me.TextBox9.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "OBSERVACION"))

            Me.TextBox10.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "STOCKMANTENER"))
            Me.TextBox11.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "STOCKTOPE"))
            Me.CheckBox1.DataBindings.Add(New Binding("Tag", Me.dtDescripcion, "TIPOPROVEEDOR"))
            If Val(Me.CheckBox1.Tag) = 0 Then
                Me.CheckBox1.Checked = False
            Else
                Me.CheckBox1.Checked = True
            End If
            DecimalMonedas()
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION1"))
            Me.TxtMoneda2.DataBindings.Add(New Binding("Text", Me.dtDescripcion, "COTIZACION2"))
            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Me.TextBox1.Tag & " AND CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

            Me.LimpiarDatabinds()

            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)

            Me.CargarDetalleOrdenReposicionPos()
            Me.CargarDetalleOrdenReposicionNeg()

        End If

    End Sub

    ''' <summary>
    ''' Loads the company's default currency into TextBox5 and Label9, then fetches its cotizations.
    ''' The first row of the result is taken as the default.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Me.dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            Me.TextBox5.Tag = Me.dtMoneda.Rows(0).Item("CODMONEDA")
            Me.TextBox5.Text = Me.dtMoneda.Rows(0).Item("NUMMONEDA")
            Me.Label9.Text = Me.dtMoneda.Rows(0).Item("DESMONEDA")
            Me.MonedaCotizacion()
        Catch
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Me.Cancelar()
        Finally
        End Try
    End Sub
#End Region

End Class
End Namespace
