' Finds clients who had sales inside a date range but no sales or returns after its end,
' optionally narrowed by machine status and a client-number range, and either shows them in a
' report or, after confirmation, hands them to a deletion routine together with their movements.
' Both buttons follow the same order: Validaciones, then ArmarCondicion fills the shared Condicion
' field, then the report or Procesar reads it. The key handlers give a circular focus order over
' the date and client fields, and '*' opens help or a client lookup.
Imports SentClientes

Namespace Stock
Partial Public Class frmEliminarClientes
    ''' <summary>
    ''' SQL filter text without the WHERE keyword, written against the alias CL; rebuilt by
    ''' ArmarCondicion and read by both the report and Procesar.
    ''' </summary>
    Dim Condicion As String
    Private Sub frmEliminarClientes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call limpiar()
    End Sub

    Private Sub cmdReporte_Click(sender As Object, e As EventArgs) Handles cmdReporte.Click
        Call Reporte
    End Sub
    Private Sub ArmarCondicion()
        ' Starting empty on every call keeps repeated clicks from appending the same clauses
        ' twice.
        Condicion = ""


        ' A client qualifies when it has at least one sale within the inclusive BETWEEN range, no
        ' sale after the end date, and no return after the end date. With a year-long range, a
        ' client whose last sale falls inside it qualifies, while one who also bought after the
        ' end date does not.
        Condicion += " EXISTS ( " & vbNewLine & _
                    "SELECT 1 FROM VENTAS VEN WHERE VEN.CODCLIENTE = CL.CODCLIENTE  " & vbNewLine & _
                "And FECHAVENTA BETWEEN '" & txtDesdeFecha.FechaCadena & "' AND '" & txtHastaFecha.FechaCadena & "' " & vbNewLine & _
                    ")" & vbNewLine & _
                "AND NOT EXISTS (" & vbNewLine & _
                    "SELECT 1 FROM VENTAS VEN WHERE VEN.CODCLIENTE = CL.CODCLIENTE  " & vbNewLine & _
                "And FECHAVENTA > '" & txtHastaFecha.FechaCadena & "' " & vbNewLine & _
                    ")" & vbNewLine & _
                "AND NOT EXISTS (" & vbNewLine & _
                    "SELECT 1 FROM DEVOLUCION D WHERE D.CODCLIENTE=CL.CODCLIENTE  " & vbNewLine & _
                "And FECHADEVOLUCION > '" & txtHastaFecha.FechaCadena & "' " & vbNewLine & _
                    ")"


        ' True when the client has at least one MAQUINACLIENTE row whose CODESTADO is not 3.
        Dim SubCond As String = " EXISTS (SELECT 1 FROM MAQUINACLIENTE MA WHERE MA.CODCLIENTE = CL.CODCLIENTE AND MA.CODESTADO NOT IN (3)) "

        ' rbSinMovimientos adds no machine test, rbSinMovimientosConMaquinas requires SubCond, and
        ' any other choice requires that SubCond be false.
        If Not rbSinMovimientos.Checked Then
            If rbSinMovimientosConMaquinas.Checked Then
                Condicion += " AND " & SubCond
            Else
                Condicion += " AND NOT " & SubCond
            End If
        End If

        ' Both bounds give a BETWEEN, a single bound gives an open-ended comparison, and two empty
        ' fields add no client filter; single quotes are doubled before being spliced in.
        If txtDesdeCliente.Text.Trim <> "" And txtHastaCliente.Text.Trim <> "" Then
            Condicion += " AND CL.NUMCLIENTE BETWEEN '" & txtDesdeCliente.Text.Trim.Replace("'", "''") & "' AND '" & txtHastaCliente.Text.Trim.Replace("'", "''") & "' "
        ElseIf txtDesdeCliente.Text.Trim <> "" And txtHastaCliente.Text.Trim = "" Then
            Condicion += " AND CL.NUMCLIENTE >= '" & txtDesdeCliente.Text.Trim.Replace("'", "''") & "' "
        ElseIf txtHastaCliente.Text.Trim <> "" And txtDesdeCliente.Text.Trim = "" Then
            Condicion += " AND CL.NUMCLIENTE <= '" & txtHastaCliente.Text.Trim.Replace("'", "''") & "' "
        End If


    End Sub


    ''' <summary>
    ''' Returns True only when both dates are filled and the end is not earlier than the start.
    ''' Equal dates pass. Each failure shows a message, focuses the offending field and leaves
    ''' through Exit Function, so the result is the Boolean default False.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If txtDesdeFecha.FechaCadena = "" Then
            Call Mensaje("Ingrese Fecha")
            txtDesdeFecha.Focus()
            Exit Function
        End If
        If txtHastaFecha.FechaCadena = "" Then
            Call Mensaje("Ingrese Fecha")
            txtHastaFecha.Focus()
            Exit Function
        End If

        If txtDesdeFecha.FechaCadena <> "" And txtHastaFecha.FechaCadena <> "" Then
            If txtHastaFecha.FechaDate < txtDesdeFecha.FechaDate Then
                Call Mensaje("La fecha debe ser mayor")
                txtHastaFecha.Focus()
                Exit Function
            End If
        End If

        Return True
    End Function
    Private Sub infRangoClienteSinMovimiento()
        Ver = New VerInformes
        Dim Rep As New Reportes.infRangoClienteSinMovimientoNuevo

        ' The report is fed the same Condicion that Procesar uses, with the dates passed as their
        ' entered text.
        Rep.SetDataSource(informe.infRangoClienteSinMovimiento("", "", "", "", "", "", "", "", txtDesdeFecha.Text, txtHastaFecha.Text, Condicion, "NUMCLIENTE"))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = Rep
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' ArmarCondicion must run after validation and before the report; otherwise the report would
    ''' use an empty filter or the one from an earlier click.
    ''' </summary>
    Sub Reporte()
        If Validaciones() Then
            Call ArmarCondicion()
            Call infRangoClienteSinMovimiento()
        End If
    End Sub

    Private Sub cmdProcesar_Click(sender As Object, e As EventArgs) Handles cmdProcesar.Click
        If Validaciones() Then
            Call ArmarCondicion()
            Call Procesar()
        End If
    End Sub
    Sub Procesar()
        Dim Obj As New Clientes
        ' The CL alias is required because every subquery in Condicion correlates on
        ' CL.CODCLIENTE.
        Dim dt As DataTable = funcion.TraerDataTable("SELECT CODCLIENTE FROM CLIENTES CL WHERE " & Condicion)

        ' With zero matching clients only a message is shown and nothing is deleted.
        If dt.Rows.Count > 0 Then

            If MsgBox("¿Está seguro de que desea eliminar " & dt.Rows.Count & " clientes junto con los movimientos de los mismos?", vbYesNo + vbQuestion) = MsgBoxResult.Yes Then
                ' The bar's maximum is set to the client count before the bar is passed to the
                ' deletion call.
                ProgressBar1.Maximum = dt.Rows.Count
                ' Disabling the button for the duration of the call keeps a second run from
                ' starting; it is re-enabled only after the call returns.
                cmdProcesar.Enabled = False
                Call Obj.EliminarClientesSinMovimientosEnCascada(dt,
                                                                     EmpCodigo, UsuCodigo, txtDesdeFecha.Text, txtHastaFecha.Text, ProgressBar1)
                MsgBox("Proceso Finalizado", vbInformation)
                cmdProcesar.Enabled = True
            End If
        Else
            Call Mensaje("No hay clientes para eliminar en el rango bajo esa condición")


        End If

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call limpiar()
    End Sub
    ''' <summary>
    ''' Resets the dates to a fixed full-year range, preselects the filter requiring machines, and
    ''' clears both client numbers and their name labels.
    ''' </summary>
    Sub limpiar()
        txtDesdeFecha.Text = "01/01/2017"
        txtHastaFecha.Text = "31/12/2017"
        ProgressBar1.Visible = False
        ProgressBar1.Value = 0
        rbSinMovimientosConMaquinas.Checked = True
        txtDesdeCliente.Text = ""
        txtHastaCliente.Text = ""
        lblDesdeCliente.Text = ""
        lblHastaCliente.Text = ""
    End Sub
    ''' <summary>
    ''' Enter moves focus to the end date; '*' shows the field's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesdeFecha.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            txtHastaFecha.Focus()
        End If
        If keyAscii = 42 Then
            Call Mensaje(txtDesdeFecha.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the first client field; '*' shows the end date's Mensaje text.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHastaFecha.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            txtDesdeCliente.Focus()
        End If
        If keyAscii = 42 Then
            Call Mensaje(txtHastaFecha.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the upper client bound; '*' opens the client lookup. The fields are filled
    ''' only when Campo_clave_tablas is not "0". Setting Handled keeps the key from being typed into
    ''' the box.
    ''' </summary>
    Private Sub txtDesdeCliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesdeCliente.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            txtHastaCliente.Focus()
            e.Handled = True
        End If

        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("CLIENTES CL", "RTRIM(NOMBRE) + ' ' + RTRIM(APELLIDO)", "CODCLIENTE", "NUMCLIENTE", "Buscador de Clientes", , , , "RUC",
                                   "Ruc", "NUMCEDULA", "Cédula", , , , )
            If Campo_clave_tablas <> "0" Then
                txtDesdeCliente.Text = Campo_numero_tablas
                lblDesdeCliente.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as the lower bound, except that Enter jumps to the report button.
    ''' </summary>
    Private Sub txtHastaClienteCliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHastaCliente.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            cmdReporte.Focus()
            e.Handled = True
        End If

        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("CLIENTES CL", "RTRIM(NOMBRE) + ' ' + RTRIM(APELLIDO)", "CODCLIENTE", "NUMCLIENTE", "Buscador de Clientes", , , , "RUC",
                                   "Ruc", "NUMCEDULA", "Cédula", , , , )
            If Campo_clave_tablas <> "0" Then
                txtHastaCliente.Text = Campo_numero_tablas
                lblHastaCliente.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Both arrow keys move from the start date to the end date.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesdeFecha.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtHastaFecha.Focus()
                e.Handled = True
            Case Keys.Down
                txtHastaFecha.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Up goes to the upper client field and Down goes back to the start date, closing the focus
    ''' cycle.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHastaFecha.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                txtHastaCliente.Focus()
                e.Handled = True
            Case Keys.Down
                txtDesdeFecha.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Up returns to the end date and Down moves to the upper client field.
    ''' </summary>
    Private Sub txtDesdeCliente_keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesdeCliente.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtHastaFecha.Focus()
                e.Handled = True
            Case Keys.Down
                txtHastaCliente.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down wraps around to the start date.
    ''' </summary>
    Private Sub txtHastaCliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHastaCliente.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtDesdeCliente.Focus()
                e.Handled = True
            Case Keys.Down
                txtDesdeFecha.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' On leaving the field, the lookup is checked against CLIENTES for the current EmpCodigo and
    ''' fills the name label. Whatever text the validation returns is passed to Mensaje.
    ''' </summary>
    Private Sub txtDesdeCliente_Validated(sender As Object, e As EventArgs) Handles txtDesdeCliente.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdReporte, txtDesdeCliente, Me.lblDesdeCliente, "CODCLIENTE",
                                                                  "CLIENTES", "RTRIM(NOMBRE)+ ' ' +RTRIM(APELLIDO)", "NUMCLIENTE", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Same check as for the lower bound, applied to the upper client field and its label.
    ''' </summary>
    Private Sub txtHastaCliente_Validated(sender As Object, e As EventArgs) Handles txtHastaCliente.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdReporte, txtHastaCliente, Me.lblHastaCliente, "CODCLIENTE",
                                                                  "CLIENTES", "RTRIM(NOMBRE)+ ' ' +RTRIM(APELLIDO)", "NUMCLIENTE", EmpCodigo))
    End Sub
End Class
End Namespace
