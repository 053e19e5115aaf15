' Navigation, lookup, deletion, printing and keyboard handling for the ExtraMuro form. Every
' navigation step first lets VerificarDatos reload the list of record keys in dtCodigo when the
' shared CargarDatos flag is set. It then moves the BindingContext position on that list, and
' AsignarDataBinds fetches the header row for the current key into dtDescripcion, binds it to the
' controls and loads the detail. Buscar takes the key from a lookup and uses
' AsignarDataBindsBuscar instead, then sets CargarDatos so the next navigation reloads the key
' list. In the key handlers, Enter and the arrow keys move focus along a fixed field order, and
' '*' opens a lookup whose results come back through the shared Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas values, where "0" means nothing was chosen.
Namespace Stock
Partial Public Class ExtraMuro
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdGrabar As Button
    Friend WithEvents cmdNuevo As Button
    Friend WithEvents TextBox18 As TextBox
    Friend WithEvents TextBox35 As TextBox
    Friend WithEvents Label63 As Label
    Friend WithEvents TextBox44 As TextBox

    ''' <summary>
    ''' When 0, TextBox9_Validated enforces the 25-row limit on the detail table.
    ''' </summary>
    Private EstadoDetalle As Integer
    ''' <summary>
    ''' Key list that the navigation buttons move through; the current position selects the
    ''' CODEXTRAMURO that AsignarDataBinds loads.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Header data of the record being shown, refilled for each key by
    ''' SentExtrasMuros.DsRecorrerDescripcion.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Detail rows of the sheet; they are passed to SentExtrasMuros.Eliminar and counted against
    ''' the 25-row limit.
    ''' </summary>
    Private detAjustes As DataTable
    Private cantidad As Decimal
    ''' <summary>
    ''' Passed to both report queries together with the sheet number.
    ''' </summary>
    Dim Candecimales As Integer
    ''' <summary>
    ''' Set from SucCodigo whenever a branch number is entered in txtNumSucursal.
    ''' </summary>
    Private codSucursalPertenece As Long
    'VARIABLE CONTADORES

    Private Sub Eliminar()
        ' Textbox4.Tag holds the record key bound from dtCodigo, so a key of 0 means there is no
        ' record to delete.
        If Val(Textbox4.Tag) = 0 Then
            Exit Sub
        End If
        If MsgBox("¿Desea eliminar  la Planilla de ExtraMuro Nº" & Textbox4.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "ExtraMuro") = MsgBoxResult.Yes Then
            ' The delete call gets the key and branch from the Tags, the detail rows, the
            ' technician and doctor keys, the date and the user, plus the visible sheet number.
            If SentExtrasMuros.Eliminar(Val(Textbox4.Tag), Val(txtNumSucursal.Tag), detAjustes, EmpCodigo, TextBox3.Tag, Fecha1.FechaCadena, TextBox7.Tag, UsuCodigo, Textbox4.Text) Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                Limpiar()
                ' Setting CargarDatos before VerificarDatos makes it reload dtCodigo, so the
                ' deleted key no longer appears in navigation.
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If
        Me.cmdNuevo.Focus()
    End Sub

    Sub Primero()
        VerificarDatos()
        ' The four navigation methods differ only in how they set Position. The CurrencyManager
        ' clamps it to the list, so moving past either end keeps the same record: with 5 keys at
        ' position 4, Siguiente leaves it at 4.
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
        ' Returns the form to the header view (Panel1 and Panel3 hidden, GroupBox11 and Panel4
        ' shown), the same layout cmdCancelar_Click restores.
        Panel1.Visible = False
        Panel3.Visible = False
        GroupBox11.Visible = True
        Panel4.Visible = True
    End Sub

    Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
        Panel1.Visible = False
        Panel3.Visible = False
        GroupBox11.Visible = True
        Panel4.Visible = True
    End Sub

    Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
        Panel1.Visible = False
        Panel3.Visible = False
        GroupBox11.Visible = True
        Panel4.Visible = True
    End Sub

    Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
        Panel1.Visible = False
        Panel3.Visible = False
        GroupBox11.Visible = True
        Panel4.Visible = True
    End Sub

    Sub Buscar()
        ' Lookup over sheets joined with user and branch, listing branch, user and date (style
        ' 103, dd/mm/yyyy) by sheet number.
        Buscar_Tabla("EXTRAMURO E WITH(NOLOCK)  INNER JOIN USUARIO U WITH(NOLOCK) ON E.CODUSUARIO=U.CODUSUARIO INNER JOIN SUCURSAL S WITH(NOLOCK) ON E.CODSUCURSAL=S.CODSUCURSAL", " RTRIM(DESSUCURSAL)", "E.CODEXTRAMURO", "E.NUMEXTRAMURO", "Buscar Carga Diaría", " E.CODEMPRESA = ", "", "", " RTRIM(DESUSUARIO)", "Usuario", " CONVERT(VARCHAR(10), E.FECHAEXTRAMURO, 103) ", "Fecha Carga", " ", "", "", "", "")
        ' Campo_clave_tablas is "0" when the lookup was closed without a choice, and then the form
        ' is left as it was.
        If Not Campo_clave_tablas = "0" Then
            Textbox4.Tag = Campo_clave_tablas
            ' Textbox4.Text temporarily receives the key rather than the sheet number, because
            ' AsignarDataBindsBuscar reads it from Text and the NUMEXTRAMURO binding then replaces
            ' it.
            Textbox4.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(Textbox4.Text))
            ' Marks the key list for reload, so the next navigation step starts from a fresh
            ' dtCodigo.
            CargarDatos = True
        End If
    End Sub

    Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            ' When SucCodigoPertenece is not "NULL", the branch field is made read-only, which
            ' also disables its '*' lookup.
            If SucCodigoPertenece = "NULL" Then
                dtCodigo = SentExtrasMuros.DsRecorrerCodigo(EmpCodigo)
            Else
                dtCodigo = SentExtrasMuros.DsRecorrerCodigo(EmpCodigo)
                AsignarDataBinds()
                txtNumSucursal.ReadOnly = True
            End If
            dtCodigo = SentExtrasMuros.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' This binding must come first: it puts the current CODEXTRAMURO into Textbox4.Tag, and
        ' the next query uses that Tag to fetch the header row.
        Textbox4.DataBindings.Add(New Binding("Tag", dtCodigo, "CODEXTRAMURO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentExtrasMuros.DsRecorrerDescripcion(Val(Textbox4.Tag), EmpCodigo)
        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        lblDescripSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMEXTRAMURO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAEXTRAMURO"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTECNICO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTECNICO"))
        TextBox18.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTECNICO"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTECNICO"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "BARRIO"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCIUDAD"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCIUDAD"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCIUDAD"))
        ' Bindings are cleared again once the fields have been filled from the current row, before
        ' the detail is loaded for the record.
        LimpiarDatabinds()
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Unlike AsignarDataBinds, this also fills doctor, shift and user fields, and it takes the key
    ''' from Textbox4.Text as set by Buscar.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentExtrasMuros.DsRecorrerDescripcion(Val(Textbox4.Text), EmpCodigo)
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMEXTRAMURO"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        lblDescripSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMEDICO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMEDICO"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMEDICO"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAEXTRAMURO"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTECNICO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTECNICO"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTECNICO"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "BARRIO"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCIUDAD"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCIUDAD"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCIUDAD"))
        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "CODTECNICO"))
        TextBox35.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTURNO"))
        TextBox35.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTURNO"))
        Label63.DataBindings.Add(New Binding("Text", dtDescripcion, "TURNO"))
        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        LimpiarDatabinds()
        CargarDetalle()
    End Sub

    Private Sub ImprimirComprobante()
        ' Both report methods need a sheet number in Textbox4 and a confirmation; they build the
        ' report from informe data for that number and show it maximized, and any exception text
        ' is shown in a message box.
        If Textbox4.Text.Length > 0 Then
            If MsgBox("¿Desea Visualizar  esta Planilla?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "ExtraMuro") = MsgBoxResult.Yes Then
                Try
                    Ver = New VerInformes
                    reporte = New Reportes.ImpExtraMuros

                    reporte.SetDataSource(informe.ImpExtrasMuros(Val(Textbox4.Text), Candecimales))
                    Ver.MyCrystalReportViewer1.DisplayGroupTree = False
                    Ver.MyCrystalReportViewer1.ReportSource = reporte
                    Ver.WindowState = FormWindowState.Maximized
                    Ver.Show()
                Catch Ex As Exception
                    MsgBox(Ex.ToString)
                End Try
            End If
        End If
    End Sub

    Private Sub ImprimirServicioDelDia()
        If Textbox4.Text.Length > 0 Then
            If MsgBox("¿Desea Visualizar  esta Planilla?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Carga Diaria") = MsgBoxResult.Yes Then
                Try
                    Ver = New VerInformes
                    reporte = New Reportes.infServiciosdelDia

                    reporte.SetDataSource(informe.ImpServicioDelDia(Val(Textbox4.Text), Candecimales))
                    Ver.MyCrystalReportViewer1.DisplayGroupTree = False
                    Ver.MyCrystalReportViewer1.ReportSource = reporte
                    Ver.WindowState = FormWindowState.Maximized
                    Ver.Show()
                Catch Ex As Exception
                    MsgBox(Ex.ToString)
                End Try
            End If
        End If
    End Sub

    Private Sub cmdNuevo_Click(sender As Object, e As EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Cancelar()
        Panel1.Visible = False
        Panel3.Visible = False
        GroupBox11.Visible = True
        Panel4.Visible = True
        ' Resets the Enter counter used by TextBox7_KeyPress so that a cancelled edit does not
        ' carry a half-counted Enter.
        contador = 0
    End Sub

    Private Sub cmdEliminar_Click(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(sender As Object, e As EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(sender As Object, e As EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(sender As Object, e As EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdBuscar_Click(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub Volcar2_Click1(sender As Object, e As EventArgs)
        ' txtFocus is given the text "linea" before it receives focus.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(sender As Object, e As EventArgs)
    End Sub
    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim AscCaracter As Short
        AscCaracter = Asc(e.KeyChar)
        ' Enter is counted instead of acting at once: the first press only raises contador to 1,
        ' and the second (contador = 2) shows Panel1, hides Panel3 and GroupBox11, moves to
        ' TextBox10 and resets the count.
        If AscCaracter = 13 Then 'ENTER
            contador = contador + 1
            If contador = 2 Then
                Panel1.Visible = True
                Panel3.Visible = False
                GroupBox11.Visible = False
                TextBox10.Focus()
                contador = 0
            End If
        End If
        ' '*' (character 42) opens a lookup of doctors flagged MEDICOTECNICO = 1 with ESTADOMEDICO
        ' = 0. Marking the key as handled keeps the '*' from being typed into the field.
        If AscCaracter = 42 Then
            Buscar_Tabla("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Promotores", "MEDICOTECNICO = 1 AND ESTADOMEDICO = 0 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' Characters turned into 0 are swallowed; each KeyPress handler here ends with this check.
        If AscCaracter = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNumSucursal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Dim AscCaracter As Short
        AscCaracter = Asc(e.KeyChar)
        If AscCaracter = 13 Then 'ENTER
            Fecha1.Focus()
        End If
        ' The branch lookup works only while the field is editable; VerificarDatos locks it for a
        ' user bound to a branch.
        If AscCaracter = 42 And txtNumSucursal.ReadOnly = False Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                txtNumSucursal.Tag = Campo_clave_tablas
                txtNumSucursal.Text = Campo_numero_tablas
                lblDescripSucursal.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If AscCaracter = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim AscCaracter As Short
        AscCaracter = Asc(e.KeyChar)
        If AscCaracter = 13 Then 'ENTER
            TextBox35.Focus()
        End If
        If AscCaracter = 42 Then
            ' The doctor lookup is the opposite of the technician one: ISNULL treats an unset
            ' MEDICOTECNICO as 0, so those doctors are listed too.
            Buscar_Tabla("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Médicos", "ISNULL(MEDICOTECNICO, 0) <> 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If AscCaracter = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Textbox4.KeyPress
        Dim AscCaracter As Short
        AscCaracter = Asc(e.KeyChar)
        If AscCaracter = 13 Then 'ENTER
            Fecha1.Focus()
        End If
        If AscCaracter = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub fecha1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim AscCaracter As Short
        AscCaracter = Asc(e.KeyChar)

        If AscCaracter = 13 Then 'ENTER
            TextBox10.Focus()
        End If
        If AscCaracter = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim AscCaracter As Short
        AscCaracter = Asc(e.KeyChar)
        ' Any character not found in StringCadena becomes 0 and is discarded below. Enter must
        ' therefore be in StringCadena, or the Enter branch never runs.
        If InStr(StringCadena, Chr(AscCaracter)) = 0 Then

            AscCaracter = 0
        End If
        If AscCaracter = 13 Then 'ENTER
            ' The patient name is required before moving on to TextBox5.
            If TextBox9.Text.Trim = "" Then
                Mensaje("Ingrese Nombre/Apellido del Paciente", Nothing)
                TextBox9.Focus()
            Else
                TextBox5.Focus()
            End If

        End If
        If AscCaracter = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim AscCaracter As Short
        AscCaracter = Asc(e.KeyChar)
        If AscCaracter = 13 Then 'ENTER
            TextBox9.Focus()
        End If
        ' The client lookup is gated on TextBox2.ReadOnly rather than on TextBox10 itself.
        If AscCaracter = 42 And TextBox2.ReadOnly = False Then
            ' Only clients with a real cédula (not null, 'NULL', '0' or blank) and ESTADOCLIENTE
            ' other than 1 are listed. Extra columns show file number, cédula, RUC and birth date.
            Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCEDULA", "Buscar Clientes", "rtrim(NUMCEDULA) IS NOT NULL and rtrim(NUMCEDULA)<>'NULL' and rtrim(NUMCEDULA)<>'0' and rtrim(NUMCEDULA)<>''" & " AND  ISNULL(ESTADOCLIENTE, 0) <> 1 AND CODEMPRESA =", "", "", "NUMFICHA", "Nro.Ficha", "NUMCEDULA", "Cédula", "RUC", "RUC", "ISNULL(CONVERT(VARCHAR, FECHANACIMIENTO, 103),'')", "Fecha de Nacimiento")
            ' No selection clears the client key, cédula and name together, so no stale name stays
            ' next to an empty key.
            If Campo_clave_tablas = 0 Then
                TextBox10.Tag = 0
                TextBox10.Text = ""
                TextBox9.Text = ""
            Else
                TextBox10.Tag = Campo_clave_tablas
                ' The cédula and the full name are read back from CLIENTES by the chosen
                ' CODCLIENTE, not taken from the lookup's return values.
                TextBox10.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(NUMCEDULA))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                TextBox9.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
        If AscCaracter = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim AscCaracter As Short
        AscCaracter = Asc(e.KeyChar)
        If AscCaracter = 13 Then 'ENTER
        End If
        If AscCaracter = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda19_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim AscCaracter As Short
        AscCaracter = Asc(e.KeyChar)
        If AscCaracter = 13 Then 'ENTER
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If AscCaracter = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda6_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim AscCaracter As Short
        AscCaracter = Asc(e.KeyChar)
        If AscCaracter = 13 Then 'ENTER
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If AscCaracter = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        ' Up and Down follow the same field chain as Enter: Textbox4, txtNumSucursal, Fecha1,
        ' TextBox10, TextBox9, TextBox5.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' In the doctor, shift and technician block, TextBox44 sits above TextBox3 and
                ' TextBox35 below it.
                TextBox44.Focus()
            Case Keys.Down
                TextBox35.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles Textbox4.KeyDown
        Select Case e.KeyCode
            ' Both arrows lead to the branch field, since the sheet number is the first field in
            ' the chain.
            Case Keys.Up
                txtNumSucursal.Focus()
            Case Keys.Down
                txtNumSucursal.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursal.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub txtNumSucursal_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Textbox4.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        If Not TextBox9.Text = "" Then

            ' Form Tag values 1 and 2 get the same check. A new entry is refused when detAjustes
            ' already has exactly 25 rows and EstadoDetalle is 0: with 25 rows the name is cleared
            ' and focus returns, while with 24 rows it is accepted.
            If ((detAjustes.Rows.Count = 25 And EstadoDetalle = 0) And Me.Tag = 1) Or ((detAjustes.Rows.Count = 25 And EstadoDetalle = 0) And Me.Tag = 2) Then
                Mensaje("Ya has alcanzado la cantidad máxima de tamizados por planilla", WinPopup1)
                TextBox9.Text = ""
                TextBox9.Focus()
            Else

            End If

        Else
            ' Clearing the patient name also clears the detail entry fields.
            limpiarDetalle()
        End If
    End Sub

    Private Sub fecha1_Validated(sender As Object, e As EventArgs) Handles Fecha1.Validated
        ' Fecha1 supplies its own validation text, which is shown each time the date loses focus.
        Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub

    Private Sub txtNumSucursal_Validated(sender As Object, e As EventArgs) Handles txtNumSucursal.Validated
        ' The shared validator receives the save button, the field, its label and the SUCURSAL
        ' table and columns, and returns the message shown here.
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, txtNumSucursal, lblDescripSucursal, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If Not txtNumSucursal.Text = "" Then
            ' The stored branch comes from the global SucCodigo, not from the Tag of the number
            ' just typed.
            codSucursalPertenece = SucCodigo
        End If
    End Sub

    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label20, "CODMEDICO", "MEDICO", "DESMEDICO", "NUMMEDICO", EmpCodigo), WinPopup1)

        ' The technician check runs only while cmdGrabar is enabled, that is, while the record can
        ' still be saved.
        If (Me.cmdGrabar.Enabled) Then
            If TextBox3.Tag > 0 Then
                ' A non-zero MEDICOTECNICO means the chosen person is a technician, which the
                ' doctor field rejects by refocusing it.
                If Principal.funcion.Validar_Tabla("MEDICOTECNICO", "MEDICO", "CODMEDICO", TextBox3.Tag, EmpCodigo) > 0 Then
                    Mensaje("El medico " & TextBox3.Text.Trim & " es un técnico.", WinPopup1)
                    TextBox3.Focus()
                Else

                End If
            Else

            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles Textbox4.Validated
        If (Me.cmdGrabar.Enabled) Then
            ' Validar_Tabla returns a CODEXTRAMURO greater than 0 when the typed sheet number
            ' already exists for the company. The number is then cleared so a duplicate cannot be
            ' saved.
            If Principal.funcion.Validar_Tabla("CODEXTRAMURO", "EXTRAMURO", "NUMEXTRAMURO", Textbox4.Text, EmpCodigo) > 0 Then
                Mensaje("Número de Planilla ya existe", WinPopup1)
                Textbox4.Text = ""
                Textbox4.Focus()
            End If
        End If
    End Sub
End Class
End Namespace
