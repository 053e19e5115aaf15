Imports System.Data.SqlClient
Imports SentPuntos.Puntos
Imports SentAjustes.Ajustes
Imports Funcion.Funcion

Namespace Stock
Partial Public Class RitarPuntos
    Inherits System.Windows.Forms.Form
    Dim sentFuncion As Funcion.Funcion
    Dim Linea As Integer
    Dim EstadoDetalle As Integer
    Dim detAjustes As DataTable
    Dim cantidad As Decimal
    Dim _Cantidad As Decimal
    Dim puntosacumulados As Decimal
    Dim saldopuntos As Decimal

    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODCLIENTE", "CLIENTES", _
        "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True Then
            If TextBox7.Text <> "" Then
                puntosacumulados = sentFuncion.ExecuteScalar("SELECT isnull(PUNTOS, 0) AS [PUNTOS] FROM CLIENTES" + _
                " WHERE CODCLIENTE = " & TextBox7.Tag & " ")
                Label6.Text = "SUS PUNTOS ACUMULADOS SON: " & puntosacumulados & ""
                saldopuntos = puntosacumulados
                TxtMoneda1.Text = saldopuntos


            End If
        End If

        
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim cantidadProducto As Decimal
        Dim Existencia As Decimal
        Dim StockAjustado As Decimal
        Dim Puntaje As Decimal
        Dim multiplicar As Decimal
        Dim MontoPuntos As Decimal
        Dim Entregado As Decimal

        If TxtMoneda3.Text = "" Or TxtMoneda19.Text = "" Then Exit Sub
        cantidadProducto = TxtMoneda3.Text
        If cmdGrabar.Enabled = True Then
           
            Existencia = sentAjustes.ProductoSucursal(TextBox9.Tag, TextBox2.Tag)
            If Existencia = 0 And STOCKNEGATIVO = 0 Then
                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                TxtMoneda3.Text = ""
                TxtMoneda3.Focus()
                Exit Sub
            Else
                If cantidadProducto > Existencia And STOCKNEGATIVO = 0 Then
                    Mensaje("Este producto no tiene suficiente existencia en esta Sucursal", WinPopup1)
                    TxtMoneda3.TextoSQL(CStr(Existencia))
                    TxtMoneda3.Focus()
                    Exit Sub
                End If
            End If

        End If

        Puntaje = TxtMoneda19.Text

        multiplicar = cantidadProducto * Puntaje
        TxtMoneda6.TextoSQL(Math.Round(multiplicar, Candecimales))

        If TxtMoneda6.ValorDecimal > saldopuntos Then
            Mensaje("La cantidad de puntos a canjear supera a los puntos acumulados", WinPopup1)
            TxtMoneda3.Text = ""
            TxtMoneda19.Text = ""
            TxtMoneda6.Text = ""
            TxtMoneda3.Focus()
            Exit Sub
        End If
        


    End Sub

    Private Sub TxtMoneda19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda19.Validated
        Dim cantidadProducto As Decimal
        Dim Stock As Decimal
        Dim Puntaje As Decimal
        Dim multiplicar As Decimal
        Dim StockAjustado As Decimal
        Dim MontoPuntos As Decimal

        If TxtMoneda3.Text = "" Or TxtMoneda19.Text = "" Then Exit Sub
        cantidadProducto = TxtMoneda3.Text
        Puntaje = TxtMoneda19.Text
        multiplicar = cantidadProducto * Puntaje
        TxtMoneda6.TextoSQL(Math.Round(multiplicar, Candecimales))

        If TxtMoneda6.ValorDecimal > saldopuntos Then
            Mensaje("La cantidad de puntos a canjear supera a los puntos acumulados", WinPopup1)
            TxtMoneda3.Text = ""
            TxtMoneda19.Text = ""
            TxtMoneda6.Text = ""
            TxtMoneda3.Focus()
            Exit Sub
        End If

    End Sub

    Public Sub CargarDetalle()
        Dim Dt As DataTable
        Dim i As Integer
        Dim p As Integer
        Dim rowIndex As Integer

        detAjustes.Rows.Clear()

        Dt = sentPuntos.DsRecorrerDetalleRetiro(Val(TextBox1.Text))
        limpiarDetalle()

        Try
            For i = 0 To Dt.Rows.Count - 1
                TextBox9.Tag = Dt.Rows(i)("CODPRODUCTO")
                TextBox9.Text = Dt.Rows(i)("CODIGOBARRA")
                TextBox10.Text = Dt.Rows(i)("DESPRODUCTO")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                

                TxtMoneda3.Text = CDec(Dt.Rows(i)("CANTIDAD"))
                TxtMoneda19.Text = CDec(Dt.Rows(i)("PUNTAJE"))
                TxtMoneda6.Text = Math.Round(CDec(Dt.Rows(i)("CANTIDAD")) * CDec(Dt.Rows(i)("PUNTAJE")), Candecimales)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)

                MakeDataSet()
                limpiarDetalle()
            Next i
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detAjustes
            If detAjustes.Rows.Count <> 0 Then
                rowIndex = detAjustes.Rows.Count - 1
                Dim pos As New DataGridCell(rowIndex, 0)
                dgDetalle.CurrentCell = pos
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing

            End If
        End Try

        cmdNuevo.Focus()

    End Sub

    Private Sub MakeTable()

        Dim colLin As New DataColumn("Lin", GetType(System.Int64))
        Dim colCodigo As New DataColumn("Codigo", GetType(System.String))
        Dim colProducto As New DataColumn("CodProducto", GetType(System.Int64))
        Dim colProdDescripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim colCantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim coleliminado As New DataColumn("Eliminado", GetType(System.Int16))
        Dim colpuntaje As New DataColumn("Puntaje", GetType(System.String))
        Dim colTotal As New DataColumn("Total", GetType(System.String))

        detAjustes = New DataTable("detAjustes")
        detAjustes.Columns.Add(colLin)
        detAjustes.Columns.Add(colCodigo)
        detAjustes.Columns.Add(colProdDescripcion)
        detAjustes.Columns.Add(colCantidad)
        detAjustes.Columns.Add(coleliminado)
        detAjustes.Columns.Add(colProducto)
        detAjustes.Columns.Add(colpuntaje)
        detAjustes.Columns.Add(colTotal)

    End Sub


    Private Sub MakeDataSet()
        Dim rowIndex As Integer
        Dim row As DataRow

        If EstadoDetalle = 2 Then
            detAjustes.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detAjustes.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detAjustes.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detAjustes.Rows(Linea - 1)("Puntaje") = TxtMoneda19.Text
            detAjustes.Rows(Linea - 1)("Total") = TxtMoneda6.Text
            detAjustes.Rows(Linea - 1)("Eliminado") = 0
            detAjustes.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            Linea = 0
            EstadoDetalle = 0
        Else
            rowIndex = detAjustes.Rows.Count + 1
            row = detAjustes.NewRow()
            row("Lin") = rowIndex
            detAjustes.Rows.Add(row)
            detAjustes.Rows(rowIndex - 1)("Codigo") = TextBox9.Text
            detAjustes.Rows(rowIndex - 1)("Descripcion") = TextBox10.Text
            detAjustes.Rows(rowIndex - 1)("Cantidad") = TxtMoneda3.Text
            detAjustes.Rows(rowIndex - 1)("Puntaje") = TxtMoneda19.Text
            detAjustes.Rows(rowIndex - 1)("Total") = TxtMoneda6.Text
            detAjustes.Rows(rowIndex - 1)("Eliminado") = 0
            detAjustes.Rows(rowIndex - 1)("CodProducto") = TextBox9.Tag
        End If

        MakeTotales()
    End Sub

    Private Sub MakeDataStyle()
        Dim ts1 As New DataGridTableStyle()
        Dim TextBoxColum1 As DataGridTextBoxColumn

        ts1.MappingName = "detAjustes"

        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False

        TextBoxColum1 = New DataGridTextBoxColumn()
        TextBoxColum1.MappingName = "Lin"
        TextBoxColum1.HeaderText = "Nº"
        TextBoxColum1.Width = 50
        ts1.GridColumnStyles.Add(TextBoxColum1)

        'codigo de barra
        TextBoxColum1 = New DataGridTextBoxColumn()
        TextBoxColum1.MappingName = "Codigo"
        TextBoxColum1.HeaderText = "Producto"
        TextBoxColum1.Width = 150
        ts1.GridColumnStyles.Add(TextBoxColum1)

        TextBoxColum1 = New DataGridTextBoxColumn()
        TextBoxColum1.MappingName = "Descripcion"
        TextBoxColum1.HeaderText = ""
        TextBoxColum1.Width = Me.Width - 760
        ts1.GridColumnStyles.Add(TextBoxColum1)

        'Cantidad
        TextBoxColum1 = New DataGridTextBoxColumn()
        TextBoxColum1.MappingName = "Cantidad"
        TextBoxColum1.HeaderText = "Cantidad"
        TextBoxColum1.Width = 100
        TextBoxColum1.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(TextBoxColum1)

        'Puntaje
        TextBoxColum1 = New DataGridTextBoxColumn()
        TextBoxColum1.MappingName = "Puntaje"
        TextBoxColum1.HeaderText = "Puntaje Unitario"
        TextBoxColum1.Width = 100
        TextBoxColum1.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(TextBoxColum1)

        'Sub Total
        TextBoxColum1 = New DataGridTextBoxColumn()
        TextBoxColum1.MappingName = "Total"
        TextBoxColum1.HeaderText = "Sub Total"
        TextBoxColum1.Width = 100
        TextBoxColum1.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(TextBoxColum1)


        ts1.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts1)

    End Sub

    Public Sub agregarNuevoDetalle()
        'YA esta validado
        limpiarDetalle()
        TextBox9.Focus()

    End Sub

    Private Sub CargarLinea()
        TextBox9.Text = detAjustes.Rows(Linea - 1)("Codigo")
        TextBox9.Tag = detAjustes.Rows(Linea - 1)("CodProducto")
        TextBox10.Text = detAjustes.Rows(Linea - 1)("Descripcion")
        TxtMoneda3.TextoSQL(CDec(detAjustes.Rows(Linea - 1)("Cantidad")))
        TxtMoneda19.TextoSQL(CDec(detAjustes.Rows(Linea - 1)("puntaje")))
        TxtMoneda6.TextoSQL(CDec(detAjustes.Rows(Linea - 1)("Total")))
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2

    End Sub

    Public Sub agregarDetalle()
        Dim i As Long
        Dim cProd As String
        Dim pos As DataGridCell
        Dim rowIndex As Integer
        Dim Codproducto As Long


        'mensaje si debe agregar un producto
        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        'mensaje si debe agregar una cantidad
        If Not IsNumeric(TxtMoneda3.Text) Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If CDec(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If


        'verifica si ya existe un producto en el grid
        For i = 1 To detAjustes.Rows.Count
            If EstadoDetalle = 0 Then
                If detAjustes.Rows(i - 1)("CODIGO") = TextBox9.Text Then
                    EstadoDetalle = 2
                    _Cantidad = Val(detAjustes.Rows(i - 1)("CANTIDAD")) + Val(TxtMoneda3.Text)
                    TxtMoneda3.Text = CStr(_Cantidad)
                    TxtMoneda6.TextoSQL(Math.Round(_Cantidad * TxtMoneda19.ValorDecimal, Candecimales))
                    Me.Linea = CInt(dgDetalle.Item(i - 1, 0))

                End If
            End If
        Next i

        MakeDataSet()
        MakeDataStyle()
        limpiarDetalle()

        If detAjustes.Rows.Count <= 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            dgDetalle.DataSource = detAjustes
            rowIndex = detAjustes.Rows.Count - 1
            pos = New DataGridCell(rowIndex, 0)
            dgDetalle.CurrentCell = pos
            saldopuntos = puntosacumulados - CDbl(TxtMoneda12.TxtMonedaBase)

            TxtMoneda1.Text = saldopuntos

        End If
        
    End Sub


    Private Sub EliminarDetalle()
        Dim pos As DataGridCell
        Dim rowIndex As Integer
        Dim Codproducto As Long
        Dim eliminado As DataSet
        Dim delRow As DataRow
        Dim index As Integer
        Dim Row As DataRow
        Dim i As Integer
        Dim p As Integer

        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ajuste") = MsgBoxResult.Yes Then
                'SI DESEA ELIMINAR
                eliminado = New DataSet

                index = Linea - 1
                Linea = 0
                Try
                    detAjustes.Rows(index).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                'cuando se elimina, se reenumeran las filas del datagrid
                For index = 0 To detAjustes.Rows.Count - 1
                    detAjustes.Rows(index)("Lin") = index + 1
                Next index

                EstadoDetalle = 0
                MakeTotales()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()


        End If


        If detAjustes.Rows.Count <> 0 Then
            dgDetalle.DataSource = detAjustes
            rowIndex = detAjustes.Rows.Count - 1
            pos = New DataGridCell(rowIndex, 0)
            dgDetalle.CurrentCell = pos
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()
        saldopuntos = puntosacumulados - CDbl(TxtMoneda12.TxtMonedaBase)

        TxtMoneda1.Text = saldopuntos

    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim myDataGrid As DataGrid
        Dim myHitTestInfo As DataGrid.HitTestInfo

        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
            Exit Sub
        End If

        Try
            myDataGrid = CType(sender, DataGrid)
            myHitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            Linea = CInt(dgDetalle.Item(myHitTestInfo.Row, 0))


            dgDetalle.Select(myHitTestInfo.Row)

            CargarLinea()
        Catch
        Finally

        End Try
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub MakeTotales()
        Dim i As Integer
        Dim total As Decimal
        Dim monto As Decimal

        For i = 1 To detAjustes.Rows.Count
            monto = CDec(detAjustes.Rows(i - 1)("Total"))
            total = total + monto
        Next i
        TxtMoneda12.Text = total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub


    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If

        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If

    End Sub

    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        End If
    End Sub

    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'realiza la busqueda de Descripcon, Nombre o laboratorio
        If e.KeyCode = Keys.F9 Then
            Call Buscar_Tabla_Vital("PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA INNER JOIN PRODUCTOSUCURSAL PS " & _
                " ON PS.CODPRODUCTO = P.CODPRODUCTO" & _
                " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL" & _
                " LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO" & _
                " LEFT OUTER JOIN LABORATORIO PV ON PV.CODLABORATORIO = P.CODLABORATORIO ", _
                "P.DESPRODUCTO", "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", _
                "P.PRODUCTOACTIVO = 1 AND PS.CANTIDAD > 0 AND P.CODEMPRESA = " & EmpCodigo, _
                "", "", "DESCRIPCION", "Nombre Droga", "RTRIM(PV.DESLABORATORIO)", "Laboratorio", "CAST(PS.CANTIDAD AS INTEGER)", "Exist.", "CC" & TextBox9.Text, _
                "", "")
        End If

    End Sub

    Public Sub CargarLote()
        Dim Lote As String
        Dim LoteNumero As String
        Dim NumDeposito As Long
        Dim Dt As DataTable
        Dim lectorDatareader As SqlDataReader


    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub TxtMoneda6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TxtMoneda19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda19.TextChanged

    End Sub

    Private Sub txtFocus_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub


    Private Sub TextBox5_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox5_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Volcar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub Borrar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar1.Click

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            TextBox3_Validated(Nothing, Nothing)
            ImprimirComprobante()

        End If
    End Sub

End Class

End Namespace
