' Gathers filters for a report of pending transfer orders: origin branch, destination branch,
' order number and date ranges. On load it wires events, clears the fields and sets keyboard
' navigation. In any branch box an asterisk opens a lookup whose result fills the box, its label
' and its Tag. The Mostrar button runs Validaciones, then ArmarCondicion, then Mostrar. That order
' matters because Mostrar reads the Condicion field that ArmarCondicion has just rebuilt. Option
' Compare Text makes this file's string comparisons, such as the "0" checks in Validaciones,
' case-insensitive.
Option Compare Text
Namespace stock
Partial Public Class ControlPendienteOrdenTransferencia
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub
    ''' <summary>
    ''' Empties every range box and branch label, but sets both dates to today, so an untouched form
    ''' asks for the current day only.
    ''' </summary>
    Public Sub Limpiar()

        Me.txtDesdeSucursal.Text = ""
        Me.lblDesdeSucursal.Text = ""
        Me.txtHastaSucursal.Text = ""
        Me.lblHastaSucursal.Text = ""
        Me.txtDesdeSucursalDestino.Text = ""
        Me.lblDesdeSucursalDestino.Text = ""
        Me.txtHastaSucursalDestino.Text = ""
        Me.lblHastaSucursalDestino.Text = ""
        Me.txtDesdeOrden.Text = ""
        Me.txtHastaOrden.Text = ""
        ' The date box is reset before being given today's short date, so no earlier text is left
        ' behind.
        Me.txtDesdeFecha.ResetText()
        Me.txtDesdeFecha.Text = Now.ToShortDateString
        Me.txtHastaFecha.ResetText()
        Me.txtHastaFecha.Text = Now.ToShortDateString

    End Sub
    ''' <summary>
    ''' Asterisk (ASCII 42) opens the shared branch lookup; any other key is left to the normal
    ''' handlers.
    ''' </summary>
    Public Sub txtDesdeSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesdeSucursal.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            ' Buscar_Tabla reports its outcome through MdBuscador's Campo_* fields, read right
            ' after it returns.
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", "CODSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key that Val reads as 0 (including non-numeric text) means nothing was picked. The
            ' box and label are then cleared and Tag set to 0.
            If Val(MdBuscador.Campo_clave_tablas) <> 0 Then
                txtDesdeSucursal.Text = MdBuscador.Campo_numero_tablas
                lblDesdeSucursal.Text = MdBuscador.Campo_descripcion_tablas
                txtDesdeSucursal.Tag = MdBuscador.Campo_clave_tablas
            Else
                txtDesdeSucursal.Text = ""
                lblDesdeSucursal.Text = ""
                txtDesdeSucursal.Tag = 0
            End If
        End If

    End Sub
    ''' <summary>
    ''' After the user leaves the box, the typed code is handed to the shared helper along with the
    ''' SUCURSAL column names, cmdMostrar and the company code EmpCodigo.
    ''' </summary>
    Private Sub txtDesdeSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesdeSucursal.Validated
        Call sentFunction.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.txtDesdeSucursal, Me.lblDesdeSucursal, "CODSUCURSAL", "SUCURSAL", _
                "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo)

    End Sub
    ''' <summary>
    ''' Same lookup flow as the origin "from" branch, applied to the "to" box and its label.
    ''' </summary>
    Public Sub txtHastaSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHastaSucursal.KeyPress


        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", "CODSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Val(MdBuscador.Campo_clave_tablas) <> 0 Then
                txtHastaSucursal.Text = MdBuscador.Campo_numero_tablas
                lblHastaSucursal.Text = MdBuscador.Campo_descripcion_tablas
                txtHastaSucursal.Tag = MdBuscador.Campo_clave_tablas
            Else
                txtHastaSucursal.Text = ""
                lblHastaSucursal.Text = ""
                txtHastaSucursal.Tag = 0
            End If
        End If

    End Sub

    Private Sub txtHastaSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHastaSucursal.Validated
        Call sentFunction.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.txtHastaSucursal, Me.lblHastaSucursal, "CODSUCURSAL", "SUCURSAL", _
                "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo)

    End Sub

    ''' <summary>
    ''' Same lookup flow, for the lower bound of the destination branch range.
    ''' </summary>
    Public Sub txtDesdeSucursalDestino_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesdeSucursalDestino.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", "CODSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Val(MdBuscador.Campo_clave_tablas) <> 0 Then
                Me.txtDesdeSucursalDestino.Text = MdBuscador.Campo_numero_tablas
                Me.lblDesdeSucursalDestino.Text = MdBuscador.Campo_descripcion_tablas
                Me.txtDesdeSucursalDestino.Tag = MdBuscador.Campo_clave_tablas
            Else
                Me.txtDesdeSucursalDestino.Text = ""
                Me.lblDesdeSucursalDestino.Text = ""
                Me.txtDesdeSucursalDestino.Tag = 0
            End If
        End If

    End Sub

    Private Sub txtDesdeSucursalDestino_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesdeSucursalDestino.Validated
        Call sentFunction.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.txtDesdeSucursalDestino, Me.lblDesdeSucursalDestino, "CODSUCURSAL", "SUCURSAL", _
               "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo)

    End Sub

    ''' <summary>
    ''' Same lookup flow, for the upper bound of the destination branch range.
    ''' </summary>
    Public Sub txtHastaSucursalDestino_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHastaSucursalDestino.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", "CODSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Val(MdBuscador.Campo_clave_tablas) <> 0 Then
                Me.txtHastaSucursalDestino.Text = MdBuscador.Campo_numero_tablas
                Me.lblHastaSucursalDestino.Text = MdBuscador.Campo_descripcion_tablas
                Me.txtHastaSucursalDestino.Tag = MdBuscador.Campo_clave_tablas
            Else
                Me.txtHastaSucursalDestino.Text = ""
                Me.lblHastaSucursalDestino.Text = ""
                Me.txtHastaSucursalDestino.Tag = 0
            End If
        End If


    End Sub

    Private Sub txtHastaSucursalDestino_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHastaSucursalDestino.Validated
        Call sentFunction.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.txtHastaSucursalDestino, Me.lblHastaSucursalDestino, "CODSUCURSAL", "SUCURSAL", _
               "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo)

    End Sub
    ''' <summary>
    ''' Enter advances through the fields in screen order and ends on cmdMostrar. Because of that,
    ''' reordering or adding a field means updating both chains.
    ''' </summary>
    Public Sub SetKeyPressKeyDown()
        'EnterKeyPress
        Call sentFunction.SetEnterKeyPress(Me.txtDesdeSucursal, Me.txtHastaSucursal)
        Call sentFunction.SetEnterKeyPress(Me.txtHastaSucursal, Me.txtDesdeSucursalDestino)
        Call sentFunction.SetEnterKeyPress(Me.txtDesdeSucursalDestino, Me.txtHastaSucursalDestino)
        Call sentFunction.SetEnterKeyPress(Me.txtHastaSucursalDestino, Me.txtDesdeOrden)
        Call sentFunction.SetEnterKeyPress(Me.txtDesdeOrden, Me.txtHastaOrden)
        Call sentFunction.SetEnterKeyPress(Me.txtHastaOrden, Me.txtDesdeFecha)
        Call sentFunction.SetEnterKeyPress(Me.txtDesdeFecha, Me.txtHastaFecha)
        Call sentFunction.SetEnterKeyPress(Me.txtHastaFecha, Me.cmdMostrar)

        'Teclas de direccion
        Call sentFunction.SetKeyDown(Me.txtDesdeSucursal, Me.txtHastaSucursal, Me.txtHastaFecha)
        Call sentFunction.SetKeyDown(Me.txtHastaSucursal, Me.txtDesdeSucursalDestino, Me.txtDesdeSucursal)
        Call sentFunction.SetKeyDown(Me.txtDesdeSucursalDestino, Me.txtHastaSucursalDestino, Me.txtHastaSucursal)
        Call sentFunction.SetKeyDown(Me.txtHastaSucursalDestino, Me.txtDesdeOrden, Me.txtDesdeSucursalDestino)
        Call sentFunction.SetKeyDown(Me.txtDesdeOrden, Me.txtHastaOrden, Me.txtHastaSucursalDestino)
        Call sentFunction.SetKeyDown(Me.txtHastaOrden, Me.txtDesdeFecha, Me.txtDesdeOrden)
        Call sentFunction.SetKeyDown(Me.txtDesdeFecha, Me.txtHastaFecha, Me.txtHastaOrden)
        Call sentFunction.SetKeyDown(Me.txtHastaFecha, Me.txtDesdeSucursal, Me.txtDesdeFecha)

    End Sub

    ''' <summary>
    ''' Events are assigned before Limpiar fills the boxes, and navigation is set last.
    ''' </summary>
    Private Sub ControlPendienteOrdenTransferencia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Limpiar()
        Call Me.SetKeyPressKeyDown()
    End Sub

    ''' <summary>
    ''' Branch filters reach the data method as label descriptions, while orders and dates go in as
    ''' raw text. Condicion, the company code and description, and the application path are passed
    ''' too.
    ''' </summary>
    Public Sub Mostrar()
        Dim f As New VerInformes
        Dim Infclientes As New infPendienteOrdenTransferencia
        Dim odatos As New SentInformes.Informes
        Infclientes.SetDataSource(odatos.infOrdenTransferenciaPendiente(Me.lblDesdeSucursal.Text, _
                          Me.lblHastaSucursal.Text, Me.lblDesdeSucursalDestino.Text, _
                          Me.lblHastaSucursalDestino.Text, _
                          Me.txtDesdeOrden.Text, Me.txtHastaOrden.Text, Me.txtDesdeFecha.Text, Me.txtHastaFecha.Text, Me.Condicion, EmpCodigo, New Funcion.Sistema().AppPath(False), EmpDescripcion))
        ' The viewer is shown without its group tree and opened non-modally, so each click can
        ' open another report window.
        f.MyCrystalReportViewer1.ReportSource = Infclientes
        f.MyCrystalReportViewer1.DisplayGroupTree = False
        f.Show()

    End Sub

    ''' <summary>
    ''' Built by ArmarCondicion and read by Mostrar; it stays "" when no range box has text.
    ''' </summary>
    Dim Condicion As String = ""
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            Call ArmarCondicion()
            Call Mostrar()
        End If


    End Sub
    ''' <summary>
    ''' For each pair of boxes the clause depends on which ends are filled. Both ends give BETWEEN,
    ''' only the "from" box gives &gt;=, only the "to" box gives &lt;=, and neither adds nothing.
    ''' Example: origin from "3" with an empty "to" yields " AND S.NUMSUCURSAL &gt;=  '3' ". Every
    ''' clause starts with " AND " so it can be appended to a query's existing conditions.
    ''' </summary>
    Public Sub ArmarCondicion()
        Condicion = ""
        If Me.txtDesdeSucursal.TextLength > 0 And Me.txtHastaSucursal.TextLength > 0 Then
            ' Values are trimmed and single quotes are doubled before being placed inside quoted
            ' literals. S is the origin branch alias.
            Condicion += " AND S.NUMSUCURSAL BETWEEN '" & Me.txtDesdeSucursal.Text.Trim.Replace("'", "''") & "' AND '" _
               & Me.txtHastaSucursal.Text.Trim.Replace("'", "''") & "'"
        ElseIf Me.txtDesdeSucursal.TextLength > 0 And Me.txtHastaSucursal.TextLength = 0 Then
            Condicion += " AND S.NUMSUCURSAL >=  '" & Me.txtDesdeSucursal.Text.Trim.Replace("'", "''") & "' "
        ElseIf Me.txtDesdeSucursal.TextLength = 0 And Me.txtHastaSucursal.TextLength > 0 Then
            Condicion += " AND S.NUMSUCURSAL <=  '" & Me.txtHastaSucursal.Text.Trim.Replace("'", "''") & "' "
        End If


        ' SD is the destination branch alias; the same four-way rule applies.
        If Me.txtDesdeSucursalDestino.TextLength > 0 And Me.txtHastaSucursalDestino.TextLength > 0 Then
            Condicion += " AND SD.NUMSUCURSAL BETWEEN '" & Me.txtDesdeSucursalDestino.Text.Trim.Replace("'", "''") & "' AND '" _
                         & Me.txtHastaSucursalDestino.Text.Trim.Replace("'", "''") & "'"
        ElseIf Me.txtDesdeSucursalDestino.TextLength > 0 And Me.txtHastaSucursalDestino.TextLength = 0 Then
            Condicion += " AND SD.NUMSUCURSAL >=  '" & Me.txtDesdeSucursalDestino.Text.Trim.Replace("'", "''") & "' "
        ElseIf Me.txtDesdeSucursalDestino.TextLength = 0 And Me.txtHastaSucursalDestino.TextLength > 0 Then
            Condicion += " AND SD.NUMSUCURSAL <=  '" & Me.txtHastaSucursalDestino.Text.Trim.Replace("'", "''") & "' "
        End If

        ' Order numbers are compared as quoted literals, exactly like the branch numbers.
        If Me.txtDesdeOrden.TextLength > 0 And Me.txtHastaOrden.TextLength > 0 Then
            Condicion += " AND OT.NUMORDEN BETWEEN '" & Me.txtDesdeOrden.Text.Trim.Replace("'", "''") & "' AND '" _
                & Me.txtHastaOrden.Text.Trim.Replace("'", "''") & "'"
        ElseIf Me.txtDesdeOrden.TextLength > 0 And Me.txtHastaOrden.TextLength = 0 Then
            Condicion += " AND OT.NUMORDEN >=  '" & Me.txtDesdeOrden.Text.Trim.Replace("'", "''") & "' "
        ElseIf Me.txtDesdeOrden.TextLength = 0 And Me.txtHastaOrden.TextLength > 0 Then
            Condicion += " AND OT.NUMORDEN <=  '" & Me.txtHastaOrden.Text.Trim.Replace("'", "''") & "' "
        End If


        ' Dates go into the clause as the text shown in the boxes, by default today's short date
        ' from Limpiar.
        If Me.txtDesdeFecha.TextLength > 0 And Me.txtHastaFecha.TextLength > 0 Then
            Condicion += " AND OT.FECHA BETWEEN '" & Me.txtDesdeFecha.Text.Trim.Replace("'", "''") & "' AND '" _
                         & Me.txtHastaFecha.Text.Trim.Replace("'", "''") & "'"
        ElseIf Me.txtDesdeFecha.TextLength > 0 And Me.txtHastaFecha.TextLength = 0 Then
            Condicion += " AND OT.FECHA >=  '" & Me.txtDesdeFecha.Text.Trim.Replace("'", "''") & "' "
        ElseIf Me.txtDesdeFecha.TextLength = 0 And Me.txtHastaFecha.TextLength > 0 Then
            Condicion += " AND OT.FECHA <=  '" & Me.txtHastaFecha.Text.Trim.Replace("'", "''") & "' "
        End If

    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, after showing its message. Ranges
    ''' for origin branch, destination branch and order come first, then dates. Returning True is
    ''' what lets cmdMostrar_Click build the condition and open the report.
    ''' </summary>
    Public Function Validaciones() As Boolean

        ' The range helper returns "0" when the pair is acceptable and otherwise returns the
        ' message to show.
        Dim sError As String = sentFunction.validacion_rango_informe(Me.txtDesdeSucursal, Me.txtHastaSucursal)

        If sError <> "0" Then
            Mensaje(sError, Nothing)
            Return False
        End If

        sError = sentFunction.validacion_rango_informe(Me.txtDesdeSucursalDestino, Me.txtHastaSucursalDestino)

        If sError <> "0" Then
            Mensaje(sError, Nothing)
            Return False
        End If

        sError = sentFunction.validacion_rango_informe(Me.txtDesdeOrden, Me.txtHastaOrden)

        If sError <> "0" Then
            Mensaje(sError, Nothing)
            Return False
        End If

        ' Dates are compared through FechaDate rather than text. For example, from 10/05 to 01/05
        ' is rejected and focus returns to the "from" date.
        If Me.txtDesdeFecha.FechaDate > Me.txtHastaFecha.FechaDate Then
            Mensaje("El desde no puede ser mayor al hasta, Verifique...", Nothing)
            Me.txtDesdeFecha.Focus()
            Return False
        End If

        Return True


    End Function


End Class
End Namespace
