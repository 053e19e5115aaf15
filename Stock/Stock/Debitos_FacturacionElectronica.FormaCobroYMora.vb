' Handles keyboard flow and a few actions on the electronic debit form. Most handlers react to
' Enter in a TxtMoneda box by calling Cargar_DetVentasCopia and then moving focus to another box,
' which chains the boxes into a fixed data-entry order. ProcessCmdKey takes over Enter and the
' arrow keys inside dgMaquina, so the grid moves by column bands instead of cell by cell.
' FormaCobro rebuilds dtFormaCobro as one row. The print and send buttons print the sale through a
' Crystal report, or email it only when its stored state is APROBADO. The mora button shows or
' hides panelmora, and hiding the panel sets the shared cobrarmora flag from the rows in
' dgdetallemora.
Imports Funcion
Imports System.Drawing
Imports System.Windows.Forms
Imports Reportes
Imports Presupuesto
Imports CrystalDecisions.CrystalReports.Engine
Imports Informes

Imports FacturacionElectronica
Imports BD
Imports Emailer

Imports LaMarvin.Windows.Forms
Imports System.Drawing.Imaging
Imports System.Collections.Generic
Imports System.Security.Permissions
Imports System.Xml.Serialization


Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    ''Codigo Nuevo

    Private Sub TxtMoneda70_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda70.KeyPress
        ' Asc gives the code of the typed character, and 13 is Enter. Every TxtMoneda handler in
        ' this class follows the same pattern and differs only in the box that receives focus
        ' next.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' This call comes before the focus move, so it runs on every Enter, even when the
            ' value was not changed, while this box still has focus.
            Cargar_DetVentasCopia()
            TxtMoneda33.Focus()
        End If

        ' Character code 0 is marked handled, so the box never receives it. Every other key, Enter
        ' included, still passes through to the control.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda70 through TxtMoneda77 send focus to TxtMoneda33 through TxtMoneda41 in order, but
    ''' TxtMoneda35 is skipped. For example, 71 goes to 34 and 72 goes to 36.
    ''' </summary>
    Private Sub TxtMoneda71_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda71.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda34.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMoneda72_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda72.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda36.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMoneda73_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda73.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda37.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMoneda74_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda74.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda38.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMoneda75_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda75.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda39.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMoneda76_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda76.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda40.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda77_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda77.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda41.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda129 through TxtMoneda136 map one-to-one onto TxtMoneda43 through TxtMoneda50. For
    ''' example, 129 goes to 43 and 136 goes to 50.
    ''' </summary>
    Private Sub TxtMoneda129_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda129.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda43.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMoneda130_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda130.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda44.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda131_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda131.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda45.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda132_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda132.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda46.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda133_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda133.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda47.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda134_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda134.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda48.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda135_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda135.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda49.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMoneda136_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda136.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda50.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda137 through TxtMoneda143 continue at TxtMoneda54 through TxtMoneda60. TxtMoneda144
    ''' below jumps to TxtMoneda66 instead of 61.
    ''' </summary>
    Private Sub TxtMoneda137_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda137.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda54.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMoneda138_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda138.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda55.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMoneda139_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda139.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda56.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMoneda140_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda140.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda57.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda141_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda141.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda58.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMoneda142_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda142.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda59.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMoneda143_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda143.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda60.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda144_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda144.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda66.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Leaves dtFormaCobro with exactly one row, filled with a new collection code, currency 1 at
    ''' rates 1 and 1, and the amount from TxtMoneda51.
    ''' </summary>
    Public Sub FormaCobro()
        ' Rows.Count is never negative, so this test always passes and any earlier rows are
        ' removed on every call.
        If dtFormaCobro.Rows.Count >= 0 Then
            dtFormaCobro.Rows.Clear()
        End If

        Dim Row As DataRow

        Dim lastIndex As Integer

        ' After the clear, Count is 0, so lastIndex is 1. The new row gets Linea 1 and is then
        ' addressed as Rows(0).
        lastIndex = dtFormaCobro.Rows.Count + 1


        Row = dtFormaCobro.NewRow()
        Row("Linea") = lastIndex
        dtFormaCobro.Rows.Add(Row)

        Try
            ' The code is one more than the largest CODCOBRO in TIPOCOBRO as returned by
            ' funcion.Maximo. For example, a maximum of 7 gives 8.
            dtFormaCobro.Rows(lastIndex - 1)("CODFORCOBRO") = funcion.Maximo("CODCOBRO", "TIPOCOBRO") + 1
            dtFormaCobro.Rows(lastIndex - 1)("CODMONEDA") = 1
            ' The currency description is looked up for code 1 within company EmpCodigo.
            dtFormaCobro.Rows(lastIndex - 1)("MONEDA") = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", 1, EmpCodigo)
            dtFormaCobro.Rows(lastIndex - 1)("COTIZACION1") = 1
            dtFormaCobro.Rows(lastIndex - 1)("COTIZACION2") = 1
            ' The amount comes from the TxtMonedaBase property of TxtMoneda51, not from its Text.
            dtFormaCobro.Rows(lastIndex - 1)("IMPORTE") = TxtMoneda51.TxtMonedaBase


        Catch ex As Exception
            ' If any assignment in the Try throws, the same values are written again, but the
            ' currency description goes into NUMMONEDA instead of MONEDA. Fields assigned before
            ' the failure are overwritten with equal values, and an exception raised here is not
            ' caught.
            dtFormaCobro.Rows(lastIndex - 1)("CODFORCOBRO") = funcion.Maximo("CODCOBRO", "TIPOCOBRO") + 1
            dtFormaCobro.Rows(lastIndex - 1)("CODMONEDA") = 1
            dtFormaCobro.Rows(lastIndex - 1)("NUMMONEDA") = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", 1, EmpCodigo)
            dtFormaCobro.Rows(lastIndex - 1)("COTIZACION1") = 1
            dtFormaCobro.Rows(lastIndex - 1)("COTIZACION2") = 1
            dtFormaCobro.Rows(lastIndex - 1)("IMPORTE") = TxtMoneda51.TxtMonedaBase
        End Try

    End Sub

