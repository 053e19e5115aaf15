' Builds and shows the sales-by-client statistical report, and handles the filter boxes that feed
' it. infEstadisticoVentas reads check boxes, radio buttons, dates and label texts. It picks one
' of four report classes, fills it from the matching informe method and hands it to a maximized
' VerInformes window. The key handlers share one pattern: StringCadena filters characters, Enter
' or the arrow keys move focus along a fixed chain, and '*' opens Buscar_Tabla, whose shared
' Campo_*_tablas results are copied into the box's Tag, Text and description label. Validated
' handlers refresh those labels through funcion.descripcion_rango, and for most ranges the report
' receives the labels, not the typed numbers.
Imports WinPopup.WinPopup

Namespace Stock
Partial Public Class EstadisticoVentasPorClientes
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' All four branches build the same argument list in the same order. A new filter must
    ''' therefore be added at the same position in all four informe calls.
    ''' </summary>
    Private Sub infEstadisticoVentas()
        Dim numero9 As Byte

        If FlatCheckBox1.Checked = True Then
            numero9 = 1

        Else
            numero9 = 0
        End If

        ' RESULHAB and RESULHAB2 are inverted flags: a checked RadioButton1 (or RadioButton3)
        ' sends 0, anything else sends 1. For example, RadioButton1 off and RadioButton3 on gives
        ' RESULHAB = 1 and RESULHAB2 = 0.
        Dim RESULHAB As Byte
        If RadioButton1.Checked = True Then
            RESULHAB = 0
        Else
            RESULHAB = 1
        End If

        Dim RESULHAB2 As Byte
        If RadioButton3.Checked = True Then
            RESULHAB2 = 0
        Else
            RESULHAB2 = 1
        End If

        ' Ver is created before the report is chosen, but it is only configured and shown after
        ' reporte has been assigned below.
        Ver = New VerInformes

        ' RadioButton6 selects the classes without the Det suffix and RadioButton5 those with it.
        ' RadioButton7 selects the plain names and RadioButton8 the SinSucursal ones, so the four
        ' branches cover each pairing.
        If RadioButton6.Checked = True And RadioButton7.Checked = True Then
            reporte = New Reportes.infEstadisticoVentasClientes
            ' Each report class pairs with the informe method of the same base name, and its data
            ' source is bound before the viewer gets the report. txtClienteAso.Tag is passed as
            ' the key set by its handlers. The client, vendor, provider and grouping bounds are
            ' passed as their description labels' texts, most of them trimmed.
            reporte.SetDataSource(informe.infEstadisticoVentasCliente(Label18.Text, Label20.Text, PRODUCTO1, Label6.Text, Label8.Text, PRODUCTO2, Label10.Text, Label12.Text, PRODUCTO3, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label21.Text, TxtMoneda1.Text, CANDECIMALESCANTIDAD, condicion, numero9, RESULHAB, RESULHAB2, Label24.Text.Trim(), Label25.Text.Trim(), Label28.Text.Trim, Label29.Text.Trim(), txtClienteAso.Tag, lblNombreClienteAso.Text, Label33.Text, Label32.Text, lbl_dProveedor.Text.Trim(), lbl_hProveedor.Text.Trim(), Label44.Text, Label42.Text))
        ElseIf RadioButton5.Checked = True And RadioButton7.Checked = True Then
            reporte = New Reportes.infEstadisticoVentasClientesDet
            ' The Det variant receives exactly the same arguments; only the report class and the
            ' informe method differ.
            reporte.SetDataSource(informe.infEstadisticoVentasClienteDet(Label18.Text, Label20.Text, PRODUCTO1, Label6.Text, Label8.Text, PRODUCTO2, Label10.Text, Label12.Text, PRODUCTO3, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label21.Text, TxtMoneda1.Text, CANDECIMALESCANTIDAD, condicion, numero9, RESULHAB, RESULHAB2, Label24.Text.Trim(), Label25.Text.Trim(), Label28.Text.Trim, Label29.Text.Trim(), txtClienteAso.Tag, lblNombreClienteAso.Text, Label33.Text, Label32.Text, lbl_dProveedor.Text.Trim(), lbl_hProveedor.Text.Trim(), Label44.Text, Label42.Text))
        ElseIf RadioButton6.Checked = True And RadioButton8.Checked = True Then
            reporte = New Reportes.infEstadisticoVentasClientesSinSucursal
            reporte.SetDataSource(informe.infEstadisticoVentasClienteSinSucursal(Label18.Text, Label20.Text, PRODUCTO1, Label6.Text, Label8.Text, PRODUCTO2, Label10.Text, Label12.Text, PRODUCTO3, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label21.Text, TxtMoneda1.Text, CANDECIMALESCANTIDAD, condicion, numero9, RESULHAB, RESULHAB2, Label24.Text.Trim(), Label25.Text.Trim(), Label28.Text.Trim, Label29.Text.Trim(), txtClienteAso.Tag, lblNombreClienteAso.Text, Label33.Text, Label32.Text, lbl_dProveedor.Text.Trim(), lbl_hProveedor.Text.Trim(), Label44.Text, Label42.Text))
        ElseIf RadioButton5.Checked = True And RadioButton8.Checked = True Then
            reporte = New Reportes.infEstadisticoVentasClientesSinSucursalDET
            reporte.SetDataSource(informe.infEstadisticoVentasClienteSinSucursalDET(Label18.Text, Label20.Text, PRODUCTO1, Label6.Text, Label8.Text, PRODUCTO2, Label10.Text, Label12.Text, PRODUCTO3, Label14.Text, Label16.Text, Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label21.Text, TxtMoneda1.Text, CANDECIMALESCANTIDAD, condicion, numero9, RESULHAB, RESULHAB2, Label24.Text.Trim(), Label25.Text.Trim(), Label28.Text.Trim, Label29.Text.Trim(), txtClienteAso.Tag, lblNombreClienteAso.Text, Label33.Text, Label32.Text, lbl_dProveedor.Text.Trim(), lbl_hProveedor.Text.Trim(), Label44.Text, Label42.Text))
        End If

        ' The group tree is hidden and the window maximized. Show is non-modal, so this method
        ' returns while the report window stays open.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub


    ''' <summary>
    ''' Lower bound of the client range. A character not found in StringCadena sets KeyAscii to 0,
    ''' which the final check turns into e.Handled, so the character is swallowed. Enter moves on to
    ''' TextBox12.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
            If KeyAscii = 42 Then
                ' '*' (ASCII 42) opens the client search over CLIENTES, showing trimmed APELLIDO
                ' and NOMBRE. The three Campo_*_tablas values are read right after the call, the
                ' same way every lookup handler on this form reads them.
                Buscar_Tabla("CLIENTES", "RTRIM(LTRIM(APELLIDO)) + ' ' + RTRIM(LTRIM(NOMBRE)) ", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                ' A key of "0" means no row was picked, so the box and Label24 keep their previous
                ' contents.
                If Campo_clave_tablas <> "0" Then
                    TextBox11.Tag = Campo_clave_tablas
                    TextBox11.Text = Campo_numero_tablas
                    Label24.Text = Campo_descripcion_tablas
                End If
                ' Zeroing KeyAscii makes the final check mark the event handled, so the asterisk
                ' never lands in the box. This branch is only reached when StringCadena itself
                ' contains '*'.
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper bound of the client range. It filters and looks up like TextBox11, but Enter passes to
    ''' the vendor box TextBox13 and the description goes to Label25.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox13.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("CLIENTES", "RTRIM(LTRIM(APELLIDO)) + ' ' + RTRIM(LTRIM(NOMBRE)) ", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> "0" Then
                    TextBox12.Tag = Campo_clave_tablas
                    TextBox12.Text = Campo_numero_tablas
                    Label25.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down walk the same focus chain as Enter: TextBox10, TextBox11 to TextBox14, then
    ''' Fecha1. e.Handled stops the box's own handling of those keys.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus() : e.Handled = True
            Case Keys.Down
                TextBox13.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up leaves the client range for TextBox10, the box before it in the chain.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus() : e.Handled = True
            Case Keys.Down
                TextBox12.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' On leaving the box, descripcion_rango receives the box, its label, the NUMCLIENTE column,
    ''' the CLIENTES table and the name expression, scoped by EmpCodigo. Its result goes to Mensaje.
    ''' This keeps Label25 in step with a number typed by hand, and the report reads that label.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label25, "NUMCLIENTE", "CLIENTES", "RTRIM(LTRIM(APELLIDO)) + ' ' + RTRIM(LTRIM(NOMBRE))", EmpCodigo))
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label24, "NUMCLIENTE", "CLIENTES", "RTRIM(LTRIM(APELLIDO)) + ' ' + RTRIM(LTRIM(NOMBRE))", EmpCodigo))
    End Sub

    ''' <summary>
    ''' The vendor bounds validate against the VENDEDOR table with DESVENDEDOR as the description,
    ''' feeding Label28 and Label29.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(funcion.descripcion_rango(TextBox13, Label28, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.descripcion_rango(TextBox14, Label29, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus() : e.Handled = True
            Case Keys.Down
                TextBox14.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Lower vendor bound. It follows the client-box pattern but searches VENDEDOR; Enter moves to
    ''' TextBox14.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox14.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> "0" Then
                    TextBox13.Tag = Campo_clave_tablas
                    TextBox13.Text = Campo_numero_tablas
                    Label28.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus() : e.Handled = True
            Case Keys.Down
                Fecha1.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Upper vendor bound. Enter leaves the chain of text boxes for the first date, Fecha1.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> "0" Then
                    TextBox14.Tag = Campo_clave_tablas
                    TextBox14.Text = Campo_numero_tablas
                    Label29.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Only one calendar is visible at a time: opening MonthCalendar1 hides MonthCalendar2, and
    ''' PictureBox2 does the reverse.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        MonthCalendar1.Visible = True
        MonthCalendar2.Visible = False
        MonthCalendar1.Focus()
    End Sub

    Private Sub MonthCalendar1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        ' The date is written with ToShortDateString, so the text follows the current culture's
        ' short date format. The report later reads Fecha1.FechaCadena rather than this text
        ' directly.
        Dim fechaSeleccionada = MonthCalendar1.SelectionStart.ToShortDateString
        Fecha1.Text = fechaSeleccionada
        MonthCalendar1.Visible = False
        Fecha1.Focus()
    End Sub
    ''' <summary>
    ''' Enter (13) and Escape (27) both close the calendar without copying a date; only DateSelected
    ''' writes Fecha1.
    ''' </summary>
    Private Sub MonthCalendar1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MonthCalendar1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            MonthCalendar1.Visible = False
            Fecha1.Focus()
        End If
        If KeyAscii = 27 Then
            MonthCalendar1.Visible = False
            Fecha1.Focus()
        End If
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        MonthCalendar2.Visible = True
        MonthCalendar1.Visible = False
        MonthCalendar2.Focus()
    End Sub

    ''' <summary>
    ''' Mirrors MonthCalendar1: it writes the picked date into Fecha2, hides itself and returns
    ''' focus.
    ''' </summary>
    Private Sub MonthCalendar2_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar2.DateSelected
        Dim fechaSeleccionada = MonthCalendar2.SelectionStart.ToShortDateString
        Fecha2.Text = fechaSeleccionada
        MonthCalendar2.Visible = False
        Fecha2.Focus()
    End Sub
    ''' <summary>
    ''' Enter closes MonthCalendar2 and returns focus to Fecha2 without copying a date.
    ''' </summary>
    Private Sub MonthCalendar2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MonthCalendar2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            MonthCalendar2.Visible = False
            Fecha2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys move between TxtMoneda1 and TextBox16. Unlike the range boxes, this handler does
    ''' not set e.Handled.
    ''' </summary>
    Private Sub txtClienteAso_KeyDown(sender As Object, e As KeyEventArgs) Handles txtClienteAso.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox16.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Associated-client box. There is no StringCadena filter, so any typed character is accepted.
    ''' '*' opens a client search that also offers RUC and NUMCEDULA columns.
    ''' </summary>
    Private Sub txtClienteAso_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtClienteAso.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox16.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> "0" Then
                ' The key is stored through Val, so Tag holds a number here rather than the string
                ' the range boxes keep. The Validated handler compares it numerically with 0.
                txtClienteAso.Tag = Val(Campo_clave_tablas)
                txtClienteAso.Text = Campo_numero_tablas
                lblNombreClienteAso.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtClienteAso_TextChanged(sender As Object, e As EventArgs) Handles txtClienteAso.TextChanged

    End Sub

    ''' <summary>
    ''' Runs after the box loses focus. The label is refreshed first, then Tag is re-read from
    ''' CLIENTES by NUMCLIENTE, so a number typed by hand also gets its CODCLIENTE key.
    ''' </summary>
    Private Sub txtClienteAso_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClienteAso.Validated
        Mensaje(funcion.descripcion_rango(txtClienteAso, lblNombreClienteAso, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))
        txtClienteAso.Tag = funcion.Descripcion_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", txtClienteAso.Text.Trim(), EmpCodigo)
        ' A non-empty number with a key above 0 makes the associated client the filter and clears
        ' the TextBox11/TextBox12 range with its labels and tags. Otherwise the associated-client
        ' fields are reset to empty and 0. Either way, at most one of the two client filters stays
        ' filled after this runs.
        If txtClienteAso.Text.Trim().Length > 0 And txtClienteAso.Tag > 0 Then
            TextBox11.Text = ""
            TextBox12.Text = ""
            TextBox11.Tag = 0
            TextBox12.Tag = 0
            Label24.Text = ""
            Label24.Tag = 0
            Label25.Text = ""
            Label25.Tag = 0
        Else
            txtClienteAso.Text = ""
            lblNombreClienteAso.Text = ""
            txtClienteAso.Tag = 0
            lblNombreClienteAso.Tag = 0
        End If
    End Sub

    ''' <summary>
    ''' Provider range: Up returns to TextBox2, and Down moves to the upper bound.
    ''' </summary>
    Private Sub TXT_DPROVEEDOR_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_DPROVEEDOR.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus() : e.Handled = True
            Case Keys.Down
                txt_hProveedor.Focus() : e.Handled = True
        End Select
    End Sub



    ''' <summary>
    ''' Lower provider bound, with no StringCadena filter. '*' searches PROVEEDOR with RUC and
    ''' NUMCEDULA columns and stores the key through Val, plus the number and the lbl_dProveedor
    ''' description. infEstadisticoVentas passes that description trimmed.
    ''' </summary>
    Private Sub TXT_DPROVEEDOR_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DPROVEEDOR.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            txt_hProveedor.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> "0" Then
                TXT_DPROVEEDOR.Tag = Val(Campo_clave_tablas)
                TXT_DPROVEEDOR.Text = Campo_numero_tablas
                lbl_dProveedor.Text = Campo_descripcion_tablas
            End If
            ' Handled is set for '*' whether or not a row was chosen, so the asterisk is never
            ' typed.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only the label is refreshed here, not the Tag. The report reads lbl_dProveedor, so a
    ''' hand-typed number still reaches it.
    ''' </summary>
    Private Sub TXT_DPROVEEDOR_Validated(sender As Object, e As EventArgs) Handles TXT_DPROVEEDOR.Validated
        Mensaje(funcion.descripcion_rango(TXT_DPROVEEDOR, lbl_dProveedor, "NUMPROVEEDOR", "PROVEEDOR", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", EmpCodigo))
    End Sub

    Private Sub txt_hProveedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_hProveedor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TXT_DPROVEEDOR.Focus() : e.Handled = True
            Case Keys.Down
                TextBox19.Focus() : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Upper provider bound, handled like TXT_DPROVEEDOR. Enter moves to TextBox19, and the
    ''' description goes to lbl_hProveedor.
    ''' </summary>
    Private Sub txt_hProveedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_hProveedor.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> "0" Then
                txt_hProveedor.Tag = Val(Campo_clave_tablas)
                txt_hProveedor.Text = Campo_numero_tablas
                lbl_hProveedor.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txt_hProveedor_Validated(sender As Object, e As EventArgs) Handles txt_hProveedor.Validated
        Mensaje(funcion.descripcion_rango(txt_hProveedor, lbl_hProveedor, "NUMPROVEEDOR", "PROVEEDOR", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", EmpCodigo))
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox18_TextChanged(sender As Object, e As EventArgs) Handles TextBox18.TextChanged

    End Sub

    Private Sub TextBox15_TextChanged(sender As Object, e As EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox19_TextChanged(sender As Object, e As EventArgs) Handles TextBox19.TextChanged

    End Sub

    Private Sub TextBox17_TextChanged(sender As Object, e As EventArgs) Handles TextBox17.TextChanged

    End Sub
    ''' <summary>
    ''' Grouping-range arrows: TextBox15 is above and TextBox17 below. e.Handled is left unset.
    ''' </summary>
    Private Sub TextBox18_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub

    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Lower grouping bound, filtered through StringCadena. '*' searches CLIENTEAGRUPACION and
    ''' writes the description to Label44, which is the second-to-last argument of the report call.
    ''' </summary>
    Private Sub TextBox18_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox17.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("CLIENTEAGRUPACION", "DESCLIENTEAGRUPACION", "CODCLIENTEAGRUPACION", "NUMCLIENTEAGRUPACION", "Buscar Zona", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> "0" Then
                    TextBox18.Tag = Campo_clave_tablas
                    TextBox18.Text = Campo_numero_tablas
                    Label44.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper grouping bound and end of the Enter chain. Enter moves to cmdMostrar, so pressing
    ''' Enter through the form ends on that button. The description lands in Label42, the last
    ''' report argument.
    ''' </summary>
    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("CLIENTEAGRUPACION", "DESCLIENTEAGRUPACION", "CODCLIENTEAGRUPACION", "NUMCLIENTEAGRUPACION", "Buscar Zona", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Campo_clave_tablas <> "0" Then
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label42.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Both grouping bounds refresh their labels on validation against NUMCLIENTEAGRUPACION and
    ''' DESCLIENTEAGRUPACION.
    ''' </summary>
    Private Sub TextBox18_Validated(sender As Object, e As EventArgs) Handles TextBox18.Validated
        Mensaje(funcion.descripcion_rango(TextBox18, Label44, "NUMCLIENTEAGRUPACION", "CLIENTEAGRUPACION", "DESCLIENTEAGRUPACION", EmpCodigo))
    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox17_Validated(sender As Object, e As EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.descripcion_rango(TextBox17, Label42, "NUMCLIENTEAGRUPACION", "CLIENTEAGRUPACION", "DESCLIENTEAGRUPACION", EmpCodigo))
    End Sub
End Class
End Namespace
