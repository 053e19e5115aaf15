' Event handlers and helpers for the sales form: keystroke filtering, arrow-key movement between
' fields, code lookups for driver and payment condition, report printing, and loading a pending
' quotation into the form. Lookups share state through module-level fields. A search dialog leaves
' its choice in Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas, and each
' field keeps the looked-up key in its Tag, where 0 means not found. Code validation runs only
' while cmdGrabar is enabled. Printing requires a saved comprobante, detected by a non-empty
' TextBox1, and reports get their data from informe using the company, branch and that number.
Imports System.Data.SqlClient
Imports Stock.Reportes

Namespace Stock
Partial Public Class VentasLX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only digits, '/', '*', Backspace and Enter get through. Any other key is zeroed and marked
    ''' handled so it never reaches the box; for example, "a" gives InStr 0 and is dropped. Enter
    ''' moves focus to TxtMoneda4 and is still passed on.
    ''' </summary>
    Private Sub TxtMoneda29_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Numeros As Object = "0123456789/" & Chr(Keys.Back) & Chr(Keys.Enter) & "*"
        If InStr(Numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' MoverLinea gets True when the box gains focus and False when it loses it.
    ''' </summary>
    Private Sub TxtMoneda30_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda30.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda30_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda30.LostFocus
        MoverLinea(sender, False)
    End Sub

#Region "Detalle"


    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' Same filter as TxtMoneda29: digits, '/', '*', Backspace and Enter pass, Enter jumps to
    ''' TxtMoneda4, and everything else is swallowed.
    ''' </summary>
    Private Sub TxtMoneda30_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Numeros As Object = "0123456789/" & Chr(Keys.Back) & Chr(Keys.Enter) & "*"
        If InStr(Numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys walk the field order around this box; Right is not handled, so it just moves the
    ''' caret.
    ''' </summary>
    Private Sub TxtMoneda30_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda30.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Left
                TxtMoneda29.Focus()
        End Select
    End Sub

#End Region
#Region "Clientes"

    ''' <summary>
    ''' Checks the driver code only while cmdGrabar is enabled. An empty code warns and stops.
    ''' Otherwise Label41 is cleared first, so a failed lookup does not leave the previous driver's
    ''' name showing. The key found in CHOFERES for this company goes into Tag, where 0 means the
    ''' code is unknown; a match fills Label41 with the driver description.
    ''' </summary>
    Private Sub TextBox23_Validated(sender As Object, e As EventArgs) Handles TextBox23.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox23.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de Chofer")
                Return
            End If
            Label41.Text = ""
            TextBox23.Tag = Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, CStr(EmpCodigo), "")
            If TextBox23.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                Exit Sub
            Else
                Dim descripcionC As String = Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
                Label41.Text = descripcionC

            End If
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows chain the header fields: TextBox20 sits between TextBox2 and TextBox7,
    ''' TextBox21 between TextBox7 and TextBox18, and TextBox23 between TextBox18 and TextBox9.
    ''' </summary>
    Private Sub TextBox21_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub TextBox20_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox23_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()

            Case Keys.Down
                TextBox9.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox9. '*' (ASCII 42) opens the driver search. A non-zero
    ''' Campo_clave_tablas means a row was picked, and its key, code and description are copied into
    ''' Tag, Text and Label41. The '*' is marked handled so it is not typed into the box.
    ''' </summary>
    Private Sub TextBox23_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("choferes", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox23.Tag = Campo_clave_tablas
                TextBox23.Text = Campo_numero_tablas
                Label41.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region
#Region "Cabecera"

    ''' <summary>
    ''' Works like the driver box, but '*' opens the payment-condition search, which also lists each
    ''' condition's percentage. It does so only while TextBox24 is editable; on a read-only box the
    ''' '*' is left unhandled.
    ''' </summary>
    Private Sub TextBox24_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 And TextBox24.ReadOnly = False Then
            Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condicion", "", "", "", "PORCENTAJE", "Porcentaje", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox24.Tag = Campo_clave_tablas
                TextBox24.Text = Campo_numero_tablas
                Label43.Text = Campo_descripcion_tablas
            End If
            e.Handled = True

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox24_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()

            Case Keys.Down
                TextBox2.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Uppercases the code before the lookup. On a miss, focus returns to the box. On a match,
    ''' Label43 gets the description and porcen gets the condition's PORCENTAJE. TextBox13 becomes 1
    ''' when the code is exactly "002" and 0 for any other code; CargarDatosPedido fills the same
    ''' field from MODALIDADPAGO.
    ''' </summary>
    Private Sub TextBox24_Validated(sender As Object, e As EventArgs) Handles TextBox24.Validated

        If cmdGrabar.Enabled = True Then
            If TextBox24.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar la Condición de Pago")
                Return
            End If
            TextBox24.Text = TextBox24.Text.ToUpper()
            Label43.Text = ""
            TextBox24.Tag = Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, CStr(EmpCodigo), "")
            If TextBox24.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox24.Focus()
            Else
                Label43.Text = Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
                porcen = TraeImporte("PORCENTAJE", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, CStr(EmpCodigo))
                If TextBox24.Text = "002" Then
                    TextBox13.Text = 1
                Else
                    TextBox13.Text = 0
                End If

            End If
        End If
    End Sub

