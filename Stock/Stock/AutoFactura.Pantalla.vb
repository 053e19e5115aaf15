Namespace Stock
''' <summary>
''' What the self-invoice screen (the electronic purchase from a seller without stamp) calls and its
''' files do not hold, as its purchase siblings do it: its boxes and lines cleared, the lines' table
''' that SentCompras.Compra.insertarAutoFactura reads, its buttons' two states and the user's
''' permissions, the amounts' decimals of its currency.
''' </summary>
Partial Public Class AutoFactura

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name
        Color2 = BottomRightColor.Color.Name
    End Sub

    ''' <summary>The self-invoice on screen: its header, totals and descriptions.</summary>
    Private Sub limpiar()
        Vaciar(TextBox1, TextBox2, TextBox3, TextBox4, TextBox6, TextBox7, txtSucursalCob, Label19, Label20, Label21, Label29, lblSucursalCob)
        For Each caja As TxtMoneda.TxtMoneda In {TxtMoneda1, TxtMoneda2, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11, TxtMoneda12, TxtMoneda13, TxtMoneda14, TxtMoneda16}
            caja.Text = ""
        Next
        CheckBox1.Checked = False
        totaldescuento = 0 : totaliva = 0 : totalfactura = 0
    End Sub

    ''' <summary>The line being entered: product, description, quantity, cost and amounts.</summary>
    Private Sub limpiarDetalle()
        Vaciar(TextBox9, TextBox10)
        For Each caja As TxtMoneda.TxtMoneda In {TxtMoneda3, TxtMoneda4, TxtMoneda5, TxtMoneda6, TxtMoneda17}
            caja.Text = ""
        Next
        EstadoDetalle = 0
    End Sub

    Private Function funFecha() As String
        Return Now.ToString("dd/MM/yyyy")
    End Function

    ''' <summary>The timer that Nuevo starts once the screen is reset: takes the focus to the supplier, once.</summary>
    Private Sub TimerTick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim reloj As Timer = CType(sender, Timer)
        reloj.Stop()
        reloj.Dispose()
        TextBox2.Focus()
    End Sub

    ''' <summary>The self-invoice's lines, as MakeDataSet writes them and insertarAutoFactura reads them.</summary>
    Private Sub MakeTable()
        detCompra = New DataTable("detCompra")
        detCompra.Columns.Add("Lin", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "Cantidad", "Costo", "Exenta", "Gravada", "Iva", "PorIva", "UltimoCosto", "OrdenFabricacion"}
            detCompra.Columns.Add(columna, GetType(String))
        Next
        detCompra.Columns.Add("Eliminado", GetType(Short))
        detCompra.Columns.Add("CodProducto", GetType(Long))
    End Sub

    Private Sub HabilitarBotones()
        Botones(Me, True)
    End Sub

    Private Sub DeshabilitarBotones()
        Botones(Me, False)
    End Sub

    ''' <summary>The buttons the user's permissions on the self-invoice module (MODULOUSUARIO) leave enabled.</summary>
    Private Sub PERMISOS()
        sentFuncion.Otorgarpermisos_sin_reporte("AutoFactura", "2", UsuCodigo, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", cmdAnterior, cmdPrimero, cmdSiguiente,
                                                cmdUltimo, cmdEliminar, cmdBuscar, cmdNuevo, cmdModificar, EmpCodigo)
    End Sub

    ''' <summary>The amounts' decimals: none for a currency without decimals (MONEDA.DECIMALES 0), the company's otherwise.</summary>
    Private Sub decimalmoneda()
        decimales = CInt(Val(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(Val(TextBox6.Tag)), EmpCodigo)))
        candecimales = If(decimales = 0, 0, CInt(Val(CANDECIMALESIMPORTE)))
        For Each caja As TxtMoneda.TxtMoneda In {TxtMoneda4, TxtMoneda5, TxtMoneda6, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11, TxtMoneda12, TxtMoneda13, TxtMoneda14}
            caja.TxtMonedaDecimales = candecimales
        Next
    End Sub

End Class
End Namespace
