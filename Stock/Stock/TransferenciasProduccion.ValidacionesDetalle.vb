Namespace Stock
Partial Public Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text = "" Then
            LimpiarDetalle()
            cmdGrabar.Focus()
            Exit Sub
        ElseIf detTransferencias.Rows.Count = 18 And EstadoDetalle = 0 Then
            MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Transferencia de Productos")
            LimpiarDetalle()
            TextBox6.Focus()
            Exit Sub
        End If

        Dim respuesta As String

        If TextBox6.Text.Length = 13 Then
            Dim cod_original As String = TextBox6.Text.Substring(1, 6)
            respuesta = funcion.Descripcion_Tabla("PESABLE", "PRODUCTOS", "CODIGOORIGINAL", cod_original, EmpCodigo)
            If respuesta = 1 Then
                CodigoBarra()
                Exit Sub
            End If
        End If

        If TextBox6.Text.Length = 12 Then
            respuesta = funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo).ToString
            If respuesta = 0 Then
                TextBox6.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
                MostrarEnvase()
            End If
        End If

        TextBox6.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")

        If TextBox3.Text = "TRD" Then
            Dim codfamilia As Long
            codfamilia = funcion.Validar_Tabla("CODFAMILIA", "PRODUCTOS", "CODPRODUCTO", TextBox6.Tag, EmpCodigo)

            If Not funcion.Descripcion_Tabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", codfamilia, EmpCodigo) = "3" Then
                MsgBox("SOLO PUEDE UTILIZAR PRODUCTOS DE INSUMOS PARA GRANJAS CON ESTE COMPROBANTE!!!", MsgBoxStyle.Critical)
                TextBox6.Focus()
                Exit Sub
            End If
        End If

        Dim Cantidad As Decimal
        Dim Costo As Decimal
        Dim Cotizacionproducto As Decimal
        Dim Cotizacionsucursal As Decimal

        If Val(TextBox6.Tag) <> 0 Then
            dtDatos = SentTransferenciasProduccion.ProductoDatos(Val(TextBox6.Tag))
            TextBox7.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
            TextBox7.Tag = dtDatos.Rows(0).Item("CODMONEDA")

            DecimalCotizacionProducto()

            CotizacionMonedaProducto()

            TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
            TxtMoneda8.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))

            If TextBox6.Tag = CODPOLLITO Then
                TxtMoneda8.ReadOnly = False
                TxtMoneda8.Text = CDec(TxtMoneda8.Text)
            Else
                TxtMoneda8.ReadOnly = True
            End If

            TxtMoneda18.TextoSQL(TxtMoneda18.Text)
            TxtMoneda8.TextoSQL(TxtMoneda8.Text)
            Costo = TxtMoneda18.Text
            Cantidad = TxtMoneda8.Text

            If TextBox7.Tag <> TextBox5.Tag Then
                Cotizacionproducto = TxtMoneda15.Text
                Cotizacionsucursal = TxtMoneda1.Text
                Costo = Costo * Cotizacionproducto / Cotizacionsucursal
                Cantidad = Cantidad * Cotizacionproducto / Cotizacionsucursal
            End If

            TxtMoneda4.TextoSQL(Costo)
            TxtMoneda8.TextoSQL(Cantidad)

            If TextBox6.Tag = CODPOLLO Then
                actualizarProduccionProducto = True
            Else
                actualizarProduccionProducto = False
            End If

            If TextBox6.Tag = CODPOLLO Then
                If TextBox10.Text.Trim = "" Then
                    Mensaje("Este producto esta configurado para la producción, Ingrese el Lote", WinPopup1)
                    Exit Sub
                End If
            End If

            If funcion.Es_sucursalProduccion(TextBox1.Tag, EmpCodigo) >= 1 Then
                ObtenerProduccionGallina()
            Else
                ObtenerProduccion()
            End If
        Else
            Mensaje("El codigo de producto no existe", WinPopup1)
            LimpiarDetalle()
            TextBox6.Focus()
        End If
    End Sub

    Private Sub TxtMoneda33_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda33.Validated
        If cmdGrabar.Enabled Then
            If IsNumeric(TxtMoneda33.Text) Then
                If CDec(TxtMoneda33.Text) > 0 Then
                    MostrarEnvase()
                End If
            Else
                If EstadoDetalle = 2 Then
                    dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox6.Tag
                Else
                    dtEnvase.DefaultView.RowFilter = "Lin = " & detTransferencias.Rows.Count + 1 & " and CodProducto = " & TextBox6.Tag
                End If

                TxtMoneda33.TextoSQL(0)
            End If
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then
            TxtMoneda33.Text = ""
            Exit Sub
        End If

        If TxtMoneda3.TxtMonedaBase >= 0 Then
            Dim Cantidad1 As Decimal
            Dim Cantidad As Decimal
            Dim SumaCantidad As Decimal
            Dim Costo As Decimal
            Dim CodSucursal As String
            Dim Existencia As Decimal
            Dim i As Integer
            Dim stock_suc_prod As Boolean

            If TextBox6.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo) = 0 Then
                Dim pesoMaximo As Decimal = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo)
                TxtMoneda33.TextoSQL(CDec(TxtMoneda3.Text) * pesoMaximo + CDec(TxtMoneda29.Text))
            Else
                If TxtMoneda33.Text = "" Then
                    TxtMoneda33.TextoSQL(CDec(TxtMoneda3.Text))
                End If

                If CDec(TxtMoneda33.Text) = 0 Then
                    TxtMoneda33.TextoSQL(CDec(TxtMoneda3.Text))
                End If

                If CDec(TxtMoneda33.Text) <> CDec(TxtMoneda3.Text) Then
                    TxtMoneda33.TextoSQL(CDec(TxtMoneda3.Text))
                End If
            End If

            If TxtMoneda35.Text = "" Then
                TxtMoneda35.TextoSQL(0)
                TxtMoneda35.Tag = 0
            End If

            If TxtMoneda8.Text = "" Then
                Mensaje("Ingrese Costo Unitario...!!!", WinPopup1)
                TxtMoneda8.Focus()
                Exit Sub
            End If

            Cantidad1 = TxtMoneda3.Text
            TxtMoneda3.TextoSQL(Cantidad1)

            For i = 1 To detTransferencias.Rows.Count
                If EstadoDetalle = 2 And Not i = Linea Then
                    If detTransferencias.Rows(i - 1).Item("CodProducto") = TextBox6.Tag Then
                        SumaCantidad = SumaCantidad + CDec(detTransferencias.Rows(i - 1).Item("Cantidad"))
                    End If
                Else
                    If EstadoDetalle = 0 Then
                        If detTransferencias.Rows(i - 1).Item("CodProducto") = TextBox6.Tag Then
                            SumaCantidad = SumaCantidad + CDec(detTransferencias.Rows(i - 1).Item("Cantidad"))
                        End If
                    End If
                End If
            Next

            CodSucursal = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text.Trim, EmpCodigo)

            If TextBox6.Tag = CODPOLLITO And Label23.Text <> "" And Label25.Text = "" Then
                Existencia = SentTransferenciasProduccion.ProductoSucursal(Val(TextBox6.Tag), TextBox1.Tag)
            ElseIf (TextBox6.Tag = CODPOLLO And Label23.Text = "" And Label25.Text <> "") Or (TextBox6.Tag = CODPOLLO And Label23.Text.Trim = Label25.Text.Trim) Then
                Existencia = SentTransferenciasProduccion.ProductoSucursalTransferenciaLote(Val(TextBox6.Tag), TextBox1.Tag, TextBox10.Tag)
            Else
                Existencia = SentTransferenciasProduccion.ProductoSucursal(Val(TextBox6.Tag), TextBox1.Tag)
            End If

            If funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CodSucursal, EmpCodigo) = "01" Then
                stock_suc_prod = True
            Else
                stock_suc_prod = False
            End If

            If funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo) = "232" Then
                stock_suc_prod = False
            End If

            If TextBox3.Text <> "TRD" Then
                If actualizarProduccionProducto = True Or actualizarProduccionBalanceado = True Or stock_suc_prod = True Then
                    If Existencia = 0 Then
                        Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                        TxtMoneda3.Text = ""
                        TxtMoneda33.Text = 0
                        TxtMoneda3.Focus()
                        Exit Sub
                    Else
                        If Cantidad1 + SumaCantidad > Existencia Then
                            Cantidad = Math.Round(Existencia, 3)
                            Mensaje("Este producto solo posee " & Cantidad & " en la sucursal " & Me.Label2.Text, WinPopup1)
                            TxtMoneda33.TextoSQL(Existencia - SumaCantidad)
                            TxtMoneda3.TextoSQL(Existencia - SumaCantidad)
                            TxtMoneda3.Focus()
                            Exit Sub
                        End If
                    End If
                Else
                    If Existencia = 0 And STOCKNEGATIVO = 0 And funcion.Validar_Tabla("CODEXCEPCION", "EXCEPCIONSTOCKSUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo) = 0 Then
                        Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                        TxtMoneda3.Text = ""
                        TxtMoneda33.Text = ""
                        TxtMoneda3.Focus()
                        Exit Sub
                    ElseIf Cantidad1 + SumaCantidad > Existencia And STOCKNEGATIVO = 0 And funcion.Validar_Tabla("CODEXCEPCION", "EXCEPCIONSTOCKSUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo) = 0 Then
                        Cantidad = Math.Round(Existencia, 3)
                        Mensaje("Este producto solo posee " & Cantidad & " en la sucursal " & Me.Label2.Text, WinPopup1)
                        TxtMoneda3.Text = ""
                        TxtMoneda33.Text = ""
                        TxtMoneda3.Focus()
                        Exit Sub
                    End If
                End If
            Else
                MsgBox("ATENCION...ESTE TIPO DE COMPROBANTE SOLO PUEDE SER UTILIZADO PARA DEVOLUCION DE INSUMOS DE GRANJA A SILO, FAVOR VERIFICAR!!!", MsgBoxStyle.Critical)
            End If

            Costo = TxtMoneda8.Text
            TxtMoneda5.TextoSQL(Math.Round(Cantidad1 * Costo, Candecimales))
        Else
            TxtMoneda33.Text = ""
            Mensaje("No puede utilizar valores Negativos...!!!", WinPopup1)
            TxtMoneda3.Focus()
        End If
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarEnvase, TextBox19, Label39, "CODENVASE", "ENVASE", "DESENVASE", "NUMENVASE", EmpCodigo), WinPopup1)

        If Not TextBox19.Text.Equals("") Then
            Dim peso_envase As Decimal = funcion.Descripcion_Tabla("''), (PESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            TxtMoneda26.TextoSQL(peso_envase)

            If Not TxtMoneda28.Text.Equals("") Then
                Call TxtMoneda28_Validated(sender, e)
            Else
                TxtMoneda28.TextoSQL(1)
                TxtMoneda30.TextoSQL(0)
            End If

            Dim controlar_peso As Byte = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)
            Dim controlar_stock As Byte = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, EmpCodigo)

            If controlar_peso = 0 And controlar_stock = 0 Then
                TxtMoneda28.ReadOnly = True
            Else
                TxtMoneda28.ReadOnly = False
            End If
        End If
    End Sub

    Private Sub TxtMoneda28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda28.Validated
        If IsNumeric(TxtMoneda26.Text) = False Then
            Exit Sub
        End If

        If IsNumeric(TxtMoneda28.Text) = False Then
            Exit Sub
        End If

        Dim peso_envase As Decimal = TxtMoneda26.Text
        Dim cantidad_envases As Decimal = TxtMoneda28.Text
        Dim result_calc As Decimal = Math.Round(peso_envase * cantidad_envases, CInt(CANDECIMALESCANTIDAD))

        TxtMoneda30.TextoSQL(result_calc)
    End Sub
End Class
End Namespace
