Imports System.Data
Imports Funcion.Funciones
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class OrdenProduccionfabrica
    Inherits System.Windows.Forms.Form

    Private canDecimalesRedondeo As Integer
    Private codSucursalPertenece As Long

    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label4, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False And cmdGrabar.Text <> "&Grabar Mod." Then
            If TextBox3.Tag <> 0 Then
                If funcion.Descripcion_Tabla("PRODUCCIONES", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo) = "0" Then
                    Mensaje("Este comprobante no esta marcado para que se utilize en la producción, favor verificar!", WinPopup1)
                    TextBox3.Focus()
                    Exit Sub
                End If

                nomImpresora = ""
                Dim errorConsulta As Boolean = False
                Try
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If
                    If TextBox4.Text <> "" Then
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            TextBox4.Text = ""
                        End If
                    End If
                Catch
                    errorConsulta = True
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label4.Text = ""
                    TextBox4.Text = ""
                Finally
                    If TextBox4.Text = "" Then
                        If Not errorConsulta Then
                            Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                        End If
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label4.Text = ""
                        TextBox4.Text = ""
                        TextBox3.Focus()
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                        Else
                            Dim pd As New PrintDocument()
                            pd.PrinterSettings.PrinterName = nomImpresora
                            If pd.PrinterSettings.IsValid = False Then
                                Mensaje("La impresora especificada no es válida", WinPopup1)
                                nomImpresora = ""
                            End If
                            pd.Dispose()
                        End If
                    End If
                End Try

            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label7, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo), WinPopup1)
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Dim mfecha As String
        Dim ano As String

        Mensaje(Fecha1.Mensaje(), WinPopup1)

        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If

        If Not ControlFechaCierre(Fecha1.FechaCadena) Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
            Fecha1.Text = ""
            Fecha1.Focus()
            Exit Sub
        End If

        mfecha = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
        ano = CDate(mfecha).Year
        If CDate(Fecha1.Text).Year > ano Then
            MsgBox("El año ingresado es mayor al año del servidor...", vbInformation, "Validación de Fecha")
            Fecha1.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label11, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled Then
            If TextBox8.Text.Trim = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
                DecimalMoneda()
            End If
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If

        Dim mcodForm As Long
        If TextBox9.Text <> "" Then
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If Val(TextBox9.Tag) > 0 Then
                If funcion.Validar_Tabla_Especial("PF.CODFORMULA", "PRODUCCIONFORMULAPRODUCTOFABRICA PF " _
                                      & "INNER JOIN PRODUCCIONFORMULAFABRICA PFF ON PFF.CODFORMULA = PF.CODFORMULA  ",
                                      " PFF.ESTADO = 1 AND PFF.CODEMPRESA = " & EmpCodigo & " AND PF.CODPRODUCTO", Val(TextBox9.Tag)) > 0 Then
                    Dim mcodProducto As Long
                    Dim dt As New DataTable

                    'Sino esta cargado un producto, todos los datos
                    If estadoDetalle = 0 And dtProductos.Rows.Count = 0 Then
                        mcodForm = funcion.Validar_Tabla_Especial("PF.CODFORMULA", "PRODUCCIONFORMULAPRODUCTOFABRICA PF " _
                                              & "INNER JOIN PRODUCCIONFORMULAFABRICA PFF ON PFF.CODFORMULA = PF.CODFORMULA  ",
                                              " PFF.ESTADO = 1 AND PFF.CODEMPRESA = " & EmpCodigo & " AND PF.CODPRODUCTO", Val(TextBox9.Tag))
                        dt.Rows.Clear()
                        dt = sentOrdenProduccion.DsMateriaPrimaFormula(mcodForm, Val(TextBox2.Tag), EmpCodigo, TxtMoneda3.TxtMonedaBase)
                        'Traigo los datos para llenar los campos
                        'para traer el costo de la materia prima 
                        cantidad = 0
                        aux = 0
                        For i As Integer = 0 To dt.Rows.Count - 1
                            rendimiento = 0
                            costo = 0
                            mcodProducto = dt.Rows(i)("PRODUCTO")
                            TextBox9.Tag = mcodProducto
                            TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", mcodProducto, EmpCodigo)
                            TextBox10.Tag = funcion.Validar_Tabla_Especial("PF.CODFORMULA", "PRODUCCIONFORMULAPRODUCTOFABRICA PF " _
                                      & "INNER JOIN PRODUCCIONFORMULAFABRICA PFF ON PFF.CODFORMULA = PF.CODFORMULA  ",
                                      " PFF.ESTADO = 1 AND PFF.CODEMPRESA = " & EmpCodigo & " AND PF.CODPRODUCTO", mcodProducto)
                            TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", mcodProducto, EmpCodigo)
                            TextBox8.Tag = funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", mcodProducto, EmpCodigo)
                            TextBox8.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(TextBox8.Tag), EmpCodigo)
                            Label11.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Val(TextBox8.Tag), EmpCodigo)
                            MonedaCotizacion()
                            rendimiento = funcion.Descripcion_Tabla_Especial("'' ), ( PF.RENDIMIENTO", "PRODUCCIONFORMULAPRODUCTOFABRICA PF " _
                                                   & "INNER JOIN PRODUCCIONFORMULAFABRICA PFF ON PFF.CODFORMULA = PF.CODFORMULA ",
                                                   "PFF.ESTADO = 1 AND PFF.CODEMPRESA = " & EmpCodigo & " AND PF.CODPRODUCTO", mcodProducto)
                            If estadoDetalle = 0 Then
                                'Pongo el rendimiento traido de la función
                                If TxtMoneda3.Text = "" Then
                                    TxtMoneda3.TextoSQL(rendimiento)
                                End If
                            End If

                            cantidad = dt.Rows(i)("CANTIDAD")
                            TxtMoneda6.TextoSQL(cantidad) 'Pongo la cantidad de la receta
                            TxtMoneda7.TextoSQL(CDec(dt.Rows(i)("COSTOPROMEDIO"))) 'Pongo el costo promedio del producto destino

                            'Agregado el día 29/04/2013
                            If Val(TextBox8.Tag) <> Val(dt.Rows(i)("CODMONEDA")) Then
                                cotizacionProducto = funcion.Moneda_Cotizacion(EmpCodigo, Val(dt.Rows(i)("CODMONEDA")), Fecha1.FechaCadena).Tables("Table").Rows(0)("Cotizacion1venta")
                                cotizacionMoneda = TxtMoneda1.Text

                                aux = CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text)
                                costo = costo + (aux * cotizacionProducto / cotizacionMoneda)
                            Else
                                costo = costo + (CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text))
                            End If

                            TxtMoneda4.Text = Math.Round(costo / rendimiento, 5)
                            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                            aux = TxtMoneda3.Text
                            costo = TxtMoneda4.Text
                            TxtMoneda5.TextoSQL(costo * aux)


                            'Agregamos al dataTable
                            AgregarProductos()
                            AgregarNuevosProductos()
                        Next
                        AgregarMateriaPrima()
                        Costopromedio()
                        TotalesMP()
                        Actualizarcostos()
                        dt.Dispose()
                    End If

                End If
            End If
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If cmdGrabar.Enabled = False Then Exit Sub
        If IsNumeric(TxtMoneda3.Text) = False Then TxtMoneda3.TextoSQL(0)
        If IsNumeric(TxtMoneda4.Text) = False Then TxtMoneda4.TextoSQL(0)
        aux = TxtMoneda3.Text
        costo = TxtMoneda4.Text
        TxtMoneda5.TextoSQL(Math.Round(costo * aux, canDecimalesRedondeo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label15, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox6.Text <> "" And TextBox6.ReadOnly = False Then
            Dim st As Decimal = funcion.Descripcion_Tabla("''), (CANTIDAD", "PRODUCTOSUCURSAL", "CODSUCURSAL = " & Val(TextBox6.Tag) & " AND CODPRODUCTO = " & Val(TextBox14.Tag) & "--", "", EmpCodigo)
            Dim cant As Decimal = dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex)("CANTIDAD")
            If cant > st Then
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

                SeleccionarMateriaPrima()
                Costopromedio()
                Actualizarcostos()
                TotalesMP()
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

    Private Sub cmdNuevo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdGrabar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_ClicK_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub cmdModificar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Imprimir()
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub dgMateriaPrima_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgMateriaPrima.Navigate

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click
        AgregarProductos()
    End Sub

    Private Sub Volcar2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        AgregarProductos()
    End Sub

    Private Sub Borrar2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarProductos()
    End Sub

    Private Sub Borrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar1.Click
        EliminarProductos()
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
End Class


End Namespace
