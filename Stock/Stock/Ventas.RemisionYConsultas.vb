' Handles the delivery-note and lookup side of the sales form: setting the first due date, copying
' the sale lines into a delivery-note table and printing it, recalculating net prices from the
' payment-condition and commission percentages, and the key handling and validation for the
' professional, route, price list, driver, payment condition and discount fields. Printing runs in
' a fixed order: ImprimirRemision confirms and finds a printer, then Impremision builds
' detRemision from detVentas, shows it in the Remision dialog and sends it to the report. The
' methods share form-level state. TextBox24_Validated sets porcen, which descuentaPrecioNeto later
' applies. The search helpers return their choice through campo_clave_tablas and its companion
' fields. The small confirmation dialogs leave the user's answer in sino.
Imports System.Text
Imports Stock.sentVenta
Imports Stock.sentProducto
Imports Stock.sentEmpresa
Imports Stock.sentCategoria
Imports Stock.sentFamilia
Imports Funcion.Sistema
Imports Stock.quaneRio
Imports Stock.sentEstadoProducto
Imports Stock.sentDetNotaCreditoProveedor
Imports Stock.sentDetVentas
Imports Stock.sentCliente
Imports Stock.sentTipoComprobante
Imports Stock.sentCiudad
Imports System.Reflection.Emit
Imports Stock.sentCuentas
Imports Stock.sentDetCtaBancaria
Imports Stock.sentRangoComprobanteDetalle
Imports Stock.sentCobrador
Imports Stock.sentCajero
Imports sl.SentLimiteCredito
Imports Stock.sentFuncion
Imports Stock.Principal
Imports Stock.sentDescuentoClienteProducto
Imports System.Data.OleDb

