Imports System.Data.OleDb
Imports System.Windows.Forms.Cursors
Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

    Private Sub ResumenEnvase()
        'Muestra el resumen de los envases que contiene la tabla.
        Dim dtvTemp As DataTable
        dtvTemp = dtEnvase.Copy
        dtvTemp.DefaultView.RowFilter = ""
        dtvTemp.DefaultView.RowFilter = "ControlarPeso = 1"
        dtvTemp.DefaultView.Sort = "NumEnvase"
        Dim NumTemp As String
        Dim Cantidad As Decimal
        Dim I As Integer
        If dtvTemp.DefaultView.Count = 0 Then
            Label42.Text = ""
            Exit Sub
        Else
            Label42.Text = "Resumen de Envases: "
        End If
        For I = 0 To dtvTemp.DefaultView.Count - 1
            If NumTemp <> dtvTemp.DefaultView.Item(I)("NumEnvase") Then
                If CStr(NumTemp) <> "" Then
                    If Not (Label42.Text).Equals("") Then
                        Label42.Text = Label42.Text & "  "
                    End If
                    Label42.Text = Label42.Text & NumTemp & " = " & CStr(Cantidad)
                End If
                NumTemp = CStr(dtvTemp.DefaultView.Item(I)("NumEnvase"))
                Cantidad = 0
            End If
            Cantidad = Cantidad + dtvTemp.DefaultView.Item(I)("Cantidad")
            If I = dtvTemp.DefaultView.Count - 1 Then
                If Not (Label42.Text).Equals("") Then
                    Label42.Text = Label42.Text & "  "
                End If
                Label42.Text = Label42.Text & NumTemp & " = " & CStr(Cantidad)
            End If
        Next
    End Sub
    Private Sub calcularTotalEnvase()
        'Calcula el subtotal de envase para cada producto que se vende
        Dim Cantidad As Decimal
        Dim I As Integer
        For I = 0 To dtEnvase.Rows.Count - 1
            If EstadoDetalle = 2 Then
                If (dtEnvase.Rows(I)("Lin") = Linea) And (dtEnvase.Rows(I)("CodProducto") = TextBox13.Tag) Then
                    Cantidad = Cantidad + CDec(dtEnvase.Rows(I)("SubTotal"))
                End If
            Else
                If (dtEnvase.Rows(I)("Lin") = detVentas.Rows.Count + 1) And (dtEnvase.Rows(I)("CodProducto") = TextBox13.Tag) Then
                    Cantidad = Cantidad + CDec(dtEnvase.Rows(I)("SubTotal"))
                End If
            End If
        Next
        TxtMoneda29.TextoSQL(CStr(Cantidad))

    End Sub
    Private Sub cmdAceptarEnvase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptarEnvase.Click
        Dim PesoMinimo As Decimal
        Dim PesoMaximo As Decimal
        Dim PesoVerificar As Decimal
        Dim I As Integer
        Dim IvMo As Decimal
        If TextBox1.Text.Equals("") = False Then
            Exit Sub
        End If
        Try
            If (TextBox9.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) = 0) Or banlong12 = 1 Then
                recalcularDetalle()
            End If
            'llama a funcion para recalcular el detalle segun el lector de codigo de barra
            Dim I1 As Integer = 0
            Dim Variable01 As Decimal = CDec(TxtMoneda33.Text)
            Dim Variable02 As Decimal = CDec(TxtMoneda29.Text)
            Dim DIf1 As Decimal = Variable01 - Variable02
            I1 = funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo)
            If I1 = 1 Then
                PesoMinimo = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                PesoMaximo = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                For I = 0 To dtEnvase.DefaultView.Count - 1
                    If CInt(dtEnvase.DefaultView.Item(I)("ControlarPeso")) = 1 Then
                        PesoVerificar = PesoVerificar + CDec(dtEnvase.DefaultView.Item(I)("Cantidad"))
                    End If
                Next
                TxtMoneda3.TextoSQL(CStr(DIf1))
                TxtMoneda35.TextoSQL(CStr(PesoMinimo))
                If PesoMinimo > 0 Then
                    If PesoVerificar = 0 Then
                        PesoVerificar = 1
                    End If
                End If
                TxtMoneda35.Tag = PesoVerificar
                'Verifica que el promedio de peso este entre el rango especificado
                TxtMoneda3_Validated(sender, e)
                If TxtMoneda3.Text.Equals("") Then
                    cmdCancelarEnvase_Click(Nothing, Nothing)
                    Exit Sub
                End If
                'Cambio para controla la división por 0
                If PesoVerificar = 0 Then
                    IvMo = 0
                Else
                    IvMo = CDec(TxtMoneda3.Text) / PesoVerificar
                End If
                'Fin de Cambios
                If PesoMinimo > 0 Or PesoMaximo > 0 Then
                    If Not (IvMo >= PesoMinimo And (PesoMaximo = 0 Or IvMo <= PesoMaximo)) Then
                        MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Ventas")
                        TextBox19.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ventas")
            TextBox19.Focus()
            Exit Sub
        End Try
        Panel3.Visible = False
        HabilitarPaneles()
        If MODIFICAPRECIO = 0 Then 'Verifica que el producto tenga precio
            If Not IsNumeric(TxtMoneda4.Text) Then
                Mensaje("Producto no tiene precio", WinPopup1)
                TextBox9.Focus()
            Else
                If CDec(TxtMoneda4.Text) <= 0 Then
                    Mensaje("Producto no tiene precio", WinPopup1)
                    TextBox9.Focus()
                Else
                    agregarDetalle()
                    TextBox9.Focus()
                End If
            End If
        Else
            If Not IsNumeric(TxtMoneda4.Text) Then
                TxtMoneda4.Focus()
            Else
                If CDec(TxtMoneda4.Text) <= 0 Then
                    TxtMoneda4.Focus()
                Else
                    agregarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If
        If CONTROLLIMITE = 1 And RadioButton2.Checked = True Then 'Controla los límites de créditos si esta habilitado y si la venta es al crédito
            Try
                'Verifica si el cliente posee límite de crédito y si ha superado el límite
                If CDec(TxtMoneda39.Text) < 0 Then
                    If UsuNivel = 1 Then
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & " ¿Desea Continuar? ", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                            Mensaje("Limite de credito excedido...", WinPopup1)
                        Else
                            'Elimina la línea de detalle que se ha agregado
                            EliminarDetalleLimite()
                            Exit Sub
                        End If
                    Else
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & "La linea se eliminara del detalle...", MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "Venta") = MsgBoxResult.Ok Then
                            'Elimina la línea de detalle que se ha agregado
                            EliminarDetalleLimite()
                            Exit Sub
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub RecontrolarEnvase()
        Dim cellactual As DataGridCell
        MakeDataSet(0)
        MakeDataStyle()
        dgDetalle.DataSource = detVentas
        limpiarDetalle()
        If Not detVentas.Rows.Count > 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            cellactual.RowNumber = detVentas.Rows.Count - 1
            cellactual.ColumnNumber = 0   'cargamos la columna uno donde se carga el codigo del item
            dgDetalle.CurrentCell = cellactual
            TextBox6.ReadOnly = True
            TxtMoneda1.ReadOnly = True
        End If
    End Sub

    Private Sub cmdCancelarEnvase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarEnvase.Click
        Dim I As Integer
        Panel3.Visible = False
        HabilitarPaneles()
        If EstadoDetalle = 2 Then
            If funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo) = 1 Then
                TxtMoneda3.Text = CDec(TxtMoneda33.Text) - CDec(TxtMoneda29.Text)
            End If
            'seccion para la carga del arreglo si se recalculara los codigos de los productos manejados por caja
            If (TextBox9.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) = 0) Or banlong12 = 1 Then
                recalcularDetalle()
            End If
            recalcularPrecio()
            RecontrolarEnvase()
        End If
        If EstadoDetalle = 0 Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox13.Tag
            For I = 0 To dtEnvase.DefaultView.Count - 1
                dtEnvase.DefaultView.Delete(0)
            Next
            ResumenEnvase()
        End If
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    Private Sub VolcarEnvase2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolcarEnvase2.Click
        If TextBox1.Text = "" Then
            AgregarEnvase()
        End If
    End Sub

    Private Sub BorrarEnvase2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarEnvase2.Click
        If TextBox1.Text = "" Then
            EliminarEnvase()
        End If
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        'Muestra el detalle de envase correspondiente a la selección
        MostrarDatagridEnvase()
    End Sub

    Private Sub dgEnvase_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgEnvase.MouseUp
        'Cuando se selecciona un item en el datagrid se cargan los datos en la tabla
        Try
            Linea_9 = dgEnvase.CurrentCell.RowNumber
            dgEnvase.Select(Linea_9)
            CargarLineaEnvase()
        Catch ex As Exception
        Finally

        End Try

    End Sub

    Private Sub CodigoBarraUnidad(ByVal unidad As Int16)
        Dim codigobarra As String
        Dim Nu_Producto As String
        Dim Peso As Decimal
        codigobarra = TextBox9.Text
        If unidad = 1 Then
            Nu_Producto = codigobarra.Substring(1, 6)
            Peso = CDec(codigobarra.Substring(7, 5))
            'Carga los datos en Cantidad...
            TxtMoneda33.Text = CStr(Peso)
            TxtMoneda33.TextoSQL(TxtMoneda33.Text)
            'Carga los datos en Peso...
            TxtMoneda3.Text = CStr(Peso)
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            'Carga el código y descripción del producto...
            TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", Nu_Producto, EmpCodigo)
            TextBox9.Tag = funcion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", Nu_Producto, EmpCodigo)
            TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", Nu_Producto, EmpCodigo)
        End If
    End Sub

    Private Sub CodigoBarra(ByVal UNIDAD As String)
        Dim codigobarra As String
        Dim Nu_Producto As String
        Dim Kilos As String
        Dim Gramos As String
        Dim PESABLE As String
        Dim Peso As Decimal

        codigobarra = TextBox9.Text
        Nu_Producto = codigobarra.Substring(1, 6)
        PESABLE = funcion.Descripcion_Tabla("PESABLE", "PRODUCTOS", "CODIGOORIGINAL", Nu_Producto, EmpCodigo)
        UNIDAD = funcion.Descripcion_Tabla("UNIDAD", "PRODUCTOS", "CODIGOORIGINAL", Nu_Producto, EmpCodigo)

        If UNIDAD = 1 Then
            Peso = CDec(codigobarra.Substring(7, 5))
            TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", Nu_Producto, EmpCodigo)
            'Carga el código y descripción del producto...
            Call TextBox9_Validated(Nothing, Nothing)
            'Carga los datos en Peso...
            TxtMoneda3.TextoSQL(CStr(Peso))
            'Carga los datos en Precio...
            Call TxtMoneda3_Validated(Nothing, Nothing)
            If TxtMoneda3.Text.Equals("") Then
                limpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If

        End If
        If PESABLE = 1 Then 'Verifica si el producto es pesable...
            Kilos = codigobarra.Substring(7, 3)
            Gramos = codigobarra.Substring(10, 2) + "0"
            'Divide el peso en kilos y gramos
            Peso = CDec(Kilos & "," & Gramos)
            TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", Nu_Producto, EmpCodigo)
            'Carga el código y descripción del producto...
            Call TextBox9_Validated(Nothing, Nothing)
            If TextBox9.Text.Equals("") Then
                limpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If
            Dim scodfamilia As String
            Dim scodmedida As String
            Dim srtaExiste As String
            'Verifica si el producto pesable va al envase
            scodfamilia = " SELECT CODFAMILIA FROM FAMILIA WHERE NUMFAMILIA = '6' OR NUMFAMILIA = '7' "
            scodmedida = " SELECT CODMEDIDA FROM UNIDADMEDIDA WHERE NUMMEDIDA = '02' "
            srtaExiste = funcion.Descripcion_Tabla("CODIGOORIGINAL", "PRODUCTOS", " ESTADO = 0 AND PRODUCTOACTIVO = 1 AND CODMEDIDA = (" & scodmedida & ") AND PESOMAXIMO > 0  AND CODFAMILIA IN ((" & scodfamilia & ")) AND CODIGOORIGINAL", Nu_Producto, EmpCodigo)
            If srtaExiste <> "0" Then 'Verifica que no vaya al envase...
                If TextBox9.Text.Substring(0, 1).Equals("A") Then
                    TxtMoneda33.TextoSQL(CStr(Peso))
                Else
                    If EstadoDetalle = 2 Then
                        dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag
                    Else
                        dtEnvase.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox9.Tag
                    End If
                    TxtMoneda33.TextoSQL(CStr(0))

                    TxtMoneda3.TextoSQL(CStr(Peso))
                    'Carga los datos en Precio...
                    Call TxtMoneda3_Validated(Nothing, Nothing)
                    If TxtMoneda3.Text.Equals("") Then
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            Else
                'Carga los datos en Cantidad...
                TxtMoneda33.TextoSQL(CStr(Peso))
                'Carga los datos en Peso...
                TxtMoneda3.TextoSQL(CStr(Peso))
                'Carga los datos en Precio...
                Call TxtMoneda3_Validated(Nothing, Nothing)
                If TxtMoneda3.Text.Equals("") Then
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If

            End If
        End If
        If TextBox9.Text.Substring(0, 1).Equals("A") Then
            agregarDetalle()
        Else
            Try
                'Instancia las variables para almacenar los datos
                Dim PesoMinimo As Decimal
                Dim PesoMaximo As Decimal
                Dim PesoVerificar As Decimal
                'Carga los datos en las variables
                PesoMinimo = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                PesoMaximo = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                PesoVerificar = CDec(TxtMoneda3.Text)
                'Verifica que el promedio de peso este entre el rango especificado
                If PesoMinimo > 0 Or PesoMaximo > 0 Then
                    If Not (PesoVerificar >= PesoMinimo And (PesoMaximo = 0 Or PesoVerificar <= PesoMaximo)) Then
                        MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Ventas")
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
            End Try
            If MODIFICAPRECIO = 0 Then 'Verifica que el producto tenga precio
                If Not IsNumeric(TxtMoneda4.Text) Then
                    Mensaje("Producto no tiene precio", WinPopup1)
                    TextBox9.Focus()
                Else
                    If CDec(TxtMoneda4.Text) <= 0 Then
                        Mensaje("Producto no tiene precio", WinPopup1)
                        TextBox9.Focus()
                    Else
                        agregarDetalle()
                        TextBox9.Focus()
                    End If
                End If
            Else
                If Not IsNumeric(TxtMoneda4.Text) Then
                    TxtMoneda4.Focus()
                Else
                    If CDec(TxtMoneda4.Text) <= 0 Then
                        TxtMoneda4.Focus()
                    Else
                        agregarDetalle()
                        TextBox9.Focus()
                    End If
                End If
            End If
        End If
        If CONTROLLIMITE = 1 And RadioButton2.Checked = True Then 'Controla los límites de créditos si esta habilitado y si la venta es al crédito
            Try
                'Verifica si el cliente posee límite de crédito y si ha superado el límite
                If CDec(TxtMoneda39.Text) < 0 Then
                    If UsuNivel = 1 Then
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & " ¿Desea Continuar? ", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                            Mensaje("Limite de credito excedido...", WinPopup1)
                        Else
                            'Elimina la línea de detalle que se ha agregado
                            EliminarDetalleLimite()
                            Exit Sub
                        End If
                    Else
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbCrLf & "La linea se eliminara del detalle...", MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "Venta") = MsgBoxResult.Ok Then
                            'Elimina la línea de detalle que se ha agregado
                            EliminarDetalleLimite()
                            Exit Sub
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
        End If

    End Sub

End Class
End Namespace
