Namespace Stock
''' <summary>
''' Rango de Comprobantes (Procesos): the company's machines (PC, known by their IP, each in its
''' branch) and, for each, the numbering of every voucher type it issues (DETPC: first and last
''' number, the last one used, timbrado and its validity, printer and series), through
''' SentRangoComprobante.RangoComprobante and SentRangoComprobanteDetalle.
''' </summary>
Partial Public Class RangodeComprobantes
    Private sentRango As New SentRangoComprobante.RangoComprobante
    Private sentRangoDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Private dtCodigo As DataTable
    ''' <summary>0 while browsing, 1 for a new machine, 2 while the shown one is edited.</summary>
    Private estado As Integer

    Private Sub RangodeComprobantes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AddHandler KeyPress, AddressOf Salir
        dtCodigo = sentRango.DsRecorrerCodigo(EmpCodigo).Copy()
        Limpiar()
        If dtCodigo.Rows.Count > 0 Then Mostrar(0)
        HabilitarBotones()
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Asc(e.KeyChar) = 27 Then Close()
    End Sub

    Private Sub Limpiar()
        For Each caja As Control In New Control() {TextBox1, TextBox2, TextBox3, TextBox4, Label4}
            caja.Text = ""
        Next
        TextBox4.Tag = 0
        LimpiarDetalle()
        dgDetalle.DataSource = Nothing
    End Sub

    Private Sub LimpiarDetalle()
        For Each caja As Control In New Control() {TextBox5, Label5, TextBox6, TextBox7, TextBox8, TextBox9, TextBox10, TextBox11, Fecha1, Fecha2}
            caja.Text = ""
        Next
        TextBox5.Tag = 0
    End Sub

    ''' <summary>Browsing: the record can be navigated, searched, edited or deleted.</summary>
    Private Sub HabilitarBotones()
        estado = 0
        For Each boton As Control In New Control() {cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo, cmdNuevo, cmdModificar, cmdEliminar, cmdbuscar, cmdAgregar, cmdQuitar}
            boton.Enabled = True
        Next
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        For Each caja As Control In New Control() {TextBox1, TextBox2, TextBox3, TextBox4}
            caja.Enabled = False
        Next
    End Sub

    ''' <summary>Editing the machine (estado 1 or 2): only Grabar and Cancelar; the IP is the key and changes only on a new one.</summary>
    Private Sub DeshabilitarBotones(ByVal nuevoEstado As Integer)
        estado = nuevoEstado
        For Each boton As Control In New Control() {cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo, cmdNuevo, cmdModificar, cmdEliminar, cmdbuscar, cmdAgregar, cmdQuitar}
            boton.Enabled = False
        Next
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        For Each caja As Control In New Control() {TextBox1, TextBox2, TextBox3, TextBox4}
            caja.Enabled = True
        Next
        TextBox1.Enabled = estado = 1
    End Sub

    ''' <summary>Shows the machine at that position of the list with its ranges.</summary>
    Private Sub Mostrar(ByVal posicion As Integer)
        If dtCodigo.Rows.Count = 0 Then Exit Sub
        posicion = Math.Max(0, Math.Min(posicion, dtCodigo.Rows.Count - 1))
        BindingContext(dtCodigo).Position = posicion
        Dim fila As DataRow = dtCodigo.Rows(posicion)
        MostrarPc(CStr(fila("IP")), CLng(fila("CODSUCURSAL")))
    End Sub

    Private Sub MostrarPc(ByVal ip As String, ByVal codSucursal As Long)
        Limpiar()
        Dim datos As DataTable = sentRango.DsRecorrerDescripcion(codSucursal, ip, EmpCodigo)
        If datos.Rows.Count = 0 Then Exit Sub
        TextBox1.Text = CStr(datos.Rows(0)("IP"))
        TextBox2.Text = datos.Rows(0)("NOMBRE") & ""
        TextBox3.Text = datos.Rows(0)("DESCRIPCION") & ""
        TextBox4.Text = datos.Rows(0)("NUMSUCURSAL") & ""
        TextBox4.Tag = codSucursal
        Label4.Text = datos.Rows(0)("DESSUCURSAL") & ""
        CargarDetalle()
    End Sub

    Private Sub CargarDetalle()
        dgDetalle.DataSource = sentRangoDetalle.CargarDetPc(EmpCodigo, TextBox1.Text.Trim, CLng(TextBox4.Tag)).Copy()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Mostrar(0)
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Mostrar(BindingContext(dtCodigo).Position - 1)
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Mostrar(BindingContext(dtCodigo).Position + 1)
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Mostrar(dtCodigo.Rows.Count - 1)
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Limpiar()
        DeshabilitarBotones(1)
        TextBox1.Focus()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        If TextBox1.Text.Trim = "" Then Exit Sub
        DeshabilitarBotones(2)
        TextBox2.Focus()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        HabilitarBotones()
        Mostrar(BindingContext(dtCodigo).Position)
    End Sub

    ''' <summary>The machine needs its IP and an existing branch; a new IP may not be taken already.</summary>
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Dim ip As String = TextBox1.Text.Trim
        If ip = "" Then
            Mensaje("Ingrese la IP de la Pc")
            TextBox1.Focus()
            Exit Sub
        End If
        If CLng(TextBox4.Tag) = 0 Then
            Mensaje("Ingrese una Sucursal")
            TextBox4.Focus()
            Exit Sub
        End If
        Dim grabado As Boolean
        If estado = 1 Then
            If dtCodigo.Select("IP = '" & ip.Replace("'", "''") & "'").Length > 0 Then
                Mensaje("Código Existe..!!!")
                TextBox1.Focus()
                Exit Sub
            End If
            grabado = sentRango.Insertar(ip, TextBox3.Text.Trim, TextBox2.Text.Trim, UsuCodigo, EmpCodigo, CLng(TextBox4.Tag), "0")
        Else
            grabado = sentRango.Modificar(ip, TextBox2.Text.Trim, TextBox3.Text.Trim, UsuCodigo, EmpCodigo, CLng(TextBox4.Tag), "0")
        End If
        If Not grabado Then
            Mensaje("El registro no se ha grabado")
            Exit Sub
        End If
        Mensaje("Registro grabado correctamente")
        dtCodigo = sentRango.DsRecorrerCodigo(EmpCodigo).Copy()
        HabilitarBotones()
        Mostrar(Array.IndexOf(dtCodigo.Rows.Cast(Of DataRow).Select(Function(f) CStr(f("IP"))).ToArray(), ip))
    End Sub

    ''' <summary>Deletes the machine with all its ranges, after the user's Yes.</summary>
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        If TextBox1.Text.Trim = "" Then Exit Sub
        If MsgBox("¿Desea eliminar la Pc " & TextBox1.Text.Trim & " y sus rangos?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Eliminar") <> MsgBoxResult.Yes Then Exit Sub
        For Each fila As DataRow In CType(dgDetalle.DataSource, DataTable).Rows
            sentRangoDetalle.Eliminar(UsuCodigo, EmpCodigo, CLng(TextBox4.Tag), TextBox1.Text.Trim, CLng(fila("CODCOMPROBANTE")), fila("RANGO1") & "", fila("RANGO2") & "",
                                                 fila("ULTIMO") & "", fila("NROTIMBRADO") & "", fila("VALIDEZ") & "")
        Next
        If sentRango.Eliminar(TextBox1.Text.Trim, CLng(TextBox4.Tag), TextBox2.Text.Trim, TextBox3.Text.Trim, UsuCodigo, EmpCodigo) Then
            Mensaje("Registro eliminado correctamente")
            Dim posicion As Integer = BindingContext(dtCodigo).Position
            dtCodigo = sentRango.DsRecorrerCodigo(EmpCodigo).Copy()
            Limpiar()
            Mostrar(posicion)
        Else
            Mensaje("El registro no se ha eliminado")
        End If
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar_Tabla("PC", "DESCRIPCION", "IP", "IP", "Buscar Pc")
        If Campo_clave_tablas <> "0" Then
            Dim filas As DataRow() = dtCodigo.Select("IP = '" & Campo_clave_tablas.Trim.Replace("'", "''") & "'")
            If filas.Length > 0 Then Mostrar(dtCodigo.Rows.IndexOf(filas(0)))
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox4, Label4, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAgregar, TextBox5, Label5, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    ''' <summary>'*' on the branch or the voucher type opens its search.</summary>
    Private Sub Codigo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox4.KeyPress, TextBox5.KeyPress
        If e.KeyChar <> "*"c Then Exit Sub
        If sender Is TextBox4 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
        Else
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante")
        End If
        If Campo_clave_tablas <> "0" Then
            CType(sender, Control).Tag = Campo_clave_tablas
            CType(sender, Control).Text = Campo_numero_tablas
            If sender Is TextBox4 Then Label4.Text = Campo_descripcion_tablas Else Label5.Text = Campo_descripcion_tablas
        End If
        e.Handled = True
    End Sub

    ''' <summary>The range picked in the grid comes up in the boxes to be changed or removed.</summary>
    Private Sub dgDetalle_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgDetalle.CellClick
        If e.RowIndex < 0 Then Exit Sub
        Dim fila As DataRow = CType(dgDetalle.DataSource, DataTable).Rows(e.RowIndex)
        TextBox5.Tag = fila("CODCOMPROBANTE")
        TextBox5.Text = fila("NUMTIPOCOMPRO") & ""
        Label5.Text = fila("DESCOMPROBANTE") & ""
        TextBox6.Text = fila("RANGO1") & ""
        TextBox7.Text = fila("RANGO2") & ""
        TextBox8.Text = fila("ULTIMO") & ""
        TextBox9.Text = fila("IMPRESORA") & ""
        TextBox10.Text = fila("NROTIMBRADO") & ""
        Fecha1.Text = fila("INICIOVALIDEZ") & ""
        Fecha2.Text = fila("VALIDEZ") & ""
        TextBox11.Text = fila("SERIE") & ""
    End Sub

    ''' <summary>
    ''' Records the range of the voucher type for the shown machine: a type it has already gets its
    ''' numbering changed. Desde may not pass Hasta.
    ''' </summary>
    Private Sub cmdAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAgregar.Click
        If TextBox1.Text.Trim = "" OrElse CLng(TextBox4.Tag) = 0 Then
            Mensaje("Elija una Pc")
            Exit Sub
        End If
        If CLng(TextBox5.Tag) = 0 Then
            Mensaje("Ingrese un Comprobante")
            TextBox5.Focus()
            Exit Sub
        End If
        Dim desde As Long = CLng(Val(TextBox6.Text)), hasta As Long = CLng(Val(TextBox7.Text)), ultimo As Long = CLng(Val(TextBox8.Text))
        If desde > hasta Then
            Mensaje("El valor Desde no puede ser mayor al valor Hasta...Verifique!!!")
            TextBox6.Focus()
            Exit Sub
        End If
        Dim grabado As Boolean
        If sentRangoDetalle.ExisteDetPc(TextBox1.Text.Trim, CLng(TextBox4.Tag), EmpCodigo, CLng(TextBox5.Tag)) Then
            grabado = sentRangoDetalle.Modificar(EmpCodigo, CLng(TextBox4.Tag), TextBox1.Text.Trim, CLng(TextBox5.Tag), desde, hasta, ultimo, TextBox9.Text.Trim,
                                                            UsuCodigo, TextBox10.Text.Trim, Fecha2.FechaCadena, Fecha1.FechaCadena, TextBox11.Text.Trim)
        Else
            grabado = sentRangoDetalle.Insertar(EmpCodigo, CLng(TextBox4.Tag), TextBox1.Text.Trim, CLng(TextBox5.Tag), desde, hasta, ultimo, TextBox9.Text.Trim,
                                                           UsuCodigo, TextBox10.Text.Trim, Fecha2.FechaCadena, Fecha1.FechaCadena, TextBox11.Text.Trim)
        End If
        Mensaje(If(grabado, "Rango grabado correctamente", "El rango no se ha grabado"))
        If grabado Then
            CargarDetalle()
            LimpiarDetalle()
        End If
    End Sub

    Private Sub cmdQuitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuitar.Click
        If CLng(TextBox5.Tag) = 0 Then Exit Sub
        If sentRangoDetalle.Eliminar(UsuCodigo, EmpCodigo, CLng(TextBox4.Tag), TextBox1.Text.Trim, CLng(TextBox5.Tag), TextBox6.Text, TextBox7.Text, TextBox8.Text,
                                                TextBox10.Text, Fecha2.Text) Then
            Mensaje("Rango eliminado correctamente")
            CargarDetalle()
            LimpiarDetalle()
        Else
            Mensaje("El rango no se ha eliminado")
        End If
    End Sub

End Class
End Namespace
