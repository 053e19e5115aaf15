Option Strict Off
Option Explicit On 
Imports System.Convert

Namespace Stock
Partial Public Class Canjes
    Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "
#End Region

#Region "Declaraciones"
    'Variables del detalle

#End Region
#Region "Funciones"
    Private Sub MakeDataStyle()
        Dim grillaEstilo As New DataGridTableStyle
        grillaEstilo.MappingName = "detCanje"
        grillaEstilo.AlternatingBackColor = Color.LightGray
        grillaEstilo.AllowSorting = False

        Dim Col As DataGridTextBoxColumn

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Lin"
        Col.HeaderText = "Nº"
        Col.Width = 50
        grillaEstilo.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Codigo"
        Col.HeaderText = "Producto"
        Col.Width = 100
        grillaEstilo.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Descripcion"
        Col.HeaderText = ""
        Col.Width = Me.Width - 920
        grillaEstilo.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Vencimiento"
        Col.HeaderText = "Vencimiento"
        Col.Width = 75
        grillaEstilo.GridColumnStyles.Add(Col)


        Col = New DataGridTextBoxColumn
        Col.MappingName = "Lote"
        Col.HeaderText = "Lote"
        Col.Width = 70
        grillaEstilo.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Cantidad"
        Col.HeaderText = "Cantidad."
        Col.Width = 70
        Col.Alignment = HorizontalAlignment.Right
        grillaEstilo.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CostoUltimo"
        Col.HeaderText = "Costo."
        Col.Width = 95
        Col.Alignment = HorizontalAlignment.Right
        grillaEstilo.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "CostoPromedio"
        Col.HeaderText = "Costo Promedio."
        Col.Width = 0
        grillaEstilo.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn
        Col.MappingName = "Total"
        Col.HeaderText = "Sub Total."
        Col.Width = 100
        Col.Alignment = HorizontalAlignment.Right
        grillaEstilo.GridColumnStyles.Add(Col)

        grillaEstilo.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(grillaEstilo)
    End Sub

    Public Sub agregarNuevoDetalle()
        'Para que limpie los textbox y combobox.
        LimpiarDetalle()
        TextBox6.Focus()
    End Sub
    Private Sub CargarLinea()
        'pasa los datos del datagrid a los controles
        TextBox6.Text = detCanje.Rows(Linea - 1)("Codigo")
        TextBox6.Tag = detCanje.Rows(Linea - 1)("CodProducto")
        TextBox7.Text = detCanje.Rows(Linea - 1)("Descripcion")

        TextBox36.Text = detCanje.Rows(Linea - 1)("LOTE")
        Fecha3.Text = detCanje.Rows(Linea - 1)("VENCIMIENTO")

        Dim MiCantidad As Decimal = detCanje.Rows(Linea - 1)("Cantidad")
        Dim MiCosto As Decimal = detCanje.Rows(Linea - 1)("CostoUltimo")
        Dim CostoPromedio As Decimal = detCanje.Rows(Linea - 1)("CostoPromedio")
        Dim MiTotal As Decimal = detCanje.Rows(Linea - 1)("Total")

        TxtMoneda3.TextoSQL(CStr(MiCantidad))
        TxtMoneda4.TextoSQL(CStr(MiCosto))
        TxtMoneda5.TextoSQL(CStr(MiTotal))

        TxtMoneda8.TextoSQL(CStr(CostoPromedio))

        Call MakeTotales()

        TextBox6.Focus()
        EstadoDetalle = 2

    End Sub
    Public Sub agregarDetalle()
        Dim FilaGrilla As Long

        If TextBox6.Text = "" Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox6.Focus()
        ElseIf Not IsNumeric(TxtMoneda3.Text) Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia" ' para que no limpie
            TxtMoneda3.Focus()
        ElseIf CDec(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
        ElseIf Not IsNumeric(TxtMoneda4.Text) Then
            Mensaje("El Producto no tiene costo", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
        ElseIf CDec(TxtMoneda4.Text) = 0 Then
            Mensaje("El Producto no tiene costo", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
        Else
            'Verificamos si el Producto maneja Vencimiento
            manejavenc = CLng(funcion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & TextBox6.Tag))

            'unifica los items
            For FilaGrilla = 1 To detCanje.Rows.Count
                'EstadoDetalle esta en 0 se encuentra insertanto datos
                If EstadoDetalle = 0 Then
                    If manejavenc = 1 Then
                        If (detCanje.Rows(FilaGrilla - 1)("CODIGO") = TextBox6.Text) And (detCanje.Rows(FilaGrilla - 1)("VENCIMIENTO") = Fecha3.Text) And (detCanje.Rows(FilaGrilla - 1)("LOTE") = TextBox36.Text) Then
                            EstadoDetalle = 2
                            'cantidad actualiza la cantidad.
                            _Cantidad = Val(detCanje.Rows(FilaGrilla - 1)("CANTIDAD")) + Val(TxtMoneda3.Text)
                            TxtMoneda3.Text = _Cantidad
                            Linea = dgDetalle.Item(FilaGrilla - 1, 0)
                        End If
                        'cuando no manejan vencimiento entonces se unifica la cantidad.
                    Else
                        If detCanje.Rows(FilaGrilla - 1)("CODIGO") = TextBox6.Text Then
                            EstadoDetalle = 2
                            'cantidad actualiza la cantidad.
                            _Cantidad = Val(detCanje.Rows(FilaGrilla - 1)("CANTIDAD")) + Val(TxtMoneda3.Text)
                            TxtMoneda3.Text = _Cantidad
                            Linea = dgDetalle.Item(FilaGrilla - 1, 0)
                        End If
                    End If

                End If
            Next

            Call MakeDataSet()
            Call MakeDataStyle()
            LimpiarDetalle()

            If detCanje.Rows.Count > 0 Then
                dgDetalle.DataSource = detCanje
                Dim dgCellPendientes As New DataGridCell(detCanje.Rows.Count - 1, 0)
                dgDetalle.CurrentCell = dgCellPendientes
            Else
                'Limpiamos el grid si no tiene filas.
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End If
    End Sub
    Private Sub EliminarDetalle()
        Dim i As Integer
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Canje") = MsgBoxResult.Yes Then
                Dim detalleEliminado As New DataSet
                i = Linea - 1
                Linea = 0
                Try
                    detCanje.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                'Que vuelva a numerar las lineas para que no salte ninguna.
                For i = 0 To detCanje.Rows.Count - 1
                    detCanje.Rows(i)("Lin") = i + 1
                Next

                EstadoDetalle = 0
                'llamamos again a la funcion totales.
                Call MakeTotales()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox6.Focus()
            End If
            LimpiarDetalle()
        End If
        If detCanje.Rows.Count <> 0 Then
            dgDetalle.DataSource = detCanje
            Dim dgCellPendientes As New DataGridCell(detCanje.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = dgCellPendientes
        Else
            dgDetalle.TableStyles.Clear()
            '            Esto para que no me muestre 0 0 0 0 en el grid
            dgDetalle.DataSource = Nothing
        End If
        TextBox6.Focus()
    End Sub
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        'Si no esta habilitado el boton grabar o si se presiono el boton derecho del mouse
        If Not cmdGrabar.Enabled Or e.Button = MouseButtons.Right Then
            cmdNuevo.Focus()
        Else
            Try
                Dim myTestDataGrid As DataGrid = CType(sender, DataGrid)

                Dim myHitTestInfo As DataGrid.HitTestInfo = myTestDataGrid.HitTest(e.X, e.Y)
                Linea = dgDetalle.Item(myHitTestInfo.Row, 0)
                dgDetalle.Select(myHitTestInfo.Row)
                Call CargarLinea()
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox6.Focus()
        Else : cmdNuevo.Focus()
        End If
    End Sub
    Private Sub MakeTotales()
        'procedimiento que suma las columnas y totaliza
        Dim FilaGrilla As Integer
        Dim Precio As Decimal
        Dim Subtotal As Decimal
        For FilaGrilla = 1 To detCanje.Rows.Count
            Precio = detCanje.Rows(FilaGrilla - 1)("Total")
            Subtotal = Subtotal + Precio
        Next
        TxtMoneda6.Text = Subtotal
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)

    End Sub

#Region "Afinamiento"
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox6.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox6.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox6.Focus()
        End If
    End Sub
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then

        ElseIf e.KeyCode = Keys.F2 Then
            If TextBox1.Text.Length = 0 Then
                MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso") : Exit Sub
            End If
            TextBox3_Validated(Nothing, Nothing)
            ImprimirComprobante()
        End If
    End Sub
#End Region
#End Region

#Region "Lote y Vencimiento"
    Private Sub TextBox36_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox36.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox36_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox36.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TxtMoneda3.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox36_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox36.Validated
        If TextBox36.Text <> "" Then
            If TextBox36.TextLength > 10 Then
                Mensaje("Debe contener hasta 10 caracteres", WinPopup1)
            End If
        End If
    End Sub
#End Region

#Region "Fecha de vencimiento"
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox36.Focus()
        End Select
    End Sub

    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TxtMoneda3.Focus()
        End Select
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Mensaje(Fecha3.Mensaje, WinPopup1)
        'Codigo para manejar el vencimiento y el lote.
        If manejavenc = 1 Then
            If Fecha3.Text = "  /  /    " Then
                Mensaje("Debe ingresar fecha de vencimiento") : Fecha3.Focus() : Exit Sub
            End If
            If Not IsDate(Fecha3.FechaCadena) Then
                Fecha3.Focus()
            Else
                If Fecha3.FechaDate < Fecha1.FechaDate Then
                    Mensaje("La Fecha de Vencimiento es menor a la Fecha de la Factura", WinPopup1)
                End If

                If CDate(Fecha3.Text) < CDate("01/" & Today.Month & "/" & Today.Year) Then
                    MsgBox("La fecha de Vencimiento es menor o igual a la fecha de hoy!!")
                    TextBox9.Focus()
                End If

                Dim pFecha As Date = CDate(Fecha3.FechaCadena)

                Dim pMes As Integer = pFecha.Month
                Dim pAno As Integer = pFecha.Year

                Dim pDia As Integer = DateTime.DaysInMonth(pAno, pMes)
                Dim pFechaMesUltimo As String = pDia & "/" & pMes & "/" & pAno

                If funcion.Descripcion_Tabla("LOTE", "PRODUCTOSUCURSALVENCIMIENTO", "CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox1.Tag & " AND FECHAVCTO = '" & pFechaMesUltimo & "'--", pFechaMesUltimo, EmpCodigo) <> "0" Then
                    TextBox36.Text = funcion.Descripcion_Tabla("LOTE", "PRODUCTOSUCURSALVENCIMIENTO", "CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox1.Tag & " AND FECHAVCTO = '" & pFechaMesUltimo & "'--", pFechaMesUltimo, EmpCodigo)
                End If

                TextBox36.Text = funcion.Descripcion_Tabla("LOTE", "PRODUCTOSUCURSALVENCIMIENTO", "CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox1.Tag & " AND FECHAVCTO = '" & pFechaMesUltimo & "' AND CANTIDAD <> 0 --", pFechaMesUltimo, EmpCodigo)

                TextBox36.Text = funcion.ExecuteScalar("SELECT ISNULL(LOTE,'') FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox1.Tag & " AND FECHAVCTO = '" & pFechaMesUltimo & "' AND CANTIDAD <> 0")
            End If
        End If
    End Sub
#End Region

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If TextBox8.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            TextBox3_Validated(Nothing, Nothing)
            ImprimirComprobante()
        End If


    End Sub
#Region " Detalle "

    Public Function VerificarExistencia(ByVal CodProducto As Long, ByVal FechaVcto As String, ByVal Lote As String, ByVal Cantidad As String, ByVal Sucursal As String) As Decimal
        Dim obj As Object = funcion.ExecuteScalar("SELECT MANEJAVENC FROM PRODUCTOS WHERE CODPRODUCTO = " & CodProducto)
        If obj = 1 Then
            Dim PSV As Decimal = funcion.ExecuteScalar("SELECT CANTIDAD FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & CodProducto & " AND FECHAVCTO = '" & Replace(FechaVcto, "'", "''") & "' AND LOTE = '" & Replace(Lote, "'", "''") & "' AND CODSUCURSAL = '" & Replace(Sucursal, "'", "''") & "' AND CANTIDAD > 0")
            If PSV >= 0 Then Return PSV
        End If

        Return 0
    End Function

    Public Sub ConsultaProductosPorVencimiento()
        MdBuscador.Buscar_Tabla_Vital("PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA INNER JOIN PRODUCTOSUCURSAL PS ON PS.CODPRODUCTO = P.CODPRODUCTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO LEFT OUTER JOIN LABORATORIO PV ON PV.CODLABORATORIO = P.CODLABORATORIO ", _
                            "P.DESPRODUCTO", _
                            "P.CODPRODUCTO", _
                            "CODIGOBARRA", _
                            "Buscar Productos", _
                            "P.PRODUCTOACTIVO = 1 AND PR.CODLISTA = 1 AND PS.CANTIDAD > 0 AND P.CODEMPRESA = ", _
                            "", _
                            "", _
             "DESCRIPCION", "Nombre Droga", _
                            "RTRIM(PV.DESLABORATORIO)", "Laboratorio", _
                            "CAST(PS.CANTIDAD AS INTEGER)", "Exist.", "CC" & TextBox9.Text, "", "")
    End Sub
#End Region

End Class
End Namespace