#End Region
#Region "Funciones Generales"

    ''' <summary>
    ''' Reprinting needs a saved comprobante, so an empty TextBox1 stops with an error. After a Yes
    ''' answer, TextBox3's validation handler runs before ImprimirComprobante. The dialog is
    ''' disposed whichever way it was answered.
    ''' </summary>
    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Acceso")
            Exit Sub
        Else

            Dim frmM As New frmMensaje
            frmM.lblMensaje.Text = "Desea Reimprimir esta Factura"
            frmM.ShowDialog()
            frmM.cmdNo.Focus()
            If frmM.DialogResult = DialogResult.Yes Then
                TextBox3_Validated(Me, Nothing)
                ImprimirComprobante()
            Else
            End If
            frmM.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Opens the product search by barcode with two extra columns. One is the original code, with
    ''' NULL shown as an empty string. The other is the entry date in SQL Server style 103
    ''' (dd/mm/yyyy), empty when missing.
    ''' </summary>
    Private Sub consultaproductos()
        Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'') ", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
    End Sub

    Private Sub ConsultaPro_Click(sender As Object, e As EventArgs) Handles ConsultaPro.Click
        consultaproductos()

    End Sub

    Private Sub ConsultaCli_Click(sender As Object, e As EventArgs) Handles ConsultaCli.Click
        consultaClientes()

    End Sub
    ''' <summary>
    ''' Opens the client form for browsing with TxtMoneda1, TextBox6 and TextBox7 read-only; nothing
    ''' is taken back from it, whatever the result.
    ''' </summary>
    Private Sub consultaClientes()
        Dim Consulta As New Cliente
        Consulta.TxtMoneda1.ReadOnly = True
        Consulta.TextBox6.ReadOnly = True
        Consulta.TextBox7.ReadOnly = True

        Consulta.ShowDialog()
        If Consulta.DialogResult = DialogResult.OK Then

        End If
        Consulta.Dispose()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)

        consultaExtracto()
    End Sub

    Private Sub consultaExtracto()
        Dim Consulta As New Cliente


        Consulta.ShowDialog()
        If Consulta.DialogResult = DialogResult.OK Then

        End If
        Consulta.Dispose()
    End Sub


