Namespace Stock
Partial Public Class OrdenProduccionCocinados
    Inherits System.Windows.Forms.Form

    Private sentOrdenProduccion As SentOrdenProduccion.OrdenProduccionCocinados
    Private estadoDetalle As Integer
    Private dtProductos As DataTable
    Private dtMateriaPrima As DataTable
    Private canDecimalesRedondeo As Integer
    Private aux As Decimal
    Private cantidad As Decimal
    Private rendimiento As Decimal
    Private stock As Decimal
    Private cotizacionProducto As Decimal
    Private cotizacionMoneda As Decimal
    Private costo As Decimal

    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents dgMateriaPrima As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button

    '------------
    'FUNCIONALES,
    'MODULOS DE ACCION

    '-------------PRODUCTOS
    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox5, Label7, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo), WinPopup1)
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        If Me.cmdGrabar.Enabled Then
            If ControlFechaCierre(Fecha1.FechaCadena) = False Then
                Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
                Fecha1.Text = ""
                Fecha1.Focus()
            Else
                Dim servidorSistema As Date = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
                Dim anhoServidor As String = CStr(servidorSistema)
                anhoServidor = CStr(CDate(anhoServidor).Year)
                'Validamos la fecha 
                If CDate(Fecha1.Text).Year > CDbl(anhoServidor) Then
                    MsgBox("El año ingresado es mayor al año del servidor...", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Validación de Fecha")
                    Fecha1.Focus()
                End If
            End If

        End If
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox8, Label11, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)

        If Me.cmdGrabar.Enabled Then
            If TextBox8.Text.Trim = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
                DecimalMoneda()
            End If

        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim CodReceta As String = ""
        If Me.cmdGrabar.Enabled Then
            If TextBox9.Text = "" Then

            Else
                If funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo) = "0" Then
                    Mensaje("Producto no existe", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
                TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(EmpCodigo) & "AND PRODUCTOACTIVO = 1")
                If TextBox15.Text <> "" Then
                    CodReceta = funcion.Descripcion_Tabla("CODRECETA", "PRODUCCIONRECETA", "NUMRECETA", TextBox15.Text.Trim, EmpCodigo)
                Else
                    CodReceta = funcion.Descripcion_Tabla("CODRECETA", "PRODUCCIONRECETA", "ESTADO = 1 AND CODPRODUCTO", CStr(Val(TextBox9.Tag)), EmpCodigo)
                End If

                TextBox10.Tag = CodReceta
                If Val(TextBox9.Tag) > 0 Then
                    If funcion.Validar_Tabla("CODRECETA", "PRODUCCIONRECETA", "CODRECETA =" & CodReceta & " AND ESTADO = 1 AND CODPRODUCTO", CStr(Val(TextBox9.Tag)), EmpCodigo) > 0 Then
                        If dtProductos.Rows.Count > 0 And estadoDetalle <> 2 Then
                            Mensaje("No puede ingresar mas de un producto", WinPopup1)
                            AgregarNuevosProductos()
                            Exit Sub
                        Else
                            TextBox8.Tag = funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", CStr(Val(TextBox9.Tag)), EmpCodigo)
                            TextBox8.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", CStr(Val(TextBox8.Tag)), EmpCodigo)
                            Label11.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(Val(TextBox8.Tag)), EmpCodigo)
                            MonedaCotizacion()

                            rendimiento = CDec(funcion.Descripcion_Tabla("''), (RENDIMIENTO", "PRODUCCIONRECETA", "CODRECETA =" & CodReceta & " AND ESTADO = 1 AND CODPRODUCTO", CStr(Val(TextBox9.Tag)), EmpCodigo))

                            If estadoDetalle = 0 Then
                                If TxtMoneda3.Text = "" Then
                                    TxtMoneda3.TextoSQL(CStr(rendimiento))
                                End If
                            End If
                            Dim dt As DataTable = New DataTable
                            Dim i As Integer
                            TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(Val(TextBox9.Tag)), EmpCodigo)
                            dt.Rows.Clear()
                            dt = sentOrdenProduccion.DsMateriaPrima(Val(TextBox9.Tag), Val(TextBox2.Tag), EmpCodigo, TxtMoneda3.TxtMonedaBase, Fecha1.FechaCadena, CODPOLLITO, CODPOLLO, Val(TextBox10.Tag))
                            costo = 0
                            cantidad = 0
                            aux = 0
                            For i = 0 To dt.Rows.Count - 1
                                cantidad = CDec(dt.Rows(i)("CANTIDAD"))
                                TxtMoneda6.TextoSQL(CStr(cantidad))
                                TxtMoneda7.TextoSQL(CDec(dt.Rows(i)("COSTOPROMEDIO")))
                                If Val(TextBox8.Tag) <> Val(Val(dt.Rows(i)("CODMONEDA"))) Then
                                    cotizacionProducto = CDec(funcion.Moneda_Cotizacion(EmpCodigo, Val(dt.Rows(i)("CODMONEDA")), Fecha1.FechaCadena).Tables("Table").Rows(0).Item("Cotizacion1venta"))
                                    cotizacionMoneda = CDec(TxtMoneda1.Text)
                                    aux = CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text)
                                    costo += ((aux * cotizacionProducto) / cotizacionMoneda)
                                Else
                                    costo += (CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text))
                                End If
                            Next
                            dt.Dispose()
                            TxtMoneda4.Text = CStr(Math.Round(CDec(costo) / CDec(rendimiento), 5))
                            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                            aux = CDec(TxtMoneda3.Text)
                            costo = CDec(TxtMoneda4.Text)
                            TxtMoneda5.TextoSQL(Math.Round(CDec(aux * costo), canDecimalesRedondeo))
                        End If
                    Else
                        AgregarNuevosProductos()
                        Mensaje("El Producto ingresado no tiene fórmula o no existe!", WinPopup1)
                        TextBox9.Focus()
                    End If
                End If
            End If
        End If

    End Sub

    'Calulo Costo Unitario de produccion
    Private Sub TxtMoneda3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

        If Me.cmdGrabar.Enabled Then
            If TxtMoneda3.Text <> "" Then
                aux = CDec(TxtMoneda3.Text)
                costo = CDec(TxtMoneda4.Text)
                TxtMoneda5.TextoSQL(Math.Round(CDec(costo * aux), canDecimalesRedondeo))
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox6, Label15, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        Dim stock As Decimal
        If TextBox6.Text <> "" And TextBox6.ReadOnly = False Then
            If Fecha1.FechaCadena <> System.DateTime.Now.ToShortDateString Then
                stock = CDec(funcion.Descripcion_Tabla("''),(ISNULL(DBO.FN_STOCK_SUCURSAL(CODSUCURSAL, CODPRODUCTO, CAST('" & Fecha1.FechaCadena & "' AS DATETIME), " & CODPOLLITO & ", " & CODPOLLO & "), 0)", "PRODUCTOSUCURSAL", "CODSUCURSAL = " & Val(TextBox6.Tag) & " AND CODPRODUCTO = " & Val(TextBox14.Tag) & "--", "", EmpCodigo))
            Else
                stock = CDec(funcion.Descripcion_Tabla("''), (CANTIDAD", "PRODUCTOSUCURSAL", "CODSUCURSAL = " & Val(TextBox6.Tag) & " AND CODPRODUCTO = " & Val(TextBox14.Tag) & "--", "", EmpCodigo))
            End If
            Dim stockMP As Decimal = CDec(dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("CANTIDAD"))
            If stockMP > stock Then
                Mensaje("La cantidad en stock del producto " & vbCrLf & Label20.Text & " en la sucursal " & vbCrLf & Label15.Text & vbCrLf & " no es suficiente", WinPopup1)
                TextBox6.Tag = "0"
                TextBox6.Text = ""
                Label15.Text = ""
                TextBox6.Focus()
            Else
                Mensaje("Sucursal agregada", WinPopup1)
                dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("CODSUCURSAL") = TextBox6.Tag
                dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("SUCURSAL") = Label15.Text

                TextBox6.ReadOnly = True
                TextBox6.Tag = "0"
                TextBox6.Text = ""
                Label15.Text = ""

                TextBox14.Tag = "0"
                TextBox14.Text = ""
                Label20.Text = ""
                TxtMoneda10.Text = ""
                SeleccionarMateriaPrima()
            End If
        Else
            TextBox6.ReadOnly = True
            TextBox6.Tag = "0"
            TextBox6.Text = ""
            Label15.Text = ""

            TextBox14.Tag = "0"
            TextBox14.Text = ""
            Label20.Text = ""
        End If
    End Sub

    Private Sub cmdEditFotmula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditFotmula.Click

        Dim cadena As String
        Dim caracter As String
        Dim bandera As String
        Dim aux As Integer
        Dim auxa As Integer


        If TextBox9.Text.Trim <> "" Then
            cadena = TextBox15.Text.Trim
            bandera = "0"
            For auxa = 1 To TextBox15.Text.Trim.Length
                caracter = Mid(TextBox15.Text.Trim, auxa, 1)
                If Mid(TextBox15.Text.Trim, auxa, 1) = "/" Then
                    bandera = 1
                    Exit For
                End If
                bandera = 0
            Next

            If CDbl(bandera) = 1 Then
                Mensaje("Debe elejir una formula original para poder editar", WinPopup1)
                Exit Sub
            End If

            Dim fhFormula As OrdenProdEditarFormula = New OrdenProdEditarFormula
            fhFormula.Textbox4.Tag = TextBox10.Tag
            If fhFormula.ShowDialog = Windows.Forms.DialogResult.OK Then
                TextBox10.Tag = fhFormula.Textbox4.Tag
                TextBox9.Tag = fhFormula.textbox2.Tag
                TextBox15.Text = fhFormula.Textbox4.Text.Trim
            End If
            fhFormula.Dispose()
            Me.Enabled = True
            TextBox9_Validated(Nothing, Nothing)
            AgregarProductos()
            RecalcularCostos()
        Else
            Mensaje("Seleccione una Receta", WinPopup1)
        End If

    End Sub

    Private Sub OrdenProduccionCocinados_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F9 Then
            Buscar_TablaF9("PRODUCTOS P INNER JOIN PRODUCCIONRECETA PF ON PF.CODPRODUCTO = P.CODPRODUCTO", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Receta", "PF.ESTADO = 1 AND P.CODEMPRESA =", "", "", "RTRIM(PF.NUMRECETA)", "Receta Nº", "CONVERT(VARCHAR, PF.FECHARECETA, 103)", "Fecha", "", "", "", "", "", 0)
        End If
    End Sub

    Private Sub TxtMoneda10_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        Try

            Dim cantidadTexto As String
            Dim Precio As Decimal

            If dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("lin") = 1 Then
                If TxtMoneda10.Text <> "" And TxtMoneda10.ReadOnly = False Then
                    If controlaExistencia() = False Then Exit Sub
                    Precio = CDec(dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("COSTO"))
                    cantidadTexto = CStr(Math.Round(CDec(TxtMoneda10.Text), 5))
                    dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("CANTIDAD") = cantidadTexto
                    dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("TOTAL") = Math.Round(CDec(Precio * CDec(cantidadTexto)), 5)
                    TxtMoneda10.Text = ""
                    SeleccionarMateriaPrima()
                    RecalcularIngredientes()
                End If
            Else
                If TxtMoneda10.Text <> "" And TxtMoneda10.ReadOnly = False Then
                    If controlaExistencia() = False Then Exit Sub
                    Precio = CDec(dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("COSTO"))
                    cantidadTexto = CStr(Math.Round(CDec(TxtMoneda10.Text), 5))
                    dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("CANTIDAD") = cantidadTexto
                    dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("TOTAL") = Math.Round(CDec(Precio * CDec(cantidadTexto)), 5)
                    TxtMoneda10.Text = ""
                    SeleccionarMateriaPrima()
                    RecalcularCostos()
                End If
            End If


            AgregarNuevaMateriaPrima()
        Catch ex As Exception
            If dgMateriaPrima.CurrentRowIndex >= 0 Then Mensaje(ex.Message, WinPopup1)

        End Try
    End Sub
    Private Sub RecalcularIngredientes()
        Try
            Dim cantidadFormula As String = ""
            Dim cantidadNueva As String = ""
            Dim costo As String = ""
            Dim totalcalculo As String = ""
            Dim codPrimerProducto As String = ""
            Dim codReceta As String = ""
            Dim cantidadIngrediente As String = ""

            Dim diferencia As Decimal = 0

            Dim cantidadCalculada As Decimal = 0
            Dim costoCalculado As Decimal = 0

            Dim n As Integer

            codPrimerProducto = CStr(dtMateriaPrima.Rows(0).Item("CODPRODUCTO"))
            codReceta = CStr(dtProductos.Rows(0).Item("CODRECETA"))
            cantidadNueva = funcion.Descripcion_Tabla("''),CANTIDAD", "PRODUCCIONRECETADET", "CODRECETA = " & codReceta & " AND CODPRODUCTO = " & codPrimerProducto & " ---", "---", EmpCodigo)
            cantidadFormula = CStr(dtMateriaPrima.Rows(0).Item("CANTIDAD"))

            cantidadNueva = cantidadNueva.Replace(".", ",")
            cantidadFormula = cantidadFormula.Replace(".", ",")

            For n = 0 To dtMateriaPrima.Rows.Count - 1
                If cantidadNueva <> cantidadFormula Then
                    diferencia = CDec(cantidadFormula) / CDec(cantidadNueva)
                    If dtMateriaPrima.Rows(n).Item("lin") <> 1 Then
                        cantidadIngrediente = funcion.Descripcion_Tabla("''),CANTIDAD", "PRODUCCIONRECETADET", "CODRECETA = " & codReceta & " AND CODPRODUCTO = " & dtMateriaPrima.Rows(n).Item("CODPRODUCTO") & " ---", "---", EmpCodigo)
                        cantidadIngrediente = cantidadIngrediente.Replace(".", ",")
                        costo = CStr(dtMateriaPrima.Rows(n).Item("COSTO"))
                        cantidadCalculada = CDec(cantidadIngrediente * diferencia)
                        dtMateriaPrima.Rows(n).Item("CANTIDAD") = Math.Round(cantidadCalculada, 5)
                        costoCalculado = CDec(costo * cantidadCalculada)
                        dtMateriaPrima.Rows(n).Item("TOTAL") = Math.Round(costoCalculado, 5)

                        If controlaExistenciaIngredientes(CStr(dtMateriaPrima.Rows(n).Item("CODPRODUCTO")), CStr(cantidadCalculada), TextBox6.Tag) = False Then
                            dgMateriaPrima.Select(n)
                            Exit Sub
                        End If
                    End If
                End If
            Next
            dgMateriaPrima.DataSource = dtMateriaPrima
            RecalcularCostos()
        Catch ex As Exception
            Mensaje(ex.Message, WinPopup1)

        End Try
    End Sub
    Private Sub TxtMoneda10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress

        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TextBox9.Focus()
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
