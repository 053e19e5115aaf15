Namespace Stock
''' <summary>
''' Orden de Producción de Pre-Mezcla para Derivados: the record handling that its files call and
''' lack, as its copy OrdenProduccionPasta keeps it, over its data class
''' (SentOrdenProduccionDerivado.OrdenProduccionPreMezclaDerivados): an empty and a new order, its
''' save and print, its deletion, the moves through the company's orders and the search; its start
''' and closing keep its colours.
''' </summary>
Partial Public Class OrdenProduccionPreMezclaDerivados

    Private Sub OrdenProduccionPreMezclaDerivados_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Botones(Me, True)
        CargarDatos = True
    End Sub

    Private Sub Configuraciones()
        Colores(Me, TopLeftColor, BottomRightColor, False)
    End Sub

    Private Sub OrdenProduccionPreMezclaDerivados_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Colores(Me, TopLeftColor, BottomRightColor, True)
    End Sub

    Private Sub Refrescar(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged, Me.Resize
        Refresh()
    End Sub

    ''' <summary>An empty order: its header, its products and raw materials.</summary>
    Public Sub Limpiar()
        LimpiarDatabinds()
        Vaciar(TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox7, TextBox8, TextBox15, Label2, Label4, Label7, Label11, Label88, Label89, TxtMoneda1, TxtMoneda2)
        Fecha1.Text = ""
        dtProductos.Rows.Clear()
        dtMateriaPrima.Rows.Clear()
        AgregarNuevosProductos()
        AgregarNuevaMateriaPrima()
        estadoDetalle = 0
        cmdGrabar.Text = ""
    End Sub

    Private Sub LimpiarDatabinds()
        SinEnlaces(Me, False)
        SinEnlaces(Me, True)
    End Sub

    ''' <summary>A new order in the session's branch, the default currency and today's date.</summary>
    Private Sub Nuevo()
        Limpiar()
        Botones(Me, False)
        cmdGrabar.Text = "&Grabar"
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox2_Validated(Nothing, Nothing)
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        Label88.Text = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo)
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Saves the new order when its header and lines are complete and prints it; the moves then
    ''' reload the orders.
    ''' </summary>
    Private Sub Grabar()
        If Pantallas.Falta(TextBox2.Text = "", "Ingrese una Sucursal", TextBox2, Val(TextBox3.Tag) = 0, "Ingrese un Comprobante", TextBox3,
                           Val(TextBox5.Tag) = 0, "Ingrese un Proveedor", TextBox5, Fecha1.Text.Trim = "", "Ingrese una fecha", Fecha1,
                           TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = "0", "Ingrese una cotizacion", TxtMoneda1,
                           dtProductos.Rows.Count = 0 OrElse dtMateriaPrima.Rows.Count = 0, "El comprobante no contiene lineas de detalle", TextBox9) Then Exit Sub
        If cmdGrabar.Text <> "&Grabar" Then Exit Sub
        Dim codigo As Long = sentOrdenProduccion.Insertar(Val(TextBox2.Tag), codSucursalPertenece, Val(TextBox3.Tag), Val(TextBox5.Tag), Fecha1.FechaCadena, TextBox7.Text,
                                                          Val(TextBox8.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtProductos, dtMateriaPrima, IpMaquina,
                                                          UsuCodigo, EmpCodigo)
        If codigo = 0 Then
            Mensaje("El registro no se ha guardado", WinPopup1)
            Exit Sub
        End If
        Mensaje("Registro guardado correctamente", WinPopup1)
        TextBox1.Text = CStr(codigo)
        AsignarDataBindsBuscar(codigo)
        Botones(Me, True)
        CargarDatos = True
        Imprimir()
    End Sub

    Private Sub Cancelar()
        Limpiar()
        Botones(Me, True)
        CargarDatos = True
        VerificarDatos()
        cmdNuevo.Focus()
    End Sub

    ''' <summary>Deletes the order shown, after asking, when its date is after the closing date.</summary>
    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        If Not ControlFechaCierre(Fecha1.FechaCadena) Then
            Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", WinPopup1)
            Exit Sub
        End If
        If MsgBox("¿Desea eliminar este comprobante?", vbYesNo + vbQuestion, "Orden de Producción") <> vbYes Then Exit Sub
        If sentOrdenProduccion.Eliminar(Val(TextBox1.Text), TextBox4.Text, Val(TextBox2.Tag), Val(TextBox3.Tag), Val(TextBox5.Tag), Fecha1.FechaCadena, TextBox7.Text,
                                        Val(TextBox8.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, dtProductos, dtMateriaPrima, IpMaquina, UsuCodigo, EmpCodigo) Then
            Mensaje("Registro eliminado correctamente", WinPopup1)
            Limpiar()
            CargarDatos = True
            VerificarDatos()
        Else
            Mensaje("El registro no se ha eliminado", WinPopup1)
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>The company's orders, loaded again after a save or a deletion.</summary>
    Private Sub VerificarDatos()
        If Not CargarDatos Then Exit Sub
        dtCodigo = sentOrdenProduccion.DsRecorrerCodigo(EmpCodigo)
        CargarDatos = False
    End Sub

    Private Sub Mover(ByVal posicion As Integer)
        VerificarDatos()
        If dtCodigo.Rows.Count = 0 Then Exit Sub
        BindingContext(dtCodigo).Position = posicion
        AsignarDataBinds()
    End Sub

    Private Sub Primero()
        Mover(0)
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        Mover(BindingContext(dtCodigo).Position - 1)
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        Mover(BindingContext(dtCodigo).Position + 1)
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        Mover(dtCodigo.Rows.Count - 1)
    End Sub

    ''' <summary>Finds an order by its number and voucher, and shows it.</summary>
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla_Ultimo("ORDENPRODUCCIONPREMEZCLA OP INNER JOIN TIPOCOMPROBANTE T ON OP.CODCOMPROBANTE = T.CODCOMPROBANTE", "CAST(OP.NUMEROOP AS VARCHAR(9)) +'/'+ RTRIM(T.DESCOMPROBANTE)",
                                       "OP.CODORDENPRODUCCION", "CONVERT(VARCHAR(10), OP.FECHAOP, 103)", "Orden Produccion", "OP.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
        If Val(MdBuscador.Campo_clave_tablas) = 0 Then Exit Sub
        TextBox1.Text = MdBuscador.Campo_clave_tablas
        AsignarDataBindsBuscar(Val(TextBox1.Text))
    End Sub

End Class
End Namespace
