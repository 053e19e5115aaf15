Namespace Stock
Partial Public Class OrdenProduccionCocinados
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda

    Dim dtFormulaK As DataTable
#Region "Costos"

    Private Sub RecalcularCostos()
        Try
            Dim cantidadProducto As Decimal 'monto para producir para sacar costo unitario
            Dim costo As Decimal
            Dim cantidadMP As Decimal 'Cantidades usadas en la formula para producir una unidad del producto final
            Dim cantidadProductoKilos As Decimal ' para guardar la cantidad producida en kilos
            Dim costoUnitarioMP As Decimal 'Costo del insumo de la formula para producir x cantidad del producto final
            Dim cantidadtotal As Decimal
            Dim costoTotalProductoTerminado As Decimal
            Dim costototaldeproductoTerminado As Decimal

            MakeTableFormula()
            dtFormulaK.Rows.Clear()

            Dim I As Integer
            For I = 0 To dtMateriaPrima.Rows.Count - 1
                '-------------------------insertamos los datos en la nueva tabla
                dtFormulaK.Rows.Add(dtFormulaK.NewRow)
                dtFormulaK.Rows(I).Item("CODIGO") = dtProductos.Rows(0).Item("CODRECETA")
                dtFormulaK.Rows(I).Item("CODPRODUCTO") = dtMateriaPrima.Rows(I).Item("CODPRODUCTO")
                cantidadProductoKilos = Math.Round(CDec(dtProductos.Rows(0).Item("CANTIDAD")), 5)
                cantidadMP = Math.Round(CDec(dtMateriaPrima.Rows(I).Item("CANTIDAD")), 5)
                costoUnitarioMP = Math.Round(CDec(dtMateriaPrima.Rows(I).Item("COSTO")), 5)

                'El costo variable lo tenemos hasta aqui

                cantidadProducto = cantidadMP / cantidadProductoKilos
                costo = Math.Round(costoUnitarioMP * cantidadProducto, 5)

                dtFormulaK.Rows(I).Item("CANTIDAD") = Math.Round(cantidadProducto, 5)
                dtFormulaK.Rows(I).Item("COSTO") = Math.Round(costo, 5)
                cantidadtotal = cantidadtotal + cantidadProducto
                'Hasta aqui calculamos por cada fila del detalle de la
                'formula el costo para generar el costo total en la siguiente seccion
                costoTotalProductoTerminado = costoTotalProductoTerminado + costo

            Next
            dtFormulaK.Rows(0).Item("total") = cantidadtotal
            dtProductos.Rows(0).Item("COSTO") = Math.Round(costoTotalProductoTerminado, 5)

            costototaldeproductoTerminado = costoTotalProductoTerminado * cantidadProductoKilos

            dtProductos.Rows(0).Item("TOTAL") = Math.Round(costototaldeproductoTerminado, 5)
            TxtMoneda9.TextoSQL(CStr(costototaldeproductoTerminado))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
    Private Sub MakeTableFormula()

        dtFormulaK = New DataTable("dtFormula")

        Dim codigo As New DataColumn("Codigo", GetType(String))
        Dim producto As New DataColumn("CodProducto", GetType(Long))
        Dim cantidad As New DataColumn("Cantidad", GetType(String))
        Dim costo As New DataColumn("Costo", GetType(String))
        Dim total As New DataColumn("Total", GetType(String))

        dtFormulaK.Columns.Add(codigo)
        dtFormulaK.Columns.Add(cantidad)
        dtFormulaK.Columns.Add(producto)
        dtFormulaK.Columns.Add(costo)
        dtFormulaK.Columns.Add(total)

    End Sub
#Region "Validaciones"
    Private Function controlaExistencia() As Boolean
        Try
            Dim monto As Decimal
            If Fecha1.FechaCadena <> Now.ToShortDateString Then

                monto = CDec(Principal.funcion.Descripcion_Tabla("''), (ISNULL(DBO.FN_STOCK_SUCURSAL(CODSUCURSAL, CODPRODUCTO, CAST('" & Fecha1.FechaCadena & "' AS DATETIME), " & Principal.CODPOLLITO & ", " & Principal.CODPOLLO & "), 0)", "PRODUCTOSUCURSAL", "CODSUCURSAL = " & Val(TextBox6.Tag) & " AND CODPRODUCTO = " & Val(TextBox14.Tag) & "--", "", Principal.EmpCodigo))
            Else
                monto = CDec(Principal.funcion.Descripcion_Tabla("''), (CANTIDAD", "PRODUCTOSUCURSAL", "CODSUCURSAL = " & Val(TextBox6.Tag) & " AND CODPRODUCTO = " & Val(TextBox14.Tag) & "--", "", Principal.EmpCodigo))
            End If
            Dim existencia As Decimal = CDec(TxtMoneda10.Text)
            If existencia > monto Then
                Principal.Mensaje("La cantidad en stock del producto " & vbCrLf & Label20.Text & " en la sucursal " & vbCrLf & Label15.Text & vbCrLf & " no es suficiente", WinPopup1)
                Exit Function
            Else
                Return True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        Imprimir()
    End Sub
    Private Sub TxtMoneda10_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda10.GotFocus
        TxtMoneda10.SelectionStart = 0
        TxtMoneda10.SelectionLength = TxtMoneda10.Text.Trim.Length()
    End Sub
    Private Function controlaExistenciaIngredientes(codproducto As String, cantidadNecesaria As String, codsucursal As String) As Boolean
        Try
            Dim monto As Decimal
            If Fecha1.FechaCadena <> Now.ToShortDateString Then
                monto = CDec(Principal.funcion.Descripcion_Tabla("''), (ISNULL(DBO.FN_STOCK_SUCURSAL(CODSUCURSAL, CODPRODUCTO, CAST('" & Fecha1.FechaCadena & "' AS DATETIME), " & Principal.CODPOLLITO & ", " & Principal.CODPOLLO & "), 0)", "PRODUCTOSUCURSAL", "CODSUCURSAL = " & Val(codsucursal) & " AND CODPRODUCTO = " & Val(codproducto) & "--", "", Principal.EmpCodigo))
            Else
                monto = CDec(Principal.funcion.Descripcion_Tabla("''), (CANTIDAD", "PRODUCTOSUCURSAL", "CODSUCURSAL = " & Val(codsucursal) & " AND CODPRODUCTO = " & Val(codproducto) & "--", "", Principal.EmpCodigo))
            End If
            If CDbl(cantidadNecesaria) > monto Then
                Principal.Mensaje("La cantidad en stock del producto " & vbCrLf & Principal.funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, Principal.EmpCodigo) & " en la sucursal " & vbCrLf & Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, Principal.EmpCodigo) & vbCrLf & " no es suficiente", WinPopup1)
                Exit Function
            Else
                Return True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
#End Region
    Private Sub dgMateriaPrima_Navigate(sender As Object, ne As NavigateEventArgs) Handles dgMateriaPrima.Navigate

    End Sub

    Private Sub TextBox6_TextChanged(sender As Object, e As EventArgs) Handles TextBox6.TextChanged

    End Sub
    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub
End Class
End Namespace
