Namespace Stock
''' <summary>
''' What the instalment sale screen (a fragment of a copy of the cash sale screen) calls and its files
''' do not hold, as VentasCaja does it with the boxes that this screen has: the customer's and the
''' product's checks, the sale and its lines loaded, a line taken back into its boxes, the frame of the
''' box with the focus, and the sale opened for a change.
''' </summary>
Partial Public Class VentasCuotas

    ''' <summary>The frame around the line's box that has the focus (Pantallas.Marco).</summary>
    Private Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Marco(Me, CType(a, Control), Mostrar)
    End Sub

    ''' <summary>The customer typed in TextBox2: its name, credit and balance; an unknown one may be entered.</summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If Not cmdGrabar.Enabled Then Exit Sub
        TextBox2.Text = TextBox2.Text.ToUpper
        Label19.Text = ""
        If TextBox2.Text = "" Then
            Mensaje("Debe cargar un Cliente")
            TextBox2.Focus()
            Exit Sub
        End If
        TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
        If TextBox2.Tag = 0 Then
            Dim MsgBox As New frmMensaje
            MsgBox.lblMensaje.Text = "Codigo no existe. ¿Desea ingresar nuevo Cliente?"
            MsgBox.ShowDialog()
            If MsgBox.DialogResult = Windows.Forms.DialogResult.Yes Then
                CargarCliente()
            Else
                TextBox2.Focus()
            End If
        Else
            Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
            LimiteCredito = sentFuncion.Validar_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
            diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
            saldocliente()
        End If
    End Sub

    ''' <summary>The product typed in TextBox9: its description, or a message when no product has that code.</summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text = "" Then Exit Sub
        TextBox9.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        If TextBox9.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox9.Focus()
        Else
            TextBox10.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        End If
    End Sub

    ''' <summary>The sale's header bound to the boxes (SentVentas.Ventas.DsRecorrerDescripcion).</summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        SinEnlaces(Me, False)
        SinEnlaces(Me, True)
        Dim ds As DataSet = sentVentas.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", ds, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", ds, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", ds, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", ds, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", ds, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", ds, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", ds, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
        TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Tag", ds, "Table.CODVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", ds, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", ds, "Table.ESTADO"))
        TextBox13.DataBindings.Add(New Binding("Text", ds, "Table.MODALIDADPAGO"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", ds, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", ds, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", ds, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", ds, "Table.TOTALIVA"))
    End Sub

    ''' <summary>
    ''' The sale's lines (SentVentas.Ventas.drDetalle) in detVentas, under the names that MakeTotales and the
    ''' delivery note read: the line's amount goes to Gravada when the product carries VAT, to Exenta otherwise.
    ''' </summary>
    Public Sub CargarDetalle()
        detVentas = New DataTable("detVentas")
        For Each columna As String In {"Codigo", "Descripcion", "Cantidad", "Precio", "Exenta", "Gravada", "Iva", "Poriva", "Descuento", "Descuentolinea", "PorDesc", "CodProducto", "Eliminado"}
            detVentas.Columns.Add(columna, If(columna = "Codigo" OrElse columna = "Descripcion", GetType(String), GetType(Decimal)))
        Next
        dr = sentVentas.drDetalle(Val(TextBox1.Text))
        Try
            While dr.Read
                Dim importe As Decimal = dr("PRECIOVENTABRUTO") * dr("CANTIDADVENTA")
                Dim gravada As Boolean = dr("IVA") > 0
                detVentas.Rows.Add(dr("CODIGOBARRA"), dr("DESPRODUCTO"), dr("CANTIDADVENTA"), dr("PRECIOVENTABRUTO"), If(gravada, 0D, importe), If(gravada, importe, 0D),
                                   If(gravada, importe - importe / dr("COHEFICIENTE"), 0D), dr("IVA"), dr("IMPORTE"), dr("DESCUENTOLINEA"), dr("DESC"), dr("CODPRODUCTO"), 0)
            End While
        Finally
            dr.Close()
        End Try
        dgDetalle.DataSource = detVentas
    End Sub

    ''' <summary>The line Linea (1-based) back in the line's boxes; the next save of the line replaces it.</summary>
    Private Sub CargarLinea()
        TextBox9.Text = detVentas.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detVentas.Rows(Linea - 1)("Descripcion")
        TxtMoneda3.Text = detVentas.Rows(Linea - 1)("Cantidad")
        TxtMoneda4.Text = detVentas.Rows(Linea - 1)("Precio")
        TxtMoneda29.Text = detVentas.Rows(Linea - 1)("PorDesc")
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' The sale on screen opened for a change, as VentasCaja does it: not an annulled one, nor one with
    ''' collections applied; its instalments are cleared and the customer checked again.
    ''' </summary>
    Private Sub Modificar()
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text).ToString & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
        ElseIf sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo) = 1 Then
            Mensaje("Esta venta ya está anulada")
        Else
            Dim formMsg As New frmMensaje
            formMsg.lblMensaje.Text = "Desea modificar el Comprobante"
            formMsg.ShowDialog()
            If formMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
                Botones(Me, False)
                TextBox3.Enabled = False
                cmdGrabar.Text = "&GrabarMod."
                DgCuotas.DataSource = Nothing
                If detCobranza IsNot Nothing Then detCobranza.Rows.Clear()
                NumericUpDown1.Value = 0
                cuentacuota = 0
                TextBox2_Validated(Me, Nothing)
            End If
            formMsg.Dispose()
        End If
    End Sub

End Class
End Namespace
