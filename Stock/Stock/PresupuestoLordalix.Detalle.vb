' Keeps the detail lines of a quote in the shared table detPresupuesto and shows them in the
' dgDetalle grid. A line is typed into an entry row: TextBox9 holds the product code (with the
' product key in its Tag), TextBox10 the description, TxtMoneda3 the quantity, TxtMoneda4 the
' price, TxtMoneda5 and TxtMoneda6 the exempt and taxed amounts, and txtDescuento the discount.
' agregarDetalle validates that row and rebinds the grid, CargarLinea copies a stored line back
' into it, and EliminarDetalle removes one line or all of them. The shared Linea field is a
' 1-based line number, with 0 meaning no single line. Header fields are locked while lines exist.
' The price list and payment method are validated as a chain against the TIPOLISTA, TIPOFORMACOBRO
' and TIPOLISTAFORMACOBRO tables.
#Region "Librerias"
Imports System.Data.SqlClient
Imports MetroFramework.Forms
Imports System.Data.OleDb
Imports vbWindowsUI
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.VisualStyles
Imports Funcion

#End Region
Namespace Stock
Partial Public Class PresupuestoLordalix
    Inherits MetroForm
    ''' <summary>
    ''' Builds the grid's column layout for the detail table. MappingName must equal the bound
    ''' table's name, or the grid ignores the style and shows default columns. The grid is made
    ''' read-only, so lines change only through the entry row and the add and delete methods.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim ts As New DataGridTableStyle
        ts.MappingName = "detPresupuesto"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False
        Dim td As New DataGridTextBoxColumn
        td.MappingName = "Lin"
        td.HeaderText = "N°"
        td.Width = 50
        ts.GridColumnStyles.Add(td)

        td = New DataGridTextBoxColumn
        td.MappingName = "CodigoBarra"
        td.HeaderText = "Producto"
        td.Width = 150
        ts.GridColumnStyles.Add(td)

        td = New DataGridTextBoxColumn
        td.MappingName = "Descripcion"
        td.HeaderText = "Descripcion"
        ' Description takes the width left by the form. The other seven columns add up to 660, and
        ' the extra 60 leaves room for the grid's margins, so a form 1200 wide gives a Description
        ' column 480 wide.
        td.Width = Me.Width - 720
        ts.GridColumnStyles.Add(td)

        td = New DataGridTextBoxColumn
        td.MappingName = "Cantidad"
        td.HeaderText = "Cantidad"
        td.Width = 100
        td.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(td)

        td = New DataGridTextBoxColumn
        td.MappingName = "PorDesc"
        td.HeaderText = "%Desc."
        td.Width = 60
        td.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(td)

        td = New DataGridTextBoxColumn
        td.MappingName = "Precioventabruto"
        td.HeaderText = "Precio"
        td.Width = 100
        td.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(td)

        td = New DataGridTextBoxColumn
        td.MappingName = "Exenta"
        td.HeaderText = "Exenta"
        td.Width = 100
        td.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(td)

        td = New DataGridTextBoxColumn
        td.MappingName = "Gravada"
        td.HeaderText = "Gravada"
        td.Width = 100
        td.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(td)

        ts.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Clearing before adding lets this run again after every added line, because the
        ' collection refuses a second style with the same MappingName.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts)

    End Sub
    ''' <summary>
    ''' Prepares the entry row for a new line by clearing it and putting the cursor in the product
    ''' code box.
    ''' </summary>
    Sub agregarNuevoDetalle()
        limpiarDetalle()

        TextBox9.Focus()

    End Sub
    Private Sub limpiarDetalle()
        ' The price box stays editable only when MODIFICAPRECIO is nonzero; at 0 the price can't
        ' be typed over.
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        ' Swaps which of the two stacked controls is on top before the boxes are cleared.
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        txtDescuento.Text = ""

    End Sub
    ''' <summary>
    ''' Copies detail row Linea - 1 into the entry row, so Linea must be between 1 and Rows.Count or
    ''' the Rows indexer throws. The numeric columns pass through CDec, so a null value in any of
    ''' them fails the load.
    ''' </summary>
    Private Sub CargarLinea()

        ' The product key goes into Tag while the barcode is shown as Text, so both survive the
        ' round trip back into the table.
        TextBox9.Tag = detPresupuesto.Rows(Linea - 1).Item("CodProducto")
        TextBox9.Text = detPresupuesto.Rows(Linea - 1).Item("CodigoBarra")
        TextBox10.Text = detPresupuesto.Rows(Linea - 1).Item("Descripcion")
        Dim cantidad As Decimal = CDec(detPresupuesto.Rows(Linea - 1).Item("Cantidad"))
        Dim precio As Decimal = CDec(detPresupuesto.Rows(Linea - 1).Item("Precioventabruto"))
        Dim exenta As Decimal = CDec(detPresupuesto.Rows(Linea - 1).Item("Exenta"))
        Dim gravada As Decimal = CDec(detPresupuesto.Rows(Linea - 1).Item("Gravada"))
        txtDescuento.TextoSQL(CDec(detPresupuesto.Rows(Linea - 1).Item("PorDesc")))
        TxtMoneda3.TextoSQL(cantidad)
        TxtMoneda4.TextoSQL(precio)
        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravada)

        TextBox9.Focus()
        ' EstadoDetalle becomes 2 once a stored line is loaded; EliminarDetalle sets it back to 0.
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Checks the entry row, then calls MakeDataSet, rebuilds the grid style, rebinds the grid and
    ''' clears the entry row. Each failed check shows a message, moves focus to the bad box and
    ''' leaves the table as it was.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("Ingrese el Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        ' Blank quantity and price become 0, so the CDec checks below reject them with a message
        ' instead of throwing on an empty string.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If
        ' Quantity must be above zero, while the price check rejects only exactly zero. For
        ' example, a blank quantity becomes "0", fails 0 <= 0, and focus returns to TxtMoneda3.
        If CDec(TxtMoneda3.Text) <= 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            ' Leaves the marker "nolimpia" in txtFocus before returning focus to the failing box.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda4.Text) = 0 Then
            Mensaje("Ingrese el Precio", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        ' Val reads only the leading number, so text such as "abc" counts as 0 and is rewritten as
        ' a plain 0.
        If Val(txtDescuento.Text.Trim) = 0 Then
            txtDescuento.TextoSQL(0)
        End If

        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = detPresupuesto
        limpiarDetalle()
        ' With lines present, the current cell moves to the last row. The quote header, price list
        ' and date are locked so they can't change under existing lines, while payment method and
        ' the other header boxes stay enabled.
        If detPresupuesto.Rows.Count > 0 Then
            Dim row1 As Integer = detPresupuesto.Rows.Count - 1
            Dim dgc As New DataGridCell(row1, 0)
            dgDetalle.CurrentCell = dgc
            TextBox6.ReadOnly = True
            TxtMoneda1.ReadOnly = True
            txtTipoLista.Enabled = False
            txtFormaCobro.Enabled = True
            TextBox7.Enabled = True
            TextBox3.Enabled = True
            TextBox2.Enabled = True
            Fecha1.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            txtTipoLista.Enabled = True
            txtFormaCobro.Enabled = True
            TextBox2.Enabled = True
            TextBox7.Enabled = True
            TextBox3.Enabled = True
            Fecha1.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Linea 0 asks to clear every line; any other value asks to remove line Linea. Each branch
    ''' acts only after a Yes answer.
    ''' </summary>
    Private Sub EliminarDetalle()
        If Linea = 0 Then   'ELIMINAR TODO EL DETALLE
            If MsgBox("¿Desea eliminar todo el detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = vbYes Then
                ' After clearing, totals are recomputed and the header is unlocked. Exit Sub skips
                ' the rebinding at the end because the grid has just been unbound here.
                detPresupuesto.Rows.Clear()
                MakeTotales()
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                TextBox6.ReadOnly = False
                txtTipoLista.Enabled = True
                txtFormaCobro.Enabled = True
                TextBox2.Enabled = True
                TextBox3.Enabled = True
                TextBox7.Enabled = True
                Fecha1.Enabled = True
                TextBox2.Focus()
                Exit Sub
            End If
        Else
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = vbYes Then
                Dim dsCambio As New DataSet
                ' The row index is saved before Linea is reset. Because Linea becomes 0, a later
                ' delete without a new selection takes the clear-everything branch.
                Dim linactual As Integer = Linea - 1
                Linea = 0
                Try
                    ' An index outside the table throws. The error is caught and the user is asked
                    ' to pick a line, but the method carries on with renumbering and totals.
                    detPresupuesto.Rows(linactual).Delete()
                Catch ex As Exception
                    MsgBox("Error" & vbCrLf & ex.Message)
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                ' Rewrites Lin as position + 1 so numbering stays continuous; rows left at indexes
                ' 0 to 2 get 1, 2 and 3.
                For i = 0 To detPresupuesto.Rows.Count - 1
                    detPresupuesto.Rows(i).Item("Lin") = CInt(i + 1)
                Next
                EstadoDetalle = 0
                MakeTotales()
                If detPresupuesto.Rows.Count = 0 Then
                    ' The TextBox6 header box is unlocked only when the last line has gone.
                    TextBox6.ReadOnly = False
                Else
                    TextBox6.ReadOnly = True
                End If
            Else
                ' When the user answers No, the grid row is deselected and nothing is removed.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            ' In the single-line branch, the entry row is cleared whether or not the line was
            ' removed.
            agregarNuevoDetalle()
        End If
        ' Runs after both branches, including when the clear-all prompt was refused. It rebinds
        ' and selects the last row, or unlocks the header when the table is empty.
        If detPresupuesto.Rows.Count <> 0 Then
            dgDetalle.DataSource = detPresupuesto
            Dim row1 As Integer = detPresupuesto.Rows.Count - 1
            Dim dgc As New DataGridCell(row1, 0)
            dgDetalle.CurrentCell = dgc
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            txtTipoLista.Enabled = True
            txtFormaCobro.Enabled = True
            TextBox2.Enabled = True
            TextBox7.Enabled = True
            TextBox3.Enabled = True
            Fecha1.Enabled = True
        End If
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' After a Yes answer, fills the report from informe.ImpPresupuestos using the schema file
    ''' under the application path, the current company and branch, the quote number in TextBox1 and
    ''' the decimal count. CLng throws if TextBox1 isn't numeric. The viewer opens maximized and
    ''' non-modal.
    ''' </summary>
    Private Sub Imprimir()
        If MsgBox("¿Desea Imprimir el Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Presupuesto") = MsgBoxResult.Yes Then
            Ver = New VerInformes
            reporte = New Reportes.infPresupuestonuevo
            Dim sis As New Sistema
            reporte.SetDataSource(informe.ImpPresupuestos(sis.AppPath(False) & "/DsBalance.xsd", EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CLng(TextBox1.Text), canDecimales, "NEL"))
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        End If
    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' Acts only while cmdGrabar is enabled. Validar_Tabla returns the key for the typed list
    ''' number, and 0 means it was not found. On success, the list's key goes into listaprecio, the
    ''' payment method is set to "EFE", and txtFormaCobro_Validated is called directly so that
    ''' default is checked against the new list and its label filled.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipoLista.Validated
        If cmdGrabar.Enabled = True Then
            Label39.Text = ""
            txtTipoLista.Tag = funcion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", txtTipoLista.Text, EmpCodigo)
            If txtTipoLista.Tag = 0 Then
                txtTipoLista.Text = ""
                Mensaje("Codigo no existe...Verifique!!!")
                txtTipoLista.Focus()
            Else
                Dim Descripcion As String
                Descripcion = funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", txtTipoLista.Text, EmpCodigo)
                Label39.Text = Descripcion
                listaprecio = CLng(txtTipoLista.Tag)
                txtFormaCobro.Text = "EFE"
                txtFormaCobro_Validated(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter (13) moves on to the payment method. An asterisk (42) opens the lookup over TIPOLISTA,
    ''' and a returned key of 0 clears the box. Otherwise the list number is read back from the
    ''' chosen key. Marking the key handled keeps the asterisk out of the box.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipoLista.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then txtFormaCobro.Focus()
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOLISTA", _
                                  "DESLISTA", _
                                  "CODLISTA", _
                                  "NUMLISTA", _
                                  "", "", "", "", "", "", "", "", "", "", "", "", "")
            Dim CODIGO As Double = CDbl(MdBuscador.Campo_clave_tablas)
            If CODIGO = 0 Then
                txtTipoLista.Tag = 0
                txtTipoLista.Text = ""
            Else
                txtTipoLista.Tag = MdBuscador.Campo_clave_tablas
                txtTipoLista.Text = funcion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", CStr(MdBuscador.Campo_clave_tablas), EmpCodigo)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipoLista.KeyDown
        ' Up and Down arrows move focus to the previous and next boxes in the header.
        If e.KeyCode = Keys.Up Then
            TextBox7.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox18.Focus()
        End If
    End Sub

    Private Sub Presupuesto_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Dim sis As Integer = 0
    End Sub