#End Region

    ''' <summary>
    ''' Function-key shortcuts for the form's buttons; F1 saves only while cmdGrabar has a caption.
    ''' Each handler is called with Nothing as its event args, so none of them may read e. A key
    ''' pressed in a child control reaches this handler only when the form's KeyPreview is on.
    ''' </summary>
    Private Sub Ventas_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F1 And Not cmdGrabar.Text = "" Then
            cmdGrabar_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F2 Then
            cmdImprimir_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F3 Then
            ConsultaCli_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F4 Then
            cmdPedido_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F5 Then
            cmdImpBorrador_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F6 Then
            Button1_Click(Me, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Whole digits only, plus Enter and Backspace; Enter moves to TextBox22.
    ''' </summary>
    Private Sub TextBox26_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Numeros As Object = "0123456789" & Chr(Keys.Enter) & Chr(Keys.Back)
        If InStr(Numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox22.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox26_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                TextBox22.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' TextBox22 becomes the date in TextBox5 plus the number of days typed here; for example, 30
    ''' adds 30 days. Empty or zero leaves TextBox22 untouched. Val reads only the leading number,
    ''' and TextBox5 must hold a date that CDate can parse.
    ''' </summary>
    Private Sub TextBox26_Validated(sender As Object, e As EventArgs) Handles TextBox26.Validated
        If TextBox26.Text.Length > 0 Then
            If Val(TextBox26.Text) > 0 Then
                TextBox22.Text = CDate(TextBox5.Text).AddDays(Val(TextBox26.Text))
            End If
        End If


    End Sub

    ''' <summary>
    ''' As with reprinting, order printing is refused until the comprobante has been saved.
    ''' </summary>
    Private Sub cmdPedido_Click(sender As Object, e As EventArgs) Handles cmdPedido.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Acceso")
            Exit Sub
        Else
            ImprimirPedido()
        End If


    End Sub

    ''' <summary>
    ''' Finds the printer set for the PED comprobante type on this machine (IpMaquina), company and
    ''' branch. If several rows come back, the last one read wins. A missing PED type, no rows, or
    ''' any exception while querying leaves nomImpresora empty, which ends in the "no printer"
    ''' message instead of printing.
    ''' </summary>
    Private Sub ImprimirPedido()
        Dim frmM As New frmMensaje
        frmM.lblMensaje.Text = "Desea imprimir el Pedido"
        frmM.ShowDialog()
        If frmM.DialogResult = DialogResult.Yes Then
            nomImpresora = ""
            Dim codComprobante As Long = Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PED", CStr(EmpCodigo), "")
            If codComprobante = 0 Then
                Mensaje("Debe tener el tipo de comprobante PED - PEDIDO asignado a una impresora y para su máquina...")
            Else
                Try
                    dr = sentdetpc.Ultimo(codComprobante, IpMaquina, EmpCodigo, SucCodigo)

                    Try
                        Do While dr.Read
                            nomImpresora = dr("impresora")
                        Loop
                    Catch
                    Finally
                        ' Closing in Finally releases the reader even when reading a row fails.
                        dr.Close()
                    End Try

                Catch

                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpPedido(nomImpresora)
            End If
        Else
        End If
        frmM.Dispose()

    End Sub
    ''' <summary>
    ''' Sends the order report for the number in TextBox1 straight to the named printer: one copy,
    ''' not collated, with page range 0 to 0, which makes Crystal Reports print every page. The
    ''' report is closed and disposed right after, since nothing else keeps it.
    ''' </summary>
    Private Sub ImpPedido(ByVal nomImpresora As String)
        If nomImpresora = "" Then Mensaje("Comprobante no impreso") : Exit Sub
        Mensaje("Imprimiendo comprobante")

        reporte = New Reportes.impPedido
        reporte.SetDataSource(informe.ImpPedido(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
        reporte.PrintOptions.PrinterName = nomImpresora
        reporte.PrintToPrinter(1, False, 0, 0)
        reporte.Close()
        reporte.Dispose()
    End Sub

    ''' <summary>
    ''' A blank entry becomes 0 before the checks. The value must lie between 0 and comision; with
    ''' comision 5, entering 7 warns and returns focus. Val stops at the first non-numeric
    ''' character, so "5/2" is checked as 5.
    ''' </summary>
    Private Sub TxtMoneda30_Validated(sender As Object, e As EventArgs) Handles TxtMoneda30.Validated
        If TxtMoneda30.Text = "" Then TxtMoneda30.Text = CStr(0)
        If Val(TxtMoneda30.Text) < 0 Then
            Mensaje("Ingrese un valor correcto")
            TxtMoneda30.Focus()
        End If
        If Val(TxtMoneda30.Text) > comision Then
            Mensaje("Este porcentaje no puede superar el máximo permitido")
            TxtMoneda30.Focus()
        End If
    End Sub

    Private Sub cmdImpBorrador_Click(sender As Object, e As EventArgs) Handles cmdImpBorrador.Click

        BuscarHistorial()



    End Sub
    ''' <summary>
    ''' Shows the draft invoice on screen instead of printing it. The viewer opens non-modally, so
    ''' the report is left alive here for the viewer to use.
    ''' </summary>
    Private Sub imprimirBorrador()
        Ver = New VerInformes
        reporte = New Reportes.infFacturaBorrador
        reporte.SetDataSource(informe.impFacturaBorrador(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Stores in promediocomision the mean of Porcencomi over every detVentas row, rounded to 2
    ''' decimals; rows of 10, 5 and 6 sum to 21 and give 7.00. The loop counts from 1, hence the i -
    ''' 1 index.
    ''' </summary>
    Private Sub CalculaPromedioComision()
        promediocomision = 0
        Dim suma As Decimal = 0
        For i As Integer = 1 To detVentas.Rows.Count
            suma = suma + detVentas.Rows(i - 1)("Porcencomi")
        Next
        promediocomision = Decimal.Round(suma / detVentas.Rows.Count, 2)
    End Sub

    ''' <summary>
    ''' Opens the client account extract with both ends of the client range set to the current
    ''' client. Both validation handlers run first, so the form already shows that client when it
    ''' appears.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim frm As New RangoExtractoCuentaParaClientes
        frm.TextBox1.Text = TextBox2.Text
        frm.TextBox2.Text = TextBox2.Text
        frm.TextBox1_Validated(frm, Nothing)
        frm.TextBoX2_Validated(frm, Nothing)
        frm.ShowDialog()
        frm.Dispose()
    End Sub
    Private Sub Opciones(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            ConsultaPro_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Campo_clave_tablas is reset first so a cancelled search reads as 0. The filter keeps
    ''' quotations with ESTADO 0 that no VENTAS row references as CODPEDIDO, for this company,
    ''' sorted by zone descending and then by date. The trailing "--" makes SQL Server ignore any
    ''' text placed after the filter on that line.
    ''' </summary>
    Private Sub CargarPedido()

        MdBuscador.Campo_clave_tablas = 0

        MdBuscador.Buscar_Tabla("PRESUPUESTOVENTAS P INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE INNER JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR INNER JOIN CLIENTES CL ON CL.CODCLIENTE = P.CODCLIENTE INNER JOIN ZONA Z ON CL.CODZONA = Z.CODZONA ", "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(P.NUMPRESUPUESTO)", "P.CODPRESUPUESTO", "P.NUMPRESUPUESTO", "Buscar Presupuesto", "P.ESTADO = 0 AND P.CODPRESUPUESTO NOT IN(SELECT VE.CODPEDIDO FROM VENTAS VE WHERE VE.CODPEDIDO = P.CODPRESUPUESTO) AND P.CODEMPRESA = " & CStr(EmpCodigo) & vbCrLf &
        " ORDER BY Z.DESZONA DESC, P.FECHAPRESUPUESTO --", "", "", "RTRIM(V.NUMVENDEDOR) + ' - ' + RTRIM(V.DESVENDEDOR)", "Vendedor", "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Cliente", "P.FECHAPRESUPUESTO", "Fecha", "Z.DESZONA", "Zona", "")
        MdBuscador.Buscar_Tabla("PRESUPUESTOVENTAS P INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE INNER JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR INNER JOIN CLIENTES CL ON CL.CODCLIENTE = P.CODCLIENTE INNER JOIN ZONA Z ON CL.CODZONA = Z.CODZONA ", "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(P.NUMPRESUPUESTO)", "P.CODPRESUPUESTO", "P.NUMPRESUPUESTO", "Buscar Presupuesto", "P.ESTADO = 0 AND YEAR(P.FECHAPRESUPUESTO)>2017 AND P.CODPRESUPUESTO NOT IN(SELECT VE.CODPEDIDO FROM VENTAS VE WHERE VE.CODPEDIDO = P.CODPRESUPUESTO) AND P.CODEMPRESA = " & CStr(EmpCodigo) & vbCrLf &
        " ORDER BY Z.DESZONA DESC, P.FECHAPRESUPUESTO --", "", "", "RTRIM(V.NUMVENDEDOR) + ' - ' + RTRIM(V.DESVENDEDOR)", "Vendedor", "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Cliente", "P.FECHAPRESUPUESTO", "Fecha", "Z.DESZONA", "Zona", "")

        ' If no quotation was picked, fields are unlocked and the form is reset for a new sale.
        ' Otherwise the key is kept in codpresuX, the quotation fields are locked, and the header
        ' and then the detail are loaded before focus goes to TextBox28.
        If MdBuscador.Campo_clave_tablas = 0 Then

            DesBloquearDatosDePedido()
            limpiar()
            Nuevo()
            TextBox3.Focus()

        Else
            codpresuX = MdBuscador.Campo_clave_tablas
            BloquearDatosDePedido()
            CargarDatosPedido(MdBuscador.Campo_clave_tablas)
            CargarDetallePedido(MdBuscador.Campo_clave_tablas)
            TextBox28.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Fills the header from the quotation row returned by sentVentas; with no row, nothing
    ''' changes. The labels show the quotation and remission numbers, with their keys kept in Tag
    ''' and in codremision.
    ''' </summary>
    Private Sub CargarDatosPedido(ByVal codPedido As Long)

        Dim dt As New DataTable("PEDIDOS")
        dt = sentVentas.RecorrerDescripcionPedido(codPedido)

        If dt.Rows.Count = 0 Then
            Exit Sub
        End If

        Dim nroPedido As String = CStr(dt.Rows(0)("NUMPEDIDO"))
        Dim nroRemision As String = CStr(dt.Rows(0)("NUMREMISION"))
        lblPedido.Visible = True
        lblPedido.Text = "PRESUPUESTO " + dt.Rows(0)("NUMTIPOCOMPRO") + " - Nº " + nroPedido
        lblPedido.Tag = dt.Rows(0)("CODPEDIDO")
        lblremision.Text = "REMISION  - Nº " + nroRemision
        lblremision.Tag = dt.Rows(0)("CODREMISION")
        lblremision.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        lblremision.ForeColor = Drawing.Color.IndianRed
        lblremision.TextAlign = ContentAlignment.MiddleLeft


        TextBox7.Tag = dt.Rows(0)("CODVENDEDOR")
        TextBox7.Text = dt.Rows(0)("NUMVENDEDOR")
        Label29.Text = dt.Rows(0)("DESVENDEDOR")
        TextBox2.Tag = dt.Rows(0)("CODCLIENTE")
        TextBox2.Text = dt.Rows(0)("NUMCLIENTE")
        Label19.Text = dt.Rows(0)("NOMBRECLIENTE")
        codremision = dt.Rows(0)("CODREMISION")
        listaprecio = Validar_Tabla("codlista", "clientes", "codcliente", TextBox2.Tag, CStr(EmpCodigo), "")

        ' MODALIDADPAGO 1 sets recalculo to 1; any other value sets 2.
        If dt.Rows(0)("MODALIDADPAGO") = 1 Then
            recalculo = 1
        Else
            recalculo = 2
        End If

        TextBox13.Text = CStr(dt.Rows(0)("MODALIDADPAGO"))
        TextBox28.Text = ""
        TextBox28.Tag = CInt(0)
        Label56.Text = ""


        ' The client handler runs before TextBox18 is assigned, so the quotation's delivery
        ' address is what stays in that box.
        TextBox2_Validated(Nothing, Nothing)
        TextBox18.Text = dt.Rows(0)("DIRENVIO")
        TextBox6.Tag = dt.Rows(0)("CODMONEDA")
        TextBox6.Text = dt.Rows(0)("NUMMONEDA")
        Label21.Text = dt.Rows(0)("DESMONEDA")
        ' Decimal settings are applied after the currency is chosen and before the rates and
        ' totals are written.
        DecimalMoneda()
        DecimalCotizacion()
        TxtMoneda1.Text = dt.Rows(0)("COTIZACION1")
        TxtMoneda2.Text = dt.Rows(0)("COTIZACION2")
        TextBox21.Tag = dt.Rows(0)("CODLISTA")
        TextBox21.Text = dt.Rows(0)("NUMLISTA")
        Label39.Text = dt.Rows(0)("DESLISTA")

        TxtMoneda7.Text = dt.Rows(0)("TOTALEXENTA")
        TxtMoneda8.Text = dt.Rows(0)("TOTALGRAVADA")
        TxtMoneda10.Text = dt.Rows(0)("TOTALDESCUENTO")
        TxtMoneda11.Text = dt.Rows(0)("TOTALIVA")


        ' Bindings are cleared, and then each amount is passed back through TextoSQL as a Decimal
        ' parsed from the text just written; CDec raises an error if any of those texts is not
        ' numeric.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))
        TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
        TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
        TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
        TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))

    End Sub
End Class
End Namespace
