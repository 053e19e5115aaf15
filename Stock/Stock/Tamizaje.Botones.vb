' Handles the toolbar, keyboard and validation events of the screening form, and loads a saved
' screening into it. A search reads the header fields into dtDescripcion and binds them to the
' header controls. CargarDetalle then reads the patient lines, putting each row into the entry
' controls and calling MakeDataSet while they hold it, to build detAjustes, the table MakeTable
' defines and the grid shows. KeyPress and KeyDown handlers move focus along a fixed field order
' and open lookups for branch, doctor and technician. Validated handlers check codes against the
' database and report through Mensaje on WinPopup1.
Imports System.Data.SqlClient
Imports System.Data
Imports MetroFramework
Imports Stock.BD
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class Tamizaje
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads one screening header, picked by Val(TextBox1.Text) and EmpCodigo, and binds its
    ''' columns to the header controls. The old bindings are cleared first because WinForms raises
    ''' an error when a second binding is added to the same property of a control. Each lookup field
    ''' binds Tag to the internal code column and Text to the visible number column, so later
    ''' validation can read the code from Tag.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' The old rows are emptied before the variable is pointed at the freshly returned table.
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTamizaje.DsRecorrerDescripcion(Val(TextBox1.Text), EmpCodigo)
        ' Tag gets the code and Text gets the number; the lookup and validation handlers below
        ' rely on that split.
        txtNumSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        lblDescripSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMEDICO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMEDICO"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMEDICO"))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTAMIZAJE"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTECNICO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTECNICO"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTECNICO"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "BARRIO"))


        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCIUDAD"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCIUDAD"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCIUDAD"))

        TextBox16.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCENTRO"))
        TextBox16.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCENTRO"))
        Label15.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCENTRO"))

        ' LimpiarDatabinds runs again only after every binding above has been added, and before
        ' the detail lines are loaded.
        LimpiarDatabinds()
        ' Loads the patient lines for the same number held in TextBox1.
        CargarDetalle()
    End Sub
    ''' <summary>
    ''' Prints only when TextBox1 holds a number and the user answers Yes. The printer chosen in the
    ''' dialog is stored in nomImpresora and given to the report, whose data comes from
    ''' informe.ImpTamizaje for that number and the decimal count in Candecimales.
    ''' </summary>
    Private Sub ImprimirComprobante()
        If TextBox1.Text.Length > 0 Then
            If MsgBox("¿Desea imprimir este comprobante?", vbYesNo + vbQuestion, "Ajuste") = MsgBoxResult.Yes Then
                'imprimir

                Dim pd As New PrintDialog
                pd = New PrintDialog
                ' Any error while setting up the dialog is shown in full and the print is
                ' abandoned before anything is sent.
                Try
                    pd.Document = Nothing
                    pd.AllowSomePages = False
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Exit Sub
                End Try
                ' Cancelling the dialog only shows a message; no report object is created.
                If pd.ShowDialog() = DialogResult.OK Then
                    nomImpresora = pd.PrinterSettings.PrinterName
                    Mensaje("Imprimiendo comprobante", WinPopup1)
                    reporte = New Reportes.impTamizaje

                    reporte.SetDataSource(informe.ImpTamizaje(Val(TextBox1.Text), Candecimales))

                    reporte.PrintOptions.PrinterName = nomImpresora
                    ' Sends one copy, uncollated, with start and end page both given as 0.
                    reporte.PrintToPrinter(1, False, 0, 0)
                    Mensaje("Imprimiendo...", WinPopup1)
                Else
                    Mensaje("Impresión cancelada", WinPopup1)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills the currency field from the company's first row returned by funcion.Predeterminado,
    ''' with PRIORIDAD passed as its last argument. When no row comes back, Rows(0) throws, the
    ''' Catch reports that there is no default currency and Cancelar resets the form. The Catch also
    ''' covers any error raised by MonedaCotizacion.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        '************************************************** MONEDA PREDETERMINADA **********************************************************
        Try
            'Recuperando el codigo y número de moneda, si existe moneda predeterminada.
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            ' The currency code goes to Tag and its number to Text, the same split the bound
            ' lookup fields use.
            TextBox6.Tag = dtMoneda.Rows(0)("CODMONEDA")
            TextBox6.Text = dtMoneda.Rows(0)("NUMMONEDA")
            Label10.Text = dtMoneda.Rows(0)("DESMONEDA")

            MonedaCotizacion()
        Catch
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Cancelar()
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Sets two separate decimal counts. TxtMoneda2 follows the company flag from DecimalPrincipal.
    ''' Candecimales follows the DECIMALES value of the currency whose code sits in TextBox6.Tag, so
    ''' that Tag must be filled before this runs. For example, DECIMALES "0" gives Candecimales 0,
    ''' and any other value such as "2" gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        'buscar descripcion de la tabla moneda
        '*******DECIMAL MONEDA PARAGUAY**********
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' Candecimales is the value later passed to the printed report.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        '************************************
    End Sub

    Private Sub MonedaCotizacion()
        Try

        Catch
        Finally

        End Try
    End Sub

    Private Sub CotizacionMonedaProducto()

    End Sub

    Public Sub DecimalCotizacionProducto()

    End Sub

    ''' <summary>
    ''' Each toolbar handler below only forwards to the routine of the same name, so changes in
    ''' behaviour belong in those routines.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Puts the marker "linea" into txtFocus and moves focus there, the same two steps the Enter
    ''' handlers of the detail amount fields run.
    ''' </summary>
    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Deletion is wired to Borrar2, the button that is only visible while the pointer hovers, not
    ''' to Borrar1.
    ''' </summary>
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Hover swap: moving over Borrar1 hides it and shows Borrar2 in its place. The leave handler
    ''' has to be on Borrar2, because that is the control under the pointer once the swap has
    ''' happened.
    ''' </summary>
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub
    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Same hover swap for the dump pair; Volcar2 holds the click handler.
    ''' </summary>
    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox2. Key code 42 opens the MEDICO lookup filtered to MEDICOTECNICO = 1,
    ''' so only technicians are listed. A returned key of "0" means nothing was chosen, and the
    ''' fields are left as they were. Setting Handled stops the trigger character from being typed
    ''' into the box.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then
            TextBox2.Focus()
        End If
        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Promotores", "MEDICOTECNICO = 1 AND CODEMPRESA = ")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' A character code of 0 is discarded; the same closing check ends each KeyPress handler
        ' here.
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then
            TextBox3.Focus()
        End If

        ' Unlike the doctor and technician lookups, the branch lookup opens only while the field
        ' is editable.
        If Tecla = 42 And txtNumSucursal.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                txtNumSucursal.Tag = MdBuscador.Campo_clave_tablas
                txtNumSucursal.Text = MdBuscador.Campo_numero_tablas
                lblDescripSucursal.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then
            TextBox7.Focus()
        End If
        If Tecla = 42 Then
            ' Lists doctors who are not technicians. ISNULL counts a row with no MEDICOTECNICO
            ' value as a doctor, while the technician lookup above leaves such rows out.
            MdBuscador.Buscar_Tabla("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Médicos", "ISNULL(MEDICOTECNICO, 0) <> 1 AND CODEMPRESA = ")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Textbox4.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then
            ' Enter order for the header: number, then date, then doctor, then technician, then
            ' TextBox2.
            Fecha1.Focus()
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then
            TextBox3.Focus()
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Any character missing from StringCadena is turned into 0 and then discarded, so the patient
    ''' name accepts only characters listed there. Because the filter runs first, Enter navigates
    ''' only if the Enter character is itself in StringCadena. On Enter, an empty name sends focus
    ''' to the save button, which ends line entry; otherwise focus goes to TextBox5.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then Tecla = 0

        If Tecla = Keys.Enter Then
            If TextBox9.Text.Trim() = "" Then
                cmdGrabar.Focus()
            Else
                TextBox5.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then
            Fecha2.Focus()
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes from the first amount field (AVODsc when loading) to TxtMoneda1 (AVOIsc).
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then
            TxtMoneda1.Focus()
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If


    End Sub
    ''' <summary>
    ''' Enter ends the line the same way the Volcar2 click does, by sending "linea" to txtFocus.
    ''' </summary>
    Private Sub txtmoneda19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Enter Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Arrow keys in the patient name: Up returns to TextBox6 in the header, Down goes to TextBox5.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
    End Sub
    Private Sub txtmoneda19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    End Sub
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    End Sub

    ''' <summary>
    ''' Arrow navigation mirrors the Enter order, with Up going back one field.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Textbox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursal.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursal.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up from the branch field goes to TextBox6; Down skips the date and goes to the number field.
    ''' </summary>
    Private Sub txtNumSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                Textbox4.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' And binds tighter than Or, so the check reads as 25 rows and EstadoDetalle = 0 and a form
    ''' Tag of 1 or 2. For example, with 25 rows, EstadoDetalle 0 and Tag 2 the name is cleared and
    ''' focus returns; with 24 rows, or with EstadoDetalle not 0, the name is kept. An empty name
    ''' clears the detail inputs and moves to the save button.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then
            If detAjustes.Rows.Count = 25 And EstadoDetalle = 0 And Me.Tag = 1 Or detAjustes.Rows.Count = 25 And EstadoDetalle = 0 And Me.Tag = 2 Then
                Mensaje("Ya has alcanzado la cantidad máxima de tamizados por planilla", WinPopup1)
                TextBox9.Text = ""
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
            cmdGrabar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shows whatever message the date control left after its own check, which may be empty.
    ''' </summary>
    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub

    ''' <summary>
    ''' funcion.validacion_codigo_tabla_dependiente receives the save button, the field, its label
    ''' and the SUCURSAL columns, and returns the text to display. When the field is not empty,
    ''' codSucursalPertenece is set from SucCodigo, not from the code stored in txtNumSucursal.Tag.
    ''' </summary>
    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, txtNumSucursal, lblDescripSucursal, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If txtNumSucursal.Text <> "" Then
            codSucursalPertenece = SucCodigo
        End If
    End Sub

    ''' <summary>
    ''' Runs the technician check only while cmdGrabar is enabled and a code is present in Tag. A
    ''' Validar_Tabla result above 0 is treated as a technician, so the doctor field reports it and
    ''' takes focus back.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODMEDICO", "MEDICO", "DESMEDICO", "NUMMEDICO", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True Then
            If Not TextBox3.Tag = 0 Then
                If funcion.Validar_Tabla("MEDICOTECNICO", "MEDICO", "CODMEDICO", TextBox3.Tag, EmpCodigo) > 0 Then
                    Mensaje("El medico " & TextBox3.Text.Trim & " es un técnico.", WinPopup1)
                    TextBox3.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' While saving is enabled, any positive Validar_Tabla result for the typed number counts as a
    ''' duplicate: the number is cleared and focus returns to the field.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textbox4.Validated
        If cmdGrabar.Enabled = True Then
            If funcion.Validar_Tabla("CODTAMIZAJE", "TAMIZAJE", "NUMTAMIZAJE", Textbox4.Text, EmpCodigo) > 0 Then
                Mensaje("Número de comprobante ya existe", WinPopup1)
                Textbox4.Text = ""
                Textbox4.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The mirror of the doctor check: here a result below 1 means the chosen code is not a
    ''' technician.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODMEDICO", "MEDICO", "DESMEDICO", "NUMMEDICO", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True Then
            If Not TextBox7.Tag = 0 Then
                If funcion.Validar_Tabla("MEDICOTECNICO", "MEDICO", "CODMEDICO", TextBox7.Tag, EmpCodigo) < 1 Then
                    Mensaje("El codigo " & TextBox7.Text.Trim & " corresponde a un médico.", WinPopup1)
                    TextBox7.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If cmdGrabar.Enabled = True Then
            Dim precioproducto As Decimal = Nothing
            Dim montodonado As Decimal = Nothing
            If montodonado > precioproducto Then
                Mensaje("El monto de la donación no puede superar el precio del servicio", WinPopup1)
                TxtMoneda3.Text = ""
                TxtMoneda3.Focus()
            End If
        End If
    End Sub
    Private Sub TxtMoneda19_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the database by using the entry controls as a staging area. Each
    ''' stored row is written into the controls and its four amount fields are passed to TextoSQL.
    ''' MakeDataSet is called while the controls hold that row, and limpiarDetalle clears them
    ''' before the next row. With no Catch, a failing row stops the loop and the error propagates,
    ''' but the Finally still styles and binds whatever rows were added.
    ''' </summary>
    Public Sub CargarDetalle()
        '************************************************** CARGANDO DETALLE A LA GRILLA **********************************************************
        detAjustes.Rows.Clear()
        'SI CARGO el detalle, debo asignar los datos de la columna con el codigo de la columba descripcion del producto
        'para poder actualizar sin error.
        Dim dtCargarDetalle As DataTable

        ' Lines are read by the same number in TextBox1 that selected the header.
        dtCargarDetalle = SentTamizaje.DsRecorrerDetalle(Val(TextBox1.Text))

        ' Clears the controls so that no leftover input is taken as the first row.
        limpiarDetalle()

        Try
            Dim i As Integer
            For i = 0 To dtCargarDetalle.Rows.Count - 1
                TextBox9.Text = dtCargarDetalle.Rows(i).Item("DescripcionPaciente")
                TextBox5.Tag = dtCargarDetalle.Rows(i).Item("CodSexo")
                TextBox5.Text = dtCargarDetalle.Rows(i).Item("NumSexo")
                TextBox10.Text = dtCargarDetalle.Rows(i).Item("NumCedula")
                Fecha2.Text = dtCargarDetalle.Rows(i).Item("FecNac")
                TextBox8.Text = dtCargarDetalle.Rows(i).Item("Telef")
                TextBox11.Text = dtCargarDetalle.Rows(i).Item("PatologiaBase")
                ' The amount columns are converted with CDec before being shown as text, and
                ' TextoSQL is then called with that text.
                TxtMoneda3.Text = CDec(dtCargarDetalle.Rows(i).Item("AVODsc"))
                TxtMoneda1.Text = CDec(dtCargarDetalle.Rows(i).Item("AVOIsc"))
                TxtMoneda5.Text = CDec(dtCargarDetalle.Rows(i).Item("AVODph"))
                TxtMoneda7.Text = CDec(dtCargarDetalle.Rows(i).Item("AVOIph"))
                TextBox14.Text = dtCargarDetalle.Rows(i).Item("SospCata")
                TextBox12.Text = dtCargarDetalle.Rows(i).Item("NSE")


                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda7.TextoSQL(TxtMoneda7.Text)

                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detAjustes
            ' Selects the last line: with 3 rows, linea is 2 and the current cell becomes row 2,
            ' column 0. An empty table instead clears the styles and unbinds the grid.
            If detAjustes.Rows.Count <> 0 Then
                Dim linea As Integer = detAjustes.Rows.Count - 1
                Dim columna As New DataGridCell(linea, 0)
                dgDetalle.CurrentCell = columna
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try

        ' Focus ends on the New button after loading, whatever the row count.
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Creates a new detAjustes, replacing any earlier table object. The column names must match
    ''' those CargarDetalle reads from the stored rows; DataTable lookup ignores case, so
    ''' "Numcedula" still matches "NumCedula". Lin and Edad have no matching value in the stored
    ''' row. The four AVO columns are strings even though their values are converted with CDec when
    ''' loaded. The local variable names play no part; only the column names, types and order do.
    ''' </summary>
    Private Sub MakeTable()
        '************************************************** CREANDO COLUMNAS DE LA TABLA **********************************************************
        detAjustes = New DataTable("detAjustes")

        'declaro columnas
        Dim a_Cantidad As New DataColumn("Lin", GetType(Long))
        Dim b_Descripcion1 As New DataColumn("DescripcionPaciente", GetType(String))
        Dim c_Costo1 As New DataColumn("CodSexo", GetType(Short))
        Dim d_Costo2 As New DataColumn("NumSexo", GetType(String))
        Dim e_Costo3 As New DataColumn("Numcedula", GetType(String))
        Dim f_Costo4 As New DataColumn("FecNac", GetType(String))
        Dim g_Costo5 As New DataColumn("Edad", GetType(Long))
        Dim h_Costo6 As New DataColumn("Telef", GetType(String))
        Dim i_Precio1 As New DataColumn("PatologiaBase", GetType(String))
        Dim i_Precio11 As New DataColumn("AVODsc", GetType(String))
        Dim i_Precio111 As New DataColumn("AVOIsc", GetType(String))
        Dim i_Precio1111 As New DataColumn("AVODph", GetType(String))
        Dim i_Precio11111 As New DataColumn("AVOIph", GetType(String))
        Dim i_Precio111111 As New DataColumn("SospCata", GetType(String))
        Dim i_Precio1111111 As New DataColumn("NSE", GetType(String))


        'defino las columnas
        detAjustes.Columns.Add(a_Cantidad)
        detAjustes.Columns.Add(b_Descripcion1)
        detAjustes.Columns.Add(c_Costo1)
        detAjustes.Columns.Add(d_Costo2)
        detAjustes.Columns.Add(e_Costo3)
        detAjustes.Columns.Add(f_Costo4)
        detAjustes.Columns.Add(g_Costo5)
        detAjustes.Columns.Add(h_Costo6)
        detAjustes.Columns.Add(i_Precio1)
        detAjustes.Columns.Add(i_Precio11)
        detAjustes.Columns.Add(i_Precio111)
        detAjustes.Columns.Add(i_Precio1111)
        detAjustes.Columns.Add(i_Precio11111)
        detAjustes.Columns.Add(i_Precio111111)
        detAjustes.Columns.Add(i_Precio1111111)

    End Sub

End Class
End Namespace