#Region "Eventos Botones"
    ''' <summary>
    ''' Each button shows one image while hovered or focused and another on leave or lost focus;
    ''' every handler in this region only swaps Image.
    ''' </summary>
    Private Sub cmdNuevo_MouseHover(sender As Object, e As EventArgs) Handles cmdNuevo.MouseHover, cmdNuevo.GotFocus, cmdNuevo.MouseEnter
        cmdNuevo.Image = My.Resources.notas__1_

    End Sub
    Private Sub cmdNuevo_MouseLeave(sender As Object, e As EventArgs) Handles cmdNuevo.MouseLeave, cmdNuevo.LostFocus
        cmdNuevo.Image = My.Resources.notas
    End Sub
    Private Sub cmdGrabar_MouseHover(sender As Object, e As EventArgs) Handles cmdGrabar.MouseHover, cmdGrabar.GotFocus, cmdGrabar.MouseEnter
        cmdGrabar.Image = My.Resources.disquete2

    End Sub
    Private Sub cmdGrabar_MouseLeave(sender As Object, e As EventArgs) Handles cmdGrabar.MouseLeave, cmdGrabar.LostFocus
        cmdGrabar.Image = My.Resources.disquete__1_1
    End Sub
    Private Sub cmdCancelar_MouseHover(sender As Object, e As EventArgs) Handles cmdCancelar.MouseHover, cmdCancelar.GotFocus, cmdCancelar.MouseEnter
        cmdCancelar.Image = My.Resources.portapapeles__1_

    End Sub
    Private Sub cmdCancelar_MouseLeave(sender As Object, e As EventArgs) Handles cmdCancelar.MouseLeave, cmdCancelar.LostFocus
        cmdCancelar.Image = My.Resources.portapapeles

    End Sub
    Private Sub cmdEliminar_MouseHover(sender As Object, e As EventArgs) Handles cmdEliminar.MouseHover, cmdEliminar.GotFocus, cmdEliminar.MouseEnter
        cmdEliminar.Image = My.Resources.borrar

    End Sub
    Private Sub cmdEliminar_MouseLeave(sender As Object, e As EventArgs) Handles cmdEliminar.MouseLeave, cmdEliminar.LostFocus
        cmdEliminar.Image = My.Resources.borrar__1_

    End Sub
    Private Sub cmdBuscar_MouseHover(sender As Object, e As EventArgs) Handles cmdBuscar.MouseHover, cmdBuscar.GotFocus, cmdBuscar.MouseEnter
        cmdBuscar.Image = My.Resources.buscar1

    End Sub
    Private Sub cmdBuscar_MouseLeave(sender As Object, e As EventArgs) Handles cmdBuscar.MouseLeave, cmdBuscar.LostFocus
        cmdBuscar.Image = My.Resources.buscar__1_

    End Sub
    Private Sub cmdImprimir_MouseHover(sender As Object, e As EventArgs) Handles cmdImprimir.MouseHover, cmdImprimir.GotFocus, cmdImprimir.MouseEnter
        cmdImprimir.Image = My.Resources.printer__2_

    End Sub
    Private Sub cmdImprimir_MouseLeave(sender As Object, e As EventArgs) Handles cmdImprimir.MouseLeave, cmdImprimir.LostFocus
        cmdImprimir.Image = My.Resources.printer__1_

    End Sub
    Private Sub cmdUltimo_MouseHover(sender As Object, e As EventArgs) Handles cmdUltimo.MouseHover, cmdUltimo.GotFocus, cmdUltimo.MouseEnter
        cmdUltimo.Image = My.Resources.fast_forward__1_

    End Sub
    Private Sub cmdUltimo_MouseLeave(sender As Object, e As EventArgs) Handles cmdUltimo.MouseLeave, cmdUltimo.LostFocus
        cmdUltimo.Image = My.Resources.fast_forward

    End Sub
    Private Sub cmdSiguiente_MouseHover(sender As Object, e As EventArgs) Handles cmdSiguiente.MouseHover, cmdSiguiente.GotFocus, cmdSiguiente.MouseEnter
        cmdSiguiente.Image = My.Resources.next__2_

    End Sub
    Private Sub cmdSiguiente_MouseLeave(sender As Object, e As EventArgs) Handles cmdSiguiente.MouseLeave, cmdSiguiente.LostFocus
        cmdSiguiente.Image = My.Resources.next__1_

    End Sub
    Private Sub cmdAnterior_MouseHover(sender As Object, e As EventArgs) Handles cmdAnterior.MouseHover, cmdAnterior.GotFocus, cmdAnterior.MouseEnter
        cmdAnterior.Image = My.Resources.previous__1_

    End Sub
    Private Sub cmdAnterior_MouseLeave(sender As Object, e As EventArgs) Handles cmdAnterior.MouseLeave, cmdAnterior.LostFocus
        cmdAnterior.Image = My.Resources.previous

    End Sub
    Private Sub cmdPrimero_MouseHover(sender As Object, e As EventArgs) Handles cmdPrimero.MouseHover, cmdPrimero.GotFocus, cmdPrimero.MouseEnter
        cmdPrimero.Image = My.Resources.rewind__1_

    End Sub
    Private Sub cmdPrimero_MouseLeave(sender As Object, e As EventArgs) Handles cmdPrimero.MouseLeave, cmdPrimero.LostFocus
        cmdPrimero.Image = My.Resources.rewind

    End Sub