#Region "Modo Pago"
    ''' <summary>
    ''' Enter on either payment-mode radio button moves to TextBox4.
    ''' </summary>
    Private Sub ModPago_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress, RadioButton2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys step between fields. Up returns to txtSucursalCob and Down advances to
    ''' TextBox4, the same target as Enter.
    ''' </summary>
    Private Sub ModPago_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioButton1.KeyDown, RadioButton2.KeyDown

        Select Case e.KeyCode

            Case Keys.Up ''Flecha Arriba
                txtSucursalCob.Focus()

            Case Keys.Down ''Flecha Abajo
                TextBox4.Focus()
        End Select

    End Sub
#End Region

#Region "Forma Pago"
    ''' <summary>
    ''' Enter on any of the three payment-form radio buttons moves to Fecha1.
    ''' </summary>
    Private Sub ForPago_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rbDeposito.KeyPress, RadioButton5.KeyPress, RadioButton6.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then

            Fecha1.Focus()
            ' Selecting the first two characters lets the next keystrokes overwrite that part of
            ' the date directly.
            Fecha1.Select(0, 2)

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' GroupBox10.KeyDown is also routed here, so arrow keys on the group act like arrow keys on
    ''' its radio buttons. Up goes back to txtTimbrado.
    ''' </summary>
    Private Sub ForPago_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioButton5.KeyDown, RadioButton6.KeyDown, rbDeposito.KeyDown, GroupBox10.KeyDown
        Select Case e.KeyCode

            Case Keys.Up ''Flecha Arriba
                txtTimbrado.Focus()

            Case Keys.Down ''Flecha Abajo
                Fecha1.Focus()
                Fecha1.Select(0, 2)

        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Enter moves focus to TextBox5. The method has no Handles clause, so it runs only when it is
    ''' attached with AddHandler.
    ''' </summary>
    Private Sub CheckBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Works from the stored _x column and _y row, not from the event's grid position. Any
    ''' exception, such as _y lying outside the rows, is swallowed.
    ''' </summary>
    Private Sub dgMaquina_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgMaquina.KeyPress
        Try

            Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
            ' Code 42 is the asterisk. It sets _Contador to 1 and calls HabilitaAnt.
            If KeyAscii = 42 Then
                '^esto me sirve para el check 
                _Contador = 1
                HabilitaAnt()
            End If

            If KeyAscii = 13 Then
                e.Handled = True
                ' The cases are tested in order and the first match wins. Columns 0 to 1 go to 2,
                ' columns 2 to 5 go to 6, and each later band of three goes to the start of the
                ' next band. For example, _x = 7 selects column 9, and columns 24 to 26 go back to
                ' column 0.
                Select Case _x
                    Case Is < 2
                        ' Only the Selected flag is set here. CurrentCell is left unchanged.
                        dgMaquina.Rows(_y).Cells(2).Selected = True
                    Case Is < 6 And _x >= 2
                        dgMaquina.Rows(_y).Cells(6).Selected = True
                    Case Is < 9 And _x >= 6
                        dgMaquina.Rows(_y).Cells(9).Selected = True
                    Case Is < 12 And _x >= 9
                        dgMaquina.Rows(_y).Cells(12).Selected = True
                    Case Is < 15 And _x >= 12
                        dgMaquina.Rows(_y).Cells(15).Selected = True
                    Case Is < 18 And _x >= 15
                        dgMaquina.Rows(_y).Cells(18).Selected = True
                    Case Is < 21 And _x >= 18
                        dgMaquina.Rows(_y).Cells(21).Selected = True
                    Case Is < 24 And _x >= 21
                        dgMaquina.Rows(_y).Cells(24).Selected = True
                    Case Is <= 26 And _x >= 24
                        dgMaquina.Rows(_y).Cells(0).Selected = True
                End Select
            End If

            If KeyAscii = 0 Then
                e.Handled = True
            End If

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Runs before the grid's own key handling. Returning True consumes Enter and the arrow keys
    ''' for dgMaquina, so the grid's default movement never happens for them.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean


        ' verificar si el focus esta en dgmaquinas 
        If dgMaquina.Focused = False AndAlso dgMaquina.IsCurrentCellInEditMode = False Then
            ' Outside the grid, unless a grid cell is still in edit mode, every key gets the
            ' form's normal processing.
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

        ' keyData includes modifier flags, so Shift+Enter or Ctrl+Right does not equal these
        ' values and falls through to default handling.
        If keyData <> Keys.Enter And keyData <> Keys.Right And keyData <> Keys.Left And keyData <> Keys.Up And keyData <> Keys.Down Then
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

        ' obtiene la celda actualmente seleccionada 
        Dim c As DataGridViewCell = dgMaquina.CurrentCell

        ' verifica si hay una celda seleccionda
        If c Is Nothing Then Return False

        ' obtiene las coordenadas
        Dim x As Integer = c.ColumnIndex
        ' x and y are read from CurrentCell at the moment of the key, unlike the stored _x and _y
        ' used by dgMaquina_KeyPress.
        Dim y As Integer = c.RowIndex

        ' mueve a la próxima celda

        If x = dgMaquina.Columns.Count - 1 Then
            ' ultima columna. Mueve a la primera columna y pasa a la siguiente fila 
            If y = dgMaquina.Rows.Count - 1 Then
                ' esta en la ultima columna y en la ultima fila
                c = dgMaquina.Rows(0).Cells(0) 'retorna a la primer fila primer columna
            Else
                ' In the last column, every one of the five keys wraps instead of acting on its
                ' own, Left and Up included. The last row wraps to Rows(0).Cells(0).
                c = dgMaquina.Rows(y + 1).Cells(0) 'retorna en la siguiente fila primer columna
            End If
        Else
            If keyData = Keys.Enter Then
                ' Enter jumps by column bands: 0 to 1 go to 2, 2 to 5 go to 6 or back to 1, and 6
                ' to 8, 9 to 11 and so on go to the start of the next band. For example, x = 10
                ' lands on column 12.
                Select Case x
                    Case Is < 2
                        c = dgMaquina.Rows(y).Cells(2)
                    Case Is < 6 And x >= 2
                        ' When all seven checked cells (7, 10, 13, 16, 19, 22, 25) equal zero,
                        ' Enter from columns 2-5 returns to column 1 of the same row instead of
                        ' moving on to column 6. And does not short-circuit, so all seven values
                        ' are read every time.
                        If dgMaquina.Rows(y).Cells(7).Value = 0 And dgMaquina.Rows(y).Cells(10).Value = 0 And dgMaquina.Rows(y).Cells(13).Value = 0 And dgMaquina.Rows(y).Cells(16).Value = 0 And dgMaquina.Rows(y).Cells(19).Value = 0 And dgMaquina.Rows(y).Cells(22).Value = 0 And dgMaquina.Rows(y).Cells(25).Value = 0 Then
                            c = dgMaquina.Rows(y).Cells(1)
                        Else
                            ' At least one of the seven checked cells being nonzero lets Enter
                            ' continue to column 6.
                            c = dgMaquina.Rows(y).Cells(6)
                        End If

                    Case Is < 9 And x >= 6
                        c = dgMaquina.Rows(y).Cells(9)
                    Case Is < 12 And x >= 9
                        c = dgMaquina.Rows(y).Cells(12)
                    Case Is < 15 And x >= 12
                        c = dgMaquina.Rows(y).Cells(15)
                    Case Is < 18 And x >= 15
                        c = dgMaquina.Rows(y).Cells(18)
                    Case Is < 21 And x >= 18
                        c = dgMaquina.Rows(y).Cells(21)
                    Case Is < 24 And x >= 21
                        c = dgMaquina.Rows(y).Cells(24)
                    Case Is <= 26 And x >= 24
                        ' Columns 24 to 26 return to column 0 of the same row. Moving to the next
                        ' row happens only through the last-column wrap above.
                        c = dgMaquina.Rows(y).Cells(0)

                End Select


            ElseIf keyData = Keys.Right Then
                ' Right stops at column 26 and skips column 5. For example, from column 4 it lands
                ' on column 6.
                If x <> 26 Then
                    c = dgMaquina.Rows(y).Cells(x + 1)
                    If c.ColumnIndex = 5 Then
                        c = dgMaquina.Rows(y).Cells(6)
                    End If

                End If

            ElseIf keyData = Keys.Left Then
                ' Left stops at column 0 and also skips column 5, so from column 6 it lands on
                ' column 4.
                If x <> 0 Then
                    c = dgMaquina.Rows(y).Cells(x - 1)
                    If c.ColumnIndex = 5 Then
                        c = dgMaquina.Rows(y).Cells(4)
                    End If

                End If

            ElseIf keyData = Keys.Up Then
                ' At the top and bottom rows, c keeps the current cell, so Up or Down leaves the
                ' position unchanged but is still consumed.
                If y <> 0 Then c = dgMaquina.Rows(y - 1).Cells(x)

            ElseIf keyData = Keys.Down Then
                If y <> dgMaquina.Rows.Count - 1 Then c = dgMaquina.Rows(y + 1).Cells(x)

            End If

        End If
        ' The chosen cell becomes current even when it equals the starting cell.
        dgMaquina.CurrentCell = c

        ' retorna true que indica que el evento fue comsumido y no pasa mas al formulario 
        Return True

    End Function

    Private Sub TxtMoneda178_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda178.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda177.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub Label56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label56.Click

    End Sub

    Private Sub txtRuc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRuc.TextChanged

    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' Both Validated handlers are run with Nothing arguments, so their effects are applied
        ' before printing even if those fields never lost focus.
        txtTipoComprobante_Validated(Nothing, Nothing)
        txtSucursalCob_Validated(Nothing, Nothing)
        'Impresion Privada
        Imprimir(CInt(TextBox1.Text), nomImpresora)

    End Sub
    ''' <summary>
    ''' Prints one uncollated copy, with page bounds 0 and 1, of the ImpFacturaElectronica2 report
    ''' to the named printer. The Finally block closes and disposes the report even when loading
    ''' data or printing throws, and the exception then propagates.
    ''' </summary>
    Public Sub Imprimir(ByVal codVenta As Integer, ByVal nomimpresora As String)
        Dim rep As New Reportes.ImpFacturaElectronica2
        Try
            rep.PrintOptions.PrinterName = nomimpresora.Trim
            rep.SetDataSource(GetImpresion(codVenta, nomimpresora.Trim))
            rep.PrintToPrinter(1, False, 0, 1)
        Finally
            rep.Close()
            rep.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Builds the report data by calling informe.ImpfacturaautoimpresorDE with the application
    ''' path, company, branch and sale code. The remaining arguments are zero or empty strings.
    ''' </summary>
    Public Function GetImpresion(ByVal codVenta As Integer, ByVal nomimpresora As String) As DataSet
        Dim ds As DataSet

        ds = informe.ImpfacturaautoimpresorDE(New Sistema().AppPath(False), EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, codVenta, 0, "", "", "", "", 0)

        Return ds
    End Function

    Private Sub btnEnviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnviar.Click
        Dim f As VentaDE
        Dim Estado As String
        Dim Cdc As String
        Dim codVenta As Long

        ' When TextBox1 is not numeric, TryParse leaves codVenta at 0 and the lookup still runs
        ' with that value.
        Long.TryParse(TextBox1.Text.Trim, codVenta)

        ' Verificación del estado de la factura electrónica.
        Estado = funcion.Descripcion_Tabla("ESTADOSET", "ventasde", "codventa = " & codVenta.ToString & " -------", codVenta.ToString, EmpCodigo).ToUpper

        ' Envío de la factura electrónica al cliente.
        If Estado = "APROBADO" Then
            ' The state is upper-cased before the comparison, so a stored value in any letter case
            ' counts as APROBADO.
            Mensaje("Se esta enviando el correo...")
            ' The button is re-enabled in the Finally block, even if DocumentoAprobado throws.
            Me.btnEnviar.Enabled = False
            Try

            ' The CDC is read from the same ventasde row as the state, and that value is what
            ' DocumentoAprobado receives.
            Cdc = funcion.Descripcion_Tabla("cdc", "ventasde", "codventa = " & codVenta.ToString & " -------", codVenta.ToString, EmpCodigo)

            ' VentaDE is built for the current company, and the company code is narrowed with
            ' CShort.
            f = New VentaDE(CShort(EmpCodigo))
            ' An exception from the send is not caught here. It leaves the method after the
            ' Finally block has re-enabled the button.
            f.DocumentoAprobado(Cdc)
            Finally
                Me.btnEnviar.Enabled = True
            End Try

        Else
            Mensaje("El comprobante aun no esta con un estado APROBADO, intente enviarlo una vez que este aprobado")
        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda178 through TxtMoneda172 form one chain: 178 to 177 to 176 to 175 to 174 to 172 to
    ''' 173, and TxtMoneda173 then joins the earlier sequence at TxtMoneda41.
    ''' </summary>
    Private Sub TxtMoneda177_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda177.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda176.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda176_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda176.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda175.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda175_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda175.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda174.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente.TextChanged

    End Sub

    Private Sub txtTipoComprobante5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipoComprobante5.TextChanged

    End Sub

    Private Sub TxtWhatsapp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWhatsapp.TextChanged

    End Sub

    Private Sub TxtMoneda174_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda174.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda172.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda172_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda172.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda173.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda173_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda173.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda41.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtTipoComprobante6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipoComprobante6.TextChanged

    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint

    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint

    End Sub

    Private Sub txtTipoComprobante2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipoComprobante2.TextChanged

    End Sub

    Private Sub txtTipoComprobante4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipoComprobante4.TextChanged

    End Sub

    Private Sub lblSucursalCob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSucursalCob.Click

    End Sub

    ''' <summary>
    ''' TxtMoneda164 moves to TxtMoneda163, which in turn moves to TxtMoneda162.
    ''' </summary>
    Private Sub TxtMoneda164_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda164.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda163.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub correoCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles correoCliente.Load

    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub

    ''' <summary>
    ''' Refuses to open the mora panel when detVentas already has product rows, so a sale holds
    ''' either products or mora, never both.
    ''' </summary>
    Private Sub btncargarmora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncargarmora.Click


        If Not detVentas Is Nothing Then
            If detVentas.Rows.Count > 0 Then
                Mensaje("No es posible cobrar mora en esta venta porque ya tiene productos, por favor cree una nueva")
                Return
            End If
        End If
        ' When dgdetallemora holds rows, the button turns OrangeRed and the two amount boxes are
        ' refilled crosswise: TxtMoneda51 gets TextBox52 and TxtMoneda52 gets TextBox51.
        If Not (dgdetallemora Is Nothing) Then


            If dgdetallemora.Rows.Count > 0 Then

                If Not dgdetallemora Is Nothing Then
                    If dgdetallemora.Rows.Count > 0 Then
                        btncargarmora.BackColor = Color.OrangeRed
                    Else
                        btncargarmora.BackColor = System.Drawing.SystemColors.ActiveCaption
                    End If
                End If


                TxtMoneda51.ResetText()
                TxtMoneda52.ResetText()
                TxtMoneda51.Text = TextBox52.Text.Trim
                ' TextoSQL is called with the text that was just assigned, right after ResetText
                ' cleared the box.
                TxtMoneda51.TextoSQL(TxtMoneda51.Text)
                TxtMoneda52.Text = TextBox51.Text.Trim
                TxtMoneda52.TextoSQL(TxtMoneda52.Text)

                ' This label is temporary, because the toggle below always sets the button text
                ' again.
                btncargarmora.Text = "Cargar Mora"

            End If


        End If

        ' The button toggles on panelmora's visibility. Showing focuses txtcodigomora, and hiding
        ' recomputes cobrarmora.
        If Not panelmora.Visible Then

            mostrarmora()
            btncargarmora.Text = "Ocultar"

            If Not dgdetallemora Is Nothing Then
                If dgdetallemora.Rows.Count > 0 Then
                    btncargarmora.BackColor = Color.OrangeRed
                Else
                    btncargarmora.BackColor = System.Drawing.SystemColors.ActiveCaption
                End If
            End If


        Else

            ocultarmora()
            ' This replaces the Cobrar Mora text that ocultarmora has just set, so after hiding
            ' the button reads Cargar Mora.
            btncargarmora.Text = "Cargar Mora"

            If Not dgdetallemora Is Nothing Then
                If dgdetallemora.Rows.Count > 0 Then
                    btncargarmora.BackColor = Color.OrangeRed
                Else
                    btncargarmora.BackColor = System.Drawing.SystemColors.ActiveCaption
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Focus goes to txtcodigomora only after the panel is visible.
    ''' </summary>
    Sub mostrarmora()
        btncargarmora.Text = "Ocultar"
        panelmora.Visible = True

        txtcodigomora.Focus()

    End Sub

    ''' <summary>
    ''' cobrarmora ends up True only when dgdetallemora exists and has at least one row. Otherwise
    ''' it is False, so hiding the panel decides whether mora is charged.
    ''' </summary>
    Sub ocultarmora()
        btncargarmora.Text = "Cobrar Mora"
        panelmora.Visible = False

        If Not dgdetallemora Is Nothing Then
            If dgdetallemora.Rows.Count > 0 Then
                cobrarmora = True
            Else
                cobrarmora = False
            End If
        Else
            cobrarmora = False
        End If


    End Sub

    ''' <summary>
    ''' Each control in the list turns white on GotFocus and light green on LostFocus. Calling the
    ''' method twice for the same control adds a second pair of handlers, which both set the same
    ''' colors.
    ''' </summary>
    Sub agregareventosfocus(ByVal componentes As List(Of Control))
        ' Definir colores para enfocar y desenfocar el control
        Dim enfocarColor As Color = Color.White ' Color de fondo al enfocar el control
        Dim desenfocarColor As Color = Color.FromArgb(192, 255, 192) ' Color de fondo al desenfocar el control

        Try
            For Each ctl As Control In componentes
                AddHandler ctl.LostFocus, Sub(sender, eventArgs) ctl.BackColor = desenfocarColor
                AddHandler ctl.GotFocus, Sub(sender, eventArgs) ctl.BackColor = enfocarColor
            Next

        Catch ex As Exception
            ' Only exceptions raised while the handlers are being attached reach this message.
            ' Errors inside the lambdas later surface in the focus events.
            MessageBox.Show("Error: " & ex.Message)
        End Try

    End Sub



    Private Sub txtcodigomora_TextChanged(sender As Object, e As EventArgs) Handles txtcodigomora.TextChanged

    End Sub

    Private Sub GroupBox11_Enter(sender As Object, e As EventArgs) Handles GroupBox11.Enter

    End Sub

    Private Sub TxtMoneda205_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda205.TextChanged

    End Sub

    ''' <summary>
    ''' TxtMoneda163 continues the TxtMoneda164 chain and hands focus to TxtMoneda162.
    ''' </summary>
    Private Sub TxtMoneda163_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda163.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Cargar_DetVentasCopia()
            TxtMoneda162.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
