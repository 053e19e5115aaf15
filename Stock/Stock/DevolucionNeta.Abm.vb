Namespace stock
''' <summary>
''' What the net return screen calls and its files do not hold, as its siblings (Devolucion_Telveza,
''' DevolucionFE) do it: its start, its boxes and lines cleared, its buttons' two states, the save,
''' change and delete of the return through SentDevolucion.Devolucion, and the moves through the
''' company's returns.
''' </summary>
Partial Public Class DevolucionNeta

    ''' <summary>The second printer of this machine's voucher row (DETPC.IMPRESORA2).</summary>
    Dim nomImpresora2 As String

    Private Sub DevolucionNeta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        MakeTable()
        Limpiar()
        LimpiarDetalle()
        HabilitarBotones()
        CargarDatos = True
        If CALCIVA = 1 Then IvaPredeterminado()
        cmdNuevo.Select()
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name
        Color2 = BottomRightColor.Color.Name
    End Sub

    ''' <summary>The return on screen: its header, totals and descriptions.</summary>
    Private Sub Limpiar()
        Vaciar(TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox11, TextBox13, TextBox17,
               Label19, Label20, Label21, Label23, Label29, Label30)
        For Each caja As TxtMoneda.TxtMoneda In {TxtMoneda1, TxtMoneda2, TxtMoneda7, TxtMoneda8, TxtMoneda9, TxtMoneda10, TxtMoneda11, TxtMoneda12, TxtMoneda16, TxtMoneda17}
            caja.Text = ""
        Next
        existeVenta = 0
        cmdGrabar.Text = ""
    End Sub

    ''' <summary>The line being entered: product, quantity, price and amounts.</summary>
    Private Sub LimpiarDetalle()
        Vaciar(TextBox9, TextBox10)
        For Each caja As TxtMoneda.TxtMoneda In {TxtMoneda3, TxtMoneda4, TxtMoneda5, TxtMoneda6}
            caja.Text = ""
        Next
        EstadoDetalle = 0
    End Sub

    Private Sub LimpiarDatabinds()
        SinEnlaces(Me, False)
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        SinEnlaces(Me, True)
    End Sub

    Private Sub HabilitarBotones()
        Botones(Me, True)
    End Sub

    Private Sub DeshabilitarBotones()
        Botones(Me, False)
    End Sub

    Private Sub IvaPredeterminado()
        Pantallas.IvaPredeterminado(TextBox12, TxtMoneda22, TxtMoneda23)
    End Sub

    Private Function funFecha() As String
        Return Now.ToString("dd/MM/yyyy")
    End Function

    ''' <summary>The return's lines, as MakeDataSet and MakeDataSet_Anticipo write them and SentDevolucion.Devolucion.insertar reads them.</summary>
    Private Sub MakeTable()
        detDevolucion = New DataTable("detDevolucion")
        detDevolucion.Columns.Add("Lin", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "Cantidad", "precioventabruto", "precioventaneto", "precioventanetoiva", "precioventalista", "Exenta",
                                       "Gravada", "GravadaBruta", "Iva", "PorIva", "PorDesc", "Descuento", "UltimoCosto", "Costopromedio", "Porcencomi",
                                       "AnticipoPorPrecioItem", "MONTOANTICIPO"}
            detDevolucion.Columns.Add(columna, GetType(String))
        Next
        detDevolucion.Columns.Add("Eliminado", GetType(Short))
        detDevolucion.Columns.Add("CodProducto", GetType(Long))
        detDevolucion.Columns.Add("CodMoneda", GetType(Long))
    End Sub

    ''' <summary>
    ''' Saves the return on screen (a new one, or the change that Modificar allowed), applies it to
    ''' the customer's account and offers its printing. The first missing field stops it.
    ''' </summary>
    Private Sub Grabar()
        If Falta(Val(TextBox2.Tag) = 0, "Ingrese un Cliente", TextBox2, Val(TextBox3.Tag) = 0, "Ingrese un Comprobante", TextBox3,
                 TextBox4.Text.Trim = "", "Ingrese un Número", TextBox4, Not IsDate(TextBox5.Text), "Ingrese una fecha", TextBox5,
                 Val(TextBox6.Tag) = 0, "Ingrese una Moneda", TextBox6, Val(TxtMoneda1.TxtMonedaBase) = 0, "Ingrese una Cotizacion", TxtMoneda1,
                 Val(TextBox13.Tag) = 0, "Ingrese un Vendedor", TextBox13,
                 detDevolucion.Rows.Count = 0, "El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle", TextBox9) Then Exit Sub
        If cmdGrabar.Text = "&GrabarMod." Then
            If Not sentDevolucion.Modificar(CLng(TextBox1.Text), CLng(TextBox6.Tag), UsuCodigo, EmpCodigo, CInt(TextBox11.Tag), CLng(TextBox2.Tag), CInt(TextBox3.Tag), TextBox4.Text.Trim,
                                            TextBox5.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase,
                                            TxtMoneda11.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, CStr(existeVenta), TxtMoneda17.TxtMonedaBase, detDevolucion) Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                Exit Sub
            End If
        Else
            ParametrosContables()
            TextBox1.Text = CStr(sentDevolucion.insertar(CLng(TextBox6.Tag), UsuCodigo, EmpCodigo, CInt(TextBox11.Tag), CLng(TextBox2.Tag), CInt(TextBox3.Tag), TextBox4.Text.Trim,
                                                         CDate(TextBox5.Text), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase,
                                                         TxtMoneda11.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, CStr(existeVenta),
                                                         TxtMoneda17.TxtMonedaBase, detDevolucion, IpMaquina, CLng(TextBox13.Tag), TextBox4.Text.Trim, Timbrado, TextBox17.Text.Trim,
                                                         CStr(IVA_COMPRAS), CStr(IRE_COMPRAS), CStr(IRP_RSP_COMPRAS), CStr(NOIMPUTA_COMPRAS), iniciovigencia, NroSerie, 0, "", "0"))
            If TextBox1.Text = "0" Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If
            Aplicacion()
        End If
        Mensaje("Registro grabado correctamente")
        ImprimirComprobante()
        CargarDatos = True
        HabilitarBotones()
        cmdGrabar.Text = ""
    End Sub

    Private Sub Cancelar()
        detDevolucion.Clear()
        LimpiarDetalle()
        Limpiar()
        HabilitarBotones()
    End Sub

    ''' <summary>Deletes the return on screen, unless a receipt already applied it; its lines leave the branch's stock.</summary>
    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        If sentFuncion.Maximo("CODCOBRANZA", "NOTACREDITO WHERE CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMNOTACREDITO = " & Val(TextBox4.Text) & " ") > 0 Then
            Mensaje("Esta devolución no se puede eliminar porque ya afectó a la cuenta del Cliente!!!")
            Exit Sub
        End If
        If MsgBox("Desea eliminar el Comprobante", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        If sentDevolucion.eliminar_TELVEZA(CLng(TextBox1.Text), CLng(Val(TextBox11.Tag)), detDevolucion) Then
            Mensaje("Registro eliminado correctamente")
            CargarDatos = True
            Cancelar()
        Else
            Mensaje("El registro no se ha eliminado")
        End If
    End Sub

    Private Sub Primero()
        Mover(0, False)
    End Sub

    Private Sub Anterior()
        Mover(-1, True)
    End Sub

    Private Sub Siguiente()
        Mover(1, True)
    End Sub

    Private Sub Ultimo()
        Mover(-1, False)
    End Sub

    ''' <summary>
    ''' Moves through the company's returns (read again after a save or a delete): by paso when
    ''' relativo, else to the first (0) or the last (-1); the return reached is shown with its lines.
    ''' </summary>
    Private Sub Mover(ByVal paso As Integer, ByVal relativo As Boolean)
        If CargarDatos Then
            dsRecorrer = sentDevolucion.Conjunto(sentDevolucion.DsRecorrerCodigo(EmpCodigo))
            CargarDatos = False
        End If
        Dim lista As BindingManagerBase = BindingContext(dsRecorrer, "Table")
        lista.Position = If(relativo, lista.Position + paso, If(paso < 0, lista.Count - 1, 0))
        If lista.Count > 0 Then AsignarDataBinds(dsRecorrer)
    End Sub

End Class
End Namespace
