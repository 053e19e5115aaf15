Imports Stock.BD
Imports System.Math
Imports Stock.Funcion
Imports System.Convert
Imports WinPopup
Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

#Region " Declaraciones "

#End Region

#Region " Procedimientos "

    Private Sub CodigoBarra(ByVal UNIDAD As String)
        Dim _codigoBarra As String = TextBox9.Text
        Dim _codigoTranformado As String = _codigoBarra.Substring(1, 6)
        Dim _codigoPruducto As Long
        Dim _cantidad As String : Dim _fraccion As String : Dim _peso As String
        Dim cantidad As Decimal

        Dim Pesable = funcion.Descripcion_Tabla("PESABLE", "PRODUCTOS", "CODIGOORIGINAL", _codigoTranformado, EmpCodigo)
        UNIDAD = funcion.Descripcion_Tabla("UNIDAD", "PRODUCTOS", "CODIGOORIGINAL", _codigoTranformado, EmpCodigo)
        Dim consulta As String
        Dim CodMedida As String

        If UNIDAD = 1 Then
            _peso = _codigoBarra.Substring(7, 5)
            cantidad = CDec(_peso)
            TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", _codigoTranformado, EmpCodigo)
            TextBox9_Validated(Nothing, Nothing)
            TxtMoneda3.TextoSQL(cantidad)
            If TxtMoneda3.Text.Equals("") Then limpiarDetalle() : TextBox9.Focus() : Exit Sub
            TxtMoneda3_Validated(Nothing, Nothing)
            If TxtMoneda3.Text.Equals("") Then limpiarDetalle() : TextBox9.Focus() : Exit Sub
        End If


        If Pesable = 1 Then
            _cantidad = _codigoBarra.Substring(7, 3)
            _fraccion = _codigoBarra.Substring(10, 2) & "0"
            cantidad = CDec(_cantidad & "," & _fraccion)
            TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", _codigoTranformado, EmpCodigo)
            TextBox9_Validated(Nothing, Nothing)
            If TextBox9.Text.Equals("") Then limpiarDetalle() : TextBox9.Focus() : Exit Sub
            consulta = " SELECT CODFAMILIA FROM FAMILIA WHERE NUMFAMILIA = '6' OR NUMFAMILIA = '7' "

            CodMedida = " SELECT CODMEDIDA FROM UNIDADMEDIDA WHERE NUMMEDIDA = '02' "
            Dim param As String = funcion.Descripcion_Tabla("CODIGOORIGINAL", "PRODUCTOS", " ESTADO = 0 AND PRODUCTOACTIVO = 1 AND CODMEDIDA = (" & CodMedida & ") AND PESOMAXIMO > 0  AND CODFAMILIA IN ((" & consulta & ")) AND CODIGOORIGINAL", _codigoTranformado, EmpCodigo)
            If Not param = "0" Then
                If TextBox9.Text.Substring(0, 1).Equals("A") Then
                    TxtMoneda33.TextoSQL(cantidad)
                    TxtMoneda3.TextoSQL(cantidad)

                Else
                    If EstadoDetalle = 2 Then
                        dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag
                    Else
                        dtEnvase.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox9.Tag
                    End If
                    TxtMoneda33.TextoSQL(0)
                    TxtMoneda3.TextoSQL(cantidad)
                    TxtMoneda3_Validated(Nothing, Nothing)
                    If TxtMoneda3.Text.Equals("") Then limpiarDetalle() : TextBox9.Focus() : Exit Sub
                End If
            Else
                TxtMoneda33.TextoSQL(cantidad)
                TxtMoneda3.TextoSQL(cantidad)
                TxtMoneda3_Validated(Nothing, Nothing)
                If TxtMoneda3.Text.Equals("") Then limpiarDetalle() : TextBox9.Focus() : Exit Sub
            End If
        End If
        If TextBox9.Text.Substring(0, 1).Equals("A") Then
            agregarDetalle()
        Else
            Try
                Dim _pesoMinimo As Decimal = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                Dim _pesoMaximo As Decimal = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                Dim _pesoPromedio As Decimal = TxtMoneda3.Text

                If _pesoMinimo > 0 Or _pesoMaximo > 0 Then
                    If Not (_pesoPromedio >= _pesoMinimo And (_pesoMaximo = 0 Or _pesoPromedio <= _pesoMaximo)) Then
                        MsgBox("El peso promedio no está dentro del márgen especificado", vbCritical, "Ventas")
                        limpiarDetalle() : TextBox9.Focus() : Exit Sub
                    End If
                End If
            Catch ex As Exception
            End Try
            If MODIFICAPRECIO = False Then
                If Not IsNumeric(TxtMoneda4.Text) Then
                    Mensaje("Producto no tiene precio", WinPopup1) : TextBox9.Focus()
                ElseIf CDec(TxtMoneda4.Text) <= 0 Then
                    Mensaje("Producto no tiene precio", WinPopup1) : TextBox9.Focus()
                Else
                    agregarDetalle() : TextBox9.Focus()
                End If
            Else

                If Not IsNumeric(TxtMoneda4.Text) Then
                    TxtMoneda4.Focus()
                ElseIf CDec(TxtMoneda4.Text) <= 0 Then
                    TxtMoneda4.Focus()
                Else

                    agregarDetalle() : TextBox9.Focus()
                End If
            End If
        End If
        If CONTROLLIMITE = 1 And RadioButton2.Checked = True Then
            Try
                If CDec(TxtMoneda39.Text) < 0 Then

                    If UsuNivel = 1 Then
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbNewLine & " ¿Desea Continuar? ", vbCritical + vbYesNo, "Venta") = vbYes Then
                            Mensaje("Limite de credito excedido...", WinPopup1)

                        Else
                            EliminarDetalleLimite()


                            Exit Sub
                        End If
                    Else

                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbNewLine & "La linea se eliminara del detalle...", vbCritical + vbDefaultButton2, "Venta") = vbOK Then
                            EliminarDetalleLimite()

                            Exit Sub
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

#End Region

End Class
End Namespace
