Namespace Stock
Partial Public Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form

    Private Sub LinkLabel5_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Dim contProsucto As Integer = 0
        Dim contProsuctoGallina As Integer = 0
        Dim n As Integer = 0
        Dim p As Integer = 0

        For p = 0 To detTransferencias.Rows.Count - 1

            If detTransferencias.Rows(p).Item("CodProducto") = Principal.CODPOLLO Then
                contProsucto = contProsucto + 1
            End If
        Next
        For n = 0 To detTransferencias.Rows.Count - 1

            If detTransferencias.Rows(n).Item("CodProducto") = Principal.CODPOLLITO Then
                contProsuctoGallina = contProsuctoGallina + 1
            End If
        Next
        If detTransferencias.Rows.Count = contProsucto And funcion.Es_sucursalRecria(TextBox1.Tag, EmpCodigo) >= 1 And funcion.Es_sucursalProduccion(TextBox2.Tag, EmpCodigo) >= 1 And (Label23.Text.Length = 0 Or Label25.Text.Length = 0) Then
            MsgBox("Esta intentando AFECTAR una producción con ENVIOS de Gallinas desde Recria. Se requiere Lote de Origen y destino iguales.")
            TextBox10.Focus()
        ElseIf detTransferencias.Rows.Count = contProsucto And funcion.Es_sucursalRecria(TextBox1.Tag, EmpCodigo) >= 1 And funcion.Es_sucursalProduccion(TextBox2.Tag, EmpCodigo) >= 1 And Label23.Text.Trim <> Label25.Text.Trim Then
            MsgBox("Esta intentando AFECTAR una producción con ENVIOS de Gallinas desde Recria. Se requiere Lote de Origen y destino iguales.")
            TextBox10.Focus()
        ElseIf Label23.Text.Length = 0 And detTransferencias.Rows.Count <> contProsucto Then
            MsgBox("Esta intentando AFECTAR una producción de Recria. Se requiere Lote de destino.")
            TextBox9.Focus()
        ElseIf Me.cmdGrabar.Enabled = False Then

            If FlatCheckBox1.Checked = False And funcion.Es_sucursalProduccion(TextBox1.Tag, EmpCodigo) = 0 And funcion.Es_sucursalProduccion(TextBox2.Tag, EmpCodigo) = 0 Then
                If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND CODSUCLOTE = " & TextBox9.Tag & "  AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) = 0 Then
                    If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NOT NULL AND CODSUCLOTE = " & TextBox10.Tag & "  AND P.CODSUCURSAL", TextBox1.Tag, EmpCodigo) = 0 And detTransferencias.Rows.Count = contProsucto Then
                        MsgBox("No existe Producción", Title:="Transferencia", Buttons:=MsgBoxStyle.Critical)
                        FlatCheckBox1.Checked = False
                        FlatCheckBox1.Text = "Sin Producción"
                        iniciarProduccion = False
                        actualizarProduccion = False
                        iniciarProduccionPolloProductos = False
                        ActualizarEntradaInicialPollito = False
                        actualizarProduccionBalanceado = False
                        actualizarProduccionProducto = False
                        actualizarProduccionDevolucion = False
                        TextBox6.Focus()
                        Exit Sub
                    Else
                        MsgBox("No existe Producción", Title:="Transferencia", Buttons:=MsgBoxStyle.Critical)
                        FlatCheckBox1.Checked = False
                        FlatCheckBox1.Text = "Sin Producción"
                        iniciarProduccion = False
                        actualizarProduccion = False
                        iniciarProduccionPolloProductos = False
                        ActualizarEntradaInicialPollito = False
                        actualizarProduccionBalanceado = False
                        actualizarProduccionProducto = False
                        actualizarProduccionDevolucion = False
                        TextBox6.Focus()
                        Exit Sub
                    End If
                Else
                    If MsgBox("Esta Transferencia actualizará un proceso de Producción" & vbCrLf,
                        MsgBoxStyle.Information,
                        Title:="Transferencia") Then
                        FlatCheckBox1.Checked = True
                        FlatCheckBox1.Text = "Actualizar Producción"
                        iniciarProduccion = False
                        actualizarProduccion = False
                        iniciarProduccionPolloProductos = False
                        If TextBox3.Text.Trim = "TRD" Then
                            actualizarProduccionBalanceado = False
                            actualizarProduccionDevolucion = True
                            ProduccionDevolucion("Producción actualizada")
                        ElseIf detTransferencias.Rows.Count <> contProsucto And detTransferencias.Rows.Count <> contProsuctoGallina Then
                            actualizarProduccionBalanceado = True
                            actualizarProduccionDevolucion = False
                            Produccion("Producción actualizada")
                        ElseIf detTransferencias.Rows.Count = contProsucto Then
                            actualizarProduccionBalanceado = False
                            actualizarProduccionProducto = True
                            ActualizarProduccionFinalizada("La Producción Finalizada se Actualizó con éxito")
                        ElseIf detTransferencias.Rows.Count = contProsuctoGallina Then
                            actualizarProduccionBalanceado = False

                            ActualizarEntradaInicialPollito = True
                            ActualizarEntradaInicialPollitos("Producción actualizada con Entrada incial de Pollitos")
                        End If
                    End If
                End If

                TextBox6.Focus()
            End If

            If FlatCheckBox2.Checked = False And (funcion.Es_sucursalProduccion(TextBox1.Tag, EmpCodigo) >= 1 Or funcion.Es_sucursalProduccion(TextBox2.Tag, EmpCodigo) >= 1) Then
                If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONGALLINA P INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND CODSUCLOTE = " & TextBox9.Tag & "  AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) = 0 Then
                    If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONGALLINA P INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NOT NULL AND CODSUCLOTE = " & TextBox10.Tag & "  AND P.CODSUCURSAL", TextBox1.Tag, EmpCodigo) = 0 And detTransferencias.Rows.Count = contProsucto Then
                        MsgBox("No existe Producción de Gallinas", Title:="Transferencia", Buttons:=MsgBoxStyle.Critical)
                        FlatCheckBox2.Checked = False
                        FlatCheckBox2.Text = "Sin Producción Gallina"
                        iniciarProduccion = False
                        actualizarProduccion = False
                        iniciarProduccionPolloProductos = False
                        ActualizarEntradaInicialPollito = False
                        actualizarProduccionBalanceado = False
                        actualizarProduccionProducto = False
                        actualizarProduccionDevolucion = False
                        TextBox6.Focus()
                        Exit Sub
                    Else
                        MsgBox("No existe Producción de Gallinas", Title:="Transferencia", Buttons:=MsgBoxStyle.Critical)
                        FlatCheckBox2.Checked = False
                        FlatCheckBox2.Text = "Sin Producción Gallina"
                        iniciarProduccion = False
                        actualizarProduccion = False
                        iniciarProduccionPolloProductos = False
                        ActualizarEntradaInicialPollito = False
                        actualizarProduccionBalanceado = False
                        actualizarProduccionProducto = False
                        actualizarProduccionDevolucion = False
                        TextBox6.Focus()
                        Exit Sub
                    End If
                Else
                    If MsgBox("Esta Transferencia actualizará un proceso de Producción de Gallinas" & vbCrLf,
                        MsgBoxStyle.Information,
                        Title:="Transferencia") Then
                        FlatCheckBox2.Checked = True
                        FlatCheckBox2.Text = "Actualizar Producción Gallinas"
                        iniciarProduccion = False
                        actualizarProduccion = False
                        iniciarProduccionPolloProductos = False

                        If TextBox3.Text.Trim = "TRD" Then
                            actualizarProduccionBalanceado = False
                            actualizarProduccionDevolucion = True
                            ProduccionGallinaDevolucion("Producción actualizada")

                        ElseIf detTransferencias.Rows.Count <> contProsucto And detTransferencias.Rows.Count <> contProsuctoGallina And funcion.Es_sucursalProduccion(TextBox2.Tag, EmpCodigo) >= 1 Then
                            actualizarProduccionBalanceado = True
                            actualizarProduccionDevolucion = False
                            ProduccionGallina("Producción actualizada")
                        ElseIf detTransferencias.Rows.Count = contProsucto And funcion.Es_sucursalProduccion(TextBox1.Tag, EmpCodigo) >= 1 And funcion.Es_sucursalProduccion(TextBox2.Tag, EmpCodigo) = 0 Then
                            actualizarProduccionBalanceado = False
                            actualizarProduccionProducto = True
                            ActualizarProduccionGallinaFinalizada("La Producción Finalizada de Gallinas se Actualizó con éxito")
                        ElseIf detTransferencias.Rows.Count = contProsucto And funcion.Es_sucursalRecria(TextBox1.Tag, EmpCodigo) >= 1 And funcion.Es_sucursalProduccion(TextBox2.Tag, EmpCodigo) >= 1 Then
                            actualizarProduccionBalanceado = False

                            ActualizarEntradaInicialPollito = True
                            ActualizarEntradaInicialGallina("Producción actualizada con Entrada incial de Gallos y Gallinas")
                        End If
                    End If
                End If
                TextBox6.Focus()
            End If
        End If
    End Sub

    Private Sub ObtenerProduccion()
        Dim codproduccion As Long

        Dim codmoneda As Long
        Dim costoactual As Decimal
        Dim cotizacion As Decimal
        If Val(TextBox6.Tag) = Principal.CODPOLLO And actualizarProduccionProducto Then
            If TextBox10.Text.Trim <> "" Then
                codproduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "CODSUCLOTE = " & TextBox10.Tag & " AND CODSUCURSAL", TextBox1.Tag, EmpCodigo)
            Else
                codproduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "CODSUCURSAL", TextBox1.Tag, EmpCodigo)
            End If
            codmoneda = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", codproduccion, EmpCodigo)

            costoactual = funcion.Descripcion_Tabla("''), " & "(COSTOACTUAL", "PRODUCCIONPOLLO", "CODSUCURSAL = " & TextBox1.Tag & " AND CODPRODUCCION", codproduccion, EmpCodigo)

            If TextBox5.Tag <> codmoneda Then
                cotizacion = funcion.Descripcion_Tabla("''), " & "(COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", codproduccion, EmpCodigo)
                costoactual = costoactual * CDec(TxtMoneda1.Text) / cotizacion
            End If
            Dim cantidad As Decimal = funcion.Descripcion_Tabla("''), " & "(CANTIDAD", "PRODUCTOSUCURSAL", "CODPRODUCTO = " & Principal.CODPOLLO & " AND CANTIDAD > 0 AND CODSUCURSAL = " & TextBox1.Tag & If(TextBox10.Text.Trim <> "", " AND CODSUCLOTE = " & TextBox10.Tag, "") & " ---", TextBox1.Tag, EmpCodigo)

            TxtMoneda3.TextoSQL(cantidad)
            TxtMoneda8.TextoSQL(costoactual)


        End If

    End Sub

    Private Sub ObtenerProduccionGallina()
        Dim codproduccion As Long

        Dim codmoneda As Long
        Dim costoactual As Decimal
        Dim cotizacion As Decimal

        If Val(TextBox6.Tag) = Principal.CODPOLLO And actualizarProduccionProducto Then
            If TextBox10.Text.Trim <> "" Then
                codproduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "CODSUCLOTE = " & TextBox10.Tag & " AND CODSUCURSAL", TextBox1.Tag, EmpCodigo)
            Else
                codproduccion = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "CODSUCURSAL", TextBox1.Tag, EmpCodigo)
            End If
            codmoneda = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONGALLINA", "CODPRODUCCION", codproduccion, EmpCodigo)
            costoactual = funcion.Descripcion_Tabla("''), " & "(COSTOACTUAL", "PRODUCCIONGALLINA", "CODSUCURSAL = " & TextBox1.Tag & " AND CODPRODUCCION", codproduccion, EmpCodigo)
            If TextBox5.Tag <> codmoneda Then
                cotizacion = funcion.Descripcion_Tabla("''), " & "(COTIZACION1", "PRODUCCIONGALLINA", "CODPRODUCCION", codproduccion, EmpCodigo)
                costoactual = costoactual * CDec(TxtMoneda1.Text) / cotizacion
            End If
            Dim cantidad As Decimal = funcion.Descripcion_Tabla("''), " & "(CANTIDAD", "PRODUCTOSUCURSAL", "CODPRODUCTO = " & Principal.CODPOLLO & " AND CANTIDAD > 0 AND CODSUCURSAL = " & TextBox1.Tag & If(TextBox10.Text.Trim <> "", " AND CODSUCLOTE = " & TextBox10.Tag, "") & " ---", TextBox1.Tag, EmpCodigo)
            TxtMoneda3.TextoSQL(cantidad)
            TxtMoneda8.TextoSQL(costoactual)

        End If
    End Sub


End Class
End Namespace
