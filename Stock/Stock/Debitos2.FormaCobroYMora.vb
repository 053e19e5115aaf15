' Manages keyboard flow and payment and mora entry on the Debitos2 form. Most handlers are
' Enter-key chains over TxtMoneda controls: each calls Cargar_DetVentasCopia and then moves focus
' to a fixed next field, so the order of targets sets the data-entry order. FormaCobro appends one
' default row to dtFormaCobro, taking its amount from TxtMoneda51. The mora button fills
' TxtMoneda51 and TxtMoneda52 and toggles the mora panel, and it refuses to run once detVentas has
' rows. ProcessCmdKey takes over Enter and arrow keys while dgMaquina is focused or editing,
' jumping between column groups instead of using the grid's default movement.
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Drawing.Imaging
Imports CrystalDecisions.ReportSource


Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter on TxtMoneda70 runs Cargar_DetVentasCopia before focus moves to TxtMoneda33, so the
    ''' copy is refreshed on every Enter in this field. Each TxtMoneda handler below repeats this
    ''' shape and differs only in its focus target.
    ''' </summary>
    Private Sub TxtMoneda70_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda70.KeyPress

        ' Keys.Enter has the value 13, the same as the carriage-return character that Enter
        ' produces in KeyPress, so comparing Asc of the character with the key code detects Enter.
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda33.Focus()
        End Select

        ' Only a character code of 0 is swallowed. Every other character, Enter included, still
        ' reaches the control after the Select.
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' TxtMoneda71 leads to TxtMoneda34. These handlers pair the 70s series with the 30s and 40s
    ''' series, one step each.
    ''' </summary>
    Private Sub TxtMoneda71_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda71.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda34.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda72_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda72.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda36.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda73_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda73.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda37.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda74_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda74.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda38.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda75_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda75.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda39.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda76_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda76.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda40.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda77_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda77.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda41.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' The chain continues from the 129 series into TxtMoneda43 and the following fields, so Enter
    ''' walks 129→43, 130→44 and so on.
    ''' </summary>
    Private Sub TxtMoneda129_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda129.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda43.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda130_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda130.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda44.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda131_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda131.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda45.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda132_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda132.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda46.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda133_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda133.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda47.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda134_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda134.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda48.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda135_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda135.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda49.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda136_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda136.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda50.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' The target here jumps from the 40s to TxtMoneda54, so the paired field numbers are not
    ''' contiguous at this point in the chain.
    ''' </summary>
    Private Sub TxtMoneda137_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda137.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda54.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda138_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda138.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda55.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda139_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda139.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda56.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda140_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda140.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda57.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda141_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda141.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda58.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda142_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda142.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda59.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda143_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda143.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda60.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' TxtMoneda144 hands off to TxtMoneda66, the last target in this contiguous run of handlers.
    ''' </summary>
    Private Sub TxtMoneda144_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda144.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda66.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Appends one new row to dtFormaCobro and fills it with defaults: currency code 1, both
    ''' quotations 1, and the amount from TxtMoneda51.TxtMonedaBase.
    ''' </summary>
    Public Sub FormaCobro()

        Dim RegistroN As DataRow
        Dim Numero As Integer

        ' Linea is 1-based and equals the new row count. For example, with 2 existing rows Numero
        ' is 3, the new row gets Linea 3, and it is reached below as Rows(2). This assumes rows
        ' are only ever appended, never removed out of order.
        Numero = dtFormaCobro.Rows.Count + 1
        RegistroN = dtFormaCobro.NewRow()
        RegistroN.Item("Linea") = Numero
        ' The row is added before the Try, so if both the Try and the Catch fail, a row holding
        ' only Linea remains in the table.
        dtFormaCobro.Rows.Add(RegistroN)

        Try
            ' The payment code is the current maximum CODCOBRO in TIPOCOBRO plus one, looked up
            ' again on each call.
            dtFormaCobro.Rows(Numero - 1).Item("CODFORCOBRO") = Principal.funcion.Maximo("CODCOBRO", "TIPOCOBRO") + 1
            dtFormaCobro.Rows(Numero - 1).Item("CODMONEDA") = 1
            ' The currency description for code 1 of the current company is stored in the MONEDA
            ' column on this path.
            dtFormaCobro.Rows(Numero - 1).Item("MONEDA") = Principal.funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", 1, Principal.EmpCodigo)
            dtFormaCobro.Rows(Numero - 1).Item("COTIZACION1") = 1
            dtFormaCobro.Rows(Numero - 1).Item("COTIZACION2") = 1
            dtFormaCobro.Rows(Numero - 1).Item("IMPORTE") = TxtMoneda51.TxtMonedaBase

        Catch ex As Exception
            ' The fallback repeats the same values but writes the description to NUMMONEDA instead
            ' of MONEDA. A table without a MONEDA column therefore still gets a complete row, and
            ' values already set in the Try are simply rewritten.
            dtFormaCobro.Rows(Numero - 1).Item("CODFORCOBRO") = Principal.funcion.Maximo("CODCOBRO", "TIPOCOBRO") + 1
            dtFormaCobro.Rows(Numero - 1).Item("CODMONEDA") = 1
            dtFormaCobro.Rows(Numero - 1).Item("NUMMONEDA") = Principal.funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", 1, Principal.EmpCodigo)
            dtFormaCobro.Rows(Numero - 1).Item("COTIZACION1") = 1
            dtFormaCobro.Rows(Numero - 1).Item("COTIZACION2") = 1
            dtFormaCobro.Rows(Numero - 1).Item("IMPORTE") = TxtMoneda51.TxtMonedaBase
        End Try

    End Sub

    ''' <summary>
    ''' Shared by both payment-mode radio buttons: Enter sends focus to TextBox4, and NUL characters
    ''' are dropped.
    ''' </summary>
    Private Sub ModPago_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress, RadioButton1.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TextBox4.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Up and Down move focus out of the radio pair, to TextBox44 and TextBox4, instead of changing
    ''' the selected option.
    ''' </summary>
    Private Sub ModPago_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioButton2.KeyDown, RadioButton1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox44.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Enter on any of the three payment-form buttons moves to Fecha1. Select(0, 2) highlights its
    ''' first two characters, so the next keystrokes overwrite them.
    ''' </summary>
    Private Sub ForPago_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton5.KeyPress, RadioButton6.KeyPress, rbDeposito.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Fecha1.Focus()
                Fecha1.Select(0, 2)
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' GroupBox10 shares this handler, so arrow keys behave the same whether the group or one of
    ''' its buttons raises KeyDown.
    ''' </summary>
    Private Sub ForPago_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GroupBox10.KeyDown, RadioButton5.KeyDown, RadioButton6.KeyDown, rbDeposito.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox45.Focus()
            Case Keys.Down
                Fecha1.Focus()
                Fecha1.Select(0, 2)
        End Select

    End Sub

    ''' <summary>
    ''' This handler has no Handles clause. It runs only if attached with AddHandler, and then Enter
    ''' moves focus to TextBox5.
    ''' </summary>
    Private Sub CheckBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TextBox5.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' An asterisk (code 42) sets _Contador to 1 and calls HabilitaAnt. Enter selects the first
    ''' cell of the next column group in row _y, based on column _x.
    ''' </summary>
    Private Sub dgMaquina_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgMaquina.KeyPress

        Try
            Select Case Asc(e.KeyChar)
                Case 42
                    _Contador = 1
                    HabilitaAnt()
                Case Keys.Enter

                    ' Enter is marked handled first, so the grid's own Enter behavior never runs,
                    ' even if the selection below fails.
                    e.Handled = True
                    ' Because earlier cases catch lower indices, the branches map columns 0–1→2,
                    ' 2–5→6, 6–8→9, 9–11→12, 12–14→15, 15–17→18, 18–20→21, 21–23→24 and 24–26→0.
                    ' For example, _x = 7 selects cell 9. A column above 26 matches nothing.
                    Select Case _x
                        Case Is < 2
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

            End Select

            ' Any exception in this method, such as _y outside the grid, is discarded with no
            ' message.
            If Asc(e.KeyChar) = 0 Then
                e.Handled = True
                Exit Sub
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Runs for the whole form before controls see the key. It intervenes only when dgMaquina is
    ''' focused or editing and the key is Enter or an arrow. It then sets the current cell itself
    ''' and returns True, which suppresses the grid's default move.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' This check passes the key on when the grid is neither focused nor in edit mode. Either
        ' condition alone is enough for custom navigation.
        If dgMaquina.Focused = False And dgMaquina.IsCurrentCellInEditMode = False Then
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

        ' Keys with modifiers, such as Shift+Enter, differ from these plain values and take the
        ' normal path.
        If keyData <> Keys.Enter And keyData <> Keys.Right And keyData <> Keys.Left And keyData <> Keys.Up And keyData <> Keys.Down Then
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

        Dim Celda As DataGridViewCell = dgMaquina.CurrentCell
        ' With no current cell, returning False reports the key as unprocessed, so it is neither
        ' moved nor swallowed.
        If Celda Is Nothing Then
            Return False
        End If

        Dim II As Integer = Celda.ColumnIndex
        Dim IIII As Integer = Celda.RowIndex
        ' The last column wraps for every navigation key, Up and Left included: it goes to column
        ' 0 of the next row, or of row 0 from the last row.
        If II = dgMaquina.Columns.Count - 1 Then
            If IIII = dgMaquina.Rows.Count - 1 Then
                Celda = dgMaquina.Rows(0).Cells(0)
            Else
                Celda = dgMaquina.Rows(IIII + 1).Cells(0)
            End If

        ElseIf keyData = Keys.Enter Then
            ' Enter groups columns the same way as dgMaquina_KeyPress, except in the 2–5 group.
            Select Case II
                Case Is < 2
                    Celda = dgMaquina.Rows(IIII).Cells(2)
                Case Is < 6 And II >= 2
                    ' From columns 2–5, if all seven cells 7, 10, 13, 16, 19, 22 and 25 hold zero,
                    ' focus returns to column 1 instead of advancing to 6. A row with no values in
                    ' those later groups therefore loops within its first columns.
                    If dgMaquina.Rows(IIII).Cells(7).Value = 0 And dgMaquina.Rows(IIII).Cells(10).Value = 0 And dgMaquina.Rows(IIII).Cells(13).Value = 0 And dgMaquina.Rows(IIII).Cells(16).Value = 0 And dgMaquina.Rows(IIII).Cells(19).Value = 0 And dgMaquina.Rows(IIII).Cells(22).Value = 0 And dgMaquina.Rows(IIII).Cells(25).Value = 0 Then
                        Celda = dgMaquina.Rows(IIII).Cells(1)
                    Else
                        Celda = dgMaquina.Rows(IIII).Cells(6)
                    End If
                Case Is < 9 And II >= 6
                    Celda = dgMaquina.Rows(IIII).Cells(9)
                Case Is < 12 And II >= 9
                    Celda = dgMaquina.Rows(IIII).Cells(12)
                Case Is < 15 And II >= 12
                    Celda = dgMaquina.Rows(IIII).Cells(15)
                Case Is < 18 And II >= 15
                    Celda = dgMaquina.Rows(IIII).Cells(18)
                Case Is < 21 And II >= 18
                    Celda = dgMaquina.Rows(IIII).Cells(21)
                Case Is < 24 And II >= 21
                    Celda = dgMaquina.Rows(IIII).Cells(24)
                Case Is <= 26 And II >= 24
                    Celda = dgMaquina.Rows(IIII).Cells(0)
            End Select
        ElseIf keyData = Keys.Right Then

            ' Right advances one column but never lands on column 5, which is skipped to 6. At
            ' column 26 the cell stays put, and the key is still consumed.
            If II <> 26 Then
                Celda = dgMaquina.Rows(IIII).Cells(II + 1)
                If Celda.ColumnIndex = 5 Then
                    Celda = dgMaquina.Rows(IIII).Cells(6)
                End If
            End If

        ElseIf keyData = Keys.Left Then

            ' Left mirrors Right: landing on column 5 is redirected to 4, and column 0 stays put.
            If II <> 0 Then
                Celda = dgMaquina.Rows(IIII).Cells(II - 1)
                If Celda.ColumnIndex = 5 Then
                    Celda = dgMaquina.Rows(IIII).Cells(4)
                End If
            End If

        ElseIf keyData = Keys.Up Then
            ' Up and Down stop at the first and last rows rather than wrapping. Only the
            ' last-column case above wraps.
            If IIII <> 0 Then
                Celda = dgMaquina.Rows(IIII - 1).Cells(II)
            End If

        ElseIf keyData = Keys.Down Then
            If IIII <> dgMaquina.Rows.Count - 1 Then
                Celda = dgMaquina.Rows(IIII + 1).Cells(II)
            End If
        End If

        '#### POSICIONAMIENTO DEL FOCUS EN DATAGRIDVIEW ####

        dgMaquina.CurrentCell = Celda
        ' True tells Windows Forms the key was handled, so the grid does not also move by its
        ' default rules.
        Return True

    End Function

    ''' <summary>
    ''' This run chains 178→177→176→175→174→172→173, and TxtMoneda173 then returns to TxtMoneda41.
    ''' </summary>
    Private Sub TxtMoneda178_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda178.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda177.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub Label56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label56.Click

    End Sub

    Private Sub GroupBox4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Enter

    End Sub

    Private Sub TxtMoneda177_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda177.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda176.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda176_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda176.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda175.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda175_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda175.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda174.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox35_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox35.TextChanged

    End Sub

    Private Sub TxtWhatsapp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWhatsapp.TextChanged

    End Sub

    Private Sub TxtMoneda174_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda174.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda172.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda172_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda172.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda173.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Mora can be loaded only into a sale with no product lines. With any detVentas row it shows a
    ''' message and stops before touching the panel.
    ''' </summary>
    Private Sub btncargarmora_Click(sender As Object, e As EventArgs) Handles btncargarmora.Click
        If Not detVentas Is Nothing Then
            If detVentas.Rows.Count > 0 Then
                Mensaje("No es posible cobrar mora en esta venta porque ya tiene productos, por favor cree una nueva")
                Exit Sub
            End If
        End If

        ' When mora detail rows exist, the two amount fields are rebuilt from TextBox52 and
        ' TextBox51 before the panel toggles. TxtMoneda51 is the amount FormaCobro later reads as
        ' IMPORTE.
        If Not dgdetallemora Is Nothing Then
            If dgdetallemora.Rows.Count > 0 Then
                If Not dgdetallemora Is Nothing Then
                    If dgdetallemora.Rows.Count > 0 Then
                        btncargarmora.BackColor = Color.OrangeRed
                    Else
                        btncargarmora.BackColor = SystemColors.ActiveCaption
                    End If

                End If
                ' Each field is reset first, then given its text both through Text and through
                ' TextoSQL, so no earlier amount remains.
                TxtMoneda51.ResetText()
                TxtMoneda52.ResetText()
                TxtMoneda51.Text = TextBox52.Text.Trim
                TxtMoneda51.TextoSQL(TxtMoneda51.Text)
                TxtMoneda52.Text = TextBox51.Text.Trim
                TxtMoneda52.TextoSQL(TxtMoneda52.Text)
                btncargarmora.Text = "Cargar Mora"
            End If
        End If

        ' The panel's current visibility decides the toggle. Showing sets the caption to "Ocultar"
        ' and hiding restores "Cargar Mora". In both cases the color becomes OrangeRed when mora
        ' detail rows exist, otherwise ActiveCaption.
        If panelmora.Visible = False Then
            mostrarmora()
            btncargarmora.Text = "Ocultar"
            If Not dgdetallemora Is Nothing Then
                If dgdetallemora.Rows.Count > 0 Then
                    btncargarmora.BackColor = Color.OrangeRed
                Else
                    btncargarmora.BackColor = SystemColors.ActiveCaption
                End If

            End If

        Else
            ocultarmora()
            btncargarmora.Text = "Cargar Mora"

            If Not dgdetallemora Is Nothing Then
                If dgdetallemora.Rows.Count > 0 Then
                    btncargarmora.BackColor = Color.OrangeRed
                Else
                    btncargarmora.BackColor = SystemColors.ActiveCaption
                End If

            End If

        End If

    End Sub

    Private Sub txtcodigomora_KeyDown(sender As Object, e As KeyEventArgs) Handles txtcodigomora.KeyDown

    End Sub

    ''' <summary>
    ''' Filters keys for the mora product code. Any character absent from Principal.StringCadena is
    ''' dropped, so '+', '*' and Enter reach their branches only if that string contains them.
    ''' </summary>
    Private Sub txtcodigomora_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtcodigomora.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then

            KeyAscii = 0

        Else
            ' Enter moves on to TxtMoneda205 and is consumed.
            If KeyAscii = 13 Then
                TxtMoneda205.Focus()
                e.Handled = True
            End If
            ' The plus sign is dropped only while TextBox2 is editable. When TextBox2 is
            ' read-only, '+' is typed into the code like any allowed character.
            If KeyAscii = 43 And Not TextBox2.ReadOnly Then
                KeyAscii = 0
            End If
            ' The asterisk opens the product search, again only while TextBox2 is editable. A
            ' returned key of 0 clears the code, Tag and description. Any other key is stored in
            ' Tag, with the barcode shown as the code and the trimmed description beside it.
            If KeyAscii = 42 And Not TextBox2.ReadOnly Then
                MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS", "LTRIM(RTRIM(ISNULL(DESPRODUCTO,'XX')))", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "")

                If MdBuscador.Campo_clave_tablas = 0 Then
                    txtcodigomora.Tag = 0
                    txtcodigomora.Text = ""
                    txtdescripcionmora.Text = ""
                Else
                    txtcodigomora.Tag = MdBuscador.Campo_clave_tablas
                    txtcodigomora.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                    txtdescripcionmora.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(ISNULL(DESPRODUCTO,'XX')))", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)

                End If
                e.Handled = True
            End If
        End If

        ' A KeyAscii of 0 covers both filtered characters and the suppressed plus sign, and marks
        ' them handled so they never appear in the box.
        If KeyAscii = 0 Then
            e.Handled = True


            Exit Sub

        End If
    End Sub

    ''' <summary>
    ''' TxtMoneda173 sends focus to TxtMoneda41, the same target as TxtMoneda77, so the 170s chain
    ''' rejoins the earlier sequence.
    ''' </summary>
    Private Sub TxtMoneda173_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda173.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda41.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda205_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda205.TextChanged

    End Sub

    Private Sub TextBox36_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox36.TextChanged

    End Sub

    ''' <summary>
    ''' A separate chain runs 164→163→162→161→160→158→159, each step refreshing through
    ''' Cargar_DetVentasCopia.
    ''' </summary>
    Private Sub TxtMoneda164_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda164.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda163.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda207_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda207.TextChanged

    End Sub

    Private Sub TxtMoneda163_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda163.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda162.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda162_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda162.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda161.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda161_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda161.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda160.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TxtMoneda160_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda160.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda158.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub txtcodigomora_TextChanged(sender As Object, e As EventArgs) Handles txtcodigomora.TextChanged

    End Sub

    Private Sub TxtMoneda158_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda158.KeyPress

        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                Cargar_DetVentasCopia()
                TxtMoneda159.Focus()
        End Select

        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Confirming delegates entirely to agregarDetalleMora. This handler does no checks of its own,
    ''' such as the detVentas check done by the load button.
    ''' </summary>
    Private Sub btnconfirmarmora_Click(sender As Object, e As EventArgs) Handles btnconfirmarmora.Click
        agregarDetalleMora()
    End Sub


End Class
End Namespace
