Imports LaMarvin.Windows.Forms
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class FormulaProduccionFabrica
    Inherits System.Windows.Forms.Form

    Private Sub DecimalMoneda()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CInt(CANDECIMALESIMPORTE)
        End If

        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales

    End Sub


    Private Sub MonedaCotizacion()
        Try
            TxtMoneda1.Text = "0"
            TxtMoneda2.Text = "0"
            Dim dtDat As New DataSet
            Dim Cotizacion1 As String
            Dim Cotizacion2 As String
            DecimalMoneda()
            dtDat = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            Cotizacion1 = "Table.Cotizacion1venta"
            Cotizacion2 = "Table.Cotizacion2venta"
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtDat, Cotizacion1))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtDat, Cotizacion2))

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            If TxtMoneda1.Text = "0" Or TxtMoneda2.Text = "0" Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub
    Private Sub CotizacionMonedaProducto()
        Dim dtDat As New DataSet
        dtDat = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dtDat, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Public Sub DecimalCotizacionProducto()
        TxtMoneda15.TxtMonedaDecimales = 5
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda19.TxtMonedaDecimales = 5
    End Sub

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
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub
    Private Sub Borrar2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()

    End Sub

    Private Sub Volcar4_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar4.Click
        txtFocus.Text = "lineaProducto"
        txtFocus.Focus()

    End Sub

    Private Sub Borrar4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar4.Click
        EliminarDetalleProducto()

    End Sub


    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub b_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub v_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub b_MouseMoveProd(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar3.MouseMove
        Borrar3.Visible = False
        Borrar4.Visible = True
    End Sub

    Private Sub b_MouseLeaveProd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar4.MouseLeave
        Borrar3.Visible = True
        Borrar4.Visible = False
    End Sub

    Private Sub v_MouseMoveProd(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar3.MouseMove
        Volcar3.Visible = False
        Volcar4.Visible = True
    End Sub

    Private Sub v_MouseLeaveProd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar4.MouseLeave
        Volcar3.Visible = True
        Volcar4.Visible = False
    End Sub
    '' MOVIMIENTO DE TEXTBOX

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim iKeyAscii As Short
        iKeyAscii = Asc(e.KeyChar)
        Select Case iKeyAscii
            Case 13
                TxtMoneda7.Focus()
            Case 42
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", _
                              "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0L, "100")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox1.Tag = MdBuscador.Campo_clave_tablas
                    TextBox1.Text = MdBuscador.Campo_numero_tablas
                    TextBox3.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
        End Select
        If iKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim iKeyAscii As Short
        iKeyAscii = Asc(e.KeyChar)
        Select Case iKeyAscii
            Case 13
                TextBox1.Focus()
        End Select
        If iKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim iKeyAscii As Short
        iKeyAscii = Asc(e.KeyChar)
        Select Case iKeyAscii
            Case 13
                TextBox9.Focus()
        End Select

        If iKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim iKeyAscii As Short
        iKeyAscii = Asc(e.KeyChar)
        Select Case iKeyAscii
            Case 42
                If cmdGrabar.Enabled = True Then
                    Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", _
                                 "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0L, "100")
                    If MdBuscador.Campo_clave_tablas <> 0 Then
                        TextBox9.Tag = MdBuscador.Campo_clave_tablas
                        TextBox9.Text = MdBuscador.Campo_numero_tablas
                        TextBox10.Text = MdBuscador.Campo_descripcion_tablas
                    End If
                End If
                e.Handled = True
            Case 13
                TxtMoneda3.Focus()
        End Select
        If iKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim iKeyAscii As Short
        iKeyAscii = Asc(e.KeyChar)
        Select Case iKeyAscii
            Case 13
                TxtMoneda3.Focus()
        End Select

        If iKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim iKeyAscii As Short
        iKeyAscii = Asc(e.KeyChar)
        Select Case iKeyAscii
            Case 13
                TxtMoneda4.Focus()
        End Select
        If iKeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim iKeyAscii As Short
        iKeyAscii = Asc(e.KeyChar)
        Select Case iKeyAscii
            Case 13
                txtFocus.Text = "linea"
                txtFocus.Focus()
        End Select
        If iKeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim iKeyAscii As Short
        iKeyAscii = Asc(e.KeyChar)
        Select Case iKeyAscii
            Case 13
                txtFocus.Text = "linea"
                txtFocus.Focus()
        End Select
        If iKeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim iKeyAscii As Short
        iKeyAscii = Asc(e.KeyChar)
        Select Case iKeyAscii
            Case 13
                txtFocus.Text = "lineaProducto"
                txtFocus.Focus()
        End Select
        If iKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha Arriba
                TextBox2.Focus()
            Case Keys.Down 'Flecha Abajo
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha Arriba
                TextBox6.Focus()
            Case Keys.Down 'Flecha Abajo
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha Arriba
                TextBox9.Focus()
            Case Keys.Down 'Flecha Abajo
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha Arriba
                TextBox9.Focus()
            Case Keys.Down 'Flecha Abajo
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha Arriba
                TxtMoneda3.Focus()
            Case Keys.Down 'Flecha Abajo
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha Arriba
                TxtMoneda4.Focus()
            Case Keys.Down 'Flecha Abajo
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Flecha Arriba
                TxtMoneda3.Focus()
            Case Keys.Down 'Flecha Abajo
                Fecha1.Focus()
        End Select
    End Sub

#Region "VALIDACIONES DE PRODUCTOS"
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", CStr(TextBox9.Text), EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If Val(TextBox9.Tag) <> 0 Then
                Dim Fila As Integer
                For Fila = 1 To detMateriaPrima.Rows.Count
                    If EstadoDetalle = 2 And Fila <> Linea Then
                        'Si esta en modificacion y no es la linea
                        If detMateriaPrima.Rows(Fila - 1).Item("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    ElseIf EstadoDetalle = 0 Then
                        If detMateriaPrima.Rows(Fila - 1).Item("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                Next

                dtDatos = sentFormula.ProductoDatos(CType(Me.TextBox9.Tag, Long))
                TextBox10.Text = CStr(dtDatos.Rows(0).Item("DESPRODUCTO"))
                TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                TxtMoneda19.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)


                If TextBox10.Tag <> Me.TextBox6.Tag Then
                    costo = TxtMoneda18.Text
                    costoPromedio = TxtMoneda19.Text
                    cotiproducto = TxtMoneda15.Text
                    cotizacion = TxtMoneda1.Text
                    If cotizacion = 0 Then
                        Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                    TxtMoneda4.TextoSQL(CDec((costoPromedio * cotiproducto) / cotizacion))
                    TxtMoneda19.TextoSQL(CDec((costoPromedio * cotiproducto) / cotizacion))
                    TxtMoneda18.TextoSQL(CDec((costo * cotiproducto) / cotizacion))
                Else
                    TxtMoneda4.TextoSQL(CDec(TxtMoneda19.Text))
                End If
            Else
                Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
            cmdGrabar.Focus()
        End If

    End Sub
#End Region
#Region "VALIDACIONES DE FECHA"
    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        Dim AñoActual As String

        AñoActual = CStr(CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo)))
        AñoActual = CStr(CDate(AñoActual).Year())

        If CDate(Fecha1.Text).Year > CDbl(AñoActual) Then
            MsgBox("El año ingresado es mayor al año del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
            Fecha1.Focus()
        Else
        End If

    End Sub
#End Region
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim LabelDescripcion As Label = New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox1, LabelDescripcion, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "PRODUCTOACTIVO = 1 AND CODIGOBARRA", CType(EmpCodigo, String)), WinPopup1)
        If TextBox1.Text <> "" Then
            TextBox3.Tag = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", CStr(Val(TextBox1.Tag)), CType(EmpCodigo, String))
        End If

    End Sub
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub
        Dim cantidad1 As Decimal = TxtMoneda3.Text
        Dim costo As Decimal = TxtMoneda4.Text
        TxtMoneda6.TextoSQL(Math.Round(cantidad1 * costo, Candecimales))

    End Sub

    ''' <summary>
    ''' CARGA EL DETALLE DE LOS PRODUCTOS UTILIZADOS EN LA FABRICA PRODUCCION DERIVADO
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CargarDetalle()

        detMateriaPrima.Rows.Clear()
        Dim dtDetalle As DataTable = sentFormula.DsRecorrerDetalleFabrica(Val(Textbox4.Text))
        limpiarDetalle()
        Dim col As Integer
        Try
            For col = 0 To dtDetalle.Rows.Count - 1
                TextBox9.Tag = dtDetalle.Rows(col).Item("CODPRODUCTO")
                TextBox9.Text = dtDetalle.Rows(col).Item("CODIGOBARRA")
                TextBox10.Text = dtDetalle.Rows(col).Item("DESPRODUCTO")
                TextBox10.Tag = dtDetalle.Rows(col).Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.Text = CDec(dtDetalle.Rows(col).Item("CANTIDAD"))
                TxtMoneda18.Text = CDec(dtDetalle.Rows(col).Item("COSTOULTIMO"))
                TxtMoneda19.Text = CDec(dtDetalle.Rows(col).Item("COSTOPROMEDIO"))
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)

                If TextBox10.Tag <> Me.TextBox6.Tag Then
                    costo = TxtMoneda18.Text
                    costoPromedio = TxtMoneda19.Text
                    cotiproducto = TxtMoneda15.Text
                    cotizacion = TxtMoneda1.Text
                    TxtMoneda4.TextoSQL(Math.Round((costoPromedio * cotiproducto) / cotizacion, Candecimales))
                    TxtMoneda19.TextoSQL(Math.Round((costoPromedio * cotiproducto) / cotizacion, Candecimales))
                    TxtMoneda18.TextoSQL(CDec(TxtMoneda4.Text))
                Else
                    TxtMoneda4.TextoSQL(CDec(TxtMoneda19.Text))
                End If

                TxtMoneda6.Text = Math.Round(CDec(dtDetalle.Rows(col).Item("CANTIDAD")) * CDec(TxtMoneda4.Text), Candecimales)
                TxtMoneda3.TextoSQL(CDec(TxtMoneda3.Text))
                TxtMoneda19.TextoSQL(CDec(TxtMoneda19.Text))
                TxtMoneda6.TextoSQL(CDec(TxtMoneda6.Text))
                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            'Inicializamos el estilo del DataGrid
            MakeDataStyle()
            'Le asignamos la tabla del detalle al DataSource
            dgDetalle.DataSource = detMateriaPrima
            If detMateriaPrima.Rows.Count <> 0 Then
                Dim Fila As Integer = detMateriaPrima.Rows.Count - 1
                Dim g As New DataGridCell(Fila, 0)
                dgDetalle.CurrentCell = g
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        Me.cmdNuevo.Focus()

    End Sub

    Private Sub MakeTable()
        detMateriaPrima = New DataTable("detMateriaPrima")
        Dim vLinea As New DataColumn("Lin", GetType(Long))
        Dim vCodigo As New DataColumn("Codigo", GetType(String))
        Dim vCodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim vDescripcion As New DataColumn("Descripcion", GetType(String))
        Dim vCodMedida As New DataColumn("CodMedida", GetType(String))
        Dim vMedida As New DataColumn("Medida", GetType(String))
        Dim vCantidad As New DataColumn("Cantidad", GetType(String))
        Dim vEliminado As New DataColumn("Eliminado", GetType(Short))
        Dim vCosto1 As New DataColumn("UltimoCosto", GetType(String))
        Dim vCosto2 As New DataColumn("Costopromedio", GetType(String))
        Dim vCosto As New DataColumn("Costo", GetType(String))
        Dim vTotal As New DataColumn("Total", GetType(String))
        detMateriaPrima.Columns.Add(vLinea)
        detMateriaPrima.Columns.Add(vCodigo)
        detMateriaPrima.Columns.Add(vDescripcion)
        detMateriaPrima.Columns.Add(vCodMedida)
        detMateriaPrima.Columns.Add(vMedida)
        detMateriaPrima.Columns.Add(vCantidad)
        detMateriaPrima.Columns.Add(vEliminado)
        detMateriaPrima.Columns.Add(vCodProducto)
        detMateriaPrima.Columns.Add(vCosto2)
        detMateriaPrima.Columns.Add(vCosto1)
        detMateriaPrima.Columns.Add(vCosto)
        detMateriaPrima.Columns.Add(vTotal)
    End Sub

End Class
End Namespace
