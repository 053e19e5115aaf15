Imports Stock.Funcion
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits System.Windows.Forms.Form

    Private Sub MakeDataSet()
        Dim _Peso As Decimal = TxtMoneda35.Tag
        Dim _Envases As String = ""


        If Not cmdGrabar.Enabled Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & detTransferencias.Rows.Count + 1 & " and CodProducto = " & TextBox6.Tag
        End If

        If dtEnvase.DefaultView.Count > 0 Then
            Dim _promedio As Decimal
            For fila = 0 To dtEnvase.DefaultView.Count - 1
                If Not _Envases.Equals("") Then _Envases = _Envases & " - "
                _Envases = _Envases & dtEnvase.DefaultView.Item(fila)("NumEnvase") & " = " & dtEnvase.DefaultView.Item(fila)("Cantidad") & " x " & dtEnvase.DefaultView.Item(fila)("Peso")
            Next
            If _Peso > 0 Then
                If TextBox6.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo) = 0 Then
                    Dim _peso1 As Decimal
                    Dim PESOPROMEDIO As Decimal = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo)
                    _peso1 = (CType(TxtMoneda3.Text, Decimal) * PESOPROMEDIO)
                    _promedio = (_peso1) / _Peso
                Else
                    _promedio = CType(TxtMoneda3.Text, Decimal) / _Peso
                End If
            End If
            If _promedio > 0 Then _Envases = _Envases & " - PP = " & Math.Round(_promedio, CInt(CANDECIMALESCANTIDAD))
        End If


        If EstadoDetalle = 2 Then
            detTransferencias.Rows(Me.Linea - 1)("Codigo") = TextBox6.Text
            detTransferencias.Rows(Me.Linea - 1)("Descripcion") = TextBox7.Text & vbNewLine & _Envases
            detTransferencias.Rows(Me.Linea - 1)("CantidadBruta") = TxtMoneda33.Text
            detTransferencias.Rows(Me.Linea - 1)("CantidadMinima") = TxtMoneda35.Text
            detTransferencias.Rows(Me.Linea - 1)("CantidadEnvase") = TxtMoneda35.Tag
            detTransferencias.Rows(Me.Linea - 1)("Cantidad") = TxtMoneda3.Text
            detTransferencias.Rows(Me.Linea - 1)("CostoUltimo") = TxtMoneda4.Text
            detTransferencias.Rows(Me.Linea - 1)("CostoPromedio") = TxtMoneda8.Text
            detTransferencias.Rows(Me.Linea - 1)("Total") = TxtMoneda5.Text
            detTransferencias.Rows(Me.Linea - 1)("CodProducto") = TextBox6.Tag

            Me.Linea = 0
            Me.EstadoDetalle = 0

        Else

            Dim Filas As Int32
            Dim Registro As DataRow
            'Comienza agreando una nueva fila.
            Filas = detTransferencias.Rows.Count + 1
            Registro = detTransferencias.NewRow
            Registro.Item("Lin") = Filas
            detTransferencias.Rows.Add(Registro)

            detTransferencias.Rows(Filas - 1)("Codigo") = TextBox6.Text
            detTransferencias.Rows(Filas - 1)("Descripcion") = TextBox7.Text & vbNewLine & _Envases
            detTransferencias.Rows(Filas - 1)("CantidadBruta") = TxtMoneda33.Text
            detTransferencias.Rows(Filas - 1)("CantidadMinima") = TxtMoneda35.Text
            detTransferencias.Rows(Filas - 1)("CantidadEnvase") = TxtMoneda35.Tag
            detTransferencias.Rows(Filas - 1)("Cantidad") = TxtMoneda3.Text
            detTransferencias.Rows(Filas - 1)("CostoUltimo") = TxtMoneda4.Text
            detTransferencias.Rows(Filas - 1)("CostoPromedio") = TxtMoneda8.Text
            detTransferencias.Rows(Filas - 1)("Total") = TxtMoneda5.Text
            detTransferencias.Rows(Filas - 1)("CodProducto") = TextBox6.Tag

            If Filas = 1 And cmdGrabar.Enabled Then

                If (TextBox6.Tag <> CODPOLLITO) And (Trim(TextBox3.Text) = "75" Or Trim(TextBox3.Text) = "315") And (Label23.Text.Length = 0) And Label25.Text.Length > 0 Then ' INICIAR PROCESO DE PRODUCCIÓN DE PRODUCTOS (POLLO-ENDIBIA)

                    If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL  AND CODSUCLOTE = " & TextBox10.Tag & " AND P.CODSUCURSAL", TextBox1.Tag, EmpCodigo) = 0 Then
                        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NOT NULL  AND CODSUCLOTE = " & TextBox10.Tag & " AND P.CODSUCURSAL", TextBox1.Tag, EmpCodigo) = 0 Then
                            MsgBox("NO EXISTE PRODUCCION", 16, "Transferencia")
                            FlatCheckBox1.Checked = False
                            FlatCheckBox1.Text = "Sin Producción"
                            iniciarProduccion = False
                            actualizarProduccion = False
                            iniciarProduccionPolloProductos = False
                            ActualizarEntradaInicialPollito = False ' Cuando se esta Transfiriendo a Pollito, y la produccion es nueva
                            actualizarProduccionBalanceado = False
                            actualizarProduccionProducto = False 'actualiza producción (cuando el producto tiene formula pollo , por ejemplo un pollo por sacrificio cliente)
                            actualizarProduccionDevolucion = False
                            TextBox6.Focus()
                            MakeTotales()
                            Exit Sub
                        End If
                        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NOT NULL  AND CODSUCLOTE = " & TextBox10.Tag & " AND P.CODSUCURSAL", TextBox1.Tag, EmpCodigo) > 0 Then
                            If MsgBox("La Producción en esta Sucursal está finalizada. ¿Desea continuar de todas formas?", 4 + 32, "Iniciar Producción") = 6 Then
                                MsgBox("Este Producto actualizará una Producción FINALIZADA", 64, "Transferencia")
                                FlatCheckBox1.Checked = True
                                FlatCheckBox1.Text = "Actualizar Producción"
                                actualizarProduccionProducto = True
                                iniciarProduccion = False
                                actualizarProduccion = False
                                iniciarProduccionPolloProductos = False
                                ActualizarEntradaInicialPollito = False ' Cuando se esta Transfiriendo a Pollito, y la produccion es nueva
                                actualizarProduccionBalanceado = False
                                actualizarProduccionDevolucion = False
                            Else
                                MsgBox("Este producto NO ACTUALIZARÁ una Producción Finalizada", 16, "Iniciar Producción")
                                iniciarProduccion = False
                                actualizarProduccion = False
                                iniciarProduccionPolloProductos = False
                                ActualizarEntradaInicialPollito = False ' Cuando se esta Transfiriendo a Pollito, y la produccion es nueva
                                actualizarProduccionBalanceado = False
                                actualizarProduccionProducto = False 'actualiza producción (cuando el producto tiene formula pollo , por ejemplo un pollo por sacrificio cliente)
                                actualizarProduccionDevolucion = False
                                TextBox6.Focus()
                                MakeTotales()
                                Exit Sub
                            End If
                        End If
                    Else
                        MsgBox("Este Producto actualizará un proceso de Producción de Productos", 64, "Transferencia")
                        FlatCheckBox1.Checked = True
                        FlatCheckBox1.Text = "Actualizar Producción"
                        actualizarProduccionProducto = True
                        iniciarProduccion = False
                        actualizarProduccion = False
                        iniciarProduccionPolloProductos = False
                        ActualizarEntradaInicialPollito = False ' Cuando se esta Transfiriendo a Pollito, y la produccion es nueva
                        actualizarProduccionBalanceado = False
                        actualizarProduccionDevolucion = False
                    End If
                ElseIf (TextBox6.Tag <> CODPOLLITO) And (TextBox6.Tag <> CODPOLLO) And Trim(TextBox3.Text) = "TRD" And (Label23.Text.Length = 0) And Label25.Text.Length > 0 Then  ' DEVOLUCION DE PRODUCCION

                    If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL  AND CODSUCLOTE = " & TextBox10.Tag & " AND P.CODSUCURSAL", TextBox1.Tag, EmpCodigo) = 0 Then
                        MsgBox("Este Producto NO AFECTARA PRODUCCION. No hay Producción en curso", 16, "Transferencia")
                        FlatCheckBox1.Checked = False
                        FlatCheckBox1.Text = "Sin Producción"
                        iniciarProduccion = False
                        actualizarProduccion = False
                        iniciarProduccionPolloProductos = False
                        ActualizarEntradaInicialPollito = False ' Cuando se esta Transfiriendo a Pollito, y la produccion es nueva
                        actualizarProduccionBalanceado = False
                        actualizarProduccionProducto = False
                        actualizarProduccionDevolucion = False
                        TextBox6.Focus()
                        MakeTotales()
                        Exit Sub
                    Else
                        MsgBox("Esta Transferencia actualizará un proceso de Producción", 64, "Transferencia")
                        FlatCheckBox1.Checked = True
                        FlatCheckBox1.Text = "Actualizar Producción"
                        actualizarProduccionDevolucion = True
                        iniciarProduccion = False
                        actualizarProduccion = False
                        iniciarProduccionPolloProductos = False
                        ActualizarEntradaInicialPollito = False ' Cuando se esta Transfiriendo a Pollito, y la produccion es nueva
                        actualizarProduccionBalanceado = False
                        actualizarProduccionProducto = False 'actualiza producción (cuando el producto tiene formula pollo , por ejemplo un pollo por sacrificio cliente)
                    End If
                ElseIf (TextBox6.Tag <> CODPOLLITO) And (TextBox6.Tag <> CODPOLLO) And (Trim(TextBox3.Text) = "75" Or Trim(TextBox3.Text) = "315") And (Label23.Text.Length > 0) And Label25.Text.Length = 0 Then 'PRODUCTO PRODUCCION 

                    If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL  AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) = 0 Then
                        If MsgBox("No existe producción en Curso. ¿Desea continuar y que este producto inicie una Producción?", 4 + 32, "Iniciar Producción") = 6 Then
                            MsgBox("Este Producto iniciará una Producción", 64, "Transferencia")
                            FlatCheckBox1.Checked = True
                            FlatCheckBox1.Text = "Iniciar Producción"
                            iniciarProduccionPolloProductos = True
                            iniciarProduccion = False
                            actualizarProduccion = False
                            actualizarProduccionProducto = False
                            actualizarProduccionBalanceado = False
                            actualizarProduccionDevolucion = False
                            ActualizarEntradaInicialPollito = False
                        Else
                            MsgBox("Iniciar Producción CANCELADA", 16, "Iniciar Producción")
                            FlatCheckBox1.Checked = False
                            FlatCheckBox1.Text = "Sin Producción"
                            iniciarProduccion = False
                            actualizarProduccion = False
                            iniciarProduccionPolloProductos = False
                            ActualizarEntradaInicialPollito = False ' Cuando se esta Transfiriendo a Pollito, y la produccion es nueva
                            actualizarProduccionBalanceado = False
                            actualizarProduccionProducto = False 'actualiza producción (cuando el producto tiene formula pollo , por ejemplo un pollo por sacrificio cliente)
                            actualizarProduccionDevolucion = False
                            TextBox6.Focus()
                        End If
                    Else
                        MsgBox("Este producto actualizará un proceso de Producción", 64, "Transferencia")
                        FlatCheckBox1.Checked = True
                        FlatCheckBox1.Text = "Actualizar Producción"
                        actualizarProduccionBalanceado = True
                        iniciarProduccion = False
                        actualizarProduccion = False
                        iniciarProduccionPolloProductos = False
                        ActualizarEntradaInicialPollito = False
                        actualizarProduccionProducto = False
                        actualizarProduccionDevolucion = False
                    End If
                End If
            End If
        End If
        MakeTotales()

    End Sub

    Private Sub MakeDataStyle()

        Dim dgEstilo As New DataGridTableStyle()
        dgEstilo.MappingName = "detTransferencias"
        dgEstilo.AlternatingBackColor = Color.LightGray
        dgEstilo.AllowSorting = False


        Dim objTextCol As DataGridTextBoxColumn

        objTextCol = New DataGridTextBoxColumn()
        objTextCol.MappingName = "Lin"
        objTextCol.HeaderText = "Nº"
        objTextCol.Width = 30
        dgEstilo.GridColumnStyles.Add(objTextCol)

        objTextCol = New DataGridTextBoxColumn()
        objTextCol.MappingName = "Codigo"
        objTextCol.HeaderText = "Producto"
        objTextCol.Width = 80
        dgEstilo.GridColumnStyles.Add(objTextCol)

        objTextCol = New DataGridTextBoxColumn()
        objTextCol.MappingName = "Descripcion"
        objTextCol.HeaderText = ""
        objTextCol.Width = Me.Width - 710
        dgEstilo.GridColumnStyles.Add(objTextCol)

        objTextCol = New DataGridTextBoxColumn()
        objTextCol.MappingName = "CantidadBruta"
        objTextCol.HeaderText = "Cantidad Bruta"
        objTextCol.Width = 100
        objTextCol.Alignment = HorizontalAlignment.Right
        dgEstilo.GridColumnStyles.Add(objTextCol)

        objTextCol = New DataGridTextBoxColumn()
        objTextCol.MappingName = "Cantidad"
        objTextCol.HeaderText = "Cantidad Neta"
        objTextCol.Width = 100
        objTextCol.Alignment = HorizontalAlignment.Right
        dgEstilo.GridColumnStyles.Add(objTextCol)

        objTextCol = New DataGridTextBoxColumn()
        objTextCol.MappingName = "CantidadMinima"
        objTextCol.HeaderText = "Mínimo"
        objTextCol.Width = 80
        objTextCol.Alignment = HorizontalAlignment.Right
        dgEstilo.GridColumnStyles.Add(objTextCol)

        objTextCol = New DataGridTextBoxColumn()
        objTextCol.MappingName = "CostoPromedio"
        objTextCol.HeaderText = "Costo"
        objTextCol.Width = 100
        objTextCol.Alignment = HorizontalAlignment.Right
        dgEstilo.GridColumnStyles.Add(objTextCol)

        objTextCol = New DataGridTextBoxColumn()
        objTextCol.MappingName = "Total"
        objTextCol.HeaderText = "Sub Total"
        objTextCol.Width = 100
        objTextCol.Alignment = HorizontalAlignment.Right
        dgEstilo.GridColumnStyles.Add(objTextCol)

        If dtEnvase.Rows.Count > 0 Then dgEstilo.PreferredRowHeight = 40
        dgEstilo.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(dgEstilo)


    End Sub
    Public Sub agregarNuevoDetalle()
        LimpiarDetalle()
        TextBox6.Focus()
    End Sub

    Private Sub CargarLinea()

        TextBox6.Text = detTransferencias.Rows(Me.Linea - 1)("Codigo")
        TextBox6.Tag = detTransferencias.Rows(Me.Linea - 1)("CodProducto")

        Dim Descripcion As String = detTransferencias.Rows(Me.Linea - 1)("Descripcion")
        TextBox7.Text = Descripcion.Substring(0, Descripcion.IndexOfAny("" & vbNewLine & ""))

        Dim _CantidadBruta As Decimal = detTransferencias.Rows(Me.Linea - 1)("CantidadBruta")
        Dim _CantidadMinima As Decimal = detTransferencias.Rows(Me.Linea - 1)("CantidadMinima")
        Dim _CantidadEnvase As Decimal = detTransferencias.Rows(Me.Linea - 1)("CantidadEnvase")
        Dim _CantidadNeta As Decimal = detTransferencias.Rows(Me.Linea - 1)("Cantidad")
        Dim _Costo As Decimal = detTransferencias.Rows(Me.Linea - 1)("CostoUltimo")
        Dim _CostoPromedio As Decimal = detTransferencias.Rows(Me.Linea - 1)("CostoPromedio")
        Dim _Total As Decimal = detTransferencias.Rows(Me.Linea - 1)("Total")

        TxtMoneda33.TextoSQL(_CantidadBruta)
        TxtMoneda35.TextoSQL(_CantidadMinima)
        TxtMoneda35.Tag = _CantidadEnvase
        TxtMoneda3.TextoSQL(_CantidadNeta)
        TxtMoneda4.TextoSQL(_Costo)
        TxtMoneda5.TextoSQL(_Total)
        TxtMoneda8.TextoSQL(_CostoPromedio)

        TextBox6.Focus()

        Me.EstadoDetalle = 2
        dtEnvase.DefaultView.RowFilter = "Lin = " & Me.Linea & " and CodProducto = " & TextBox6.Tag

    End Sub
End Class
End Namespace
