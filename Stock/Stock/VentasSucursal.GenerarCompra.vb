' Builds records from the values on this form and passes them to the sentCompras and sentVentas
' objects, and does no SQL itself. generaCompra and ModificarCompanyDatosFactura send the header
' fields and the detVentas table to sentCompras and turn the reply into a Boolean.
' CargarDetalleCompra reads a detail table and moves each row through the same line-entry
' controls, then checks stock and appends the row to detVentas with MakeDataSetCompra.
' Volcar2_Validated checks the quantity typed for one product against the quantity held at the
' branch. detVentas, TotalCompra, dr and the form controls are shared by these methods.
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports MetroFramework
Namespace Stock
Partial Public Class VentasSucursal
    Inherits System.Windows.Forms.Form


#Region " Ventas "

    ''' <summary>
    ''' Sends the header values, detVentas and detCobranza to InsertarCopiaVenta, which returns a
    ''' Long.
    ''' </summary>
    Private Function generaCompra() As Boolean
        Dim resultadoVenta As Long

        resultadoVenta = sentCompras.InsertarCopiaVenta(TextBox6.Tag, UsuCodigo, EmpCodigo, txtNumSucursal.Tag, _
        TextBox2.Text, TextBox3.Tag, TextBox4.Text.Trim, TextBox5.Text, _
        TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, _
        TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, 0, "004", _
        detVentas, detCobranza, IpMaquina, 3, 1, TextBox13.Text, _
        Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, canDecimales, NroTimbrado, Nothing, "", "", "", 0, 0, SucCodigo, "", CONEXION_2)

        ' A zero result counts as failure and any other value counts as success.
        If resultadoVenta = 0 Then
            Return False
        Else

            Return True

        End If

    End Function
    ''' <summary>
    ''' Runs when the user leaves Volcar2, and moves focus on only if the branch stock check passes.
    ''' </summary>
    Private Sub Volcar2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Validated
        Dim UnidadesComprometidas, uc As Decimal
        Dim CodigoTipo As Integer

        ' If neither radio button is checked, CodigoTipo stays 0 and TextBox27 keeps its text.
        If (RadioButton5.Checked) Then
            CodigoTipo = 17
            TextBox27.Text = "001"
        ElseIf (RadioButton6.Checked) Then
            CodigoTipo = 18
            TextBox27.Text = "002"
        End If

        ' The product tag goes through Val first, so the query always gets a numeric string.
        dr = sentVentas.Producto_Sucursal(CStr(Val(TextBox9.Tag)), CodigoTipo)
        uc = CDec(TxtMoneda3.Text)
        While dr.Read()
            UnidadesComprometidas = dr("cantidad")

            ' Rows are checked only when StockNegativo is 0; otherwise the loop reads every row
            ' and rejects nothing. For example, with cantidad 5 and 7 typed, the user gets the
            ' shortage message.
            If StockNegativo = 0 Then
                If UnidadesComprometidas <= 0 Then
                    MsgBox("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                    TextBox9.Focus()
                    ' The reader is closed before each early exit as well as after the loop.
                    dr.Close()
                    Exit Sub
                Else
                    If TxtMoneda3.Text > UnidadesComprometidas Then
                        MsgBox("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                        dr.Close()
                        Exit Sub
                    End If
                End If

            End If

        End While

        'SE CLOSE EL DATA READER
        dr.Close()

        txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub

    ''' <summary>
    ''' Fills detVentas again from the detail selected through TextBox30.Tag, one row at a time,
    ''' through the line-entry controls.
    ''' </summary>
    Public Sub CargarDetalleCompra()
        detalleCompra = sentVentas.dtDetalleCompra(CLng(TextBox30.Tag))
        limpiarDetalle()
        detVentas.Rows.Clear()
        MakeTable()
        Dim cantidad, costoUnitario, cantidadDisponible As Decimal
        Dim descripcion As String
        Dim lineaPedido, i As Integer
        Dim totalFactura As Decimal
        Try
            ' If there are too many rows, nothing is loaded. The Finally block still rebinds the
            ' grid, but the total check at the end is skipped.
            If cantidadLineas < detalleCompra.Rows.Count Then
                MsgBox("No se podra cargar los datos ya que se excede la cantidad de lineas permitidas ")
                Exit Sub
            End If
            TxtMoneda4.TxtMonedaDecimales = 5
            Dim costoBruto, cantidadVenta, ivaProducto As Decimal
            For i = 0 To detalleCompra.Rows.Count - 1
                ' This value is overwritten on every row, so the later total check uses the last
                ' row's value.
                TotalCompra = detalleCompra.Rows(i)("TOTALCOMPRA")
                TextBox9.Tag = detalleCompra.Rows(i)("CODPRODUCTO")
                TextBox9.Text = detalleCompra.Rows(i)("CODIGOBARRA")
                TextBox10.Text = detalleCompra.Rows(i)("DESPRODUCTO")
                ' TxtMoneda3 is used twice. It formats the unit cost, which is read out, then it
                ' is cleared and filled with the quantity, so this order must be kept.
                TxtMoneda3.TextoSQL(detalleCompra.Rows(i)("COSTOUNITARIO"))
                costoUnitario = CDec(TxtMoneda3.Text)
                TxtMoneda3.Text = ""
                TxtMoneda3.TextoSQL(detalleCompra.Rows(i)("CANTIDADVENTA"))
                lineaPedido = detalleCompra.Rows(i)("LINEAPEDIDO")
                TextBox10.Tag = detalleCompra.Rows(i)("codmoneda")
                TxtMoneda18.TextoSQL(detalleCompra.Rows(i)("costoultimo"))
                TxtMoneda28.TextoSQL(detalleCompra.Rows(i)("costopromedio"))
                TxtMoneda19.TextoSQL(detalleCompra.Rows(i)("IVA"))
                TxtMoneda29.TextoSQL(detalleCompra.Rows(i)("DESC"))
                TxtMoneda21.TextoSQL(detalleCompra.Rows(i)("DESC"))
                TxtMoneda17.TextoSQL(detalleCompra.Rows(i)("DESC"))
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(detalleCompra.Rows(i)("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(detalleCompra.Rows(i)("PORCENCOMI"))
                TextBox27.Text = detalleCompra.Rows(i)("SUCURSAL")
                cantidadVenta = CDec(TxtMoneda3.Text)
                cantidad = cantidadVenta
                TxtMoneda4.TextoSQL(detalleCompra.Rows(i)("COSTOBRUTO"))
                costoBruto = CDec(TxtMoneda4.Text)
                ' The line amount goes to TxtMoneda6 when IVA is positive, otherwise to
                ' TxtMoneda5. For example, cost 10 and quantity 3 put 30 in TxtMoneda6 when IVA is
                ' above zero.
                If detalleCompra.Rows(i)("iva") > 0 Then
                    ivaProducto = detalleCompra.Rows(i)("iva")
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(costoBruto * cantidadVenta)
                Else
                    TxtMoneda5.TextoSQL(costoBruto * cantidadVenta)
                    TxtMoneda6.Text = 0
                End If
                ' A row with less available stock than requested is reported and skipped, and the
                ' loop goes on to the next row.
                cantidadDisponible = ValidarCantidad(CLng(TextBox9.Tag), CLng(Val(txtNumSucursal.Tag)), cantidadVenta)
                If cantidadDisponible < cantidad Then
                    descripcion = TextBox10.Text
                    MsgBox("El producto " & descripcion & " no tiene stock suficiente.")
                Else
                    ' If one row fails, its error is shown and the remaining rows are still
                    ' processed.
                    Try
                        DecimalCotizacionProducto()
                        CotizacionMonedaProducto()
                        MakeDataSetCompra(lineaPedido, costoUnitario)
                        limpiarDetalle()
                    Catch ex As Exception
                        MsgBox(ex.ToString)
                    End Try
                End If
            Next
        Finally
            ' Also runs after the early exit. It binds the grid and selects the last row, or
            ' clears the grid when detVentas is empty.
            MakeDataStyle()
            Try
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Dim ultimaFila As Integer = detVentas.Rows.Count - 1
                    Dim celda As New DataGridCell(ultimaFila, 0)
                    dgDetalle.CurrentCell = celda
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
        ' Focus returns to TextBox3 whether or not the totals match.
        totalFactura = CDec(TxtMoneda12.Text)
        If totalFactura <> TotalCompra Then
            MsgBox("El total de la compra es:  " & TotalCompra & " y no coincide con el total de la factura")
            TextBox3.Focus()
        Else
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when sentCompras.ModificarCompanyDatosFactura returns False.
    ''' </summary>
    Private Function ModificarCompanyDatosFactura() As Boolean

        If sentCompras.ModificarCompanyDatosFactura(TextBox31.Tag, TextBox6.Tag, UsuCodigo, EmpCodigo, txtNumSucursal.Tag, _
        TextBox2.Text, TextBox3.Tag, TextBox4.Text.Trim, TextBox4.Text.Trim, TextBox5.Text, _
        TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.Tag, TxtMoneda8.Tag, TxtMoneda11.Tag, _
        TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, 0, _
        detVentas, TextBox17.Text, CONEXION_2) = False Then

            Return False

        Else

            Return True

        End If

    End Function

#End Region

End Class
End Namespace
