#Region "Imports"
Imports System.Data
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
#End Region

Namespace Stock
Partial Public Class ConfirmaTransferencias
    Inherits System.Windows.Forms.Form


#Region "DataBind"
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        '****************************MaestroDataBinds*****************************************************************
        TextBox8.DataBindings.Add(New Binding("Text", dtCodigo, "CODTRANSFERENCIA"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTransferencias.DsRecorrerDescripcion(Val(TextBox8.Text))
        If Val(TextBox8.Text) = Nothing Then
            Exit Sub
        End If
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))

        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALDES"))

        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "SUCURSALDESTINO"))
        Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALDES"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))

        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSFERENCIA"))

        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHATRANSFERENCIA"))

        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))
        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ACEPTADO"))

        DecimalMonedas()

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        CargarDetalle()

    End Sub

    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTransferencias.DsRecorrerDescripcion(Val(TextBox8.Text))
        If Val(TextBox8.Text) = Nothing Then
            Exit Sub
        End If
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))

        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSALDES"))

        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "SUCURSALDESTINO"))
        Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSALDES"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))

        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTRANSFERENCIA"))

        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHATRANSFERENCIA"))

        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACION"))

        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ACEPTADO"))


        DecimalMonedas()


        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
        LimpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        CargarDetalle()
    End Sub

#End Region

#Region "Monedas" 'Monedas ""
    Private Sub MonedaPredeterminada()   'para llamar a la monda cotizacion)
        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox5.Tag = dtMoneda.Rows(0).Item("CODMONEDA")
            TextBox5.Text = dtMoneda.Rows(0).Item("NUMMONEDA")
            Label9.Text = dtMoneda.Rows(0).Item("DESMONEDA")
            MonedaCotizacion()
        Catch
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Cancelar()
        Finally

        End Try


    End Sub

    Private Sub MonedaCotizacion() 'para buscar la cotizacion de la fecha
        Try
            DecimalMonedas()
            Dim dtDataSet As New System.Data.DataSet

            dtDataSet = funcion.Moneda_Cotizacion(EmpCodigo, TextBox5.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtDataSet, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtDataSet, "Table.Cotizacion2Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        Catch ex As Exception
            Mensaje(ex.Message, WinPopup1)
        Finally

        End Try

    End Sub

    Public Sub CotizacionMonedaProducto()
        Dim dtDataSet As New System.Data.DataSet

        dtDataSet = funcion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dtDataSet, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Private Sub DecimalMonedas()  'para configurar los decimales de todas las monedas en el formulario 
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0

        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE

        End If

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox5.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE

        End If
        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda5.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        txtPrecio.TxtMonedaDecimales = Candecimales
    End Sub

    Public Sub DecimalCotizacionProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo) <> "0" Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda8.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda8.TxtMonedaDecimales = 0
        End If
    End Sub

#End Region

    'Principio--------------TOOLBARTOP------------------------------------------

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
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

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click

        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub


    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    'Final-----------TOOLBARTOP---------------------------------------------------

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()

    End Sub

#Region "TooBarMove"
    Private Sub Volcar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

#End Region

#Region "KeyPress"  ' KEYPRESS Evento
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim bytAscii As Short
        bytAscii = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(bytAscii)) = 0 Then
            bytAscii = 0
        Else
            If bytAscii = 13 Then
                TextBox2.Focus()
            End If

            If bytAscii = 42 Then

                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
                If Not MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox1.Tag = MdBuscador.Campo_clave_tablas
                    TextBox1.Text = MdBuscador.Campo_numero_tablas
                    Label2.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True

            End If

        End If
        If bytAscii = 0 Then e.Handled = True


    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim bytAscii As Short
        bytAscii = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(bytAscii)) = 0 Then
            bytAscii = 0
        Else
            If bytAscii = 13 Then
                TextBox3.Focus()
            End If

            If bytAscii = 42 Then
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
                If Not MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Label3.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If bytAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim bytAscii As Short
        bytAscii = Asc(e.KeyChar)

        If bytAscii = 13 Then
            Fecha1.Focus()
        End If

        If bytAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label5.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If bytAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim bytAscii As Short
        bytAscii = Asc(e.KeyChar)

        If bytAscii = 13 Then

            TextBox9.Focus()
        End If
        If bytAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress


    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim bytAscii As Short
        bytAscii = Asc(e.KeyChar)

        If bytAscii = 13 Then
            TextBox6.Focus()
        End If
        If bytAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim bytAscii As Short
        bytAscii = Asc(e.KeyChar)

        If bytAscii = 13 Then
            TextBox6.Focus()
        End If
        If bytAscii = 0 Then e.Handled = True

    End Sub


    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim bytAscii As Short
        bytAscii = Asc(e.KeyChar)

        If bytAscii = 13 Then

            TextBox6.Focus()
        End If
        If bytAscii = 0 Then e.Handled = True


    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim bytAscii As Short
        bytAscii = Asc(e.KeyChar)


        If bytAscii = 42 Then
            If cmdGrabar.Enabled = True Then
                MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso")

                If Not MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox6.Tag = MdBuscador.Campo_clave_tablas
                    TextBox6.Text = MdBuscador.Campo_numero_tablas
                    TextBox7.Text = MdBuscador.Campo_descripcion_tablas
                    manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")

                End If


            End If
            e.Handled = True
        End If
        If bytAscii = 13 Then
            manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
            If manejavenc = 1 Then
                Fecha3.Focus()

            Else
                TxtMoneda3.Focus()

            End If

        End If
        If bytAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress ' cantidad
        Dim bytAscii As Short
        bytAscii = Asc(e.KeyChar)

        If bytAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If bytAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress ' costo
        Dim bytAscii As Short
        bytAscii = Asc(e.KeyChar)

        If bytAscii = 13 Then

            txtFocus.Text = "linea"
            txtFocus.Focus()


        End If
        If bytAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim bytAscii As Short
        bytAscii = Asc(e.KeyChar)

        If bytAscii = 13 Then

            TxtMoneda3.Focus()
        End If
        If bytAscii = 0 Then e.Handled = True

    End Sub

#End Region

#Region "KeyDown"  'KEYdOWN EVENTO
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case 38
                If manejavenc = 1 Then
                    TextBox36.Focus()
                Else
                    TextBox6.Focus()
                End If

            Case 40
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda3.Focus()

            Case 40
                TextBox6.Focus()

        End Select
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtMoneda2.Focus()

            Case 40
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox1.Focus()

            Case 40
                TextBox3.Focus()


        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox2.Focus()

            Case 40
                TextBox4.Focus()


        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox3.Focus()

            Case 40
                Fecha1.Focus()

        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case 38
                Fecha1.Focus()
            Case 40
                TxtMoneda1.Focus()

        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case 38
                Fecha1.Focus()
            Case 40
                TextBox6.Focus()

        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox9.Focus()
            Case 40
                If manejavenc = 1 Then
                    Fecha3.Focus()
                Else
                    TxtMoneda3.Focus()
                End If

        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox5.Focus()
            Case 40
                TxtMoneda2.Focus()

        End Select
    End Sub

#End Region

End Class
End Namespace