Namespace Stock
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows frmVencimiento modally and reads the number of days the user typed once it closes. It
    ''' resets the installment count to zero and puts the due date in TextBox22 as the date in
    ''' TextBox5 plus those days. For example, 30 days gives a date thirty days after the sale date.
    ''' Val turns non-numeric text into 0, which gives the sale date itself.
    ''' </summary>
    Private Sub CargarVencimiento()

        Dim frm As New frmVencimiento

        frm.TextBox19.Focus() 'frecuencia
        frm.ShowDialog()

        ' Read after ShowDialog returns and before the dialog is disposed.
        frecuencia = Val(frm.TextBox19.Text)
        frm.Dispose()
        cantidadcuotas = 0

        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)

    End Sub

    ''' <summary>
    ''' Same calculation as CargarVencimiento, but the number of days comes straight from TextBox26
    ''' and no dialog is opened.
    ''' </summary>
    Private Sub CargarPrimerVencimiento()
        frecuencia = Val(TextBox26.Text)
        cantidadcuotas = 0
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)

    End Sub
    ''' <summary>
    ''' Hands the product code to the existencias form through its Tag and shows that form modally,
    ''' disposing it once it closes.
    ''' </summary>
    Public Function verexistencias(ByVal codigo_producto As Int64)
        Dim costoproducto, preciolista As Decimal
        Dim exi As New Stock.existencias
        exi.Tag = codigo_producto

        exi.ShowDialog()
        exi.Dispose()
    End Function

    ''' <summary>
    ''' Asks for confirmation, then prints with the printer name kept in nomImpresora. The name is
    ''' looked up only while it is empty, so later prints from the same form reuse it without
    ''' querying again.
    ''' </summary>
    Private Sub ImprimirRemision()
        Dim msgBox As New frmMensaje
        msgBox.lblMensaje.Text = "Desea imprimir la Nota de Remisión de esta Venta"
        msgBox.ShowDialog()
        If msgBox.DialogResult = Windows.Forms.DialogResult.Yes Then
            If nomImpresora = "" Then
                Try
                    ' The lookup is keyed by the value in TextBox3.Tag, this machine's IP, and the
                    ' company and branch codes. If several rows come back, the loop leaves the
                    ' printer of the last row read.
                    dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch
                        ' Rethrown so the outer handler shows the message and leaves the method.
                        ' The Finally still closes the reader first.
                        Throw
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                    Mensaje(ex.Message)
                    ' The dialog is disposed here because the early exit skips the Dispose at the
                    ' end of the method.
                    msgBox.Dispose()
                    Exit Sub
                End Try
            End If

            ' Any error in the lookup is shown and the method returns, so this message is only
            ' shown when no printer name was found.
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Impremision(nomImpresora)
            End If


        End If
        msgBox.Dispose()

    End Sub

    ''' <summary>
    ''' Finds the report schema file DsInforme.xsd next to the application, builds detRemision from
    ''' the current sale lines and shows it in the Remision dialog. It then binds the table to the
    ''' delivery-note report and prints it on the given printer.
    ''' </summary>
    Sub Impremision(ByVal nomImpresora As String)

        Dim Srv1 As New Funcion.Sistema()
        Dim informe As New SentInformes.Informes
        Dim i As New impRemision

        Dim cadCarpeta_bin As String

        cadCarpeta_bin = Srv1.AppPath(False)

        Try
            Dim palab As String

            ' Takes the last three characters of the application path. A path ending in bin, such
            ' as C:\App\bin, loses four characters including the separator and becomes C:\App, so
            ' the schema is looked for one folder up.
            palab = cadCarpeta_bin.Substring(cadCarpeta_bin.Length - 3, 3)

            If palab = "bin" Then
                cadCarpeta_bin = cadCarpeta_bin.Substring(0, cadCarpeta_bin.Length - 4)

            End If

        Finally
        End Try
        cadCarpeta_bin = cadCarpeta_bin & "\DsInforme.xsd"

        ' The table has to be created before MakeDataSetRemision adds rows, because that method
        ' writes by column name into detRemision.
        MakeTableRemision()
        MakeDataSetRemision()

        Dim mRemision As New Remision

        ' The Remision dialog gets the table itself through Tag, so the report prints detRemision
        ' as it stands after the dialog closes.
        mRemision.Tag = detRemision
        mRemision.ShowDialog()
        mRemision.Dispose()
        Try
            ' The report receives the schema path, the company and branch codes and names, the
            ' text of TextBox1, the number of decimals and the line table.
            i.SetDataSource(informe.ImpRemision(cadCarpeta_bin, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, TextBox1.Text, canDecimales, detRemision))
            i.PrintOptions.PrinterName = nomImpresora
            ' Prints one copy, not collated, passing 0 and 0 as the page range.
            i.PrintToPrinter(1, False, 0, 0)
        Finally
            ' Runs even when binding or printing throws, so the report object is always closed and
            ' disposed.
            i.Close()
            i.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Creates a new detRemision each time, replacing any earlier table. CodProducto is added last,
    ''' so it ends up as the final column even though it is declared third. Cantidad is typed as
    ''' text, so quantities copied from detVentas are stored as strings.
    ''' </summary>
    Private Sub MakeTableRemision()

        detRemision = New DataTable("detRemision")
        Dim column3 As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim column As DataColumn = New DataColumn("Codigo", GetType(System.String))
        Dim columncodprod As DataColumn = New DataColumn("CodProducto", GetType(System.Int64))
        Dim column2 As DataColumn = New DataColumn("Descripcion", GetType(System.String))
        Dim column4 As DataColumn = New DataColumn("Cantidad", GetType(System.String))
        Dim column5 As DataColumn = New DataColumn("Eliminado", GetType(System.Int16))

        detRemision.Columns.Add(column3)
        detRemision.Columns.Add(column)
        detRemision.Columns.Add(column2)
        detRemision.Columns.Add(column4)
        detRemision.Columns.Add(column5)
        detRemision.Columns.Add(columncodprod)
    End Sub

    ''' <summary>
    ''' Copies every row of detVentas into detRemision, including rows whose Eliminado flag is set,
    ''' because there is no filter. Lin is the row count plus one, so a table that already holds 2
    ''' rows numbers the next row 3 and fills it at index 2. With an empty detVentas the loop does
    ''' not run and the table stays empty.
    ''' </summary>
    Private Sub MakeDataSetRemision()

        Dim j, i As Integer
        i = detVentas.Rows.Count
        Dim row1 As DataRow
        Dim c As Integer

        For j = 1 To i
            c = detRemision.Rows.Count + 1
            row1 = detRemision.NewRow
            row1("Lin") = c
            detRemision.Rows.Add(row1)

            ' The row is added before its fields are set, so it is reached again by index c - 1,
            ' which is the row just appended.
            detRemision.Rows(c - 1)("Codigo") = detVentas.Rows(j - 1)("Codigo")
            detRemision.Rows(c - 1)("Descripcion") = detVentas.Rows(j - 1)("Descripcion")
            detRemision.Rows(c - 1)("Cantidad") = detVentas.Rows(j - 1)("Cantidad")
            detRemision.Rows(c - 1)("Eliminado") = detVentas.Rows(j - 1)("Eliminado")
            detRemision.Rows(c - 1)("CodProducto") = detVentas.Rows(j - 1)("CodProducto")

        Next

    End Sub

    ''' <summary>
    ''' Enter moves on to the professional field. Only a NUL character is swallowed here, because
    ''' nothing in this handler changes ascii.
    ''' </summary>
    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        If ascii = 13 Then 'enter
            TextBox29.Focus()
        End If
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows move between the neighbouring fields.
    ''' </summary>
    Private Sub TxtMoneda27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha arriba
                TextBox18.Focus()
            Case Keys.Down 'flecha abajo
                TextBox29.Focus()
        End Select
    End Sub

    Private Sub textbox29_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox29.TextChanged

    End Sub

    ''' <summary>
    ''' Runs only while saving is enabled, the save button reads &amp;Grabar and the commission
    ''' field has text. An empty entry shows a message and returns focus to the field. A number with
    ''' no match leaves the Tag at 0 and the label blank, with no message.
    ''' </summary>
    Private Sub textbox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox29.Validated
        If cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" And TxtMoneda27.Text.Length > 0 Then
                TextBox29.Text = TextBox29.Text.ToUpper
                Label47.Text = ""
                If TextBox29.Text <> "" Then

                    ' Validar_Tabla returns the internal key for the typed client number. The next
                    ' line treats 0 as not found.
                    TextBox29.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox29.Text, Principal.EmpCodigo)
                    If TextBox29.Tag > 0 Then
                        ' The label shows the trimmed surname and first name joined by a space, as
                        ' built by the SQL expression.
                        Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox29.Text, Principal.EmpCodigo)
                    End If
                Else
                    Mensaje("Debe cargar un Profesional asignado")
                    TextBox29.Focus()
                End If
            End If

        End If
    End Sub
    Private Sub textbox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha arriba
                TxtMoneda27.Focus()
            Case Keys.Down 'flecha abajo
                TextBox18.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Characters missing from StringCadena have ascii set to 0 and are swallowed. Enter moves on.
    ''' The asterisk opens the client search, and a zero key from the search clears the number, the
    ''' key and the label.
    ''' </summary>
    Private Sub textbox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox29.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the character is not in the allowed set.
        If InStr(StringCadena, Chr(ascii)) = 0 Then
            ascii = 0
        Else
            If ascii = 13 Then 'enter
                TextBox18.Focus()
            End If
            If ascii = 42 Then '*

                buscar_tabla("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE")

                If campo_clave_tablas = 0 Then
                    TextBox29.Tag = 0
                    TextBox29.Text = ""
                    Label47.Text = ""
                Else
                    TextBox29.Tag = campo_clave_tablas
                    TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
                    Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
                End If
                ' Marked handled so the asterisk itself is not typed into the box.
                e.Handled = True
            End If
        End If
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Recalculates the net price of every detail line from its gross price. First it subtracts the
    ''' payment-condition percentage porcen. If the line has VAT and TextBox11 holds 1, it removes
    ''' the VAT. Finally it subtracts the commission percentage from TxtMoneda27, rounding to
    ''' canDecimales after each step. Because each run starts again from precioventabruto, running
    ''' it twice gives the same prices as running it once.
    ''' </summary>
    Private Sub descuentaPrecioNeto()

        ' porcen is not read here; it is whatever TextBox24_Validated last loaded for the payment
        ' condition.
        porcenComision = TxtMoneda27.Text
        Dim i As Integer
        Dim cant, preciobruto, preciounitneto As Decimal
        If detVentas.Rows.Count > 0 Then
            Dim miva, pordesc As Decimal
            Dim cod As Int64
            Dim codProd As Int64
            Dim escorrecto As Boolean = True
            For i = 0 To detVentas.Rows.Count - 1
                codProd = detVentas.Rows(i)("codproducto")
                cod = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codProd, Principal.EmpCodigo)


                cant = detVentas.Rows(i)("cantidad")
                preciobruto = detVentas.Rows(i)("precioventabruto")
                ' Example with 2 decimals: a gross price of 1000 with porcen 10 gives a discount
                ' of 100 and a net price of 900.
                pordesc = (preciobruto * porcen) / 100
                pordesc = Math.Round(pordesc, canDecimales)
                detVentas.Rows(i)("precioventaneto") = detVentas.Rows(i)("precioventabruto") - pordesc
                preciounitneto = detVentas.Rows(i)("precioventaneto")
                If detVentas.Rows(i)("iva") > 0 Then
                    If TextBox11.Text = 1 Then
                        preciounitneto = detVentas.Rows(i)("precioventaneto")

                        miva = detVentas.Rows(i)("poriva")
                        ' Continuing the example, with poriva 10 the price becomes 900 / 1.1 =
                        ' 818.1818, rounded to 818.18.
                        preciounitneto = Math.Round(preciounitneto / ((100 + miva) / 100), canDecimales)
                        detVentas.Rows(i)("precioventaneto") = preciounitneto

                    End If


                End If

                ' The commission is taken from the net price as it stands after the VAT step.
                ' Continuing the example, 5 percent of 818.18 is 40.909, rounded to 40.91, which
                ' leaves 777.27.
                pordesc = preciounitneto * porcenComision / 100
                pordesc = Math.Round(pordesc, canDecimales)
                preciounitneto = preciounitneto - pordesc
                detVentas.Rows(i)("precioventaneto") = preciounitneto

            Next
        End If
    End Sub

    ''' <summary>
    ''' Repaints the form, then keeps the names of both gradient colors in Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Clears sino before showing the dialog, so a caller that checks sino afterwards never sees an
    ''' answer left over from an earlier prompt. The answer is stored trimmed and in upper case.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim msgBox As New frmMensajeImprimeDesc
        sino = ""
        msgBox.TextBox19.Focus()
        msgBox.ShowDialog()
        sino = msgBox.TextBox19.Text.Trim.ToUpper
        msgBox.Dispose()
    End Sub

    ''' <summary>
    ''' Same pattern as confirmarImpresiondescuento, with warning text about selling a product that
    ''' lacks enough stock. The caller decides what to do from sino.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim msgBox As New frmMensajeSiNo
        sino = ""
        msgBox.TextBox19.Focus()
        msgBox.Text = "ADVERTENCIA"
        msgBox.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        msgBox.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        msgBox.ShowDialog()
        sino = msgBox.TextBox19.Text.Trim.ToUpper
        msgBox.Dispose()
    End Sub
    ''' <summary>
    ''' Same pattern again, tinted dark orange, asking whether a product already entered should be
    ''' added as a bonus item.
    ''' </summary>
    Private Sub bonificacion()
        Dim msgBox As New frmMensajeSiNo
        msgBox.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        msgBox.TextBox19.Focus()
        msgBox.Text = "ADVERTENCIA "
        msgBox.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        msgBox.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "
        msgBox.ShowDialog()
        sino = msgBox.TextBox19.Text.Trim.ToUpper
        msgBox.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox7. The asterisk opens the route search. When nothing is chosen (key
    ''' 0) the field keeps its previous values instead of being cleared.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)

        If ascii = 13 Then 'enter
            TextBox7.Focus()
        End If

        If ascii = 42 Then '*

            ' The search returns its key, number and description through campo_clave_tablas,
            ' campo_numero_tablas and campo_descripcion_tablas.
            Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")

            If campo_clave_tablas <> 0 Then
                TextBox20.Tag = campo_clave_tablas
                TextBox20.Text = campo_numero_tablas
                Label36.Text = campo_descripcion_tablas
            End If

            e.Handled = True

        End If

        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Looks up the typed price-list number. listaprecio changes only when a match is found, so
    ''' after an unknown number it keeps the previous list while the Tag holds 0.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If cmdGrabar.Enabled = True Then
            Dim lista As Int64

            Label39.Text = ""

            TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, Principal.EmpCodigo)

            If TextBox21.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Dim descat As String
                descat = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, Principal.EmpCodigo)
                Label39.Text = descat
                listaprecio = TextBox21.Tag
            End If
        End If


    End Sub
    ''' <summary>
    ''' The asterisk search only runs while the field is editable. A cancelled search (key 0) clears
    ''' both the text and the Tag.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)

        If ascii = 13 Then 'enter
            TextBox23.Focus()
        End If

        If ascii = 42 And TextBox21.ReadOnly = False Then '*

            buscar_tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA")

            If campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""
            Else
                TextBox21.Tag = campo_clave_tablas
                TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", campo_clave_tablas, Principal.EmpCodigo)
            End If

            e.Handled = True
        End If

        If ascii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' An empty field becomes 0. A value outside 0 to 100 shows a message and puts focus back on
    ''' the field.
    ''' </summary>
    Private Sub TxtMoneda29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.Validated
        If TxtMoneda29.Text = "" Then
            TxtMoneda29.Text = 0
        End If

        ' Val reads only the leading numeric part, so 150 is rejected while 15/2 counts as 15.
        If Val(TxtMoneda29.Text) > 100 Or Val(TxtMoneda29.Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            TxtMoneda29.Focus()
        End If
    End Sub


    ''' <summary>
    ''' MoverLinea is called with True when the field gains focus and with False when it loses it.
    ''' </summary>
    Private Sub TxtMoneda29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.GotFocus
        MoverLinea(sender, True) 'enfoque
    End Sub

    Private Sub TxtMoneda29_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha arriba
                TextBox9.Focus()
            Case Keys.Down 'flecha abajo
                TxtMoneda4.Focus()
            Case Keys.Left 'flecha izquierda
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Allows only digits, the slash, Backspace (8), Enter (13) and the asterisk. Any other key has
    ''' ascii set to 0 and is swallowed. Enter moves on to TxtMoneda30.
    ''' </summary>
    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        Dim vChar = "0123456789" & "/" & Chr(8) & Chr(13) & "*"
        If InStr(vChar, Chr(ascii)) = 0 Then
            ascii = 0
        Else
            If ascii = 13 Then 'enter
                TxtMoneda30.Focus()
            End If

        End If
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda30_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.GotFocus
        MoverLinea(sender, True) 'enfoque
    End Sub

    Private Sub TxtMoneda30_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TxtMoneda29_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda29.TextChanged

    End Sub

    Private Sub Label30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label30.Click

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged

    End Sub

    Private Sub TxtMoneda30_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda30.TextChanged

    End Sub

    ''' <summary>
    ''' Same character filter as TxtMoneda29, but Enter moves on to TxtMoneda4.
    ''' </summary>
    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        Dim vChar = "0123456789" & "/" & Chr(8) & Chr(13) & "*"
        If InStr(vChar, Chr(ascii)) = 0 Then
            ascii = 0
        Else
            If ascii = 13 Then 'enter
                TxtMoneda4.Focus()

            End If

        End If
        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha arriba
                TextBox9.Focus()
            Case Keys.Down 'flecha abajo
                TxtMoneda4.Focus()
            Case Keys.Left 'flecha izquierda
                TxtMoneda29.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks the typed driver number while saving is enabled. An unknown number shows a message,
    ''' returns focus to the field and leaves the Tag at 0. A match shows the driver's description
    ''' in Label41.
    ''' </summary>
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated

        If cmdGrabar.Enabled = True Then
            Dim codcaj As Int64
            Label41.Text = ""

            TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, Principal.EmpCodigo)

            If TextBox23.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox23.Focus()
                Exit Sub
            Else
                Dim descu As String
                descu = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, Principal.EmpCodigo)
                Label41.Text = descu
            End If

        End If

    End Sub

    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha arriba
                TextBox7.Focus()
            Case Keys.Down 'flecha abajo
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha arriba
                TextBox2.Focus()
            Case Keys.Down 'flecha abajo
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha arriba
                TextBox18.Focus()
            Case Keys.Down 'flecha abajo
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox9. The asterisk opens the driver search. A cancelled search (key 0)
    ''' leaves the current driver in place.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)

        If ascii = 13 Then 'enter
            TextBox9.Focus()
        End If

        If ascii = 42 Then '*

            Buscar_Tabla_Ultimo("choferes", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then
                TextBox23.Tag = campo_clave_tablas
                TextBox23.Text = campo_numero_tablas
                Label41.Text = campo_descripcion_tablas
            End If

            e.Handled = True

        End If

        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The asterisk search only runs while the field is editable. The search grid also shows the
    ''' PORCENTAJE column, but porcen is loaded only when the field is validated.
    ''' </summary>
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)

        If ascii = 13 Then 'enter
            TextBox2.Focus()
        End If

        If ascii = 42 And TextBox24.ReadOnly = False Then '*

            Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condicion", "", "", "", "PORCENTAJE", "Porcentaje", "", "", "", "", "", "")

            If campo_clave_tablas <> 0 Then
                TextBox24.Tag = campo_clave_tablas
                TextBox24.Text = campo_numero_tablas
                Label43.Text = campo_descripcion_tablas
            End If

            e.Handled = True

        End If

        If ascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'flecha arriba
                TextBox5.Focus()
            Case Keys.Down 'flecha abajo
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Looks up the payment condition, shows its description and loads its percentage into porcen
    ''' for descuentaPrecioNeto. The radio button is chosen from the internal key in the Tag, not
    ''' from the typed number. Key 2 selects RadioButton1 and enables Button2; any other key selects
    ''' RadioButton2.
    ''' </summary>
    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated
        If cmdGrabar.Enabled = True Then
            TextBox24.Text = TextBox24.Text.ToUpper
            Label43.Text = ""
            TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, Principal.EmpCodigo)

            If TextBox24.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Label43.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, Principal.EmpCodigo)
                porcen = sentFuncion.TraeImporte("PORCENTAJE", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, Principal.EmpCodigo)
                If TextBox24.Tag = 2 Then
                    RadioButton1.Checked = True
                    Button2.Enabled = True
                Else
                    RadioButton2.Checked = True

                End If

            End If
        End If
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click

        If TextBox1.Text.Length <> 0 Then
            ' Validates TextBox3 again so its Tag is current before it is passed to the print
            ' routine.
            TextBox3_Validated(Me, Nothing)
            ImprimirComprobante(TextBox3.Tag)
        Else
            ' TextBox1 only has text once the voucher has been saved, so unsaved vouchers cannot
            ' be printed.
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
        End If
    End Sub

    ''' <summary>
    ''' Opens the product search keyed by barcode, with extra columns for the original code and the
    ''' entry date. SQL Server style 103 formats that date as dd/mm/yyyy. Nulls are shown as empty
    ''' text.
    ''' </summary>
    Private Sub consultaproductos()
        Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", _
                            "", "", "", "ISNULL(CODIGOORIGINAL,'') ", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso",
                            "", "", "", "", "", 1)
    End Sub

    Private Sub ConsultaPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaPro.Click
        consultaproductos()
    End Sub

    Private Sub ConsultaCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaCli.Click
        consultaClientes()
    End Sub

    ''' <summary>
    ''' Shows the client form modally for consultation and disposes it once it closes.
    ''' </summary>
    Private Sub consultaClientes()
        Dim consultaCliente As New Cliente
        consultaCliente.ShowDialog()

        If consultaCliente.DialogResult = Windows.Forms.DialogResult.OK Then
        End If
        consultaCliente.Dispose()

    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        consultaExtracto()
    End Sub

    ''' <summary>
    ''' Opens the same client form as consultaClientes.
    ''' </summary>
    Private Sub consultaExtracto()
        Dim consultaCliente As New Cliente
        consultaCliente.ShowDialog()

        If consultaCliente.DialogResult = Windows.Forms.DialogResult.OK Then
        End If
        consultaCliente.Dispose()

    End Sub

    ''' <summary>
    ''' Function-key shortcuts call the matching button handlers directly. F1 saves, only while the
    ''' save button has a caption. F2 prints, F3 opens the client lookup, F4 handles the order, F5
    ''' prints the draft and F6 runs Button1. Each key is checked on its own, so exactly one action
    ''' runs per key.
    ''' </summary>
    Private Sub Ventas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F1 And Me.cmdGrabar.Text <> "" Then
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

End Class
End Namespace
