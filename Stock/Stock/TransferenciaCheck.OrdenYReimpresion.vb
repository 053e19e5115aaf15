' Loads an order's pending lines into the transfer grid and handles the form's keyboard flow,
' field validation, remission reprinting and bulk checking of grid rows. cmdGrabar.Enabled acts as
' the edit-mode flag: lookups, validations and pending-quantity arithmetic run only while it is
' enabled. DetalleOrden treats the detail text boxes as a staging area: each reader row is written
' into them, copied into the grid table by MakeDataSet when it has a pending quantity, and then
' cleared. Option Compare Text makes string comparisons such as the "REM" and "bin" checks
' case-insensitive.
Option Compare Text
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Namespace stock
Partial Public Class TransferenciaCheck
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decimal places used when rounding a cost that has been converted to another currency in
    ''' DetalleOrden.
    ''' </summary>
    Private candecimales As Integer

    ''' <summary>
    ''' Currency-formatted fields: 15 holds the target rate used in cost conversion, and 18 to 30
    ''' receive per-line cost values while each order line is staged.
    ''' </summary>
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda30 As TxtMoneda.TxtMoneda
    Friend WithEvents Label16 As Label
    Friend WithEvents Label53 As Label

    ''' <summary>
    ''' Rebuilds the grid from the order whose code is in TextBox8.Tag, keeping only products that
    ''' still have quantity to transfer.
    ''' </summary>
    Public Sub DetalleOrden()
        ' Clears the staging fields first so no values from a previous order or a half-entered
        ' line reach the first MakeDataSet call.
        limpiarDetalle()

        ' A fresh DataSet drops the rows of any previously loaded order before makeTable runs.
        myDataSet = New DataSet


        ' Opens a reader over the order's lines; it stays open for the whole loop and is closed
        ' only in the Finally block.
        dr = senttransferencia.drDetalleOrden(Me.TextBox8.Tag)

        Call makeTable()

        Dim CantidadSaliente, CantidadEntrante, CantidadOrden, CantidadAndar As Decimal
        Try

            ' Each row is staged in the detail controls, appended to the grid only when its
            ' pending quantity is positive, and then cleared before the next row is read.
            While dr.Read()
                CantidadOrden = dr("CANTIDAD")
                Me.TextBox9.Text = dr("CODIGOBARRA")
                ' In edit mode the pending quantity is the sum in ORDENTRANSFERDETALLE minus the
                ' sum in ORDENESTRANFERENCIAS for this product and order. For example, 10 ordered
                ' and 4 already recorded gives 6; outside edit mode the raw line quantity is
                ' shown.
                If cmdGrabar.Enabled = True Then


                    ' Resolves the barcode to a product code; both sums below filter on this code,
                    ' so it must be set before they run.
                    Me.TextBox9.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo, True)
                    ' verifico si ya se realizo una transferencia
                    ' muestra solo los productos por verificar de una orden de trasferencia 

                    Dim ValCantidadVerificado As Decimal = sentFuncion.Validar_CantidadOrdenTR("ISNULL(SUM(OD.CANTIDAD),0)", "ORDENESTRANFERENCIAS OD ", " OD.CODORDENTRANSFER = " & CLng(Me.TextBox8.Tag) & " AND  OD.CODPRODUCTO", Me.TextBox9.Tag)
                    Dim CantidadVerficados As Decimal = sentFuncion.Validar_CantidadOrdenTR("ISNULL(SUM(OD.CANTIDAD),0)", "ORDENTRANSFERDETALLE OD ", " OD.CODORDENTRANSFER = " & CLng(Me.TextBox8.Tag) & " AND  OD.CODPRODUCTO", Me.TextBox9.Tag)

                    ' A result of zero or below means the product was fully transferred, so the
                    ' check further down skips it.
                    CantidadAndar = CantidadVerficados - ValCantidadVerificado
                    TxtMoneda3.Text = CantidadAndar
                Else
                    CantidadAndar = CantidadOrden
                    TxtMoneda3.Text = CantidadOrden

                End If


                Me.TextBox10.Text = dr("DESPRODUCTO")

                TxtMoneda4.Text = dr("ULTIMOCOSTO")

                ' The line total is computed from the cost as read, before the currency conversion
                ' below changes TxtMoneda4.
                TxtMoneda6.Text = TxtMoneda4.TxtMonedaBase * TxtMoneda3.TxtMonedaBase

                Me.TextBox10.Tag = dr("CODMONEDA")
                ' The cost fields get the row's last and average costs, and the three middle
                ' fields are reset to zero for every line.
                TxtMoneda18.Text = dr("ULTIMOCOSTO")
                TxtMoneda19.Text = 0
                TxtMoneda20.Text = 0
                TxtMoneda21.Text = 0
                TxtMoneda30.Text = dr("COSTOPP")

                ' Bindings are removed before TextoSQL so the three controls keep the values just
                ' written for this row.
                TxtMoneda3.DataBindings.Clear()
                TxtMoneda4.DataBindings.Clear()
                TxtMoneda6.DataBindings.Clear()

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)

                ' Runs before the conversion below, which then reads TxtMoneda15 and TxtMoneda1 as
                ' its rates.
                CotizacionMonedaProducto()

                'verificar monedas diferentes
                Dim monedaNota As Long = sentFuncion.Descripcion_Tabla("CODMONEDA", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", Me.TextBox8.Tag, EmpCodigo, True)
                ' When the product's currency differs from the one in TextBox6.Tag, the cost is
                ' rescaled as cost × TxtMoneda15 ÷ TxtMoneda1. For example, 10 × 6 ÷ 3 = 20,
                ' rounded to candecimales places.
                If Me.TextBox10.Tag <> TextBox6.Tag Then
                    'cambiar Costos
                    Dim CambioPrecio As Decimal
                    Dim costo As Decimal = TxtMoneda4.Text
                    Dim cambio As Decimal = TxtMoneda15.Text
                    Dim cambioOriginal As Decimal = TxtMoneda1.Text
                    CambioPrecio = 0

                    CambioPrecio = costo * cambio
                    ' Decimal division throws DivideByZeroException if TxtMoneda1 holds zero.
                    CambioPrecio = CambioPrecio / cambioOriginal
                    TxtMoneda4.Text = Math.Round(CambioPrecio, candecimales)
                    TxtMoneda4.TextoText(TxtMoneda4.Text)
                End If

                ' Only products with quantity left to transfer become grid rows.
                If CantidadAndar > 0 Then
                    MakeDataSet()
                End If

                ' Clearing after every row, whether or not it was added, leaves the staging fields
                ' empty when the loop ends.
                limpiarDetalle()
            End While
            ' An order with no remaining quantity produces an empty table, which is reported to
            ' the user.
            If dettransferencia.Rows.Count = 0 Then
                mensaje("Todos los productos de la orden fueron transferidos")
            End If
        Finally
            dr.Close()
            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.tables("dettransferencia")

        End Try

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ImprimirComprobante()

    End Sub


    ''' <summary>
    ''' Enter moves focus to the vehicle field. In edit mode, '*' opens the driver lookup, whose
    ''' selection comes back through the shared Campo_* values; a key of zero means nothing was
    ''' chosen.
    ''' </summary>
    Private Sub TextBox11_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then TextBox32.Focus()
        If KeyAscii = 42 And cmdGrabar.Enabled = True Then
            Buscar_Tabla_Ultimo("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Chofer", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox11.Tag = Campo_clave_tablas
                Me.TextBox11.Text = Campo_numero_tablas
                Me.Label16.Text = Campo_descripcion_tablas
            End If
            ' Setting the key to zero stops the '*' from being typed into the box.
            KeyAscii = 0
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub
    ''' <summary>
    ''' Runs only in edit mode with a non-empty code and shows whatever text the dependent-table
    ''' validation returns.
    ''' </summary>
    Private Sub TextBox11_Validated(sender As Object, e As EventArgs) Handles TextBox11.Validated
        If cmdGrabar.Enabled = True And TextBox11.Text <> "" Then
            mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox11, Me.Label16, "CODCHOFER", "CHOFERES", "DESCHOFER", "NUMCHOFER", EmpCodigo))
        End If


    End Sub

    ''' <summary>
    ''' Runs in any mode and also on empty text; a code of 0 means no VEHICULOS row matched, so the
    ''' field is cleared and focus returns for another entry.
    ''' </summary>
    Private Sub TextBox32_Validated(sender As Object, e As EventArgs) Handles TextBox32.Validated
        Me.TextBox32.Tag = sentFuncion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "NUMVEHICULO", TextBox32.Text, EmpCodigo, True)
        If TextBox32.Tag = 0 Then
            mensaje("Vehículo inexistente..verifique!!!")

            TextBox32.Text = ""
            Label53.Text = ""

            TextBox32.Focus()
        Else
            Label53.Text = sentFuncion.Descripcion_Tabla("DESVEHICULO", "VEHICULOS", "CODVEHICULO", TextBox32.Tag, EmpCodigo, True)

        End If
    End Sub

    Private Sub TextBox32_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Keys not listed in the shared StringCadena are dropped. Because the '*' check below runs
        ' afterwards, the vehicle lookup fires only if StringCadena contains '*'.
        If InStr(StringCadena, Chr(KeyAscii), Microsoft.VisualBasic.CompareMethod.Text) = 0 Then
            KeyAscii = 0

        Else

            If KeyAscii = 13 Then TextBox39.Focus()

        End If
        ' Unlike the driver field, this lookup does not require edit mode and does not fill
        ' Label53; the description appears later through Validated.
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("VEHICULOS", "DESVEHICULO", "CODVEHICULO", "NUMVEHICULO", "Vehiculo", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox32.Tag = Campo_clave_tablas
                Me.TextBox32.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys walk the same field order as Enter: TextBox8, 11, 32, 39, 40, 41, 42 and then the
    ''' barcode box TextBox9.
    ''' </summary>
    Private Sub TextBox32_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox32.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox11.Focus()
            Case Keys.Down

                Me.TextBox39.Focus()


        End Select
    End Sub

    Private Sub TextBox39_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox39.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim cadena As String
        ' Allows digits, backspace, Enter and space only, so no decimal separator is accepted
        ' here.
        cadena = "0123456789" & Chr(8) & Chr(13) & " "
        If InStr(cadena, Chr(KeyAscii), Microsoft.VisualBasic.CompareMethod.Text) = 0 Then
            KeyAscii = 0

        Else

            If KeyAscii = 13 Then Me.TextBox40.Focus()


        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox39_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox39.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox32.Focus()
            Case Keys.Down

                Me.TextBox40.Focus()


        End Select
    End Sub

    Private Sub TextBox39_Validated(sender As Object, e As EventArgs) Handles TextBox39.Validated
    End Sub

    Private Sub TextBox40_TextChanged(sender As Object, e As EventArgs) Handles TextBox40.TextChanged

    End Sub

    Private Sub TextBox40_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox40.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim cadena As String
        ' Adds the comma (Chr(44)) to the allowed keys so decimal values can be typed.
        cadena = "0123456789" & Chr(44) & Chr(8) & Chr(13) & " "
        If InStr(cadena, Chr(KeyAscii), Microsoft.VisualBasic.CompareMethod.Text) = 0 Then
            KeyAscii = 0

        Else

            If KeyAscii = 13 Then Me.TextBox41.Focus()


        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox40_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox40.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox39.Focus()
            Case Keys.Down

                Me.TextBox41.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' In edit mode an empty value shows a message and pulls focus back; any non-empty text passes.
    ''' </summary>
    Private Sub TextBox40_Validated(sender As Object, e As EventArgs) Handles TextBox40.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox40.Text = "" Then
                mensaje("Debe ingresar el km a recorrer")
                TextBox40.Focus()
            Else

            End If
        Else

        End If


    End Sub

    Private Sub TextBox41_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox41.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim cadena As String
        cadena = "0123456789" & Chr(44) & Chr(8) & Chr(13) & " "
        If InStr(cadena, Chr(KeyAscii), Microsoft.VisualBasic.CompareMethod.Text) = 0 Then
            KeyAscii = 0

        Else

            If KeyAscii = 13 Then Me.TextBox42.Focus()


        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox41_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox41.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox40.Focus()
            Case Keys.Down

                Me.TextBox42.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Fills TextBox42 with TextBox41 divided by 11: whole inputs round to 0 decimals (110 → 10,
    ''' 100 → 9) and fractional ones to 2 (100.5 → 9.14). Empty or non-numeric text leaves TextBox42
    ''' unchanged.
    ''' </summary>
    Private Sub TextBox41_Validated(sender As Object, e As EventArgs) Handles TextBox41.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox41.Text = "" OrElse Not IsNumeric(TextBox41.Text) Then
                Exit Sub
            End If
            ' The value counts as whole when converting it to Int32 gives back the same number;
            ' values beyond the Int32 range make Convert.ToInt32 throw OverflowException.
            If Convert.ToInt32(CDec(TextBox41.Text)) = CDec(TextBox41.Text) Then
                TextBox42.Text = Math.Round(CDec(TextBox41.Text) / 11, 0)
            Else
                TextBox42.Text = Math.Round(CDec(TextBox41.Text) / 11, 2)
            End If

        End If

    End Sub

    ''' <summary>
    ''' The last field of the chain sends both arrows and Enter on to the barcode box and marks the
    ''' arrow key handled.
    ''' </summary>
    Private Sub TextBox42_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox42.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox41.Focus()
                e.Handled = True
            Case Keys.Down

                Me.TextBox9.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox42_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox42.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim cadena As String
        cadena = "0123456789" & Chr(44) & Chr(8) & Chr(13) & " "
        If InStr(cadena, Chr(KeyAscii), Microsoft.VisualBasic.CompareMethod.Text) = 0 Then
            KeyAscii = 0

        Else

            If KeyAscii = 13 Then Me.TextBox9.Focus()


        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TextBox11_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox8.Focus()
                e.Handled = True
            Case Keys.Down

                Me.TextBox32.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox42_TextChanged(sender As Object, e As EventArgs) Handles TextBox42.TextChanged

    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Reimprimir()
    End Sub
    ''' <summary>
    ''' With no remission number, it shows a message and, when the type in TextBox3 is not "REM", a
    ''' second one. Otherwise it asks for confirmation, resolves a printer, prints, and clears the
    ''' form whatever the answer.
    ''' </summary>
    Private Sub Reimprimir()
        If TextBox4.Text = "" Then
            mensaje("No ha seleccionado una remisión")
            TextBox4.Focus()

            If TextBox3.Text.Trim <> "REM" Then
                mensaje("No es una Remisión, verifique!!!")

            Else
            End If
        Else

            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Desea imprimir en formato de Remisión"
            msg.ShowDialog()
            If msg.DialogResult = Windows.Forms.DialogResult.Yes Then

                ' The printer name is looked up only while nomImpresora is empty, and the found
                ' value is kept for later reprints.
                If nomImpresora = "" Then
                    Try
                        ' Queries by document type, machine IP, company and branch. Any error is
                        ' swallowed, which leaves the name empty and leads to the "no printer"
                        ' message.
                        dr = sentdetpc.Ultimo(Val(TextBox3.Tag), IpMaquina, EmpCodigo, SucCodigo)
                        Try
                            ' With several rows the last one's printer wins.
                            While dr.Read()
                                nomImpresora = dr("impresora")
                            End While
                        Catch
                        Finally
                            dr.Close()

                        End Try
                    Catch

                    End Try

                End If
                If nomImpresora = "" Then
                    mensaje("No ha seleccionado una impresora")
                Else

                    ImpRemision(nomImpresora)

                End If
            End If
            msg.Dispose()
            ' limpiar runs after both the Yes and No answers once a remission number exists.
            limpiar()
        End If
    End Sub
    ''' <summary>
    ''' Loads the remission report from data built by ImpTranfereciaTipoRemision and sends it
    ''' directly to the named printer.
    ''' </summary>
    Public Sub ImpRemision(ByVal nomImpresora As String)
        Dim path As String
        Dim san As New Funcion.Sistema
        Dim x As New SentInformes.Informes
        Dim myreport As New impNotaRemisionACTUAL
        path = san.AppPath(False)
        Try
            ' When the application path ends in "bin", the last four characters (the separator and
            ' "bin") are removed so the schema file is taken from the parent folder.
            Dim appath As String = path.Substring(path.Length - 3, 3)
            If appath = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally

        End Try
        ' The schema path and the form's company, number, type, type code, TextBox5 and transfer
        ' number are passed to the report data builder.
        path = path + "\DsBalance.xsd"
        myreport.SetDataSource(x.ImpTranfereciaTipoRemision(path, EmpCodigo, EmpDescripcion, Val(TextBox4.Text), TextBox3.Text, Val(TextBox3.Tag), TextBox5.Text, Val(TextBox1.Text)))
        myreport.PrintOptions.PrinterName = nomImpresora
        ' Prints one uncollated copy; 0 for the start and end pages prints every page.
        myreport.PrintToPrinter(1, False, 0, 0)
        myreport.Close()
        myreport.Dispose()

    End Sub
    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TextBox7_TextChanged(sender As Object, e As EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(sender As Object, e As EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox12_TextChanged(sender As Object, e As EventArgs) Handles TextBox12.TextChanged

    End Sub

    ''' <summary>
    ''' In edit mode an empty or unparseable date pulls focus back; a valid one is rewritten in
    ''' CDate's format for the current culture.
    ''' </summary>
    Private Sub TextBox12_Validated(sender As Object, e As EventArgs) Handles TextBox12.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox12.Text = "" Then
                mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox12.Focus()
                Exit Sub
            End If

            If IsDate(TextBox12.Text) Then

                TextBox12.Text = CDate(TextBox12.Text)

            Else
                mensaje("La fecha introducida no es válida")
                TextBox12.Focus()


            End If
        End If

    End Sub

    Private Sub TextBox12_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii >= 48 And keyascii <= 57 Then
            ' When a digit is typed and the text has 2 or 5 characters, a slash is appended first,
            ' so typing 01012024 gives 01/01/2024.
            If TextBox12.Text.Length = 2 Or TextBox12.Text.Length = 5 Then

                TextBox12.AppendText("/")

            End If
        End If

        If keyascii = 13 Then TextBox7.Focus()
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
            Case Keys.Down

                Me.TextBox7.Focus()

        End Select
    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox41_TextChanged(sender As Object, e As EventArgs) Handles TextBox41.TextChanged

    End Sub

    Private Sub Panel2_Paint(sender As Object, e As PaintEventArgs) Handles Panel2.Paint

    End Sub

    Private Sub dgDetalle_Navigate(sender As Object, ne As NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub cmdNuevo_Click_1(sender As Object, e As EventArgs) Handles cmdNuevo.Click
    End Sub

    Private Sub cmdModificar_Click_1(sender As Object, e As EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdEliminar_Click_1(sender As Object, e As EventArgs) Handles cmdEliminar.Click
    End Sub

    Private Sub cmdCancelar_Click_1(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdBuscar_Click_1(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    ''' <summary>
    ''' Disables the header and trip fields together; activar_campos enables the same set, and
    ''' TextBox6 is left out of both.
    ''' </summary>
    Public Sub desactivar_campos()

        Me.TextBox2.Enabled = False
        Me.TextBox3.Enabled = False
        Me.TextBox4.Enabled = False
        Me.TextBox5.Enabled = False

        Me.TextBox7.Enabled = False
        Me.TextBox8.Enabled = False
        Me.TextBox11.Enabled = False
        Me.TextBox32.Enabled = False
        Me.TextBox39.Enabled = False
        Me.TextBox40.Enabled = False
        Me.TextBox41.Enabled = False
        Me.TextBox42.Enabled = False
        Me.TextBox12.Enabled = False




    End Sub
    Public Sub activar_campos()

        Me.TextBox2.Enabled = True
        Me.TextBox3.Enabled = True
        Me.TextBox4.Enabled = True
        Me.TextBox5.Enabled = True

        Me.TextBox7.Enabled = True
        Me.TextBox8.Enabled = True
        Me.TextBox11.Enabled = True
        Me.TextBox32.Enabled = True
        Me.TextBox39.Enabled = True
        Me.TextBox40.Enabled = True
        Me.TextBox41.Enabled = True
        Me.TextBox42.Enabled = True
        Me.TextBox12.Enabled = True



    End Sub

    ''' <summary>
    ''' Acts only in edit mode: checking marks every grid row, and unchecking clears marks
    ''' selectively.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        If cmdGrabar.Enabled = True Then
            Dim i As Integer
            If CheckBox2.Checked = True Then
                For i = 0 To dettransferencia.Rows.Count - 1
                    If dettransferencia.Rows(i)("Checkear") = False Then
                        dettransferencia.Rows(i)("Checkear") = True
                    End If
                Next
            Else
                For i = 0 To dettransferencia.Rows.Count - 1
                    ' A row is unmarked only when the CODUSUARIOCHECK lookup in
                    ' TRANSFERENCIASDETALLE for that product and the transfer number in TextBox1
                    ' returns False, so rows the lookup reports as already checked keep their
                    ' mark.
                    If dettransferencia.Rows(i)("Checkear") = True And Not sentFuncion.Validar_NumCodigo("CODUSUARIOCHECK", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " & dettransferencia.Rows(i)("Codproducto") & " " & "AND COdTRANSFERENCIA = " & Val(TextBox1.Text.Trim) & " --AND CODEMPRESA = ", EmpCodigo) Then
                        dettransferencia.Rows(i)("Checkear") = False
                    End If
                Next
            End If
        End If

    End Sub

End Class
End Namespace
