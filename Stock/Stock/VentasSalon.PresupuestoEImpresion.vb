Imports System.Data.SqlClient
Imports funcion
Imports BD
Imports CrystalDecisions.Shared

Namespace Stock
Partial Public Class VentasSalon
    Inherits System.Windows.Forms.Form

#Region "PRESUPUESTO VENTA"
    Private Sub MakeDataStylePresupuestoVenta()
        'Declaramos un objeto DataGridTableStyle para poder trabajar con el grid.
        Dim TableStyle As New DataGridTableStyle

        'Llamamos la columna MappingName del objeto TableStyle y le asignamos el nombre
        'de la propiedad TableName del objeto DataTable.
        TableStyle.MappingName = "dtPresupuestoVenta"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False


        'Declaramos una columna tipo DataGridTextBoxColumn
        Dim TextCol As DataGridTextBoxColumn

        'Instanciamos la columna TextCol.
        TextCol = New DataGridTextBoxColumn

        'Llamamos la propiedad MappingName de la columna TextCol el nombre del campo de la base de datos.
        TextCol.MappingName = "Lin"
        'Llamamos la propiedad HeaderText de la columna TextCol que va a ser el título del Header de la grilla.
        TextCol.HeaderText = "N°"
        'Llamamos la propiedad Width del la columna TextCol la cual indica el ancho de la columna.
        TextCol.Width = 0
        'Agregamos la columna TextCol al objeto TableStyle
        'con la propiedad GridColumnStyles.Add(objeto Columna.
        TableStyle.GridColumnStyles.Add(TextCol)

        '-----------------------------------------------

        'Instanciamos la columna TextCol.
        TextCol = New DataGridTextBoxColumn

        'Llamamos la propiedad MappingName de la columna TextCol el nombre del campo de la base de datos.
        TextCol.MappingName = "Comprobante"
        'Llamamos la propiedad HeaderText de la columna TextCol que va a ser el título del Header de la grilla.
        TextCol.HeaderText = "Comprobante"
        'Llamamos la propiedad Width del la columna TextCol la cual indica el ancho de la columna.
        TextCol.Width = 150
        'Agregamos la columna TextCol al objeto TableStyle
        'con la propiedad GridColumnStyles.Add(objeto Columna.
        TableStyle.GridColumnStyles.Add(TextCol)

        '-----------------------------------------------

        'Instanciamos la columna TextCol.
        TextCol = New DataGridTextBoxColumn

        'Llamamos la propiedad MappingName de la columna TextCol el nombre del campo de la base de datos.
        TextCol.MappingName = "Numero"
        'Llamamos la propiedad HeaderText de la columna TextCol que va a ser el título del Header de la grilla.
        TextCol.HeaderText = "Número"
        'Llamamos la propiedad Width del la columna TextCol la cual indica el ancho de la columna.
        TextCol.Width = 150
        'Agregamos la columna TextCol al objeto TableStyle
        'con la propiedad GridColumnStyles.Add(objeto Columna.
        TableStyle.GridColumnStyles.Add(TextCol)

        'Cambiamos el color de selección de la grilla.
        TableStyle.SelectionBackColor = Color.PaleGreen

        'Esta línea evita que se puedan agregar filas directamente en la grilla.
        dgPresupuestoVenta.ReadOnly = True
        dgPresupuestoVenta.TableStyles.Clear()
        dgPresupuestoVenta.TableStyles.Add(TableStyle)
    End Sub
    Public Sub AgregarNuevoPresupuesto()
        TextBox8.Text = ""
        TextBox5.Text = ""

        TextBox8.Focus()
    End Sub
    Public Sub AgregarPresupuestoVenta()
        If TextBox8.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox8.Focus()
            Exit Sub
        Else
            If TextBox5.Text = "" Then
                Mensaje("Ingrese un Presupuesto de Venta", WinPopup1)
                TextBox5.Focus()
                Exit Sub
            Else
                If EstadoDetalle8 <> 2 Then
                    Dim i As Integer
                    For i = 0 To dtPresupuestoVenta.Rows.Count - 1
                        'comprobamos si el presupuesto ya ha sido ingresado
                        If dtPresupuestoVenta.Rows(i)("COMPROBANTE") = TextBox8.Text And dtPresupuestoVenta.Rows(i)("NUMERO") = TextBox5.Text Then
                            Mensaje("Este Presupuesto ya ha sido ingresado", WinPopup1)
                            AgregarNuevoPresupuesto()
                            Exit Sub
                        End If
                    Next
                End If

                MakeDataSetPresupuestoVenta()
                MakeDataStylePresupuestoVenta()
                dgPresupuestoVenta.DataSource = dtPresupuestoVenta

                If dtPresupuestoVenta.Rows.Count > 0 Then
                    Dim i As Integer
                    i = dtPresupuestoVenta.Rows.Count - 1
                    Dim dgCell As New DataGridCell(i, 0)
                    dgPresupuestoVenta.CurrentCell = dgCell


                    TextBox2.ReadOnly = True
                Else
                    dgPresupuestoVenta.TableStyles.Clear()
                    dgPresupuestoVenta.DataSource = Nothing
                    TextBox2.ReadOnly = False


                End If

                'Llamo a un procedimiento CargarDetalle para que me cargue por única vez la grilla.
                CargarDetalle(1)

                AgregarNuevoPresupuesto()
                MostrarPresupuestos()
            End If
        End If
    End Sub
    Private Sub EliminarPresupuestoVenta()
        Dim i As Integer

        If Me.Linea_8 <> 0 Then
            If MsgBox("¿Desea eliminar este Presupuesto de Venta?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                Dim dsBorrar As New DataSet
                i = Me.Linea_8 - 1
                Me.Linea_8 = 0

                Try
                    dtPresupuestoVenta.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try

                For i = 0 To dtPresupuestoVenta.Rows.Count - 1
                    dtPresupuestoVenta.Rows(i).Item("Lin") = i + 1
                Next

                Me.EstadoDetalle8 = 0

            Else
                dgPresupuestoVenta.UnSelect(dgPresupuestoVenta.CurrentRowIndex)
            End If
        End If

        If dtPresupuestoVenta.Rows.Count <> 0 Then
            dgPresupuestoVenta.DataSource = dtPresupuestoVenta
            i = dtPresupuestoVenta.Rows.Count - 1
            Dim dgCell As New DataGridCell(i, 0)
            dgPresupuestoVenta.CurrentCell = dgCell


            TextBox2.ReadOnly = True
        Else
            dgPresupuestoVenta.TableStyles.Clear()
            dgPresupuestoVenta.DataSource = Nothing
            TextBox2.ReadOnly = False

        End If

        AgregarNuevoPresupuesto()
        MostrarPresupuestos()
    End Sub
    Private Sub CargarLineaPresupuestoVenta()
        TextBox8.Tag = dtPresupuestoVenta.Rows(Me.Linea_8 - 1)("CodComprobante")
        TextBox5.Tag = dtPresupuestoVenta.Rows(Me.Linea_8 - 1)("CodPresupuestoVenta")
        TextBox8.Text = dtPresupuestoVenta.Rows(Me.Linea_8 - 1)("Comprobante")
        TextBox5.Text = dtPresupuestoVenta.Rows(Me.Linea_8 - 1)("Numero")
        TextBox8.Focus()

        Me.EstadoDetalle8 = 2
    End Sub
    Private Sub MostrarPresupuestos()
        Dim i As Integer

        Label63.Text = ""

        If dtPresupuestoVenta.Rows.Count > 0 Then
            CheckBox2.Checked = True
            For i = 0 To dtPresupuestoVenta.Rows.Count - 1
                Label63.Text = Label63.Text & dtPresupuestoVenta.Rows(i)("NUMERO")
                If i <> dtPresupuestoVenta.Rows.Count - 1 Then
                    Label63.Text = Label63.Text & " - "
                End If
            Next
        Else
            CheckBox2.Checked = False
            Label63.Text = ""
        End If
    End Sub

#End Region

    Private Sub MakeTableEnvase()
        dtEnvase = New DataTable("dtEnvase")
        Dim LinColumn As New DataColumn("Lin", System.Type.GetType("System.Int64"))
        Dim CodProductoColumn As New DataColumn("CodProducto", System.Type.GetType("System.Int64"))
        Dim CodEnvaseColumn As New DataColumn("CodEnvase", System.Type.GetType("System.String"))
        Dim EnvaseColumn As New DataColumn("Envase", System.Type.GetType("System.String"))
        Dim cantidadColumn As New DataColumn("Cantidad", System.Type.GetType("System.String"))
        Dim pesoColumn As New DataColumn("Peso", System.Type.GetType("System.String"))
        Dim SubTotalColumn As New DataColumn("SubTotal", System.Type.GetType("System.String"))
        Dim controlarPesoColumn As New DataColumn("ControlarPeso", System.Type.GetType("System.String"))
        Dim controlarStockColumn As New DataColumn("ControlarStock", System.Type.GetType("System.String"))

        dtEnvase.Columns.Add(LinColumn)
        dtEnvase.Columns.Add(CodProductoColumn)
        dtEnvase.Columns.Add(CodEnvaseColumn)
        dtEnvase.Columns.Add(EnvaseColumn)
        dtEnvase.Columns.Add(cantidadColumn)
        dtEnvase.Columns.Add(pesoColumn)
        dtEnvase.Columns.Add(SubTotalColumn)
        dtEnvase.Columns.Add(controlarPesoColumn)
        dtEnvase.Columns.Add(controlarStockColumn)
    End Sub
    Private Sub CodigoBarra()
        Dim codigobarra As String
        codigobarra = TextBox9.Text

        Dim CodOriginal As String = codigobarra.Substring(1, 6)
        Dim peso As String = codigobarra.Substring(7, 3)

        Dim deci As String = codigobarra.Substring(10, 2) + "0"

        Dim val_peso As Decimal = peso + "," + deci
        Dim CodProducto As Long

        TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", CodOriginal, EmpCodigo)
        TextBox9_Validated(Nothing, Nothing)
        If TextBox9.Text.Equals("") Then
            limpiarDetalle()
            TextBox9.Focus()
        Else
            TxtMoneda33.TextoSQL(val_peso)
            TxtMoneda3.TextoSQL(val_peso)
            TxtMoneda3_Validated(Nothing, Nothing)
            If TxtMoneda3.Text.Equals("") Then
                limpiarDetalle()
                TextBox9.Focus()
            Else
                Try
                    Dim pesoMin As Decimal = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    Dim pesoMax As Decimal = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    Dim pesoProd As Decimal = TxtMoneda3.Text
                    If pesoMin > 0 Or pesoMax > 0 Then
                        If pesoProd >= pesoMin And (pesoMax = 0 Or pesoProd <= pesoMax) Then
                            'ok está dentro del rango de peso
                        Else
                            MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Ventas")
                            limpiarDetalle()
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                Catch ex As Exception
                End Try

                If MODIFICAPRECIO = 0 Then
                    If Not IsNumeric(TxtMoneda4.Text) Then
                        Mensaje("Producto no tiene precio", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    Else
                        If CDec(TxtMoneda4.Text) <= 0 Then
                            Mensaje("Producto no tiene precio", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        Else
                            agregarDetalle()
                            TextBox9.Focus()
                        End If
                    End If
                Else
                    If Not IsNumeric(TxtMoneda4.Text) Then
                        TxtMoneda4.Focus()
                        Exit Sub
                    Else
                        If CDec(TxtMoneda4.Text) <= 0 Then
                            TxtMoneda4.Focus()
                            Exit Sub
                        Else
                            agregarDetalle()
                            TextBox9.Focus()
                        End If
                    End If

                End If

            End If

        End If

    End Sub
    Private Sub Imprimir()
        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso", WinPopup1)
            Exit Sub
        End If
        If TextBox3.Tag = RANGOTICKET Then
            reporte = New Reportes.impBoletaVenta
            reporte.SetDataSource(informe.ImpBoletaVenta(CLng(TextBox1.Text), canDecimales, Me.Label63.Text, True))
        Else
            reporte = New Reportes.impFacturaVenta
            reporte.SetDataSource(informe.ImpFacturaVenta(CLng(TextBox1.Text), canDecimales, Me.Label63.Text, True, 0, 0, codSucursalPertenece, IpMaquina))
        End If
        reporte.PrintOptions.PrinterName = nomImpresora
        Mensaje("Imprimiendo comprobante", WinPopup1)
        If predeterminado = 0 Then
            Dim pageMargins As New PageMargins(l, t, r, b)
            reporte.PrintOptions.ApplyPageMargins(pageMargins)
        End If
        reporte.PrintToPrinter(1, False, 0, 0)
        reporte.Close()
        reporte.Dispose()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Me.Text = "Ventas de Salón - " & Now
    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
End Namespace
