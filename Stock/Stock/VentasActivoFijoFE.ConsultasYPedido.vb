' Keyboard navigation, key filtering, lookup validation, printing and order loading for the
' fixed-asset sales form, all sharing the form's controls and module-level state. Lookups follow
' one pattern: sentFuncion.Validar_Tabla returns a key that is kept in the control's Tag, with 0
' meaning no match, and a second call fetches the description for the matching label. The '*'
' search dialogs return their pick through the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas values. Every print action first needs a saved voucher number in
' TextBox1. Loading an order fills the header and then the detail before focus moves to the save
' button.
Imports System.Data.SqlClient
Imports System.Data
Imports Funcion
Imports SentRangoComprobanteDetalle
Imports SentVentas
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class VentasActivoFijoFE
    Inherits System.Windows.Forms.Form


    'ENTER ENTRE CAMPOS
    Private Sub TxtMoneda29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.GotFocus
        ' Paired with the LostFocus handler: MoverLinea gets True when the field is entered and
        ' False when it is left, so each field toggles its state as focus passes through.
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda29_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.LostFocus
        MoverLinea(sender, False)
    End Sub

    ''' <summary>
    ''' Only Up, Down and Left are redirected; Right keeps its normal caret movement inside the
    ''' text.
    ''' </summary>
    Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TxtMoneda4.Focus()
            Case Keys.Left : TxtMoneda3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Allows only digits, '/', backspace (Chr 8), Enter and '*'. Any other character sets KeyAscii
    ''' to 0, which marks the event Handled so the character never reaches the box. For example,
    ''' typing "a" makes InStr return 0 and the key is swallowed. Enter moves focus to TxtMoneda30.
    ''' </summary>
    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim result As Object = "0123456789/" & Chr(8) & vbCr & "*"
        If InStr(CType(result, String), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda30.Focus()
            End If
        End If
        ' Handled is set only for rejected keys, so Enter and the allowed characters still reach
        ' the control.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda30_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.GotFocus

        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda30_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' Same filter as TxtMoneda29, but Enter jumps ahead to TxtMoneda4 instead of to the paired
    ''' field.
    ''' </summary>
    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim result As Object = "0123456789/" & Chr(8) & vbCr & "*"
        If InStr(CType(result, String), Chr(KeyAscii)) = 0 Then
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
    Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TxtMoneda4.Focus()
            ' Left goes back to TxtMoneda29, the field just before this one.
            Case Keys.Left : TxtMoneda29.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs only while cmdGrabar is enabled. The entered number is looked up in CHOFERES for the
    ''' current company, and the returned CODCHOFER goes into Tag. On 0 the label stays blank and
    ''' focus returns to the box. Otherwise the description is read with a separate query.
    ''' </summary>
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        If cmdGrabar.Enabled Then
            Label41.Text = ""
            TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
            If TextBox23.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox23.Focus()
            Else
                Dim descripcion As String
                descripcion = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
                Label41.Text = descripcion
            End If
        End If
    End Sub
    ''' <summary>
    ''' The Down keys chain the header fields in this order: TextBox2, TextBox20, TextBox7,
    ''' TextBox21, TextBox18, TextBox23, TextBox9. Up walks the same chain backwards, except
    ''' TextBox24, whose Down also leads to TextBox2.
    ''' </summary>
    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox7.Focus()
            Case Keys.Down : TextBox18.Focus()
        End Select
    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus()
            Case Keys.Down : TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox18.Focus()
            Case Keys.Down : TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Unlike the currency fields this box filters nothing. Enter moves to TextBox9, and '*' (42)
    ''' opens the driver search. A non-zero pick copies key, number and description into Tag, Text
    ''' and the label. Handled stops the '*' from being typed whether or not a row was picked.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox9.Focus()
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
    ''' <summary>
    ''' The '*' search runs only when the box is editable, and it also lists the PORCENTAJE column.
    ''' Picking here does not set porcen, which is assigned only in TextBox24_Validated.
    ''' </summary>
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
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

    Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox5.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Like the driver check, this runs only while cmdGrabar is enabled. The code is upper-cased
    ''' before the lookup. Unlike TextBox23, a failed lookup shows a message but leaves focus where
    ''' it is. On success, porcen takes the condition's PORCENTAJE through TraeImporte.
    ''' </summary>
    Private Sub TextBox24_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox24.Validated

        If cmdGrabar.Enabled Then
            TextBox24.Text = TextBox24.Text.ToUpper
            Label43.Text = ""
            TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
            If TextBox24.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Label43.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
                porcen = sentFuncion.TraeImporte("PORCENTAJE", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' TextBox1 holds the voucher number, so an empty value means the voucher has not been saved.
    ''' ev is never assigned and the handler receives Nothing. TextBox3_Validated runs first so the
    ''' voucher type in TextBox3 is current before it is tested. Both branches use the same report
    ''' name. Only the non-"TIK" path sets cantidadLineas to 16 before ImprimirComprobante.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        Dim ev As System.EventArgs
        TextBox3_Validated(Me, ev)
        If TextBox3.Text = "TIK" Then
            nombrereport = "impFacturaNuevoFormatoContinuo"
            Imprimir()
        Else
            nombrereport = "impFacturaNuevoFormatoContinuo"
            cantidadLineas = 16
            ImprimirComprobante()
        End If


    End Sub
    ''' <summary>
    ''' Product search with extra columns for the original code (empty when null) and the entry
    ''' date, formatted through SQL Server CONVERT style 103 as dd/mm/yyyy.
    ''' </summary>
    Private Sub consultaproductos()
        Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'') ", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
    End Sub
    Private Sub ConsultaPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaPro.Click
        consultaproductos()
    End Sub

    Private Sub ConsultaCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaCli.Click
        consultaClientes()
    End Sub
    ''' <summary>
    ''' Opens the client form modally. The OK result is tested but nothing acts on it, and the form
    ''' is disposed in every case.
    ''' </summary>
    Private Sub consultaClientes()
        Dim frm As New Cliente
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if wired up elsewhere. consultaExtracto opens the
    ''' same Cliente form as consultaClientes.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        consultaExtracto()
    End Sub
    Private Sub consultaExtracto()
        Dim frm As New Cliente
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
        End If
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' F1 saves through cmdGrabar_Click when the button has a caption. F3 opens the client query.
    ''' Both calls pass an unassigned EventArgs, which is Nothing.
    ''' </summary>
    Private Sub Ventas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 And cmdGrabar.Text <> "" Then
            Dim ev As System.EventArgs
            cmdGrabar_Click(Me, ev)
        End If

        If e.KeyCode = Keys.F3 Then
            Dim ev As System.EventArgs
            ConsultaCli_Click(Me, ev)
        End If

    End Sub

    ''' <summary>
    ''' Accepts only digits, Enter and backspace, so no '/' or '*' as in the currency fields. Enter
    ''' moves on to TextBox22.
    ''' </summary>
    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim result As Object = "0123456789" & vbCr & Chr(8)
        If InStr(CType(result, String), Chr(KeyAscii)) = 0 Then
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
    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : NumericUpDown1.Focus()
            Case Keys.Down : TextBox22.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Due date is the date in TextBox5 plus the number of days typed here. For example, "30" sets
    ''' TextBox22 to 30 days after TextBox5. An empty value or 0 leaves TextBox22 unchanged.
    ''' TextBox5 must hold a value CDate can parse.
    ''' </summary>
    Private Sub TextBox26_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.Validated
        If TextBox26.Text.Length > 0 Then
            If Val(TextBox26.Text) > 0 Then
                TextBox22.Text = CDate(TextBox5.Text).AddDays(Val(TextBox26.Text))
            End If
        End If
    End Sub
    Private Sub cmdPedido_Click(sender As Object, e As EventArgs) Handles cmdPedido.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        ImprimirPedido()
    End Sub

    ''' <summary>
    ''' Only a Yes answer in frmMensaje continues. The printer comes from the PED voucher type
    ''' configured for this machine's IP, company and branch. The reader overwrites nomImpresora on
    ''' each row, so the last row wins. Any exception from the query or the read clears
    ''' nomImpresora, and the blank name then produces the "no printer" message.
    ''' </summary>
    Private Sub ImprimirPedido()
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea imprimir el Pedido"
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            Dim codComprobante As Long
            codComprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PED", EmpCodigo)
            nomImpresora = ""
            If codComprobante = 0 Then
                Mensaje("Debe tener el tipo de comprobante PED - PEDIDO asignado a una impresora y para su máquina...")
            Else
                Try
                    dr = sentdetpc.Ultimo(codComprobante, IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr!impresora
                        End While
                    Catch ex As Exception
                        nomImpresora = ""
                        Mensaje(ex.Message)
                    Finally
                        ' Closing in Finally releases the reader even when reading fails.
                        dr.Close()
                    End Try
                Catch ex As Exception
                    nomImpresora = ""
                    Mensaje(ex.Message)
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpPedido(nomImpresora)
            End If
        End If
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Prints the order whose voucher number is in TextBox1. TextBox1 is converted with CLng, so it
    ''' must hold a whole number. PrintToPrinter sends one uncollated copy, and start and end page 0
    ''' mean all pages. The report is closed and disposed in Finally even if printing throws.
    ''' </summary>
    Private Sub ImpPedido(ByVal nomImpresora As String)
        If nomImpresora = "" Then Mensaje("Comprobante no impreso") : Exit Sub
        Mensaje("Imprimiendo comprobante")
        reporte = New Reportes.impPedido()
        Try
            reporte.SetDataSource(informe.ImpPedido(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CLng(TextBox1.Text), canDecimales))
            reporte.PrintOptions.PrinterName = nomImpresora
            reporte.PrintToPrinter(1, False, 0, 0)
        Finally
            reporte.Close()
            reporte.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' An empty entry becomes 0. The negative check and the comision ceiling are tested separately.
    ''' For example, with comision 5, entering 7.5 shows the ceiling message and returns focus. Val
    ''' reads '.' as the decimal separator regardless of culture.
    ''' </summary>
    Private Sub TxtMoneda30_Validated(sender As Object, e As EventArgs) Handles TxtMoneda30.Validated
        If TxtMoneda30.Text = "" Then TxtMoneda30.Text = 0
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
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        imprimirBorrador()
    End Sub
    ''' <summary>
    ''' Opens the draft in a non-modal maximized viewer. reporte is not closed here because the
    ''' viewer still shows it after this method returns.
    ''' </summary>
    Private Sub imprimirBorrador()
        Ver = New VerInformes
        reporte = New Reportes.infFacturaBorrador()
        reporte.SetDataSource(informe.impFacturaBorrador(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CLng(TextBox1.Text), canDecimales))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Averages Porcencomi over all detail rows and rounds to 2 decimals. For example, rows with 2,
    ''' 3 and 5 give 10 / 3 = 3.333…, stored as 3.33. With no rows, the Decimal division by zero
    ''' throws, so call this only once at least one detail line exists.
    ''' </summary>
    Private Sub CalculaPromedioComision()
        promediocomision = 0
        Dim sumComision As Decimal = 0
        Dim i As Integer
        For i = 1 To detVentas.Rows.Count
            sumComision = sumComision + detVentas.Rows(i - 1).Item("Porcencomi")
        Next
        promediocomision = Math.Round(sumComision / detVentas.Rows.Count, 2)

    End Sub

    ''' <summary>
    ''' Opens the account-extract form with the current client number as both ends of the range. Its
    ''' Validated handlers are run first so the range is resolved before the dialog shows.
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

    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached with AddHandler. F9 forwards to the
    ''' product search.
    ''' </summary>
    Private Sub Opciones(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            ConsultaPro_Click(sender, e)
        End If
    End Sub

    Private Sub CargarPedido()
        ' Resets the shared key so a cancelled search is not mistaken for an earlier pick.
        MdBuscador.Campo_clave_tablas = 0
        ' Lists orders with ESTADO 1 that no sale references yet, showing seller, client and date.
        ' The filter text ends with "P.CODEMPRESA = " and needs a company value appended to form a
        ' complete condition.
        Buscar_Tabla("PEDIDO P INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = P.CODCOMPROBANTE INNER JOIN VENDEDOR V ON V.CODVENDEDOR = P.CODVENDEDOR INNER JOIN CLIENTES CL ON CL.CODCLIENTE = P.CODCLIENTE", "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(P.NUMPEDIDO)", "P.CODPEDIDO", "P.NUMPEDIDO",
                                       "Buscar Pedido", "P.ESTADO = 1 AND P.CODPEDIDO NOT IN(SELECT VE.CODPEDIDO FROM VENTAS VE WHERE VE.CODPEDIDO = P.CODPEDIDO) AND P.CODEMPRESA = ", "", "", "RTRIM(V.NUMVENDEDOR) + ' - ' + RTRIM(V.DESVENDEDOR)", "Vendedor", "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Cliente", "P.FECHAPEDIDO", "Fecha", "", "", "")
        ' A pick locks the order fields and then loads the header before the detail lines.
        ' Cancelling unlocks the fields and resets the form for a new voucher.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            BloquearDatosDePedido()
            CargarDatosPedido(MdBuscador.Campo_clave_tablas)
            CargarDetallePedido(MdBuscador.Campo_clave_tablas)
            cmdGrabar.Focus()
        Else
            DesBloquearDatosDePedido()
            limpiar() : Nuevo()
            TextBox3.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Fills the sale header from the first row of the order query. With no rows it returns and
    ''' leaves the fields untouched. The DataTable created on the first line is replaced by the
    ''' query result.
    ''' </summary>
    Private Sub CargarDatosPedido(codPedido As Long)

        Dim dt As New DataTable("PEDIDOS")
        dt = sentVentas.RecorrerDescripcionPedido(codPedido)

        If dt.Rows.Count = 0 Then Exit Sub

        lblPedido.Text = "PEDIDO " + dt.Rows(0)("NUMTIPOCOMPRO") + " - Nº " + dt.Rows(0)("NUMPEDIDO")
        ' lblPedido.Tag keeps the order key alongside the readable caption.
        lblPedido.Tag = dt.Rows(0)("CODPEDIDO")

        TextBox7.Tag = dt.Rows(0)("CODVENDEDOR")
        TextBox7.Text = dt.Rows(0)("NUMVENDEDOR")
        Label29.Text = dt.Rows(0)("DESVENDEDOR")

        TextBox2.Tag = dt.Rows(0)("CODCLIENTE")
        TextBox2.Text = dt.Rows(0)("NUMCLIENTE")
        Label19.Text = dt.Rows(0)("NOMBRECLIENTE")
        ' The price list is taken from the client record before TextBox2_Validated runs with
        ' Nothing arguments, so the client-dependent logic works from the newly set client.
        listaprecio = sentFuncion.Validar_Tabla("codlista", "clientes", "codcliente", TextBox2.Tag, EmpCodigo)

        TextBox2_Validated(Nothing, Nothing)

        TextBox24.Tag = dt.Rows(0)("CODCONDICION")
        TextBox24.Text = dt.Rows(0)("NUMCONDICION")
        Label43.Text = dt.Rows(0)("DESCONDICION")
        TextBox18.Text = dt.Rows(0)("DIRENVIO")

        TextBox6.Tag = dt.Rows(0)("CODMONEDA")
        TextBox6.Text = dt.Rows(0)("NUMMONEDA")
        Label21.Text = dt.Rows(0)("DESMONEDA")
        ' The currency is set before DecimalMoneda and DecimalCotizacion run, so the exchange
        ' rates assigned next use the matching decimal setup.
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

        TextBox11.Text = dt.Rows(0)("TIPOPEDIDO")

        ' Bindings are cleared first, then each amount is passed back through TextoSQL as a
        ' Decimal. CDec parses the text with the current culture.
        LimpiarDatabinds() : LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))
        TxtMoneda7.TextoSQL(CDec(TxtMoneda7.Text))
        TxtMoneda8.TextoSQL(CDec(TxtMoneda8.Text))
        TxtMoneda10.TextoSQL(CDec(TxtMoneda10.Text))
        TxtMoneda11.TextoSQL(CDec(TxtMoneda11.Text))

    End Sub
End Class
End Namespace
