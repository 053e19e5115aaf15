' Handles the report filter, delivery-detail and remission panels of a form that records
' deliveries against sales. The report button checks the line and category ranges, turns the
' from/to boxes into an SQL condition string in condiciones and then runs InformeEntregas.
' Clicking a grid stores the first-column value of the clicked row in Linea_1 or Linea_2 before
' loading that line. CheckBox1 and Calculos keep the CantidadAEntregar, CantidadEntregada and
' Pendientes columns of detEntrega consistent with the quantity sold. Key handlers limit input and
' move focus, the kilometre box can open PanelFE, BtnAceptar checks that panel's fields, and
' printing takes the electronic or the ordinary path depending on the voucher type.
Imports Stock.Funcion
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Drawing.Font
Imports System.Data
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Namespace Stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Rebuilds condiciones from scratch on each call. Each of the three pairs (line, category,
    ''' sale code) adds a lower bound, an upper bound, both, or nothing. A box whose Text is "0"
    ''' means no bound, but the value written into the SQL is the box's Tag, not its Text. Every
    ''' clause begins with "AND " and ends with a space, so the string can be appended after an
    ''' existing WHERE. An empty Text is not "0", so it still counts as a bound.
    ''' </summary>
    Private Sub ArmarConsulta()
        condiciones = ""

        ' Example: TextBox14 shows "3" and TextBox15 shows "0", so only the second block below
        ' matches and adds "AND P.CODLINEA >= '<TextBox14.Tag>' ". Doubling single quotes keeps a
        ' Tag that contains one from ending the SQL literal.
        If TextBox14.Text <> "0" And TextBox15.Text <> "0" Then
            condiciones = condiciones & "AND P.CODLINEA >= '" & Replace(CStr(TextBox14.Tag), "'", "''") & "' AND P.CODLINEA <= '" & Replace(CStr(TextBox15.Tag), "'", "''") & "' "
        End If

        If TextBox14.Text <> "0" And TextBox15.Text = "0" Then
            condiciones = condiciones & "AND P.CODLINEA >= '" & Replace(CStr(TextBox14.Tag), "'", "''") & "' "
        End If

        If TextBox14.Text = "0" And TextBox15.Text <> "0" Then
            condiciones = condiciones & "AND P.CODLINEA <= '" & Replace(CStr(TextBox15.Tag), "'", "''") & "' "
        End If

        If TextBox16.Text <> "0" And TextBox18.Text <> "0" Then
            condiciones = condiciones & "AND P.CODRUBRO >= '" & Replace(CStr(TextBox16.Tag), "'", "''") & "' AND P.CODRUBRO <= '" & Replace(CStr(TextBox18.Tag), "'", "''") & "' "
        End If

        If TextBox16.Text <> "0" And TextBox18.Text = "0" Then
            condiciones = condiciones & "AND P.CODRUBRO >= '" & Replace(CStr(TextBox16.Tag), "'", "''") & "' "
        End If

        If TextBox16.Text = "0" And TextBox18.Text <> "0" Then
            condiciones = condiciones & "AND P.CODRUBRO <= '" & Replace(CStr(TextBox18.Tag), "'", "''") & "' "
        End If

        If TextBox20.Text <> "0" And TextBox22.Text <> "0" Then
            condiciones = condiciones & "AND V.CODVENTA >= '" & Replace(CStr(TextBox20.Tag), "'", "''") & "' AND V.CODVENTA <= '" & Replace(CStr(TextBox22.Tag), "'", "''") & "' "
        End If

        If TextBox20.Text <> "0" And TextBox22.Text = "0" Then
            condiciones = condiciones & "AND V.CODVENTA >= '" & Replace(CStr(TextBox20.Tag), "'", "''") & "' "
        End If

        If TextBox20.Text = "0" And TextBox22.Text <> "0" Then
            condiciones = condiciones & "AND V.CODVENTA <= '" & Replace(CStr(TextBox22.Tag), "'", "''") & "' "
        End If

    End Sub
    ''' <summary>
    ''' Returns False and moves focus to the offending from-box at the first pair that is out of
    ''' order. It returns True otherwise, including when every box is empty.
    ''' </summary>
    Function validaciones() As Boolean
        ' Only the line and category pairs are compared here. An empty side, or an upper bound of
        ' "0" (no bound, as ArmarConsulta reads it), skips the check.
        If TextBox14.Text.Trim.Length <> 0 And TextBox15.Text.Trim.Length <> 0 And TextBox15.Text <> "0" Then
            ' Val is used only when both sides are numeric. For example, "10" against "9" compares
            ' 10 > 9 and is rejected. Mixed or non-numeric text falls back to a plain string
            ' comparison, where "A10" sorts before "A9" and so passes.
            If IsNumeric(TextBox14.Text) = True And IsNumeric(TextBox15.Text) = True Then
                If Val(TextBox14.Text) > Val(TextBox15.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            Else
                If TextBox14.Text > TextBox15.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox16.Text.Trim.Length <> 0 And TextBox18.Text.Trim.Length <> 0 And TextBox18.Text <> "0" Then
            If IsNumeric(TextBox16.Text) = True And IsNumeric(TextBox18.Text) = True Then
                If Val(TextBox16.Text) > Val(TextBox18.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            Else
                If TextBox16.Text > TextBox18.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' The order matters: validate, then build condiciones, then report. InformeEntregas reads
    ''' condiciones, so ArmarConsulta must run first. A report failure is shown with its full
    ''' exception text, and the form is still cleared afterwards.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If validaciones() = True Then

            Call ArmarConsulta()

            Try
                Call InformeEntregas()
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            ' Runs only when validation passed, and after the report.
            Call limpiar_informe()
        End If
    End Sub

    ''' <summary>
    ''' Shows the report filter group with cleared fields and puts the cursor in the first from-box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GroupBox2.Visible = True
        limpiar_informe()
        TextBox14.Focus()
    End Sub

    Private Sub cmdCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GroupBox2.Visible = False
        Call limpiar_informe()
    End Sub

    ''' <summary>
    ''' Hit-tests the mouse position and reads column 0 of that row into Linea_1, the value
    ''' CargarLinea1 then works from. Any exception from the lookup or the load is shown in a
    ''' message box instead of propagating.
    ''' </summary>
    Private Sub dgDetVentas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetVentas.MouseUp
        Try
            Dim grid As DataGrid = DirectCast(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = grid.HitTest(e.X, e.Y)
            Linea_1 = CInt(dgDetVentas.Item(hti.Row, 0))
            dgDetVentas.Select(hti.Row)
            Call CargarLinea1()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Unchecking RadioButton1 here raises its CheckedChanged handler, which calls Eliminar,
    ''' whenever the button was checked before. The click then shows the deletion controls and
    ''' empties the delivery-detail grid.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        RadioButton1.Checked = False
        Panel2.Visible = True
        RadioButton1.Visible = True
        PictureBox3.Visible = True
        Borrar2.Visible = True
        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.DataSource = Nothing
        GroupBox3.Visible = False
    End Sub

    ''' <summary>
    ''' Same as the sales grid handler, but it stores the value in Linea_2 and loads the line with
    ''' CargarLinea2.
    ''' </summary>
    Private Sub dgDetEntregas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetEntregas.MouseUp
        Try
            Dim grid As DataGrid = DirectCast(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = grid.HitTest(e.X, e.Y)
            Linea_2 = CInt(dgDetEntregas.Item(hti.Row, 0))
            dgDetEntregas.Select(hti.Row)
            Call CargarLinea2()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Two guards run before the confirmation dialog: the detail table must have rows, and
    ''' TextBox34 must hold a selected line. Button3_Click clears TextBox34.
    ''' </summary>
    Private Sub Borrar2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        If detEntregaDetVentas.Rows.Count = 0 Then
            Mensaje("No existe registro que eliminar")
            Exit Sub
        End If
        If TextBox34.Text = "" Then
            Mensaje("Seleccione una linea para eliminar")
            Exit Sub
        End If
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea eliminar esta entrega, de este producto y en esta fecha"
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click

    End Sub

    ''' <summary>
    ''' Fires on both checking and unchecking, so any change of RadioButton1, including the reset in
    ''' PictureBox2_Click, runs Eliminar.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        Call Eliminar()
    End Sub
    ''' <summary>
    ''' Marks every row of detEntrega as fully delivered. Example: with CantidadVentas 10 and
    ''' CantidadEntregada 4, the row gets CantidadAEntregar 6, CantidadEntregada 10 and Pendientes
    ''' 0. The checkbox is then disabled, so the fill cannot be applied a second time. Unchecking
    ''' only moves focus.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then

            Dim i As Integer

            For i = 1 To detEntrega.Rows.Count

                detEntrega.Rows(i - 1)("CantidadAEntregar") = detEntrega.Rows(i - 1)("CantidadVentas") - detEntrega.Rows(i - 1)("CantidadEntregada")
                detEntrega.Rows(i - 1)("CantidadEntregada") = detEntrega.Rows(i - 1)("CantidadVentas")
                detEntrega.Rows(i - 1)("Pendientes") = 0
            Next

            CheckBox1.Enabled = False
        Else
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Checks the quantity typed in TxtMoneda13 against the quantity sold and the quantity already
    ''' delivered (aux3) for row Linea of detEntrega. Linea is 1-based, hence Linea - 1. When
    ''' TxtMoneda3 is empty, it is set to 0 and the reader is not read at all.
    ''' </summary>
    Private Sub Calculos()
        dr = sentEntregaMercaderiaManualDE.Producto_Ventas(Val(TextBox9.Tag), TextBox1.Text, presu)
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        Else
            ' If the reader returns several rows, the last CANTIDADVENTA read is the one kept.
            Do While dr.Read
                TxtMoneda3.Text = CStr(dr!CANTIDADVENTA)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            Loop
            If TxtMoneda13.Text = "" Then
                TxtMoneda13.Text = 0
            End If

            cantVendida = CDec(TxtMoneda3.Text)
            cantEntregada = CDec(aux3.Text)
            cantEntrega = CDec(TxtMoneda13.Text)
            ' Pending = sold - (this delivery + already delivered). Example: sold 10, delivered 4,
            ' entering 3 gives pending 3. The check below then compares 10 < 4 + 3 + 3, which is
            ' false, so CantidadAEntregar becomes 3.
            cantPendiente = CDec(CDec(cantVendida) - (CDec(cantEntrega) + CDec(cantEntregada)))

            ' When pending is zero or positive, the sum on the right equals the quantity sold, so
            ' the check passes. It fails only when pending is negative. Example: entering 8 gives
            ' pending -2, then 10 < 4 + 2 + 8 = 14, so the entry is rejected and the working
            ' values are reset from the row.
            If cantVendida < (CDec(cantEntregada) + Math.Abs(CDec(cantPendiente)) + cantEntrega) Then
                Mensaje("No puede entregar mas de lo que vendió...Verifique!!!")
                cantPendiente = CDec(detEntrega.Rows(Linea - 1)("Pendientes"))
                cantEntrega = 0
                cantEntregada = CDec(detEntrega.Rows(Linea - 1)("CantidadEntregada"))
                TxtMoneda13.Focus()
            Else
                ' A zero entry leaves the row's CantidadAEntregar unchanged.
                If cantEntrega > 0 Then
                    detEntrega.Rows(Linea - 1)("CantidadAEntregar") = cantEntrega
                End If

            End If

        End If
        dr.Close()
    End Sub

    ''' <summary>
    ''' Hides the deletion controls and clears TextBox34. Until a line is picked again, Borrar2
    ''' refuses to act.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        GroupBox3.Visible = True
        RadioButton1.Visible = False
        PictureBox3.Visible = False
        Panel2.Visible = False
        TextBox34.Text = ""
    End Sub


    ''' <summary>
    ''' Looks up the driver for the code in TextBox32.Tag and binds its code, number and description
    ''' to TextBox33 and Label54. The bindings are cleared again before returning, so no link to
    ''' DsMover remains between calls.
    ''' </summary>
    Private Sub AsignarChofer()
        TextBox33.DataBindings.Clear()
        Label54.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentEntregaMercaderia.BuscaChofer(TextBox32.Tag, EmpCodigo)
        TextBox33.DataBindings.Add(New Binding("Tag", DsMover, "table.CODCHOFER"))
        TextBox33.DataBindings.Add(New Binding("Text", DsMover, "table.NUMCHOFER"))
        Label54.DataBindings.Add(New Binding("Text", DsMover, "table.DESCHOFER"))
        TextBox33.DataBindings.Clear()
        Label54.DataBindings.Clear()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' This rule applies only while saving is enabled: any text in TextBox38 disables the fill-all
    ''' checkbox, and an empty box enables it again.
    ''' </summary>
    Private Sub TextBox38_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox38.TextChanged
        If Me.cmdGrabar.Enabled = True Then
            If TextBox38.Text.Trim <> "" Then
                CheckBox1.Enabled = False
            Else
                CheckBox1.Enabled = True
            End If
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
    End Sub


    Private Sub TextBox41_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox41.TextChanged

    End Sub

    ''' <summary>
    ''' Fills TextBox42 with TextBox41 divided by 11. A whole amount is rounded to 0 decimals and
    ''' any other amount to 2. Example: 11000 gives 1000, and 100,5 gives 9,14. Empty or non-numeric
    ''' input leaves TextBox42 unchanged.
    ''' </summary>
    Private Sub TextBox41_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox41.Validated
        If Me.cmdGrabar.Enabled = True Then
            'Calculo del iva
            If TextBox41.Text = "" Then
                Exit Sub
            End If
            If Not IsNumeric(TextBox41.Text) Then Exit Sub

            ' Converting to Int32 and back equals the original only for whole numbers. A value
            ' outside the Int32 range makes the conversion throw.
            If (CDec(Convert.ToInt32(CDec(TextBox41.Text)))) = CDec(TextBox41.Text) Then
                TextBox42.Text = Math.Round(CDec(CDec(TextBox41.Text) / CDec(11)), 0)
            Else
                TextBox42.Text = Math.Round(CDec(CDec(TextBox41.Text) / CDec(11)), 2)
            End If
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)


    End Sub

    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox37_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox37.TextChanged

    End Sub

    Private Sub Label59_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label59.Click

    End Sub

    Private Sub TxtMoneda13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda13.TextChanged

    End Sub


    Private Sub TextBox42_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox42.TextChanged

    End Sub

    ''' <summary>
    ''' Allows digits, the comma, backspace, Enter and space, and swallows any other key by setting
    ''' Handled. Enter moves focus to CheckBox1.
    ''' </summary>
    Private Sub TextBox42_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox42.KeyPress
        Dim KeyAscii2 As Short = Asc(e.KeyChar)
        Dim Legal2 As String
        Legal2 = "0123456789," & Chr(8) & Chr(13) & " "
        If InStr(Legal2, Chr(KeyAscii2)) = 0 Then
            KeyAscii2 = 0
        Else
            If KeyAscii2 = 13 Then
                CheckBox1.Focus()
            End If
        End If

        If KeyAscii2 = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox33_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox33.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox29_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox29.TextChanged

    End Sub

    Private Sub Label59_DockChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label59.DockChanged

    End Sub

    Private Sub TextBox39_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox39.TextChanged

    End Sub

    ''' <summary>
    ''' Same filter as the other numeric boxes, but without the comma, so only whole numbers can be
    ''' typed. Enter moves to TextBox40.
    ''' </summary>
    Private Sub TextBox39_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox39.KeyPress
        Dim KeyAscii2 As Short = Asc(e.KeyChar)
        Dim Legal2 As String
        Legal2 = "0123456789" & Chr(8) & Chr(13) & " "
        If InStr(Legal2, Chr(KeyAscii2)) = 0 Then
            KeyAscii2 = 0
        Else
            If KeyAscii2 = 13 Then
                TextBox40.Focus()
            End If
        End If

        If KeyAscii2 = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox39_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox39.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox40.Focus()

            Case Keys.Down
                TextBox38.Focus()

        End Select
    End Sub

    Private Sub TextBox40_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox40.TextChanged

    End Sub

    ''' <summary>
    ''' On Enter, the kilometre value must be neither empty nor "0". PanelFE opens only when
    ''' Validar_Tabla returns 1 for the PC table with this branch and this machine's IP, and the
    ''' user has access to the electronic remission data module. Otherwise focus stays where it is.
    ''' </summary>
    Private Sub TextBox40_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox40.KeyPress
        Dim KeyAscii2 As Short = Asc(e.KeyChar)
        Dim Legal2 As String
        Legal2 = "0123456789," & Chr(8) & Chr(13) & " "
        If InStr(Legal2, Chr(KeyAscii2)) = 0 Then
            KeyAscii2 = 0
        Else
            If KeyAscii2 = 13 Then
                If TextBox40.Text.Trim <> "" And TextBox40.Text.Trim <> "0" Then
                    If sentFuncion.Validar_Tabla("ELECTRONICO", "PC", "CODSUCURSAL = " & SucCodigo & " AND [IP]", IpMaquina, EmpCodigo, True) = 1 Then
                        Principal.ModuloCodigo = "Datos de Remision Electronica"
                        If sentFuncion.Entrar_OpciondeMenu(Usucodigo, Principal.ModuloCodigo, Principal.EmpCodigo, Principal.NumSistemas) <> 0 Then
                            PanelFE.BringToFront()
                            PanelFE.Visible = True
                            TxtResponsablecosto.Focus()
                        End If
                    End If
                Else
                    Mensaje("Kilometros no puede estar vacio")
                    TextBox40.Focus()
                    Exit Sub
                End If
            End If
        End If

        If KeyAscii2 = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up goes to TextBox37 and Down goes to CheckBox1. The arrow key still reaches the text box,
    ''' because Handled is not set here.
    ''' </summary>
    Private Sub TextBox40_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox40.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox37.Focus()
            Case Keys.Down
                CheckBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Decimal input filter for the amount box. Enter moves to TextBox42, where the Validated
    ''' handler has already placed the amount divided by 11.
    ''' </summary>
    Private Sub TextBox41_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox41.KeyPress
        Dim KeyAscii2 As Short = Asc(e.KeyChar)
        Dim Legal2 As String
        Legal2 = "0123456789," & Chr(8) & Chr(13) & " "
        If InStr(Legal2, Chr(KeyAscii2)) = 0 Then
            KeyAscii2 = 0
        Else
            If KeyAscii2 = 13 Then
                TextBox42.Focus()
            End If
        End If

        If KeyAscii2 = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox41_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox41.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox40.Focus()
            Case Keys.Down
                TextBox42.Focus()
        End Select
    End Sub

    Private Sub TextBox38_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox38.Disposed

    End Sub

    ''' <summary>
    ''' Unlike the other KeyDown handlers, this one sets Handled, so the arrow key is not also
    ''' processed by TextBox42.
    ''' </summary>
    Private Sub TextBox42_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox42.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox37.Focus() : e.Handled = True
            Case Keys.Down
                CheckBox1.Focus() : e.Handled = True
        End Select
    End Sub

    Private Sub TextBox41_ModifiedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox41.ModifiedChanged

    End Sub

    Private Sub TextBox32_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox32.TextChanged

    End Sub

    Private Sub TextBox39_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox39.Validated

    End Sub

    ''' <summary>
    ''' The empty-kilometre warning is given only while saving is enabled. Focus returns to the box,
    ''' but validation is not cancelled.
    ''' </summary>
    Private Sub TextBox40_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox40.Validated
        If Me.cmdGrabar.Enabled = True Then
            If TextBox40.Text.Trim = "" Then
                Mensaje("Debe ingresar el km a recorrer")
                TextBox40.Focus()
            End If
        End If
    End Sub


    Private Sub TextBox40_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox40.Validating

    End Sub

    Private Sub cmb_motivoemision_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_motivoemision.SelectedIndexChanged

    End Sub

    Private Sub TextBox41_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox41.KeyUp

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub TextBox42_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox42.Validated
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    ''' <summary>
    ''' All four checks are evaluated, because Or does not short-circuit. Any missing responsible,
    ''' cost, negotiation-condition or emission-reason value keeps PanelFE in front. When all are
    ''' present, the panel is hidden and focus goes to cmdGrabar.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        If CBool(TxtResponsableremision.Tag = 0 Or TxtResponsablecosto.Tag = 0 Or TxtCondicionnegociacion.Tag = 0 Or cmb_motivoemision.SelectedValue = 0) Then
            Mensaje("Verifique los datos de la remision")
            PanelFE.BringToFront()
            PanelFE.Visible = True
            TxtResponsablecosto.Focus()

            Exit Sub
        End If
        PanelFE.SendToBack()
        PanelFE.Visible = False
        Me.cmdGrabar.Focus()
    End Sub

    Private Sub TxtResponsablecosto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtResponsablecosto.TextChanged

    End Sub

    ''' <summary>
    ''' The two Validated handlers are called directly, with Nothing for both arguments, before
    ''' TextBox35.Tag and TextBox29.Tag are read. A voucher type for which Validar_Tabla returns 1
    ''' takes the electronic remission path; any other type is printed by ImprimirComprobante.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        TextBox35_Validated(Nothing, Nothing)
        TextBox29_Validated(Nothing, Nothing)
        If sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo, True) = 1 Then
            ImpRemElectronico(TextBox29.Tag, venta, transf)
        Else
            Call ImprimirComprobante(TextBox29.Tag)
        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TxtResponsableremision_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtResponsableremision.TextChanged

    End Sub

    Private Sub TextBox30_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox30.TextChanged

    End Sub

    Private Sub TextBox35_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox35.TextChanged

    End Sub

    Private Sub TxtCondicionnegociacion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCondicionnegociacion.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    ''' <summary>
    ''' Removes the selected detail line through EliminarDetalle.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

        EliminarDetalle()

    End Sub

    ''' <summary>
    ''' Opens the electronic document data only for voucher types flagged by Validar_Tabla. For a
    ''' sale, the remission code comes from the scalar SQL function, using TextBox29's text (quotes
    ''' doubled) and TextBox4.Tag. For a transfer, TextBox29.Tag is used directly. When both venta
    ''' and transf are 0, nothing opens.
    ''' </summary>
    Private Sub lblDatoComprobanteDE_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblDatoComprobanteDE.LinkClicked
        If sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo, True) = 1 Then
            If venta <> 0 Then
                Dim frm As New FacturacionElectronica.DatosComprobanteDE(Val(sentFuncion.ExecuteScalar("SELECT DBO.[FN_TRAERCODIGOREMISION] ('" & Replace(TextBox29.Text.Trim, "'", "''") & "'," & TextBox4.Tag & ") ")), FacturacionElectronica.NotaRemisionDE.getDatosTabla(True), CInt(Principal.UsuCodigo), Principal.EmpCodigo, Principal.NumSistemas)
                frm.ShowDialog() : frm.Dispose()
            ElseIf transf <> 0 Then
                Dim frm As New FacturacionElectronica.DatosComprobanteDE(TextBox29.Tag, FacturacionElectronica.NotaRemisionDE.getDatosTabla(False), CInt(Principal.UsuCodigo), Principal.EmpCodigo, Principal.NumSistemas)
                frm.ShowDialog() : frm.Dispose()
            End If
        End If
    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub Label64_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label64.Click

    End Sub

    Private Sub Label66_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label66.Click

    End Sub

    Private Sub Label62_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label62.Click

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
End Namespace
