' Manages the detail lines of a stock replenishment form. It loads a grid row into the edit
' controls, validates and adds lines, deletes one line or all checked lines, keeps the running
' total, moves focus between the lot, expiry and quantity fields, and prints. Every method here
' shares the detReposicion table: after each change the Lin column is renumbered, MakeTotales
' re-sums Total, and the grid is rebound to the last row or the edited line. A hidden txtFocus
' text box carries a command string that its GotFocus handler reads to decide whether to add a
' line or only return focus. Linea holds the selected 1-based line, and EstadoDetalle records the
' edit state between calls.
Imports Stock.JalvoTec
Imports Stock.BD.Funciones
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource


Namespace Stock
Partial Public Class ReposicionNuevo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies row Linea-1 (Linea is 1-based) into the edit controls, refreshes stock and the total,
    ''' and sets EstadoDetalle to 2 so the form treats the line as loaded for editing.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox6.Text = detReposicion.Rows(Linea - 1).Item("Codigo")
        TextBox6.Tag = detReposicion.Rows(Linea - 1).Item("CodProducto")
        TextBox7.Text = detReposicion.Rows(Linea - 1).Item("Descripcion")
        TextBox36.Text = detReposicion.Rows(Linea - 1).Item("LOTE")
        Fecha3.Text = detReposicion.Rows(Linea - 1).Item("VENCIMIENTO")
        Dim ECantidad As Decimal = detReposicion.Rows(Linea - 1).Item("Cantidad")
        Dim ENeto As Decimal = detReposicion.Rows(Linea - 1).Item("CostoUltimo")
        Dim EProm As Decimal = detReposicion.Rows(Linea - 1).Item("CostoPromedio")
        Dim ETotal As Decimal = detReposicion.Rows(Linea - 1).Item("Total")
        Dim EVtaDia As Decimal = detReposicion.Rows(Linea - 1).Item("VentaDia")
        Dim ETrans As Decimal = detReposicion.Rows(Linea - 1).Item("Transferencias")
        TxtMoneda3.TextoSQL(ECantidad)
        TxtMoneda4.TextoSQL(ENeto)
        TxtMoneda5.TextoSQL(ETotal)
        TxtMoneda8.TextoSQL(EProm)
        TxtMoneda7.TextoSQL(EVtaDia)
        TxtMoneda10.TextoSQL(ETrans)
        CargarExistencia()
        MakeTotales()
        TextBox6.Focus()
        Me.EstadoDetalle = 2
    End Sub

    Public Sub agregarDetalle()
        ' Checks run in this order: product, numeric quantity, nonzero quantity, numeric cost,
        ' nonzero cost. The first failure shows a message, focuses the field and returns. Only the
        ' quantity and cost checks set txtFocus to "nolimpia", which txtFocus_GotFocus reads to
        ' stop before adding a new line.
        If TextBox6.Text = "" Then Mensaje("Ingrese un Producto", WinPopup1) : TextBox6.Focus() : Exit Sub
        If Not IsNumeric(TxtMoneda3.Text) Then Mensaje("Ingrese la cantidad", WinPopup1) : txtFocus.Text = "nolimpia" : TxtMoneda3.Focus() : Exit Sub
        If CDec(TxtMoneda3.Text) = 0 Then Mensaje("Ingrese la cantidad", WinPopup1) : txtFocus.Text = "nolimpia" : TxtMoneda3.Focus() : Exit Sub
        If Not IsNumeric(TxtMoneda4.Text) Then Mensaje("El Producto no tiene costo", WinPopup1) : txtFocus.Text = "nolimpia" : TxtMoneda4.Focus() : Exit Sub
        If CDec(TxtMoneda4.Text) = 0 Then Mensaje("El Producto no tiene costo", WinPopup1) : txtFocus.Text = "nolimpia" : TxtMoneda4.Focus() : Exit Sub
        ' These run before LimpiarDetalle, while the edit controls still hold the entered values.
        MakeDataSetPositivo()
        MakeDataStylePositivo()
        LimpiarDetalle()
        If detReposicionPos.Rows.Count > 0 Then
            dgDetalle.DataSource = detReposicionPos
            If EstadoDetalleModificado = 0 Then
                Dim DGridCeldaLinea As New DataGridCell(detReposicionPos.Rows.Count - 1, 0)
                dgDetalle.CurrentCell = DGridCeldaLinea
            Else
                Dim Linea As Integer = LineaModificada
                Dim DGridCeldaLinea As New DataGridCell(Linea - 1, 0)
                dgDetalle.CurrentCell = DGridCeldaLinea
                dgDetalle.Select(Linea - 1)
                ' This cell uses LineaModificada with -1, so the current cell stays on the edited
                ' row.
                Dim DGridCeldaLinea2 As New DataGridCell(LineaModificada - 1, 0)
                dgDetalle.CurrentCell = DGridCeldaLinea2
            End If
        Else
            ' With no lines, both styles and source are cleared so the grid shows nothing.
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    Private Sub EliminarDetalle()
        ' With no line selected, the confirmation, deletion and clearing are skipped and only the
        ' grid is refreshed.
        If Me.Linea = 0 Then GoTo SinRegistro
        ' Style 36 is vbYesNo plus vbQuestion, so only a Yes answer deletes.
        Dim Respuesta As Integer = MsgBox("¿Desea eliminar este detalle?", 36, "REPOSICION")
        If Respuesta = vbYes Then
            Dim ds As New DataSet
            Dim res As Int64
            Dim i As Int32 = Me.Linea - 1
            ' Linea is cleared before the delete, so the selection is dropped even if the delete
            ' throws.
            Me.Linea = 0
            Try
                detReposicion.Rows(i).Delete()
            Catch ex As Exception
                Mensaje("Seleccione una linea!", WinPopup1)
            End Try
            ' Renumbers Lin by position so lines stay numbered from 1; e.g. after removing the
            ' second of three lines, the other two become 1 and 2.
            For i = 0 To detReposicion.Rows.Count - 1
                detReposicion.Rows(i).Item("Lin") = i + 1
            Next
            EstadoDetalle = 0
            MakeTotales()
        Else
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            TextBox6.Focus()
        End If
        'borro los controles
        LimpiarDetalle()
' Reached directly when Linea is 0; the grid is rebound to the remaining lines with the cursor on
' the last one.
SinRegistro:
        'muestro los datos en el datagrid
        If detReposicion.Rows.Count <> 0 Then
            dgDetalle.DataSource = detReposicion
            Dim DGridCeldaLinea As New DataGridCell(detReposicion.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = DGridCeldaLinea
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Deletes every line whose column 13 is True after a single confirmation, then renumbers and
    ''' re-totals the same way EliminarDetalle does.
    ''' </summary>
    Private Sub EliminarDetalle_Reposicion()
        Dim Respuesta As Integer
        Respuesta = MsgBox("¿Desea eliminar los detalles seleccionados?", 36, "REPOSICION")
        If Respuesta = vbYes Then
            Dim ds As New DataSet
            ' Any exception ends the scan; lines deleted before it stay deleted.
            Try
                ' Walks from the last row to the first, so a deleted row does not shift the index
                ' of rows still to be visited.
                For i As Integer = detReposicion.Rows.Count - 1 To 0 Step -1
                    Dim Dato As String = detReposicion.Rows(i).Item(13)
                    If detReposicion.Rows(i).Item(13) = True Then
                        detReposicion.Rows(i).Delete()
                    End If
                Next
            Catch ex As Exception
            End Try
            For i As Integer = 0 To detReposicion.Rows.Count - 1
                detReposicion.Rows(i).Item("Lin") = i + 1
            Next
            EstadoDetalle = 0
            MakeTotales()
        Else
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            TextBox6.Focus()
        End If
        'borro los detalles
        LimpiarDetalle()
        'muestro los datos en el datagrid
        If detReposicion.Rows.Count <> 0 Then
            dgDetalle.DataSource = detReposicion
            Dim DGridCeldaLinea As New DataGridCell(detReposicion.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = DGridCeldaLinea
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox6.Focus()
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
    End Sub

    ''' <summary>
    ''' Scrolling moves focus out of the grid: to the product field while saving is enabled,
    ''' otherwise to the new-voucher button.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll

        If cmdGrabar.Enabled = True Then
            TextBox6.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sums the Total column over every line into TxtMoneda6; e.g. lines of 10.50 and 4.25 give
    ''' 14.75, and an empty table gives 0.
    ''' </summary>
    Private Sub MakeTotales()
        Dim iRow As Integer
        Dim Total, Subtotal As Decimal

        For iRow = 1 To detReposicion.Rows.Count
            Subtotal = detReposicion.Rows(iRow - 1).Item("Total")
            Total = Total + Subtotal
        Next

        TxtMoneda6.Text = Total
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
    End Sub

    ''' <summary>
    ''' txtFocus acts as a command slot: its text, set before focus arrives, selects the action. The
    ''' three blocks run in order, and each sees changes the earlier ones made to the text.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus


        If txtFocus.Text = "linea" Then
            ' The text is switched before agregarDetalle runs, so unless validation overwrites it
            ' with "nolimpia", the next block also runs agregarNuevoDetalle in this same call. An
            ' empty product leaves the text unchanged, so that case reaches agregarNuevoDetalle
            ' too.
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            ' After a failed quantity or cost check, focus stays on the field agregarDetalle
            ' chose.
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox6.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox6.Focus()
        End If

        ' A "nolimpia" left from an earlier failure only returns focus to the product field.
        If txtFocus.Text = "nolimpia" Then
            TextBox6.Focus()
        End If

    End Sub

    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' F9 opens the product search. The filter keeps active products with positive stock in
        ' PRODUCTOSUCURSAL, and the laboratory name and integer stock are offered as extra
        ' columns. Laboratory and price are outer joins, so products without them still appear.
        If e.KeyCode = Keys.F9 Then
            Buscar_Tabla_Vital("PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA INNER JOIN " & _
             "PRODUCTOSUCURSAL PS  ON PS.CODPRODUCTO = P.CODPRODUCTO INNER JOIN SUCURSAL S ON " & _
             "S.CODSUCURSAL = PS.CODSUCURSAL LEFT OUTER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO LEFT OUTER JOIN LABORATORIO PV ON " & _
             "PV.CODLABORATORIO = P.CODLABORATORIO ", _
             "P.DESPRODUCTO", _
             "P.CODPRODUCTO", _
             "CODIGOBARRA", _
             "Buscar Productos", _
             "P.PRODUCTOACTIVO = 1 AND PS.CANTIDAD > 0 AND P.CODEMPRESA = ", _
             "", _
             "", _
             "DESCRIPCION", _
             "Nombre Droga", _
             "RTRIM(PV.DESLABORATORIO)", _
             "Laboratorio", _
             "CAST(PS.CANTIDAD AS INTEGER)", _
             "Exist.", _
             "CC" & TextBox9.Text, _
             "", _
             "")
        End If
    End Sub

    Private Sub TextBox36_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox36.KeyDown
        ' Arrow keys follow the entry order: product, expiry date, lot, quantity.
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox36_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox36.KeyPress
        ' Enter jumps to quantity; a NUL character is swallowed.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox36_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox36.Validated
        If TextBox36.Text = "" Then
            GoTo Salida
        Else
            ' A lot longer than 10 characters only raises a warning; the text is kept and focus is
            ' not held.
            If TextBox36.TextLength > 10 Then
                Mensaje("Debe contener hasta 10 caracteres", WinPopup1)
            End If
        End If
Salida:
    End Sub

    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox36.Focus()
        End Select
    End Sub

    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter from the date skips the lot field and goes straight to quantity.
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Mensaje(Fecha3.Mensaje, WinPopup1)
        ' When manejavenc is 1 an expiry date is required; any other value clears the date.
        If manejavenc = 1 Then
            ' This is the date box's empty mask.
            If Fecha3.Text = "  /  /    " Then
                Mensaje("Debe ingresar fecha de vencimiento")
                Fecha3.Focus()
                Exit Sub
            Else
                ' An unparseable date returns focus to the field, but the stock and sales refresh
                ' below still runs.
                If Not IsDate(Fecha3.FechaCadena) Then
                    Fecha3.Focus()
                Else
                    ' A date on or before the invoice date in Fecha1 triggers a warning but is
                    ' still accepted.
                    If Fecha3.FechaDate < Fecha1.FechaDate Then
                        Mensaje("La Fecha de Vencimiento es menor a la Fecha de la Factura", WinPopup1)
                    ElseIf Fecha3.FechaDate = Fecha1.FechaDate Then
                        Mensaje("La Fecha de Vencimiento es igual a la Fecha de la Factura", WinPopup1)
                    End If
                    ' Converts the date to the last day of its month, e.g. 15/03/2025 gives
                    ' 31/3/2025 with no zero padding, and looks up a lot for this product and
                    ' branch with that FECHAVCTO. Any result other than "0" is copied into the lot
                    ' field.
                    Dim fecha As DateTime = Fecha3.FechaCadena
                    Dim dia, mes, año As Integer
                    mes = fecha.Month
                    año = fecha.Year
                    dia = DateTime.DaysInMonth(año, mes)
                    Dim Loter As String
                    Loter = dia & "/" & mes & "/" & año
                    If funcion.Descripcion_Tabla("LOTE", "PRODUCTOSUCURSALVENCIMIENTO", "CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox1.Tag & " AND FECHAVCTO = '" & Loter & "'--", Loter, EmpCodigo) <> "0" Then
                        TextBox36.Text = funcion.Descripcion_Tabla("LOTE", "PRODUCTOSUCURSALVENCIMIENTO", "CODPRODUCTO = " & TextBox6.Tag & " AND CODSUCURSAL = " & TextBox1.Tag & " AND FECHAVCTO = '" & Loter & "'--", Loter, EmpCodigo)
                    End If
                End If
            End If
        Else
            Fecha3.Text = ""
        End If
        ' Runs on every path that reaches here, including when the date was cleared.
        CargarExistencia()
        Dim dscantidad As DataTable
        dscantidad = JalvoTec.VentasDia_Producto(Fecha3.FechaCadena, TextBox2.Tag, TextBox6.Tag)
        ' Each row overwrites TxtMoneda7, so the last row's CANTIDAD is shown; with no rows, the
        ' previous value stays.
        For i As Integer = 0 To dscantidad.Rows.Count - 1
            TxtMoneda7.Text = CDec(dscantidad.Rows(i).Item("CANTIDAD"))
            TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        Next
        Dim dscantidad2 As DataTable
        dscantidad2 = JalvoTec.TransferenciasDia_Producto(Fecha3.FechaCadena, TextBox2.Tag, TextBox6.Tag)
        ' Same overwrite rule as the sales loop: the last row's transfer quantity wins.
        For i As Integer = 0 To dscantidad2.Rows.Count - 1
            TxtMoneda10.Text = CDec(dscantidad2.Rows(i).Item("CANTIDAD"))
            TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        Next
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Printing is refused while TextBox8 is empty.
        If TextBox8.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", 16, "Control de Acceso")
            Exit Sub
        End If
        ' TextBox3_Validated is run with null arguments first, then the three print routines run
        ' in the order shown.
        TextBox3_Validated(Nothing, Nothing)
        ImprimirComprobantePos()
        ImprimirComprobanteNeg()
        Imprimir_DetReposicion()
    End Sub

End Class
End Namespace
