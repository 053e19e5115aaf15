' Collects filter choices for a report and shows it in a Crystal Reports viewer. The user fills
' optional from/to ranges for branch, customer, voucher type, number, currency and dates, picks a
' report currency with its exchange rate, then presses cmdMostrar. Each range box filters
' keystrokes, opens a table lookup on the asterisk key and looks up its description when
' validated, while Up/Down and Enter move focus along a fixed chain of fields. On show,
' Validaciones checks the ranges, ArmarCondicion turns the filled fields into an SQL fragment kept
' in the condiciones field, and infFacturasEmitidas hands that fragment and the raw field values
' to the informe object to build the report data.
Imports System.Data
Imports System.Data.SqlClient
Imports Reportes
Namespace Stock
Partial Public Class ListadoPedidos

    ''' <summary>
    ''' Limpiar moves focus to txtSucDesde, but this call comes after it, so the form ends its load
    ''' with focus on cmdMostrar.
    ''' </summary>
    Private Sub ListadoPedidos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Limpiar()
        Me.cmdMostrar.Focus()

    End Sub
    ''' <summary>
    ''' Empties every range box and its description label, resets both date pickers and the user
    ''' box, and sets the radio buttons back to their default choices. It clears Campo_clave_tablas
    ''' because the lookup handlers treat a zero key as "nothing picked". Report currency and rate
    ''' are not simply blanked: MonedaPredeterminada reloads the default currency and, through it,
    ''' the rate for FechaHasta.
    ''' </summary>
    Sub Limpiar()
        Me.txtSucDesde.Text = ""
        Me.txtSucHasta.Text = ""
        Me.lblSucDesde.Text = ""
        Me.lblSucHasta.Text = ""
        Me.txtClienteDesde.Text = ""
        Me.txtClienteHasta.Text = ""
        Me.lblClienteDesde.Text = ""
        Me.lblClienteHasta.Text = ""
        Me.txtComprobDesde.Text = ""
        Me.txtComprobHasta.Text = ""
        Me.lblComprobDesde.Text = ""
        Me.lblComprobHasta.Text = ""
        Me.txtNumDesde.Text = ""
        Me.txtNumHasta.Text = ""
        Me.lblNumDesde.Text = ""
        Me.lblNumHasta.Text = ""
        Me.txtMonedaDesde.Text = ""
        Me.txtMonedaHasta.Text = ""
        Me.lblMonedaDesde.Text = ""
        Me.lblMonedaHasta.Text = ""
        Me.FechaDesde.ResetText()
        Me.FechaHasta.ResetText()
        Me.txtInfMoneda.Text = ""
        Me.lblInfMoneda.Text = ""
        txtUsuario.Text = ""
        Campo_clave_tablas = 0
        ' The report currency must be reloaded here, not left empty, because Validaciones refuses
        ' to run the report without a currency and a rate.
        Call MonedaPredeterminada()
        FlatRadioButton6.Checked = True
        FlatRadioButton8.Checked = True
        FlatRadioButton3.Checked = True
        Resumido.Checked = True
        Me.txtSucDesde.Focus()

    End Sub
    ''' <summary>
    ''' Binds the report currency box and label to the single default row returned by
    ''' funcion.Predeterminado. The Tag binding carries CODMONEDA, which later rate queries and the
    ''' report call use as the currency key. Any exception is swallowed. The Finally block still
    ''' checks whether a currency arrived and asks the user to enter one if not.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dtt As New DataSet
            dtt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Old bindings are cleared first; adding a second binding for the same property would
            ' throw when this runs again from txtInfMoneda_Validated.
            Me.txtInfMoneda.DataBindings.Clear()
            Me.lblInfMoneda.DataBindings.Clear()
            Me.lblInfMoneda.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtt, "Table.DESMONEDA"))
            Me.txtInfMoneda.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtt, "Table.NUMMONEDA"))
            Me.txtInfMoneda.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtt, "Table.CODMONEDA"))
            ' The rate lookup runs only after the Tag binding holds the new CODMONEDA, since
            ' MonedaCotizacion reads txtInfMoneda.Tag.
            Call MonedaCotizacion()
        Catch ex As Exception
        Finally
            ' Runs even when the query above threw, so an empty currency box always produces the
            ' prompt.
            If Me.txtInfMoneda.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads the sales rate of the currency in txtInfMoneda.Tag on the FechaHasta date and writes
    ''' it into txtCotizacion as a whole-number string. DecimalMoneda runs first so the decimal
    ''' settings match the currency being loaded.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Call DecimalMoneda()
            Dim dt As New DataSet
            dt = funcion.Moneda_Cotizacion(EmpCodigo, Me.txtInfMoneda.Tag, Me.FechaHasta.FechaCadena)
            Me.txtCotizacion.DataBindings.Clear()
            ' The binding is added only to pull Cotizacion1Venta from the first row into Text;
            ' clearing it right after leaves that value in the box, detached, so later typing does
            ' not write back into the DataSet.
            Me.txtCotizacion.DataBindings.Add(New System.Windows.Forms.Binding("Text", dt, "Table.Cotizacion1Venta"))
            Me.txtCotizacion.DataBindings.Clear()
            ' N0 rounds to no decimals and adds the current culture's group separators. For
            ' example, a rate of 7350.6 becomes "7,351" under an en-US culture. An empty Text
            ' makes CDec throw, which lands in the Catch.
            Me.txtCotizacion.Text = String.Format("{0:N0}", CDec(Me.txtCotizacion.Text))
        Catch ex As Exception
            MsgBox("Error" & vbNewLine & ex.Message)
        Finally
            ' The Trim test comes first so that OrElse skips the numeric comparison for an empty
            ' box, where converting "" to a number would throw.
            If Me.txtCotizacion.Text.Trim = "" OrElse Me.txtCotizacion.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & FechaHasta.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Number of decimals for report amounts, set by DecimalMoneda from the chosen currency and
    ''' passed to the report builders in infFacturasEmitidas.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Sets two separate things. The display decimals of txtCotizacion come from the company-wide
    ''' funcion.DecimalPrincipal flag. canDecimales comes from the DECIMALES column of the currency
    ''' in txtInfMoneda.Tag, where only the exact string "0" gives zero decimals; any other value
    ''' gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            Me.txtCotizacion.TxtMonedaDecimales = 0
        Else
            Me.txtCotizacion.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.txtInfMoneda.Tag, EmpCodigo, True) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

    End Sub
    ''' <summary>
    ''' Arrow keys walk a fixed field chain: SucDesde, SucHasta, ClienteDesde, ClienteHasta,
    ''' ComprobDesde, ComprobHasta, NumDesde, NumHasta, MonedaDesde, MonedaHasta, FechaDesde,
    ''' FechaHasta, InfMoneda, Cotizacion, Usuario. Up from this first box wraps to txtInfMoneda.
    ''' Setting Handled stops the box from also processing the arrow itself.
    ''' </summary>
    Private Sub txtSucDesde_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSucDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtInfMoneda.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtSucHasta.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Every keystroke not found in StringCadena is zeroed and swallowed. Enter (13) and asterisk
    ''' (42) therefore act only if StringCadena contains them. Enter moves on to txtSucHasta.
    ''' Asterisk opens the branch lookup and is itself never typed into the box.
    ''' </summary>
    Private Sub txtSucDesde_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSucDesde.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            Me.txtSucHasta.Focus()
        End If
        If KeyAscii = 42 Then
            ' Buscar_Tabla leaves the chosen row in the shared Campo_clave_tablas,
            ' Campo_numero_tablas and Campo_descripcion_tablas fields. A zero key means the lookup
            ' ended without a choice, and the box keeps its current contents.
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Campo_clave_tablas = 0 Then
            Else
                ' Tag keeps the internal code, Text the visible number, and the label the
                ' description; ArmarCondicion filters on the visible number in Text.
                Me.txtSucDesde.Tag = Campo_clave_tablas
                Me.txtSucDesde.Text = Campo_numero_tablas
                Me.lblSucDesde.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Hands the box, its label and the branch number/table/description names to
    ''' funcion.descripcion_rango, and shows through Mensaje whatever string that call returns.
    ''' </summary>
    Private Sub txtSucDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucDesde.Validated
        Mensaje(funcion.descripcion_rango(txtSucDesde, lblSucDesde, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub txtSucHasta_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSucHasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtSucDesde.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtClienteDesde.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Same filtering and lookup as txtSucDesde_KeyPress, writing the choice into the "to" branch
    ''' box; Enter moves on to txtClienteDesde.
    ''' </summary>
    Private Sub txtSucHasta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSucHasta.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            Me.txtClienteDesde.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Campo_clave_tablas = 0 Then
            Else
                Me.txtSucHasta.Tag = Campo_clave_tablas
                Me.txtSucHasta.Text = Campo_numero_tablas
                Me.lblSucHasta.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves the "to" branch number the same way as the "from" box.
    ''' </summary>
    Private Sub txtSucHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucHasta.Validated
        Mensaje(funcion.descripcion_rango(txtSucHasta, lblSucHasta, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub txtClienteDesde_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClienteDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtSucHasta.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtClienteHasta.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter is tested only inside the Else, after the character has passed the StringCadena
    ''' filter. The customer lookup shows "surname, name" built by the SQL expression and adds
    ''' cédula and RUC as extra lookup columns.
    ''' </summary>
    Private Sub txtClienteDesde_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtClienteDesde.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.txtClienteHasta.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc")
            If Campo_clave_tablas = 0 Then
            Else
                Me.txtClienteDesde.Tag = Campo_clave_tablas
                Me.txtClienteDesde.Text = Campo_numero_tablas
                Me.lblClienteDesde.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The description passed here is the same "surname, name" SQL expression the lookup uses, so
    ''' validating by hand and picking from the lookup fill the label the same way.
    ''' </summary>
    Private Sub txtClienteDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClienteDesde.Validated
        Mensaje(funcion.descripcion_rango(txtClienteDesde, lblClienteDesde, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub txtClienteHasta_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClienteHasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtClienteDesde.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtComprobDesde.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Mirror of the "from" customer box; Enter moves on to the voucher type range.
    ''' </summary>
    Private Sub txtClienteHasta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtClienteHasta.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.txtComprobDesde.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc")
            If Campo_clave_tablas = 0 Then
            Else
                Me.txtClienteHasta.Tag = Campo_clave_tablas
                Me.txtClienteHasta.Text = Campo_numero_tablas
                Me.lblClienteHasta.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this method is wired to the Validated event and resolves the "to" customer
    ''' number like the "from" box.
    ''' </summary>
    Private Sub txtClienteHasta_MultilineChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClienteHasta.Validated
        Mensaje(funcion.descripcion_rango(txtClienteHasta, lblClienteHasta, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub txtComprobDesde_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtComprobDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtClienteHasta.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtComprobHasta.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Voucher type lookup over TIPOCOMPROBANTE; the number stored in Text is NUMTIPOCOMPRO, which
    ''' ArmarCondicion compares against TC.NUMTIPOCOMPRO.
    ''' </summary>
    Private Sub txtComprobDesde_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtComprobDesde.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.txtComprobHasta.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes")
            If Campo_clave_tablas = 0 Then
            Else
                Me.txtComprobDesde.Tag = Campo_clave_tablas
                Me.txtComprobDesde.Text = Campo_numero_tablas
                Me.lblComprobDesde.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves the "from" voucher type number through descripcion_rango and shows any returned
    ''' message.
    ''' </summary>
    Private Sub txtComprobDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComprobDesde.Validated
        Mensaje(funcion.descripcion_rango(txtComprobDesde, lblComprobDesde, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    Private Sub txtComprobHasta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtComprobHasta.TextChanged

    End Sub

    Private Sub txtComprobHasta_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtComprobHasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtComprobDesde.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtNumDesde.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Mirror of the "from" voucher type box; Enter moves on to txtNumDesde.
    ''' </summary>
    Private Sub txtComprobHasta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtComprobHasta.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.txtNumDesde.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes")
            If Campo_clave_tablas = 0 Then
            Else
                Me.txtComprobHasta.Tag = Campo_clave_tablas
                Me.txtComprobHasta.Text = Campo_numero_tablas
                Me.lblComprobHasta.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtComprobHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComprobHasta.Validated
        Mensaje(funcion.descripcion_rango(txtComprobHasta, lblComprobHasta, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    Private Sub txtNumDesde_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtComprobHasta.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtNumHasta.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Unlike the other lookups, the result fields are crossed. NUMVENTA is passed as the
    ''' description column and the sale date (CONVERT style 103, dd/mm/yyyy) as the number column.
    ''' As a result Text receives the sale number from Campo_descripcion_tablas and the label
    ''' receives the date from Campo_numero_tablas.
    ''' </summary>
    Private Sub txtNumDesde_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumDesde.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.txtNumHasta.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "Buscar Facturas")
            If Campo_clave_tablas = 0 Then
            Else
                Me.txtNumDesde.Tag = Campo_clave_tablas
                Me.txtNumDesde.Text = Campo_descripcion_tablas
                Me.lblNumDesde.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Validation uses the same table and the date expression as description, so the label shows
    ''' the date whether the box is typed in or filled from the lookup.
    ''' </summary>
    Private Sub txtNumDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumDesde.Validated
        Mensaje(funcion.descripcion_rango(txtNumDesde, lblNumDesde, "NUMVENTA", "VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)", EmpCodigo))
    End Sub

    Private Sub txtNumHasta_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumHasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtNumDesde.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtMonedaDesde.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Mirror of txtNumDesde_KeyPress for the upper bound; Enter moves on to txtMonedaDesde.
    ''' </summary>
    Private Sub txtNumHasta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumHasta.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.txtMonedaDesde.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "Buscar Facturas")
            If Campo_clave_tablas = 0 Then
            Else
                Me.txtNumHasta.Tag = Campo_clave_tablas
                Me.txtNumHasta.Text = Campo_descripcion_tablas
                Me.lblNumHasta.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNumHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumHasta.Validated
        Mensaje(funcion.descripcion_rango(txtNumHasta, lblNumHasta, "NUMVENTA", "VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)", EmpCodigo))
    End Sub

    Private Sub txtMonedaDesde_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMonedaDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtNumHasta.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtMonedaHasta.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Currency range lookup over MONEDA, separate from txtInfMoneda: this range filters rows by
    ''' M.NUMMONEDA, while txtInfMoneda picks the currency the report amounts are shown in.
    ''' </summary>
    Private Sub txtMonedaDesde_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMonedaDesde.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.txtMonedaHasta.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            If Campo_clave_tablas = 0 Then
            Else
                Me.txtMonedaDesde.Tag = Campo_clave_tablas
                Me.txtMonedaDesde.Text = Campo_numero_tablas
                Me.lblMonedaDesde.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Wired to Validated despite its name; resolves the "from" currency number into
    ''' lblMonedaDesde.
    ''' </summary>
    Private Sub txtMonedaDesde_StyleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMonedaDesde.Validated
        Mensaje(funcion.descripcion_rango(txtMonedaDesde, lblMonedaDesde, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub txtMonedaHasta_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMonedaHasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtMonedaDesde.Focus()
                e.Handled = True
            Case Keys.Down
                Me.FechaDesde.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Mirror of the "from" currency box; Enter moves on to the FechaDesde date picker.
    ''' </summary>
    Private Sub txtMonedaHasta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMonedaHasta.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.FechaDesde.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            If Campo_clave_tablas = 0 Then
            Else
                Me.txtMonedaHasta.Tag = Campo_clave_tablas
                Me.txtMonedaHasta.Text = Campo_numero_tablas
                Me.lblMonedaHasta.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtMonedaHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMonedaHasta.Validated
        Mensaje(funcion.descripcion_rango(txtMonedaHasta, lblMonedaHasta, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub FechaDesde_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FechaDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtMonedaHasta.Focus()
                e.Handled = True
            Case Keys.Down
                Me.FechaHasta.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Date pickers take no lookup. Here the asterisk only shows the picker's own Mensaje text, and
    ''' Enter moves to FechaHasta. No keystroke is suppressed.
    ''' </summary>
    Private Sub FechaDesde_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FechaDesde.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.FechaHasta.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Me.FechaDesde.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Shows the picker's Mensaje after the date is edited.
    ''' </summary>
    Private Sub FechaDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FechaDesde.Validated
        Mensaje(Me.FechaDesde.Mensaje)
    End Sub
    Private Sub FechaHasta_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FechaHasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.FechaDesde.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtInfMoneda.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub FechaHasta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FechaHasta.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.txtInfMoneda.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Me.FechaHasta.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' An emptied end date is replaced with today's date. MonedaCotizacion queries the rate for
    ''' FechaHasta.FechaCadena, and ArmarCondicion uses it as the upper date bound.
    ''' </summary>
    Private Sub FechaHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FechaHasta.Validated
        Mensaje(Me.FechaHasta.Mensaje)
        If Me.FechaHasta.FechaCadena = "" Then
            Me.FechaHasta.Text = Now.ToShortDateString
        End If
    End Sub

    Private Sub txtInfMoneda_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInfMoneda.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.FechaHasta.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtCotizacion.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Report currency lookup; the chosen CODMONEDA goes into Tag, the key that MonedaCotizacion,
    ''' DecimalMoneda and the report call read.
    ''' </summary>
    Private Sub txtInfMoneda_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInfMoneda.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.txtCotizacion.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            If Campo_clave_tablas = 0 Then
            Else
                Me.txtInfMoneda.Tag = Campo_clave_tablas
                Me.txtInfMoneda.Text = Campo_numero_tablas
                Me.lblInfMoneda.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' After the code check, a non-empty currency reloads its rate and decimals, while a blank one
    ''' falls back to the default currency. Because of this the box rarely stays empty once it loses
    ''' focus.
    ''' </summary>
    Private Sub txtInfMoneda_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInfMoneda.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, txtInfMoneda, lblInfMoneda, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If Not txtInfMoneda.Text.Trim = "" Then
            Call MonedaCotizacion()
        Else
            Call MonedaPredeterminada()
        End If
    End Sub

    ''' <summary>
    ''' The order is required: ArmarCondicion fills condiciones, which infFacturasEmitidas then
    ''' passes on. Nothing runs if Validaciones rejects the input.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Me.Validaciones() Then
            Call Me.ArmarCondicion()
            Call Me.infFacturasEmitidas()
        End If
    End Sub
    ''' <summary>
    ''' Each range is checked only when both ends are filled, comparing the two texts directly as
    ''' strings. The first failure shows a message, focuses the "to" box and returns False. Currency
    ''' and rate are mandatory. The date order is checked through FechaDate only when both pickers
    ''' hold a date.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If Me.txtSucDesde.Text.Trim.Length <> 0 And Me.txtSucHasta.Text.Trim.Length <> 0 Then
            If Me.txtSucDesde.Text > Me.txtSucHasta.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.txtSucHasta.Focus()
                Return False
            End If
        End If

        If Me.txtClienteDesde.Text.Trim.Length <> 0 And Me.txtClienteHasta.Text.Trim.Length <> 0 Then
            If Me.txtClienteDesde.Text > Me.txtClienteHasta.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.txtClienteHasta.Focus()
                Return False
            End If
        End If

        If Me.txtComprobDesde.Text.Trim.Length <> 0 And Me.txtComprobHasta.Text.Trim.Length <> 0 Then
            If Me.txtComprobDesde.Text > Me.txtComprobHasta.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.txtComprobHasta.Focus()
                Return False
            End If
        End If

        If Me.txtMonedaDesde.Text.Trim.Length <> 0 And Me.txtMonedaHasta.Text.Trim.Length <> 0 Then
            If Me.txtMonedaDesde.Text > Me.txtMonedaHasta.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.txtMonedaHasta.Focus()
                Return False
            End If
        End If

        If Me.txtInfMoneda.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            Me.txtInfMoneda.Focus()
            Return False
        ElseIf Me.txtCotizacion.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            Me.txtCotizacion.Focus()
            Return False
        ElseIf Me.FechaDesde.FechaCadena <> "" And Me.FechaHasta.FechaCadena <> "" Then
            If Me.FechaHasta.FechaDate < Me.FechaDesde.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Me.FechaHasta.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' SQL fragment rebuilt by each ArmarCondicion call and read by infFacturasEmitidas; it starts
    ''' empty, so running the report with no filters sends "".
    ''' </summary>
    Private condiciones As String = ""
    ''' <summary>
    ''' Sort key name chosen by the radio buttons in infFacturasEmitidas and passed to the report
    ''' builders.
    ''' </summary>
    Private orden As String

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, for example O'Brien
    ''' becomes O''Brien.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each clause begins with AND, so the fragment is meant to follow an existing WHERE. For each
    ''' range, both ends give a &gt;= plus &lt;= pair, one end gives only that bound, and none adds
    ''' nothing. For example, SucDesde "3" with SucHasta empty adds "AND S.NUMSUCURSAL &gt;= '3'".
    ''' Values are compared as quoted strings.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If Me.txtSucDesde.Text.Length <> 0 And Me.txtSucHasta.Text.Length <> 0 Then condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & SinComillas(Me.txtSucDesde.Text) & "'" & " AND S.NUMSUCURSAL <= '" & SinComillas(Me.txtSucHasta.Text) & "' "
        If Me.txtSucDesde.Text.Length <> 0 And Me.txtSucHasta.Text.Length = 0 Then condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & SinComillas(Me.txtSucDesde.Text) & "'"
        If Me.txtSucDesde.Text.Length = 0 And Me.txtSucHasta.Text.Length <> 0 Then condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & SinComillas(Me.txtSucHasta.Text) & "' "

        If Me.txtClienteDesde.Text.Length <> 0 And Me.txtClienteHasta.Text.Length <> 0 Then condiciones = condiciones & "AND CL.NUMCLIENTE >= '" & SinComillas(Me.txtClienteDesde.Text) & "'" & " AND CL.NUMCLIENTE <= '" & SinComillas(Me.txtClienteHasta.Text) & "' "
        If Me.txtClienteDesde.Text.Length <> 0 And Me.txtClienteHasta.Text.Length = 0 Then condiciones = condiciones & "AND CL.NUMCLIENTE >= '" & SinComillas(Me.txtClienteDesde.Text) & "'"
        If Me.txtClienteDesde.Text.Length = 0 And Me.txtClienteHasta.Text.Length <> 0 Then condiciones = condiciones & "AND CL.NUMCLIENTE <= '" & SinComillas(Me.txtClienteHasta.Text) & "' "

        ' The number range filters P.NUMPEDIDO, whatever the lookup on those boxes searched.
        If Me.txtNumDesde.Text.Length <> 0 And Me.txtNumHasta.Text.Length <> 0 Then condiciones = condiciones & "AND P.NUMPEDIDO >= '" & SinComillas(Me.txtNumDesde.Text) & "'" & " AND P.NUMPEDIDO <= '" & SinComillas(Me.txtNumHasta.Text) & "' "
        If Me.txtNumDesde.Text.Length <> 0 And Me.txtNumHasta.Text.Length = 0 Then condiciones = condiciones & "AND P.NUMPEDIDO >= '" & SinComillas(Me.txtNumDesde.Text) & "'"
        If Me.txtNumDesde.Text.Length = 0 And Me.txtNumHasta.Text.Length <> 0 Then condiciones = condiciones & "AND P.NUMPEDIDO <= '" & SinComillas(Me.txtNumHasta.Text) & "' "

        If Me.txtComprobDesde.Text.Length <> 0 And Me.txtComprobHasta.Text.Length <> 0 Then condiciones = condiciones & "AND TC.NUMTIPOCOMPRO >= '" & SinComillas(Me.txtComprobDesde.Text) & "'" & " AND TC.NUMTIPOCOMPRO <= '" & SinComillas(Me.txtComprobHasta.Text) & "' "
        If Me.txtComprobDesde.Text.Length <> 0 And Me.txtComprobHasta.Text.Length = 0 Then condiciones = condiciones & "AND TC.NUMTIPOCOMPRO >= '" & SinComillas(Me.txtComprobDesde.Text) & "'"
        If Me.txtComprobDesde.Text.Length = 0 And Me.txtComprobHasta.Text.Length <> 0 Then condiciones = condiciones & "AND TC.NUMTIPOCOMPRO <= '" & SinComillas(Me.txtComprobHasta.Text) & "' "

        If Me.txtMonedaDesde.Text.Length <> 0 And Me.txtMonedaHasta.Text.Length <> 0 Then condiciones = condiciones & "AND M.NUMMONEDA >= '" & SinComillas(Me.txtMonedaDesde.Text) & "'" & " AND M.NUMMONEDA <= '" & SinComillas(Me.txtMonedaHasta.Text) & "' "
        If Me.txtMonedaDesde.Text.Length <> 0 And Me.txtMonedaHasta.Text.Length = 0 Then condiciones = condiciones & "AND M.NUMMONEDA >= '" & SinComillas(Me.txtMonedaDesde.Text) & "'"
        If Me.txtMonedaDesde.Text.Length = 0 And Me.txtMonedaHasta.Text.Length <> 0 Then condiciones = condiciones & "AND M.NUMMONEDA <= '" & SinComillas(Me.txtMonedaHasta.Text) & "' "

        ' BETWEEN includes both ends. The date strings are cast to DATETIME by the server, so
        ' their meaning follows the format FechaCadena produces.
        If Me.FechaDesde.FechaCadena <> "" And Me.FechaHasta.FechaCadena <> "" Then condiciones = condiciones & " AND P.FECHAPEDIDO BETWEEN CAST('" & Me.FechaDesde.FechaCadena & "' AS DATETIME ) AND CAST('" & Me.FechaHasta.FechaCadena & "' AS DATETIME ) "
        If Me.FechaDesde.FechaCadena <> "" And Me.FechaHasta.FechaCadena = "" Then condiciones = condiciones & " AND  P.FECHAPEDIDO  >= CAST('" & Me.FechaDesde.FechaCadena & "' AS DATETIME ) "
        If Me.FechaDesde.FechaCadena = "" And Me.FechaHasta.FechaCadena <> "" Then condiciones = condiciones & " AND P.FECHAPEDIDO   <= CAST('" & Me.FechaHasta.FechaCadena & "' AS DATETIME ) "

        ' FlatRadioButton4 and FlatRadioButton5 select payment mode 0 or 1; with neither checked
        ' there is no payment filter.
        If FlatRadioButton4.Checked Then
            condiciones &= " AND P.MODALIDADPAGO = 0 "
        ElseIf FlatRadioButton5.Checked Then
            condiciones &= " AND P.MODALIDADPAGO = 1 "
        End If

        ' The user filter is an exact match on U.DESUSUARIO after trimming; an empty box adds
        ' nothing.
        If Not txtUsuario.Text.Equals("") Then
            condiciones = condiciones & " AND U.DESUSUARIO = '" & SinComillas(txtUsuario.Text.Trim) & "'"
        End If

        ' FlatRadioButton1 and FlatRadioButton2 filter ESTADO 0 or 1; with neither checked
        ' (FlatRadioButton3 is Limpiar's default) every state is included.
        If FlatRadioButton1.Checked Then
            condiciones &= " AND P.ESTADO = 0"
        ElseIf FlatRadioButton2.Checked Then
            condiciones &= " AND P.ESTADO = 1"
        End If


    End Sub
    ''' <summary>
    ''' Maps the same payment radio buttons to a code for the report (4 gives 1, 5 gives 2,
    ''' otherwise 3) and picks the sort column, with FlatRadioButton7 taking priority over 8.
    ''' Detallado chooses the detailed report class and builder; any other choice uses the simple
    ''' one. Both calls receive the same arguments: currency key and rate, canDecimales, every range
    ''' value and label, the dates, condiciones, user and orden. Clientes and the final argument are
    ''' fixed at 0.
    ''' </summary>
    Public Sub infFacturasEmitidas()
        Dim Clientes As Byte = 0
        Dim facturas As Byte
        If Me.FlatRadioButton4.Checked Then
            facturas = 1
        ElseIf Me.FlatRadioButton5.Checked Then
            facturas = 2
        Else
            facturas = 3
        End If
        orden = ""
        If FlatRadioButton7.Checked Then
            orden = "NUMVENDEDORORDEN"
        ElseIf FlatRadioButton8.Checked Then
            orden = "DESCOMPROBANTE"
        Else
            orden = "DESTIPOCLIENTE"
        End If

        ' A new viewer form is created on each call, so repeated clicks open separate report
        ' windows.
        Ver = New VerInformes
        If Detallado.Checked Then
            reporte = New infFacturasEmitidasDetalladoDiario
            ' CLng on the Tag assumes a numeric currency code is present; Validaciones only
            ' guarantees that the currency text is non-empty.
            reporte.SetDataSource(informe.infFacturasDetalladas(CLng(Me.txtInfMoneda.Tag), Me.lblInfMoneda.Text, Me.txtCotizacion.Text, canDecimales, Me.txtSucDesde.Text, Me.lblSucDesde.Text, Me.txtSucHasta.Text, Me.lblSucHasta.Text, Me.txtClienteDesde.Text, Me.lblClienteDesde.Text, Me.txtClienteHasta.Text, Me.lblClienteHasta.Text, Me.txtComprobDesde.Text, Me.lblComprobDesde.Text, Me.txtComprobHasta.Text, Me.lblComprobHasta.Text, Me.txtNumDesde.Text, Me.txtNumHasta.Text, Me.txtMonedaDesde.Text, Me.lblMonedaDesde.Text, Me.txtMonedaHasta.Text, Me.lblMonedaHasta.Text, Me.FechaDesde.FechaCadena, Me.FechaHasta.FechaCadena, condiciones, Clientes, facturas, Me.txtUsuario.Text, orden, 0))
        Else
            reporte = New infFacturasEmitidasSimpleDiario
            reporte.SetDataSource(informe.infFacturasEmitidasSimple2(CLng(Me.txtInfMoneda.Tag), Me.lblInfMoneda.Text, Me.txtCotizacion.Text, canDecimales, Me.txtSucDesde.Text, Me.lblSucDesde.Text, Me.txtSucHasta.Text, Me.lblSucHasta.Text, Me.txtClienteDesde.Text, Me.lblClienteDesde.Text, Me.txtClienteHasta.Text, Me.lblClienteHasta.Text, Me.txtComprobDesde.Text, Me.lblComprobDesde.Text, Me.txtComprobHasta.Text, Me.lblComprobHasta.Text, Me.txtNumDesde.Text, Me.txtNumHasta.Text, Me.txtMonedaDesde.Text, Me.lblMonedaDesde.Text, Me.txtMonedaHasta.Text, Me.lblMonedaHasta.Text, Me.FechaDesde.FechaCadena, Me.FechaHasta.FechaCadena, condiciones, Clientes, facturas, Me.txtUsuario.Text, orden, 0))
        End If
        ' The group tree is hidden and the viewer opens maximized and non-modal, so the filter
        ' form stays usable.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub txtCotizacion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCotizacion.TextChanged

    End Sub

    ''' <summary>
    ''' Rate box navigation: Up returns to the report currency, Down goes to the user filter.
    ''' </summary>
    Private Sub txtCotizacion_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCotizacion.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtInfMoneda.Focus()
                e.Handled = True
            Case Keys.Down
                Me.txtUsuario.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The rate box filters by StringCadena like the others but offers no lookup; Enter jumps
    ''' straight to cmdMostrar.
    ''' </summary>
    Private Sub txtCotizacion_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCotizacion.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.cmdMostrar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub lblSucDesde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSucDesde.Click

    End Sub
End Class
End Namespace
