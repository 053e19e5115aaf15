Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits System.Windows.Forms.Form

    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text <> "" Then
            If TextBox3.Text.Trim = "76" Or TextBox3.Text.Trim <> "315" Then
                If detTransferencias.Rows.Count = 18 And EstadoDetalle = 0 Then
                    MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Transferencia de Productos")
                    LimpiarDetalle()
                    TextBox6.Focus()
                    Exit Sub
                End If
            End If
            Dim cod, tags As String
            If TextBox6.Text.Length = 13 Then
                tags = TextBox6.Text.Substring(1, 6)
                cod = Principal.funcion.Descripcion_Tabla("PESABLE", "PRODUCTOS", "CODIGOORIGINAL", tags, Principal.EmpCodigo)
                If cod = 1 Then
                    CodigoBarra()
                    Exit Sub
                End If
            End If
            If TextBox6.Text.Length = 12 Then
                cod = Principal.funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, Principal.EmpCodigo)
                If cod = 0 Then
                    TextBox6.Tag = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, Principal.EmpCodigo & " AND PRODUCTOACTIVO = 1")
                    MostrarEnvase()
                End If
            End If
            TextBox6.Tag = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, Principal.EmpCodigo & " AND PRODUCTOACTIVO = 1")

            If TextBox3.Text = "TRD" Then
                Dim codfam As Long
                codfam = Principal.funcion.Validar_Tabla("CODFAMILIA", "PRODUCTOS", "CODPRODUCTO", TextBox6.Tag, Principal.EmpCodigo)
                If Principal.funcion.Descripcion_Tabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", CStr(codfam), Principal.EmpCodigo) <> "3" Then
                    MsgBox("SOLO PUEDE UTILIZAR PRODUCTOS DE INSUMOS PARA GRANJAS CON ESTE COMPROBANTE!!!", MsgBoxStyle.Critical)
                    TextBox6.Focus()
                    Exit Sub
                End If
            End If
            If Val(TextBox6.Tag) <> 0 Then
                dtDatos = SentTransferencias.ProductoDatos(Val(TextBox6.Tag))
                TextBox7.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                TextBox7.Tag = dtDatos.Rows(0).Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                TxtMoneda8.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))
                If TextBox6.Tag = Principal.CODPOLLITO Then
                    TxtMoneda8.ReadOnly = False
                    TxtMoneda8.Text = CDec(TxtMoneda8.Text)
                Else
                    TxtMoneda8.ReadOnly = True
                End If
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda8.TextoSQL(TxtMoneda8.Text)

                Dim UltCosto, Costopp As Decimal
                UltCosto = CDec(TxtMoneda18.Text)
                Costopp = CDec(TxtMoneda8.Text)

                If TextBox7.Tag <> TextBox5.Tag Then
                    Dim cot1, cot2 As Decimal
                    cot1 = CDec(TxtMoneda15.Text)
                    cot2 = CDec(TxtMoneda1.Text)
                    UltCosto = (UltCosto * cot1) / cot2
                    Costopp = (Costopp * cot1) / cot2
                End If
                TxtMoneda4.TextoSQL(UltCosto)
                TxtMoneda8.TextoSQL(Costopp)
                If TextBox6.Tag = Principal.CODPOLLO Then
                    actualizarProduccionProducto = True
                Else
                    actualizarProduccionProducto = False
                End If
                If TextBox6.Tag = Principal.CODPOLLO Then
                    If TextBox10.Text.Trim = "" Then
                        Dim Mensaj As String
                        Mensaj = "Este producto esta configurado para la producción, Ingrese el Lote"
                        Principal.Mensaje(Mensaj, WinPopup1)
                        Exit Sub
                    End If
                End If

                ObtenerProduccion()
            Else
                Dim Mensaj As String
                Mensaj = "El codigo de producto no existe"
                Principal.Mensaje(Mensaj, WinPopup1)
                LimpiarDetalle()
                TextBox6.Focus()
            End If
        Else
            LimpiarDetalle()
            cmdGrabar.Focus()
        End If
    End Sub

    Private Sub TxtMoneda33_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda33.Validated
        If cmdGrabar.Enabled = True Then
            If IsNumeric(TxtMoneda33.Text) Then
                If CDec(TxtMoneda33.Text) > 0 Then
                    MostrarEnvase()
                End If
            Else
                If EstadoDetalle = 2 Then
                    dtEnvase.DefaultView.RowFilter = "Lin = " & CStr(Linea) & " and CodProducto = " & TextBox6.Tag
                Else
                    dtEnvase.DefaultView.RowFilter = "Lin = " & CStr(detTransferencias.Rows.Count + 1) & " and CodProducto = " & TextBox6.Tag
                End If
                TxtMoneda33.TextoSQL(0)
            End If
        End If
    End Sub


    Private Sub TxtMoneda3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then
            TxtMoneda33.Text = ""
        Else
            If CDbl(TxtMoneda3.TxtMonedaBase) < 0 Then
                TxtMoneda33.Text = ""
                Dim Mensaj As String
                Mensaj = "No puede utilizar valores Negativos...!!!"
                Principal.Mensaje(Mensaj, WinPopup1)
                TxtMoneda3.Focus()
            Else
                If TextBox6.Text.Length = 12 And Principal.funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), Principal.EmpCodigo) = 0 Then
                    Dim PesoUnitario As Decimal
                    PesoUnitario = CDec(Principal.funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), Principal.EmpCodigo))
                    TxtMoneda33.TextoSQL((CDec(TxtMoneda3.Text) * PesoUnitario) + CDec(TxtMoneda29.Text))
                Else
                    If TxtMoneda33.Text = "" Then TxtMoneda33.TextoSQL(CDec(TxtMoneda3.Text))
                    If CDec(TxtMoneda33.Text) = 0 Then TxtMoneda33.TextoSQL(CDec(TxtMoneda3.Text))
                    If CDec(TxtMoneda33.Text) <> CDec(TxtMoneda3.Text) Then TxtMoneda33.TextoSQL(CDec(TxtMoneda3.Text))
                End If

                If TxtMoneda35.Text = "" Then
                    TxtMoneda35.TextoSQL(0)
                    TxtMoneda35.Tag = 0
                End If

                If TxtMoneda8.Text = "" Then
                    Dim Mensaj As String
                    Mensaj = "Ingrese Costo Unitario...!!!"
                    Principal.Mensaje(Mensaj, WinPopup1)
                    TxtMoneda8.Focus()
                Else
                    Dim cantidad, stock, totcant As Decimal
                    Dim codsucursal As String
                    cantidad = CDec(TxtMoneda3.Text)
                    TxtMoneda3.TextoSQL(cantidad)
                    totcant = 0
                    For i As Integer = 1 To detTransferencias.Rows.Count
                        If EstadoDetalle = 2 And i <> Linea Then
                            If detTransferencias.Rows(i - 1)("CodProducto") = TextBox6.Tag Then
                                totcant = totcant + CDec(detTransferencias.Rows(i - 1)("Cantidad"))
                            End If
                        Else
                            If EstadoDetalle = 0 Then
                                If detTransferencias.Rows(i - 1)("CodProducto") = TextBox6.Tag Then
                                    totcant = totcant + CDec(detTransferencias.Rows(i - 1)("Cantidad"))
                                End If
                            End If
                        End If
                    Next
                    codsucursal = Principal.funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text.Trim, Principal.EmpCodigo)
                    If TextBox6.Tag = Principal.CODPOLLITO And Label23.Text <> "" And Label25.Text = "" Then
                        stock = Me.SentTransferencias.ProductoSucursal(Val(TextBox6.Tag), TextBox1.Tag)
                    Else
                        If TextBox6.Tag = Principal.CODPOLLO And Label23.Text = "" And Label25.Text <> "" Then
                            stock = SentTransferencias.ProductoSucursalTransferenciaLote(Val(TextBox6.Tag), TextBox1.Tag, TextBox10.Tag)
                        Else
                            stock = SentTransferencias.ProductoSucursal(Val(TextBox6.Tag), TextBox1.Tag)
                        End If

                    End If


                    If TextBox3.Text <> "TRD" Then
                        If actualizarProduccionProducto = True Or actualizarProduccionBalanceado = True Then
                            If stock = 0 Then
                                Dim Mensaj As String
                                Mensaj = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                Principal.Mensaje(Mensaj, WinPopup1)
                                TxtMoneda3.Text = ""
                                TxtMoneda33.Text = 0
                                TxtMoneda3.Focus()
                                Exit Sub
                            Else
                                If cantidad + totcant > stock Then
                                    Dim stockv As Decimal
                                    stockv = Math.Round(stock, 3)
                                    Dim Mensaj As String
                                    Mensaj = "Este producto solo posee " & stockv & " en la sucursal " & Label2.Text
                                    Principal.Mensaje(Mensaj, WinPopup1)
                                    TxtMoneda33.TextoSQL(stock - totcant)
                                    TxtMoneda3.TextoSQL(stock - totcant)
                                    TxtMoneda3.Focus()
                                    Exit Sub
                                End If
                            End If

                        Else
                            If stock = 0 And Principal.STOCKNEGATIVO = 0 And Principal.funcion.Validar_Tabla("CODEXCEPCION", "EXCEPCIONSTOCKSUCURSAL", "CODSUCURSAL", TextBox1.Tag, Principal.EmpCodigo) = 0 Then
                                Dim Mensaj As String
                                Mensaj = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                Principal.Mensaje(Mensaj, WinPopup1)
                                TxtMoneda3.Text = ""
                                TxtMoneda33.Text = ""
                                TxtMoneda3.Focus()
                                Exit Sub
                            Else
                                If cantidad + totcant > stock And Principal.STOCKNEGATIVO = 0 And Principal.funcion.Validar_Tabla("CODEXCEPCION", "EXCEPCIONSTOCKSUCURSAL", "CODSUCURSAL", TextBox1.Tag, Principal.EmpCodigo) = 0 Then
                                    Dim stockv As Decimal
                                    stockv = Math.Round(stock, 3)
                                    Dim Mensaj As String
                                    Mensaj = "Este producto solo posee " & stockv & " en la sucursal " & Label2.Text
                                    Principal.Mensaje(Mensaj, WinPopup1)
                                    TxtMoneda3.Text = ""
                                    TxtMoneda33.Text = ""
                                    TxtMoneda3.Focus()
                                    Exit Sub
                                End If
                            End If
                        End If
                    Else
                        MsgBox("ATENCION...ESTE TIPO DE COMPROBANTE SOLO PUEDE SER UTILIZADO PARA DEVOLUCION DE INSUMOS DE GRANJA A SILO, FAVOR VERIFICAR!!!", MsgBoxStyle.Critical)
                    End If
                    Dim costo As Decimal
                    costo = CDec(TxtMoneda8.Text)
                    TxtMoneda5.TextoSQL(Math.Round(cantidad * costo, Candecimales))
                End If
            End If
        End If
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Dim Mensaje As String
        Mensaje = Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdAceptarEnvase, Me.TextBox19, Me.Label39, "CODENVASE", "ENVASE", "DESENVASE", "NUMENVASE", Principal.EmpCodigo)
        Principal.Mensaje(Mensaje, WinPopup1)
        If Not TextBox19.Text.Equals("") Then
            Dim Peso As Decimal
            Peso = CDec(Principal.funcion.Descripcion_Tabla("''), (PESO", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo))
            TxtMoneda26.TextoSQL(Peso)
            If Not TxtMoneda28.Text.Equals("") Then
                TxtMoneda28_Validated(sender, e)
            Else
                TxtMoneda28.TextoSQL(1)
                TxtMoneda30.TextoSQL(Math.Round(Peso, CInt(Principal.CANDECIMALESCANTIDAD)))
            End If
            Dim Controlpeso, Controlstock As Byte
            Controlpeso = Principal.funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo)
            Controlstock = Principal.funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", TextBox19.Tag, Principal.EmpCodigo)
            If Controlpeso = 0 And Controlstock = 0 Then
                TxtMoneda28.ReadOnly = True
            Else
                TxtMoneda28.ReadOnly = False
            End If
        End If
    End Sub

    Private Sub TxtMoneda28_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda28.Validated
        If Not IsNumeric(TxtMoneda26.Text) Then
        Else
            If Not IsNumeric(TxtMoneda28.Text) Then
            Else
                Dim Peso As Decimal = TxtMoneda26.Text
                Dim Cant As Decimal = TxtMoneda28.Text
                Dim PesoTotal As Decimal = Math.Round(Peso * Cant, CInt(Principal.CANDECIMALESCANTIDAD))
                TxtMoneda30.TextoSQL(PesoTotal)
            End If
        End If

    End Sub


End Class
End Namespace
