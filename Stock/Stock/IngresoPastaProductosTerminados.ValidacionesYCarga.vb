Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Funcion
Imports SentIngresoDerivadosProductosTerminados

Namespace Stock
Partial Public Class IngresoPastaProductosTerminados
    Inherits System.Windows.Forms.Form

    Dim sentIngresoDerivadoProducto As SentIngresoDerivadosProductosTerminados.IngresoPastaProductosTerminados
    Dim dtProduccion As DataTable
    Dim canDecimalesRedondeo, estado As Integer

    Dim cantidad, costo As Decimal
    Dim codSucursalPertenece As Long
    Private CODORDENPRODUCCION As String

    Private Sub TextBox11_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub

    Private Sub TextBox8_Validated(sender As Object, e As EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label30, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)

        If Not TextBox8.Text = "" Then
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox8.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then codSucursalPertenece = TextBox8.Tag
        End If
    End Sub


    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)

        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False And Not cmdGrabar.Text = "&Grabar Mod." Then
            If Not TextBox3.Tag = 0 Then
                If funcion.Descripcion_Tabla("PRODUCCIONES", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo) = "0" Then
                    Mensaje("Este comprobante no esta marcado para que se utilize en la producción, favor verificar!", WinPopup1)
                    TextBox3.Focus()
                    Exit Sub
                Else
                    nomImpresora = ""
                    Dim huboError As Boolean = False
                    Try
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" & "", IpMaquina, EmpCodigo)

                        If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" & "", IpMaquina, EmpCodigo) = True Then
                            TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" & "", IpMaquina, EmpCodigo)
                        Else
                            TextBox4.Text = ""
                        End If
                        If Not TextBox4.Text = "" Then
                            TextBox4.Text = Val(TextBox4.Text) + 1
                            If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP" & "", IpMaquina, EmpCodigo) Then
                                TextBox4.Text = ""
                            End If
                        End If
                    Catch
                        Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                        huboError = True
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        TextBox4.Text = ""
                    Finally
                        If huboError Then
                            TextBox3.Focus()
                        ElseIf TextBox4.Text = "" Then
                            Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                            nomImpresora = ""
                            TextBox3.Tag = 0
                            TextBox3.Text = ""
                            Label20.Text = ""
                            TextBox4.Text = ""
                            TextBox3.Focus()
                        Else
                            If nomImpresora = "" Or nomImpresora = "0" Then
                                Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                            Else
                                Dim impresora As New Printing.PrintDocument()

                                impresora.PrinterSettings.PrinterName = nomImpresora
                                If Not impresora.PrinterSettings.IsValid Then
                                    Mensaje("La impresora especificada no es válida", WinPopup1)
                                    nomImpresora = ""
                                End If
                                impresora.Dispose()
                            End If
                        End If
                    End Try
                End If
            Else
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If

    End Sub

    Private Sub Fecha1_Validated(sender As Object, e As EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        If cmdGrabar.Enabled = True Then
            If ControlFechaCierre(Fecha1.FechaCadena) = False Then
                Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
                Fecha1.Text = ""
                Fecha1.Focus()
            Else

                Dim fechaActual As String = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
                fechaActual = CDate(fechaActual).Year

                If CDate(Fecha1.Text).Year > fechaActual Then
                    MsgBox("El año ingresado es mayor al año del servidor...", vbInformation, "Validación de Fecha")
                    Fecha1.Focus()
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label13, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled Then
            If TextBox6.Text.Trim = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
                DecimalMoneda()
            End If
        End If
    End Sub

    Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated
        Dim lblAux As New Label()
        If dtProduccion.Rows.Count = 1 Then
            If cmdGrabar.Enabled = True And Not TextBox7.Text = "" Then
                Mensaje("Solo puede ingresar una Orden de Produccion correspondiente a este Ingreso ", WinPopup1)
                TextBox7.Focus()
            End If
        Else
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, lblAux, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        End If
    End Sub

    Private Sub TextBox11_Validated(sender As Object, e As EventArgs) Handles TextBox11.Validated
        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox11.Text = "" Then Exit Sub
        Dim codigo As Long

        codigo = funcion.Validar_Tabla_Sin_Empresa("CODORDENPRODUCCION", "ORDENPRODUCCIONPASTA", "CODCOMPROBANTE = " & Val(TextBox7.Tag) & " AND CODPROVEEDOR = " & Val(TextBox2.Tag) & " AND NUMEROOP", Val(TextBox11.Text))
        If codigo = 0 Then
            Mensaje("Orden de Producción no existe", WinPopup1)
            TextBox11.Tag = 0
            TextBox11.Text = ""
            TextBox11.Focus()
        Else
            TextBox11.Tag = codigo
            TextBox9.Tag = funcion.Validar_Tabla_Sin_Empresa("CODPRODUCTO", "ORDENPRODUCCIONPASTADETALLE", "CODORDENPRODUCCION", Val(TextBox11.Tag))
            'VERIFICAR QUE LA CANTIDAD DEL DETALLE NO ESTE CUMPLIDA


            If sentIngresoDerivadoProducto.DevuelveCantidad(Val(TextBox11.Tag), Val(TextBox9.Tag)) = 0 Then
                Mensaje("Orden de Producción de Pre-Mezcla para Derivados ya fue totalmente ingresada", WinPopup1)
                TextBox11.Tag = 0
                TextBox11.Text = ""
                TextBox9.Tag = 0
                TextBox11.Focus()
            Else
                TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                If TextBox6.Text = "" Then
                    TextBox6.Tag = funcion.Validar_Tabla("CODMONEDA", "ORDENPRODUCCIONPASTA", "CODORDENPRODUCCION", codigo, EmpCodigo)
                    TextBox6.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(TextBox6.Tag), EmpCodigo)
                    Label13.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Val(TextBox6.Tag), EmpCodigo)
                Else
                    If TextBox6.Tag <> funcion.Validar_Tabla("CODMONEDA", "ORDENPRODUCCIONPASTA", "CODORDENPRODUCCION", codigo, EmpCodigo) Then
                        Mensaje("Orden de Producción con Moneda distinta a las ya ingresadas", WinPopup1)
                        TextBox11.Tag = 0
                        TextBox11.Text = ""
                        TextBox9.Tag = 0
                        TextBox9.Text = ""
                        TextBox10.Text = ""
                        TextBox11.Focus()
                        Exit Sub
                    End If
                End If
                TextBox6_Validated(Nothing, Nothing)
                TextBox9_Validated(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        If Not TextBox9.Tag = 0 Then
            cantidad = sentIngresoDerivadoProducto.DevuelveCantidad(TextBox11.Tag, Val(TextBox9.Tag))
            costo = funcion.Descripcion_Tabla("''), (COSTO", "ORDENPRODUCCIONPASTADETALLE", "CODORDENPRODUCCION = " & Val(TextBox11.Tag) & " AND CODPRODUCTO = " & Val(TextBox9.Tag) & " --", "", EmpCodigo)
            TxtMoneda3.TextoSQL(cantidad)
            TxtMoneda4.TextoSQL(costo)
            TxtMoneda5.TextoSQL(Math.Round(cantidad * costo, canDecimalesRedondeo))
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(sender As Object, e As EventArgs) Handles TxtMoneda3.Validated
        If cmdGrabar.Enabled = True Then
            If Not IsNumeric(CType(TxtMoneda3, TextBox).Text) Then
                TxtMoneda3.TextoSQL(0)
            End If
            If Not IsNumeric(CType(TxtMoneda4, TextBox).Text) Then
                TxtMoneda4.TextoSQL(0)
            End If
            cantidad = CType(TxtMoneda3, TextBox).Text
            costo = CType(TxtMoneda5, TextBox).Text
            'verificar cantidad
            Dim dato As String
            dato = sentIngresoDerivadoProducto.VerificaCantidad(Val(TextBox11.Tag), Val(TextBox9.Tag), cantidad, estado)
            Mensaje(dato, WinPopup1)
            If estado = 1 Then 'si es así premuestro la cantidad al que se redujo
                cantidad = sentIngresoDerivadoProducto.DevuelveCantidad(TextBox11.Tag, Val(TextBox9.Tag))
                TxtMoneda3.TextoSQL(cantidad)
                If cantidad > 0 Then
                    TxtMoneda3.Focus()
                Else
                    TextBox7.Focus()
                End If
            End If
            If cantidad <> 0 Then
                TxtMoneda4.TextoSQL(costo / cantidad)
            End If
        End If
    End Sub

    Sub CargaDetalle()
        Dim dtCargaDetalle As New DataTable
        dtCargaDetalle = sentIngresoDerivadoProducto.DrRecorrerDetalle(Val(TextBox1.Text))
        AgregarNuevaProduccion()
        dtProduccion.Rows.Clear()
        Try
            Dim i As Integer
            For i = 0 To dtCargaDetalle.Rows.Count - 1
                TextBox7.Tag = dtCargaDetalle.Rows(i).Item("CODCOMPROBANTE")
                TextBox7.Text = dtCargaDetalle.Rows(i).Item("NUMCOMPROBANTE")
                TextBox11.Tag = dtCargaDetalle.Rows(i).Item("CODORDENPRODUCCION")
                TextBox11.Text = dtCargaDetalle.Rows(i).Item("NUMERO")
                TextBox9.Tag = dtCargaDetalle.Rows(i).Item("CODPRODUCTO")
                TextBox9.Text = dtCargaDetalle.Rows(i).Item("CODIGOBARRA")
                TextBox10.Text = dtCargaDetalle.Rows(i).Item("DESPRODUCTO")
                cantidad = dtCargaDetalle.Rows(i).Item("CANTIDAD")
                costo = dtCargaDetalle.Rows(i).Item("COSTO")
                TxtMoneda3.TextoSQL(cantidad)
                TxtMoneda4.TextoSQL(costo)
                costo = costo * cantidad
                TxtMoneda5.TextoSQL(costo)
                MakeDataSetProduccion()
                AgregarNuevaProduccion()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dtCargaDetalle.Dispose()
            MakeDataStyleProduccion()
            If Not dtProduccion.Rows.Count = 0 Then
                dgProduccion.DataSource = Me.dtProduccion
                Dim dc As New DataGridCell(dtProduccion.Rows.Count - 1, 0)
                dgProduccion.CurrentCell = dc
            Else
                dgProduccion.TableStyles.Clear()
                dgProduccion.DataSource = Nothing
            End If

            Me.cmdNuevo.Focus()
        End Try
    End Sub

    '--------------------------------------------------------------GRILLA DE PRODUCCION----------------------------------------------------------------------

    Private Sub MakeTableProduccion()
        dtProduccion = New DataTable("dtProduccion")

        Dim col1 As DataColumn = New DataColumn("LIN", GetType(Long))
        Dim col2 As DataColumn = New DataColumn("CODCOMPROBANTE", GetType(Long))
        Dim col3 As DataColumn = New DataColumn("COMPROBANTE", GetType(String))
        Dim col16 As DataColumn = New DataColumn("CODORDEN", GetType(Long))
        Dim col4 As DataColumn = New DataColumn("ORDEN", GetType(String))

        Dim col5 As DataColumn = New DataColumn("CODPRODUCTO", GetType(Integer))
        Dim col6 As DataColumn = New DataColumn("CODIGOBARRA", GetType(String))
        Dim col7 As DataColumn = New DataColumn("PRODUCTO", GetType(String))
        Dim col8 As DataColumn = New DataColumn("MEDIDA", GetType(String))
        Dim col9 As DataColumn = New DataColumn("CANTIDAD", GetType(String))
        Dim col10 As DataColumn = New DataColumn("COSTO", GetType(String))
        Dim col11 As DataColumn = New DataColumn("TOTAL", GetType(String))

        dtProduccion.Columns.Add(col1)
        dtProduccion.Columns.Add(col2)
        dtProduccion.Columns.Add(col3)
        dtProduccion.Columns.Add(col16)
        dtProduccion.Columns.Add(col4)
        dtProduccion.Columns.Add(col5)
        dtProduccion.Columns.Add(col6)
        dtProduccion.Columns.Add(col7)
        dtProduccion.Columns.Add(col8)
        dtProduccion.Columns.Add(col9)
        dtProduccion.Columns.Add(col10)
        dtProduccion.Columns.Add(col11)
    End Sub

#Region "Declaraciones"
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button

#End Region


End Class
End Namespace
