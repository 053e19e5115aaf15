' Sets up a remission note form for a new entry and works out the voucher number it will carry.
' nuevo2 and EntregaTotal clear the form, pick a remission voucher type linked in DETPC to the
' current branch and machine IP, and read that type's last used number. They build the full
' remission number from the establishment number, the expedition point and the 7-digit sequence,
' then check the stamp validity date and reject numbers that already exist in REMISION.
' CargarComprobante and EntregaTotal share form-level fields (numero, nomImpresora, Timbrado,
' PuntoExpedicion, codcompro) that later code reads. EntregaParcial lets an existing sale be
' edited only when it has no applied collections. MoverLinea draws a six-line outline around a
' given control.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Reportes
Imports MetroFramework

Namespace Stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Places six line controls around control a as an open frame, using late binding, so a must
    ''' expose Location, Width and Height. Example: a at (100,50), 80 wide: Linea1 goes to (98,25)
    ''' at 3x45, Linea2 to (98,69) at 84x3, Linea4 to (164,48) at 15x3, Linea5 to (162,25) at 3x25,
    ''' and Linea6 to (98,25) at 64x3.
    ''' </summary>
    Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        ' Lines are brought to the front first so the outline draws over a and any neighbouring
        ' controls.
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

    ''' <summary>
    ''' Resets the form for a new remission without invoice. Clearing and field setup come first,
    ''' and CargarComprobante runs last because it may clear the form again or cancel when no
    ''' voucher type or number is available.
    ''' </summary>
    Private Sub nuevo2()
        Me.limpiar()
        Me.limpiarDetalle()
        Me.TextBox17.Tag = SucCodigo
        Me.TextBox17.Text = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        Me.Label31.Text = Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        Me.TextBox30.Text = funFecha()
        Me.TextBox31.Text = funFecha()
        If Me.TextBox30.Text = "" Then Me.TextBox30.Text = funFecha()
        Me.Fecha2.Text = funFecha()

        Me.TextBox11.Text = 0
        Me.TextBox13.Text = 0

        ' Emptied so the printer name comes only from the DETPC row that CargarComprobante reads.
        nomImpresora = ""
        Me.DeshabilitarBotones()
        ' Must be set before CargarComprobante, which writes the next number into TextBox29 only
        ' while this caption is "&Grabar".
        Me.cmdGrabar.Text = "&Grabar"

        Me.Label48.Visible = True
        Me.Label49.Visible = True
        Me.Label50.Visible = True
        Me.Label51.Visible = True
        Me.Label56.Visible = True
        Me.Label57.Visible = True
        Me.Label52.Visible = True
        Me.Label59.Visible = True
        Me.Label60.Visible = True

        Me.TextBox29.Visible = True
        Me.TextBox35.Visible = True
        Me.TextBox30.Visible = True
        Me.TextBox31.Visible = True

        Me.TextBox32.Visible = True
        Me.TextBox33.Visible = True

        Me.TextBox37.Visible = True
        Me.Label65.Visible = True
        Me.TextBox40.Visible = True

        Me.TextBox6.Enabled = True
        Me.TextBox3.Enabled = True
        Me.TextBox4.Enabled = True
        Me.TextBox5.Enabled = True

        Me.TextBox9.ReadOnly = False
        Me.TextBox10.ReadOnly = False
        Me.TxtMoneda13.ReadOnly = False
        btn_consultarNDObvatro.Visible = False
        txt_Obvatro.Visible = False
        txt_Obvatro.Text = ""
        ' The detail table and grid style are rebuilt, and a new DataSet replaces the previous
        ' one, so detail rows from an earlier entry do not carry over.
        Me.MakeTable()
        Me.MakeDataStyle()
        Me.myDataSet = New DataSet("detEntrega")
        Me.dgDetalle.DataSource = Me.myDataSet.tables("detEntrega")
        txtFocus.Text = "agregarNuevoDetalle()"

        Call CargarComprobante()

        nuevo = True
        Me.Text = "Nota de Remision Sin Factura"
        Me.TxtResponsablecosto.Tag = 5
        Me.TxtResponsableremision.Tag = 1
        Me.TxtCondicionnegociacion.Tag = 5
        TxtOtromotivo.Text = ""
        Fecha2.Visible = False
        TextBox31.Visible = True
        dgDetalle.Enabled = True
        TextBox2.Focus()

    End Sub

#Region "Comprobante y Nro de Remision"

    ''' <summary>
    ''' Picks the electronic remission voucher type for this branch and machine, loads its numbering
    ''' data, and builds the 13-character remission number. It leaves numero, nomImpresora,
    ''' Timbrado, fechainciovalidez, serie and codcompro set for later steps.
    ''' </summary>
    Private Sub CargarComprobante()
        Dim codigo, fecha As Long
        codigo = ExecuteScalar("SELECT ISNULL(CODCOMPROBANTE,0) FROM TIPOCOMPROBANTE WHERE (ELECTRONICO = 1) And REMISION = 1 And CODCOMPROBANTE IN (SELECT CODCOMPROBANTE FROM DETPC WHERE CODSUCURSAL = " & SucCodigo & " And [IP] = '" & IpMaquina & "')")
        ' A non-zero code means a matching voucher type is linked to this branch and IP.
        If codigo <> "0" Then
            TextBox35.Tag = codigo
            TextBox35.Text = Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo, True)
            Label57.Text = Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo, True)
            TextBox29.Enabled = False
            codcompro = TextBox35.Tag
        Else
            codigo = ExecuteScalar("SELECT ISNULL(CODCOMPROBANTE,0) FROM TIPOCOMPROBANTE WHERE (ELECTRONICO = 1) And REMISION = 1 And CODCOMPROBANTE IN (SELECT CODCOMPROBANTE FROM DETPC WHERE CODSUCURSAL = " & SucCodigo & " And [IP] = '" & IpMaquina & "')")
            If codigo <> "0" Then
                TextBox35.Tag = codigo
                TextBox35.Text = Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo, True)
                Label57.Text = Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo, True)
                TextBox29.Enabled = False
                codcompro = TextBox35.Tag
            Else
                ' With no voucher type, the form is cancelled and the method returns before any
                ' numbering is attempted.
                Call Cancelar()
                Call Mensaje("No existe el tipo de comprobante previsto para este movimiento!")
                TextBox35.Tag = 0
                TextBox35.Text = ""
                Exit Sub
            End If
        End If

        Try
            TextBox29.Text = ""
            ' The reader holds the last used number plus printer and stamp data for this type, IP,
            ' company and branch. If several rows come back, the last row read wins.
            dr = sentdetpc.Ultimo_CNN2(TextBox35.Tag, IpMaquina, EmpCodigo, SucCodigo)
            Try
                While dr.Read
                    ' The next number is last used plus one, e.g. ultimo 41 gives 42.
                    numero = dr("ultimo") + 1
                    nomImpresora = dr("impresora")
                    Timbrado = dr("TIMBRADO")
                    fechainciovalidez = dr("INICIOVALIDEZTIMBRADO")
                    serie = dr("SERIE")
                    If Me.cmdGrabar.Text = "&Grabar" Then
                        TextBox29.Text = numero
                    End If
                End While
            Catch
            Finally
                ' The reader is closed even when reading a field fails. The empty Catch blocks
                ' swallow errors, so numero keeps whatever value it held before.
                dr.Close()
            End Try
        Catch
        End Try

        ' An empty numero means no DETPC row was read for this type and machine, so the form is
        ' cleared and the user is told to create the voucher type.
        If numero = "" Then
            Call Mensaje("Debe crear el tipo de comprobante '" & TextBox35.Text & "' en la Maquina " & IpMaquina & " !!!")
            TextBox35.Tag = 0
            TextBox35.Text = ""
            Label57.Text = ""
            TextBox3.Focus()
            limpiar()
            limpiarDetalle()
            Exit Sub
        End If

        numSucursalPertenece = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        ' The machine IP value is used as the expedition point segment of the number.
        PuntoExpedicion = Convert.ToString(IpMaquina).Trim

        If String.IsNullOrWhiteSpace(Convert.ToString(numSucursalPertenece)) Then
            Mensaje("No se pudo obtener el Número de Establecimiento")
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(Convert.ToString(PuntoExpedicion)) Then
            Mensaje("No se pudo obtener el Punto de Expedición")
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(Convert.ToString(numero)) Then
            Mensaje("No se pudo obtener el último número de Remisión")
            Exit Sub
        End If

        ' Each segment is trimmed and zero-padded. Example: establishment "1", point "2", numero
        ' 42 gives "001" + "002" + "0000042" = "0010020000042".
        TextBox29.Text = Convert.ToString(numSucursalPertenece).Trim.PadLeft(3, "0") + Convert.ToString(PuntoExpedicion).Trim.PadLeft(3, "0") + Convert.ToString(numero).Trim.PadLeft(7, "0")

        Dim fechaTimbrado As String

        ' Reads the stamp validity start as dd/mm/yyyy (style 103). The key-column argument
        ' carries an extra filter on IP and branch. A result of "0" is treated as no date defined.
        fechaTimbrado = Descripcion_Tabla("CONVERT(VARCHAR(10),INICIOVALIDEZTIMBRADO,103)", "DETPC", " IP = " & IpMaquina & " AND CODSUCURSAL = " & SucCodigo & " and CODCOMPROBANTE", codcompro, EmpCodigo, True)
        If fechaTimbrado = "0" Then
            Call Mensaje("Debe definir una fecha de validez del Timbrado")
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox29.Text = "" Then
            limpiar()
            limpiarDetalle()
            Call Mensaje("Debe crear el tipo de comprobante '" & TextBox35.Text & "' en la Maquina " & IpMaquina & " !!!")
            TextBox35.Tag = 0
            TextBox35.Text = ""
            Label57.Text = ""
            TextBox3.Focus()
            Exit Sub
        End If

        ' The condition ends in "CODEMPRESA = " so that EmpCodigo completes it. A match on the
        ' same number, stamp, branch, voucher type and company stops the entry.
        If Validar_NumCodigo("NUMREMISION", "REMISION", "NUMREMISION = '" & TextBox29.Text & "' " & " AND NROTIMBRADO = '" & Timbrado & "' AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox35.Tag & " " & " AND CODEMPRESA = ", EmpCodigo) = True Then
            Call Mensaje("El número de Remisión generado ya existe")
            limpiar()
            limpiarDetalle()
            TextBox3.Focus()
            Exit Sub
        Else

        End If

    End Sub


    ''' <summary>
    ''' Prepares a full delivery. It prefers a non-electronic remission type and falls back to the
    ''' electronic one, then rejects the number if the emission date is past the stamp validity date
    ''' or the number already exists.
    ''' </summary>
    Private Sub EntregaTotal()

        Me.limpiar()
        Me.limpiarDetalle()
        Me.TextBox5.Text = funFecha()

        Me.TextBox30.Text = funFecha()
        Me.TextBox31.Text = funFecha()
        If Me.TextBox30.Text = "" Then Me.TextBox30.Text = funFecha()

        Me.TextBox11.Text = 0
        Me.TextBox13.Text = 0

        Dim nrofac As String = Me.TextBox3.Text

        nuevo = True
        nomImpresora = ""
        Me.DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"

        Dim codigo, fecha As String
        ' The non-electronic type (ELECTRONICO = 0) is tried first, and the electronic query below
        ' runs only when this finds none.
        codigo = ExecuteScalar("SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE (ELECTRONICO = 0) And REMISION = 1 And CODCOMPROBANTE IN (SELECT CODCOMPROBANTE FROM DETPC WHERE CODSUCURSAL = " & SucCodigo & " And [IP] = '" & IpMaquina & "')")
        If codigo <> 0 Then
            TextBox35.Tag = codigo
            TextBox35.Text = Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo, True)
            Label57.Text = Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo, True)
            TextBox29.Enabled = False
            codcompro = TextBox35.Tag
        Else
            codigo = ExecuteScalar("SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE (ELECTRONICO = 1) And REMISION = 1 And CODCOMPROBANTE IN (SELECT CODCOMPROBANTE FROM DETPC WHERE CODSUCURSAL = " & SucCodigo & " And [IP] = '" & IpMaquina & "')")
            If codigo <> 0 Then
                TextBox35.Tag = codigo
                TextBox35.Text = Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo, True)
                Label57.Text = Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox35.Tag, EmpCodigo, True)
                TextBox29.Enabled = False
                codcompro = TextBox35.Tag
            Else
                Call Cancelar()
                Call Mensaje("No existe el tipo de comprobante REM (Remisión) o REME (Remision Electronica) previsto para este movimiento!")
                TextBox35.Tag = 0
                TextBox35.Text = ""
                Exit Sub
            End If
        End If
        Try
            TextBox29.Text = ""
            ' Unlike CargarComprobante, this reads only the last number and printer, so Timbrado
            ' keeps the value a previous call left in it.
            dr = sentdetpc.Ultimo(TextBox35.Tag, IpMaquina, EmpCodigo, SucCodigo)
            Try
                While dr.Read
                    numero = dr("ultimo") + 1
                    nomImpresora = dr("impresora")
                    If Me.cmdGrabar.Text = "&Grabar" Then
                        TextBox29.Text = numero
                    End If
                End While
            Catch
            Finally
                dr.Close()
            End Try
        Catch
        End Try

        If numero = "" Then
            Call Mensaje("Debe crear el tipo de comprobante '" & TextBox35.Text & "' en la Maquina " & IpMaquina & " !!!")
            TextBox35.Tag = 0
            TextBox35.Text = ""
            Label57.Text = ""
            TextBox3.Focus()
            limpiar()
            limpiarDetalle()
            Exit Sub
        End If

        numSucursalPertenece = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        ' Only the sequence is zero-padded here. PuntoExpedicion is not assigned in this method
        ' and keeps whatever value was last stored in it. Example: "1" + point + "0000042".
        TextBox29.Text = numSucursalPertenece + PuntoExpedicion + TextBox29.Text.PadLeft(7, "0")

        Dim fechaTimbrado As String
        ' This reads the VALIDEZ column, not the start date used by CargarComprobante, to check
        ' for expiry.
        fechaTimbrado = Descripcion_Tabla("CONVERT(VARCHAR(10),VALIDEZ,103)", "DETPC", " IP = " & IpMaquina & " AND CODSUCURSAL = " & SucCodigo & " and CODCOMPROBANTE", codcompro, EmpCodigo, True)

        If fechaTimbrado <> "0" Then
            ' If the emission date in TextBox30 is even one day past the validity date, the number
            ' is blanked, so the empty-number check below clears the form.
            If CDate(TextBox30.Text.Trim) > CDate(fechaTimbrado) And fechaTimbrado <> "" Then
                MsgBox("La fecha del Numero de Timbrado de este comprobante ha pasado su fecha de validez, " & vbCrLf & " favor verificar el mismo", vbCritical, "ATENCIÓN")
                TextBox29.Text = ""
                TextBox35.Text = ""
                TextBox35.Focus()
            End If
        Else
            Call Mensaje("Debe definir una fecha de validez del Timbrado")
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox29.Text = "" Then
            Me.limpiar()
            Me.limpiarDetalle()
            Call Mensaje("Debe crear el tipo de comprobante '" & TextBox35.Text & "' en la Maquina " & IpMaquina & " !!!")
            TextBox35.Tag = 0
            TextBox35.Text = ""
            Label57.Text = ""
            TextBox3.Focus()
            Exit Sub
        End If

        ' Same duplicate rule as in CargarComprobante. Only a unique number leads to the fields
        ' being shown and focus moving to TextBox3.
        If Validar_NumCodigo("NUMREMISION", "REMISION", "NUMREMISION = '" & TextBox29.Text & "' " & " AND NROTIMBRADO = '" & Timbrado & "' AND CODSUCURSAL = " & SucCodigo & " AND CODCOMPROBANTE = " & TextBox35.Tag & " " & " AND CODEMPRESA = ", EmpCodigo) = True Then
            Call Mensaje("El número de Remisión generado ya existe")
            limpiar()
            limpiarDetalle()
            TextBox3.Focus()
        Else
            Me.Label48.Visible = True
            Me.Label49.Visible = True
            Me.Label50.Visible = True
            Me.Label51.Visible = True
            Me.Label56.Visible = True
            Me.Label57.Visible = True
            Me.Label52.Visible = True
            Me.Label59.Visible = True
            Me.Label60.Visible = True

            Me.TextBox29.Visible = True
            Me.TextBox35.Visible = True
            Me.TextBox30.Visible = True
            Me.TextBox31.Visible = True

            Me.TextBox32.Visible = True
            Me.TextBox33.Visible = True

            Me.TextBox37.Visible = True
            Me.Label65.Visible = True
            Me.TextBox40.Visible = True

            Me.TextBox6.Enabled = True

            Me.TextBox3.Enabled = True
            Me.TextBox4.Enabled = True
            Me.TextBox5.Enabled = True
            Me.Label1.Text = "Cliente"

            ' Index 0 is treated as no motive chosen, so placeholder text prompts the user to pick
            ' one.
            If cmb_motivoemision.SelectedIndex = 0 Then
                cmb_motivoemision.SelectedValue = 0
                cmb_motivoemision.Text = "Asigne un Motivo para la EMISION"
            End If
            Me.TextBox3.Focus()
        End If

    End Sub


    ''' <summary>
    ''' Allows editing an existing sale only when FACTURAAFECTADA has no rows for it, meaning no
    ''' collections are applied. After a Yes confirmation, the key amount fields become read-only
    ''' and the save button returns to "&amp;Grabar".
    ''' </summary>
    Private Sub EntregaParcial()
        Dim codventa As Long
        ' TextBox1 is converted to Long implicitly, so non-numeric or empty text throws here.
        codventa = TextBox1.Text
        If Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codventa & " ") > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
        Else
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Desea modificar el Comprobante"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
                DeshabilitarBotones()
                TextBox9.ReadOnly = True
                TextBox10.ReadOnly = True
                TxtMoneda3.ReadOnly = True
                TextBox8.ReadOnly = True
                Me.cmdGrabar.Text = "&Grabar"

            End If
            ' A form shown with ShowDialog is not disposed on close, so it is released here after
            ' its DialogResult has been read.
            msg.Dispose()
        End If

    End Sub
#End Region

End Class
End Namespace