#End Region

    Private Sub TxtMoneda4_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtMoneda42_TextChanged(sender As Object, e As EventArgs) Handles txtDescuento.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TxtMoneda42_Validated(sender As Object, e As EventArgs) Handles txtDescuento.Validated
        ' Blank becomes 0. Val reads the leading number, so "15abc" counts as 15 and passes, while
        ' 120 or -5 brings the message and focus stays on the box.
        If txtDescuento.Text = "" Then txtDescuento.Text = 0
        If Val(txtDescuento.Text) > 100 Or Val(txtDescuento.Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            txtDescuento.Focus()
        End If
    End Sub
    ''' <summary>
    ''' A negative discount is always refused and zero is always accepted. A positive discount is
    ''' allowed only when the trimmed price list text is "1" and within the margin cap; list "3" and
    ''' every other list get the same refusal. The cap is an Integer compared with a Decimal, so a
    ''' margin of 35 refuses 7.5.
    ''' </summary>
    Private Function DescuentoValido( _
    ByVal PorcentajeUtilidad As Decimal, ByVal descuento As Decimal) As Boolean
        If descuento < 0 Then
            MsgBox("Porcentaje de Descuento inválido", vbInformation)
            Return False
        End If
        If descuento > 0 Then
            If txtTipoLista.Text.Trim = "3" Then
                MsgBox("Solo contado puede tener descuentos", vbInformation)
                Return False
            End If
            If txtTipoLista.Text.Trim = "1" Then
                Dim MaxDescuento As Integer = 0
                ' Margin bands map to caps: 20 up to under 30 allows 5, 30 up to under 40 allows 7,
                ' and 40 or more allows 10. Below 20 the cap stays 0, so any positive discount is
                ' refused. Example: a margin of 35 accepts a discount of 7 and rejects 8.
                If PorcentajeUtilidad >= 20 And PorcentajeUtilidad < 30 Then
                    MaxDescuento = 5
                ElseIf PorcentajeUtilidad >= 30 And PorcentajeUtilidad < 40 Then
                    MaxDescuento = 7
                ElseIf PorcentajeUtilidad >= 40 Then
                    MaxDescuento = 10
                End If
                If descuento > MaxDescuento Then
                    MsgBox("Este Producto no puede tener el descuento seleccionado", vbInformation)
                    Return False
                End If
            Else
                MsgBox("Solo contado puede tener descuentos", vbInformation)
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Scans every detail row for the product key and stops at the first match, so a table of n
    ''' lines takes up to n comparisons. DataRow column lookup ignores case, so "CODPRODUCTO" finds
    ''' the CodProducto column.
    ''' </summary>
    Private Function ProductoYaIngresado( _
    ByVal CodProducto As Long) As Boolean
        For Each row As DataRow In detPresupuesto.Rows
            If row("CODPRODUCTO") = CodProducto Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Enter moves to TextBox18. An asterisk opens the lookup only while the box is editable, and
    ''' the subquery limits it to payment methods linked in TIPOLISTAFORMACOBRO to the list key in
    ''' txtTipoLista.Tag. On a choice, Tag gets the key and Text gets the method number.
    ''' </summary>
    Private Sub txtFormaCobro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFormaCobro.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox18.Focus()
        If KeyAscii = 42 And txtFormaCobro.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("TIPOFORMACOBRO T", _
                                  "DESFORCOBRO", _
                                  "CODFORCOBRO", _
                                  "NUMFORCOBRO", _
                                  "Forma de Cobro", _
                                  "(SELECT COUNT(1) FROM TIPOLISTAFORMACOBRO WHERE CODLISTA = " & txtTipoLista.Tag & " AND T.CODFORCOBRO = CODFORCOBRO)>0 AND CODEMPRESA =", _
                                  "", "", "", "", "", "", "", "", "", "", "")
            Dim CODIGO As Double = CDbl(MdBuscador.Campo_clave_tablas)
            If CODIGO = 0 Then
                txtFormaCobro.Tag = 0
                txtFormaCobro.Text = ""
            Else
                txtFormaCobro.Tag = MdBuscador.Campo_clave_tablas
                txtFormaCobro.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtFormaCobro_TextChanged(sender As Object, e As EventArgs) Handles txtFormaCobro.TextChanged

    End Sub

    ''' <summary>
    ''' The "TAR" check trims and ignores case, so "tar " also forces the discount to 0 and disables
    ''' it. This toggle runs before the code is validated, so it applies even to a code that turns
    ''' out not to exist.
    ''' </summary>
    Private Sub txtFormaCobro_Validated(sender As Object, e As EventArgs) Handles txtFormaCobro.Validated
        If txtFormaCobro.Text.Trim.ToUpper = "TAR" Then
            txtDescuento.Text = 0
            txtDescuento.Enabled = False
        Else
            txtDescuento.Enabled = True
        End If
        lblFormaCobro.Text = ""
        ' A Tag of 0 means the code isn't in TIPOFORMACOBRO for this company; the box and label
        ' are cleared.
        txtFormaCobro.Tag = funcion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", txtFormaCobro.Text, EmpCodigo)
        If txtFormaCobro.Tag = 0 Then
            txtFormaCobro.Text = ""
            lblFormaCobro.Text = ""
            Mensaje("Codigo no existe...Verifique!!!")
        Else
            Dim VerificarListas As Long
            ' Counts link rows between this payment method key and the current list key. A count
            ' of 0 means the method isn't enabled for the list, so the entry is cleared and focus
            ' returns to the box.
            VerificarListas = funcion.ExecuteScalar("SELECT COUNT(1) FROM TIPOLISTAFORMACOBRO WHERE CODFORCOBRO = " & txtFormaCobro.Tag & " AND" & vbCrLf & "CODLISTA = " & txtTipoLista.Tag)
            If VerificarListas = 0 Then
                Dim formaCobro As String = txtFormaCobro.Text
                lblFormaCobro.Text = ""
                txtFormaCobro.Text = ""
                txtFormaCobro.Tag = 0
                Mensaje("Forma de Cobro " & formaCobro & " no habilitada para esta lista de precio")
                txtFormaCobro.Focus()
                Exit Sub
            End If
            Dim descripcion As String
            ' The label shows the description only after both the code check and the list link
            ' check pass.
            descripcion = funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", txtFormaCobro.Text, EmpCodigo)
            lblFormaCobro.Text = descripcion
        End If
    End Sub

    Private Sub TextBox2_RegionChanged(sender As Object, e As EventArgs) Handles TextBox2.RegionChanged

    End Sub

    Private Sub TxtMoneda3_TabStopChanged(sender As Object, e As EventArgs) Handles TxtMoneda3.TabStopChanged

    End Sub
End Class
End Namespace
