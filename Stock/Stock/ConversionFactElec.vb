' Lets the user filter sales by date range, client range, seller range and point of issue, load
' them into DGVRem, tick rows, and turn each ticked sale into an electronic document that is then
' sent and optionally printed. TxtCargar_Click and BtnConvertir_Click both call ArmarCondicion,
' which rebuilds the shared condiciones string; CargarRemisiones then refills dtFacturas, which is
' bound to the grid. Ticking rows sets the "Convertir" column of dtFacturas, and the ticked count
' and amount totals are recomputed into Label10 and Label11. BtnConvertir_Click sends each ticked
' sale through ConvertirEnSecuenciaElectronica, which fills the shared
' numero/rango2/timbrado/iniciovigencia/nroserie fields and Principal.nomImpresora. It then sends
' the sale with EnviarComprobanteElectronico, offers printing through imprimirMasivo, and reloads
' the grid with the same filters.
Imports Funcion
Imports FacturacionElectronica
Namespace stock
Partial Public Class ConversionFactElec

    ''' <summary>
    ''' Rebuilt from empty by each ArmarCondicion call. Every fragment it adds starts with " AND ",
    ''' and the result is handed to CargarRemisiones.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Bound to DGVRem and stays Nothing until the first load, which ChbMarcar_Click checks. Its
    ''' "Convertir" column is treated as 1 or 0 and "Monto" supplies the amount totals.
    ''' </summary>
    Dim dtFacturas As DataTable
    Dim sentFuncion As New Funcion.Funcion
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim sentVentas As New SentVentasCaja.VentasCaja
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' numero and the fields below are overwritten by ConvertirEnSecuenciaElectronica for each sale
    ''' converted. timbrado, iniciovigencia and nroserie from the last DsUltimo row are passed to
    ''' ActualizarNroVentaFEMasivo.
    ''' </summary>
    Dim numero As String
    Dim rango2, timbrado, iniciovigencia, nroserie As String
    Dim SumaTotal As Decimal = 0

    Private Sub ConversionFactElec_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Without the blank new-row placeholder, the For Each over DGVRem.Rows in
        ' BtnConvertir_Click only meets real sale rows.
        DGVRem.AllowUserToAddRows = False
        limpiar()
        TxtDesde.Focus()
    End Sub
    Private Sub limpiar()
        lblDesdeCliente.Text = ""
        lblDesdeVendedor.Text = ""
        lblHastaCliente.Text = ""
        lblHastaVendedor.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        ProgressBar1.Visible = False
    End Sub
    Private Sub MetroLabel1_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub
    Private Sub TxtDesde_TextChanged(sender As Object, e As EventArgs) Handles TxtDesde.TextChanged
    End Sub
    ''' <summary>
    ''' An unparsable date also reaches the Try below, where CDate throws and the Catch shows its
    ''' own message. The Hasta comparison only runs when both boxes hold dates.
    ''' </summary>
    Private Sub TxtDesde_Validated(sender As Object, e As EventArgs) Handles TxtDesde.Validated
        If TxtDesde.Text.Trim <> "" Then
            If IsDate(TxtDesde.Text) = False Then
                Principal.Mensaje("No ha ingresado una fecha correcta", Nothing)
                TxtDesde.Focus()
            End If
        End If
        If TxtDesde.Text.Trim.Length <> 0 Then
            Try
                ' Assigning the Date back to Text rewrites the entry in the current culture's
                ' short date form, so later CDate calls and the SQL text all see that form.
                TxtDesde.Text = CDate(TxtDesde.Text)
                If TxtHasta.Text.Trim.Length <> 0 Then
                    If CDate(TxtHasta.Text) < CDate(TxtDesde.Text) Then
                        Principal.Mensaje("La fecha desde debe ser menor", Nothing)
                        TxtDesde.Focus()
                    End If
                End If
            Catch ex As Exception
                Principal.Mensaje("La fecha esta mal escrita", Nothing)
                TxtDesde.Focus()
            Finally
            End Try
        End If
    End Sub
    ''' <summary>
    ''' The arrow keys cycle focus through the filters: Desde, Hasta, client from, client to, seller
    ''' from, seller to, point of issue, then back to Desde. Up moves through the cycle in reverse.
    ''' </summary>
    Private Sub TxtDesde_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtPuntoExpedicion.Focus()
            Case Keys.Down
                TxtHasta.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Only digits, '/', Backspace, Enter and '*' get through; any other key sets charKey to 0 and
    ''' is swallowed at the end.
    ''' </summary>
    Private Sub TxtDesde_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDesde.KeyPress
        Dim charKey As Short = Asc(e.KeyChar)
        If InStr("0123456789/" & vbBack & vbCr & "*", Chr(charKey), CompareMethod.Binary) = 0 Then
            charKey = 0
        Else
            ' When a digit is typed and the text is 2 or 5 characters long, a slash is appended
            ' first. Typing 1,2,0,3 therefore gives "12/03".
            If charKey >= 48 And charKey <= 57 And (TxtDesde.Text.Length = 2 Or TxtDesde.Text.Length = 5) Then TxtDesde.AppendText("/")
            If charKey = 13 Then
                TxtHasta.Focus()
            End If
            ' '*' replaces the whole text with today's date and is itself suppressed.
            If charKey = 42 Then
                TxtDesde.Text = funFecha()
                Principal.Mensaje("Fecha de hoy cargada como fecha Desde", Nothing)
                e.Handled = True
            End If
        End If
        If charKey = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Builds today's date as two-digit day, two-digit month and four-digit year, separated by
    ''' slashes.
    ''' </summary>
    Private Function funFecha() As String
        Dim dia As String
        dia = Format(Now, "dd")
        dia = dia + "/" + Format(Now, "MM")
        dia = dia + "/" + Format(Now, "yyyy")
        Return dia
    End Function
    Private Sub TxtHasta_TextChanged(sender As Object, e As EventArgs) Handles TxtHasta.TextChanged
    End Sub
    ''' <summary>
    ''' Same filtering and auto-slash rules as TxtDesde_KeyPress. Enter moves on to the client
    ''' range, and '*' loads today as the Hasta date.
    ''' </summary>
    Private Sub TxtHasta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtHasta.KeyPress
        Dim charKey As Short = Asc(e.KeyChar)
        If InStr("0123456789/" & vbBack & vbCr & "*", Chr(charKey), CompareMethod.Binary) = 0 Then
            charKey = 0
        Else
            If charKey >= 48 And charKey <= 57 And (TxtHasta.Text.Length = 2 Or TxtHasta.Text.Length = 5) Then TxtHasta.AppendText("/")
            If charKey = 13 Then
                txtDesdeCliente.Focus()
            End If
            If charKey = 42 Then
                TxtHasta.Text = funFecha()
                Principal.Mensaje("Fecha de hoy cargada como fecha Hasta", Nothing)
                e.Handled = True
            End If
        End If
        If charKey = 0 Then e.Handled = True
    End Sub
    Private Sub TxtHasta_KeyUp(sender As Object, e As KeyEventArgs) Handles TxtHasta.KeyUp
    End Sub
    Private Sub TxtCargar_Click(sender As Object, e As EventArgs) Handles TxtCargar.Click
        ' Loading requires both dates, so ArmarCondicion is reached here with both filled.
        If TxtDesde.Text = "" Or TxtHasta.Text = "" Then
            Principal.Mensaje("No puede dejar el campo de fecha vacío", Nothing)
            Exit Sub
        Else
            ArmarCondicion()
            dtFacturas = Principal.sentFunction.CargarRemisiones(dtFacturas, condiciones)
            DGVRem.DataSource = dtFacturas
        End If
    End Sub
    ''' <summary>
    ''' Builds the WHERE fragments from the date boxes, the client and seller ranges, and the point
    ''' of issue.
    ''' </summary>
    Sub ArmarCondicion()
        condiciones = ""
        If TxtDesde.Text.Trim.Length <> 0 And TxtHasta.Text.Trim.Length <> 0 Then
            ' Doubling single quotes keeps a stray apostrophe from ending the SQL literal. The
            ' CAST to DATETIME is done by SQL Server, so the text must be in a form the server's
            ' date settings accept.
            condiciones = condiciones & " AND V.FECHAVENTA BETWEEN CAST('" & TxtDesde.Text.Trim.Replace("'", "''") & "' AS DATETIME) AND CAST('" & TxtHasta.Text.Trim.Replace("'", "''") & "' AS DATETIME) "
        End If
        If TxtDesde.Text.Trim.Length <> 0 And TxtHasta.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND V.FECHAVENTA >= CAST('" & TxtDesde.Text.Trim.Replace("'", "''") & "'AS DATETIME) "
        End If
        If TxtDesde.Text.Trim.Length = 0 And TxtHasta.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND V.FECHAVENTA <= CAST('" & TxtHasta.Text.Trim.Replace("'", "''") & "' AS DATETIME) "
        End If
        ' The client range fragment comes from armar_condiciones_informe and is appended to what
        ' has been built so far; the seller range on the next line works the same way.
        condiciones &= sentFuncion.armar_condiciones_informe(condiciones, "CL.NUMCLIENTE", txtDesdeCliente, txtHastaCliente, 10, 0)
        condiciones &= sentFuncion.armar_condiciones_informe(condiciones, "VEN.NUMVENDEDOR", txtDesdeVendedor, txtHastaVendedor, 10, 0)
        If txtPuntoExpedicion.Text.Length <> 0 Then
            ' Compares characters 4 to 6 of NUMVENTA. Sale numbers built in
            ' ConvertirEnSecuenciaElectronica put the three-character branch number first, so for
            ' "0010020000042" the part compared is "002".
            condiciones = condiciones & " AND SUBSTRING(NUMVENTA,4,3)  = '" & txtPuntoExpedicion.Text.Replace("'", "''") & "' "
        End If
    End Sub
    Private Sub BtnConvertir_Click(sender As Object, e As EventArgs) Handles BtnConvertir.Click
        Dim DT As New DataTable
        Dim siconvertir As DataTable
        Dim contador As Short
        DT.Columns.Add("CodVenta", GetType(Integer))
        Dim codigoVenta As Integer
        Dim selecionado As Boolean
        ' Reads the tick from the grid cells rather than dtFacturas, so only values committed to
        ' the cells count.
        For Each row As DataGridViewRow In DGVRem.Rows
            selecionado = row.Cells("Convertir").Value
            If selecionado Then
                codigoVenta = row.Cells("CodVenta").Value
                DT.Rows.Add(codigoVenta)
            End If
        Next

        If DT.Rows.Count = 0 Then
            Principal.Mensaje("No hay comprobantes seleccionados", Nothing)
            Exit Sub
        End If
        siconvertir = New DataTable
        ' The returned rows supply the type, branch, sale and client columns that drive each
        ' conversion below.
        siconvertir = Principal.sentFunction.CamposRemision(DT, Principal.EmpCodigo)
        contador = 0
        ProgressBar1.Visible = True
        ' The bar advances by 100 divided by the row count, and each step is rounded to an Integer
        ' when assigned. With 3 rows the bar reads 33, 66, then 99. The Math.Min against the
        ' maximum of 102 keeps rounding from pushing the value past the limit.
        ProgressBar1.Maximum = 102
        ProgressBar1.Value = 0
        Dim descuenab2 As Decimal = (100) / siconvertir.Rows.Count
        For Each row As DataRow In siconvertir.Rows
            ' A sale is checked and sent only when its number and tax data were updated
            ' successfully.
            If ConvertirEnSecuenciaElectronica(row.Item("NUMTIPOCOMPRO"), row.Item("NUMSUCURSAL"), row.Item("CODSUCURSAL"), row.Item("CODVENTA"), row.Item("CODCLIENTE")) = True Then
                Dim secuencia As New DataTable
                secuencia = sentFuncion.DatosVerificacion(row.Item("CODVENTA"))
                ' The new NUMVENTA is looked up in VENTAS, filtered by company and by the current
                ' Principal.NroTimbrado. The sale is sent only when that lookup yields 0.
                Dim validar As String = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", secuencia.Rows(0)("NUMVENTA"), Principal.EmpCodigo & " AND NROTIMBRADO = '" & Principal.NroTimbrado & "'  ")
                If validar = 0 Then
                    ' The first three characters of the new NUMVENTA are passed on as the
                    ' establishment code.
                    EnviarComprobanteElectronico(row.Item("CODVENTA"), row.Item("CODSUCURSAL"), secuencia.Rows(0)("NUMVENTA").ToString().Trim.Substring(0, 3), secuencia.Rows(0)("CODCOMPROBANTE"))
                    ' contador counts only sales that reached sending, and it is the number
                    ' reported in the dialog below.
                    contador += 1
                End If
            End If
            Me.ProgressBar1.Value = Math.Min(Me.ProgressBar1.Maximum, Me.ProgressBar1.Value + descuenab2)
            System.Threading.Thread.Sleep(500)
        Next
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Se han realizado " & contador & " conversiones " & vbNewLine & "¿Desea imprimir las facturas?"
        frm.TopMost = True
        frm.ShowDialog()
        If frm.DialogResult = DialogResult.Yes Then
            ' Printing walks every ticked sale code, not just the ones converted. imprimirMasivo
            ' itself skips a sale whose comprobante lookup gives "0".
            For Each rowdata As DataRow In DT.Rows
                imprimirMasivo(CType(rowdata("CodVenta"), Integer), 3)
                System.Threading.Thread.Sleep(1000)
            Next

        End If

        ProgressBar1.Visible = False

        ' Reloads the grid with the same filters so the converted sales show their new state. The
        ' date check repeats the one in TxtCargar_Click.
        If TxtDesde.Text = "" Or TxtHasta.Text = "" Then
            Principal.Mensaje("No puede dejar el campo de fecha vacío", Nothing)
            Exit Sub
        Else
            ArmarCondicion()
            dtFacturas = Principal.sentFunction.CargarRemisiones(dtFacturas, condiciones)
            DGVRem.DataSource = dtFacturas
        End If
        ' Totals are cleared because the reloaded table comes back with its own Convertir values.
        Label10.Text = ""
        Label11.Text = ""
    End Sub
    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click
    End Sub
    Private Sub Label7_Click(sender As Object, e As EventArgs) Handles Label7.Click
    End Sub
    Private Sub ChbMarcar_CheckedChanged(sender As Object, e As EventArgs) Handles ChbMarcar.CheckedChanged
    End Sub
    ''' <summary>
    ''' By the time Click fires, Checked already holds the new state, so "marcar" is the action the
    ''' user asked for.
    ''' </summary>
    Private Sub ChbMarcar_Click(sender As Object, e As EventArgs) Handles ChbMarcar.Click
        Dim sumamonto As Integer = 0
        Dim sumacant As Int16 = 0
        Dim marcar As Boolean = ChbMarcar.Checked
        If dtFacturas Is Nothing Then Exit Sub

        Dim accion As String = If(marcar, "marcar", "desmarcar")
        Dim resultado As DialogResult = MessageBox.Show($"¿Está seguro de que desea {accion} todas las filas?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If resultado = DialogResult.Yes Then
            ' Both the grid cells and the table rows are set. BtnConvertir_Click reads the cells,
            ' while the totals below read the table.
            For Each row As DataGridViewRow In DGVRem.Rows
                row.Cells("Convertir").Value = marcar
            Next

            For Each row As DataRow In dtFacturas.Rows
                If marcar Then
                    row("Convertir") = 1
                Else
                    row("Convertir") = 0
                End If
            Next
        Else
            ' Declining puts the checkbox back to its previous state. The totals are still
            ' recomputed from the unchanged table.
            ChbMarcar.Checked = Not ChbMarcar.Checked
        End If

        ' Same total calculation as DGVRem_CellContentClick: the count and the sum of Monto over
        ' rows whose Convertir is 1.
        For Each row As DataRow In dtFacturas.Rows
            If row("Convertir") = 1 Then
                sumamonto += row("Monto")
                sumacant += 1
            End If
        Next


        Label11.Text = String.Format("{0:N0}", sumamonto)
        Label10.Text = String.Format("{0:N0}", sumacant.ToString)
    End Sub
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles txtDesdeCliente.TextChanged
    End Sub

    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles txtDesdeCliente.Validated
        ' The label is filled from CLIENTES as "surname, name". The second message comes from the
        ' from/to range check.
        Principal.Mensaje(sentFuncion.descripcion_rango(txtDesdeCliente, lblDesdeCliente, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", Principal.EmpCodigo), Nothing)
        Principal.Mensaje(sentFuncion.validacion_rango_informe(txtDesdeCliente, txtHastaCliente), Nothing)
    End Sub

    ''' <summary>
    ''' Despite its name, this handler runs on Validated and mirrors the From-client handler for the
    ''' To box.
    ''' </summary>
    Private Sub txtHastaCliente_TextChanged(sender As Object, e As EventArgs) Handles txtHastaCliente.Validated
        Principal.Mensaje(sentFuncion.descripcion_rango(txtHastaCliente, lblHastaCliente, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", Principal.EmpCodigo), Nothing)
        Principal.Mensaje(sentFuncion.validacion_rango_informe(txtDesdeCliente, txtHastaCliente), Nothing)
    End Sub

    Private Sub txtDesdeVendedor_TextChanged(sender As Object, e As EventArgs) Handles txtDesdeVendedor.TextChanged
    End Sub

    Private Sub txtDesdeVendedor_Validated(sender As Object, e As EventArgs) Handles txtDesdeVendedor.Validated
        If txtDesdeVendedor.Text.Trim.Length > 0 Then
            lblDesdeVendedor.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", txtDesdeVendedor.Text, Principal.EmpCodigo)
            ' Descripcion_Tabla yielding "0" is treated as no match, so the label is blanked
            ' instead of showing "0".
            If lblDesdeVendedor.Text = "0" Then
                lblDesdeVendedor.Text = ""

            End If
        Else
            lblDesdeVendedor.Text = ""
        End If
    End Sub

    Private Sub txtHastaVendedor_TextChanged(sender As Object, e As EventArgs) Handles txtHastaVendedor.TextChanged
    End Sub

    Private Sub txtHastaVendedor_Validated(sender As Object, e As EventArgs) Handles txtHastaVendedor.Validated
        If txtHastaVendedor.Text.Trim.Length > 0 Then
            lblHastaVendedor.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", txtHastaVendedor.Text, Principal.EmpCodigo)
            If lblHastaVendedor.Text = "0" Then
                lblHastaVendedor.Text = ""

            End If
        Else
            lblHastaVendedor.Text = ""
        End If
    End Sub

    Private Sub txtDesdeCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDesdeCliente.KeyPress
        Dim charKey As Short = Asc(e.KeyChar)
        ' Allowed keys come from Principal.StringCadena. Because a rejected key sets charKey to 0,
        ' the '*' search below only works if that string contains '*'.
        If InStr(Principal.StringCadena, Chr(charKey), CompareMethod.Binary) = 0 Then
            charKey = 0
        Else
            If charKey = 13 Then
                txtHastaCliente.Focus()
            End If
        End If
        If charKey = 42 Then
            ' Opens the client search dialog. A non-zero Campo_clave_tablas afterwards means a
            ' client was picked.
            MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                ' The key goes into Tag while the visible text gets the client number, which is
                ' what the range condition filters on.
                txtDesdeCliente.Tag = MdBuscador.Campo_clave_tablas
                txtDesdeCliente.Text = MdBuscador.Campo_numero_tablas
                lblDesdeCliente.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If charKey = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same search behaviour as the From-client box. Enter moves on to the seller range.
    ''' </summary>
    Private Sub txtHastaCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHastaCliente.KeyPress
        Dim charKey As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(charKey), CompareMethod.Binary) = 0 Then
            charKey = 0
        Else
            If charKey = 13 Then
                txtDesdeVendedor.Focus()
            End If
        End If
        If charKey = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                txtHastaCliente.Tag = MdBuscador.Campo_clave_tablas
                txtHastaCliente.Text = MdBuscador.Campo_numero_tablas
                lblHastaCliente.Text = MdBuscador.Campo_descripcion_tablas

            End If
            e.Handled = True
        End If
        If charKey = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Seller version of the search-on-'*' handler, using VENDEDOR and DESVENDEDOR for the
    ''' description.
    ''' </summary>
    Private Sub txtDesdeVendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDesdeVendedor.KeyPress
        Dim charKey As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(charKey), CompareMethod.Binary) = 0 Then
            charKey = 0
        Else
            If charKey = 13 Then
                txtHastaVendedor.Focus()
            End If
        End If
        If charKey = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                txtDesdeVendedor.Tag = MdBuscador.Campo_clave_tablas
                txtDesdeVendedor.Text = MdBuscador.Campo_numero_tablas
                lblDesdeVendedor.Text = MdBuscador.Campo_descripcion_tablas

            End If
            e.Handled = True
        End If
        If charKey = 0 Then e.Handled = True
    End Sub

    Private Sub txtHastaVendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHastaVendedor.KeyPress
        Dim charKey As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(charKey), CompareMethod.Binary) = 0 Then
            charKey = 0
        Else
            If charKey = 13 Then
                txtPuntoExpedicion.Focus()
            End If
        End If
        If charKey = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                txtHastaVendedor.Tag = MdBuscador.Campo_clave_tablas
                txtHastaVendedor.Text = MdBuscador.Campo_numero_tablas
                lblHastaVendedor.Text = MdBuscador.Campo_descripcion_tablas

            End If
            e.Handled = True
        End If
        If charKey = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles txtPuntoExpedicion.TextChanged
    End Sub

    ''' <summary>
    ''' Despite its name, this handler runs on KeyDown, like the other arrow-navigation handlers.
    ''' </summary>
    Private Sub txtDesdeCliente_KeyUp(sender As Object, e As KeyEventArgs) Handles txtDesdeCliente.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtHasta.Focus()
            Case Keys.Down
                txtHastaCliente.Focus()
        End Select
    End Sub

    Private Sub txtHastaCliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHastaCliente.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtDesdeCliente.Focus()
            Case Keys.Down
                txtDesdeVendedor.Focus()
        End Select
    End Sub

    Private Sub txtDesdeVendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDesdeVendedor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtHastaCliente.Focus()
            Case Keys.Down
                txtHastaVendedor.Focus()
        End Select
    End Sub

    Private Sub txtHastaVendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHastaVendedor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtDesdeVendedor.Focus()
            Case Keys.Down
                txtPuntoExpedicion.Focus()
        End Select
    End Sub

    Private Sub txtPuntoExpedicion_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPuntoExpedicion.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtHastaVendedor.Focus()
            Case Keys.Down
                TxtDesde.Focus()
        End Select
    End Sub

    Private Sub TxtHasta_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtHasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtDesde.Focus()
            Case Keys.Down
                txtDesdeCliente.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Gives one sale the next number of this machine's electronic sales sequence and updates its
    ''' tax data. It returns False, after showing a message, when the sequence type, its counter row
    ''' or the update is missing.
    ''' </summary>
    Public Function ConvertirEnSecuenciaElectronica(numtipocomproDT As String, numSucursalDT As String, codSucursalDT As Integer, codVentaDT As Integer, codCLienteDT As Integer) As Boolean

        ' Going through ToShortDateString and back drops the time, leaving today at midnight.
        Dim fechaactual As Date = Now.ToShortDateString
        Dim TipommaquinaFacRem As String = ""
        Dim NumVentaRemaute As String = ""
        Dim codtipocomprobante As Integer = 0
        Dim TipoMaquina As String = ""
        Dim codSecuenciaFacRem As Integer = 0

        ' Picks this machine's electronic sales type as the highest NUMTIPOCOMPRO among the types
        ' linked in DETPC to Principal.IpMaquina and the company, with ventas, electronico and
        ' modalidadpago 0.
        TipoMaquina = sentFuncion.ExecuteScalar("SELECT MAX(TC.NUMTIPOCOMPRO) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & Principal.IpMaquina & "' AND D.CODEMPRESA = " & Principal.EmpCodigo & " AND TC.VENTAS = 1 AND TC.ELECTRONICO = 1 AND TC.MODALIDADPAGO = 0")
        codSecuenciaFacRem = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TipoMaquina, Principal.EmpCodigo)

        ' RCON sales map to FCON and RCRE sales map to FCRE. Any other type leaves
        ' codtipocomprobante at 0, and the update below still runs.
        If numtipocomproDT = "RCON" Then
            TipommaquinaFacRem = "FCON"
            codtipocomprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TipommaquinaFacRem, Principal.EmpCodigo)
        End If
        If numtipocomproDT = "RCRE" Then
            TipommaquinaFacRem = "FCRE"
            codtipocomprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TipommaquinaFacRem, Principal.EmpCodigo)
        End If
        ' Only the sequence type is required here; a zero codtipocomprobante does not stop the
        ' conversion.
        If codSecuenciaFacRem = 0 Then
            Principal.Mensaje("No existe el tipo de comprobante " & TipoMaquina & " para la secuencia !!!", Nothing)
            Return False
        End If
        Dim RsUltimo1 As New DataTable
        'POR LAS DUDAS CON SECUENCIAMIENTO
        RsUltimo1 = sentdetpc.DsUltimo(codSecuenciaFacRem, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
        ' The range check applies to each row. When several rows come back, the last one decides
        ' the fields passed to the update.
        For Each row As DataRow In RsUltimo1.Rows
            ' ULTIMO plus one is the next free number. For example, ULTIMO 41 gives "42", which is
            ' padded to "0000042" below.
            numero = row.Item("ULTIMO") + 1
            ' The printer is stored in Principal.nomImpresora, where imprimirMasivo reuses it
            ' without looking it up again.
            Principal.nomImpresora = row.Item("IMPRESORA")
            rango2 = row.Item("RANGO2")
            timbrado = row.Item("NROTIMBRADO")
            iniciovigencia = row.Item("FECHAVALIDEZINICIO")
            nroserie = row.Item("SERIE")
            ' Val compares both values as numbers, so the next number 501 against a RANGO2 of 500
            ' stops the conversion.
            If Val(numero) > Val(rango2) Then
                MessageBox.Show("No posee números disponibles para facturar." & vbNewLine & "Comuníquese con su administrador.", "ATENCIÓN", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            'PARA TEMA SUCURSALES
            NumVentaRemaute = numSucursalDT & Principal.IpMaquina & numero.PadLeft(7, "0"c)

        Next

        ' An empty value here means DsUltimo returned no rows for this machine's sequence.
        If NumVentaRemaute = "" Then
            Principal.Mensaje("Debe crear el tipo de comprobante " & TipoMaquina & " en la Maquina " & Principal.IpMaquina & " para convertir a venta!!!", Nothing)
            Return False
        End If
        'actualizo parte impositiva de la venta
        Dim creditacew = sentVentas.ActualizarNroVentaFEMasivo(Principal.EmpCodigo, Principal.UsuCodigo, codCLienteDT, codVentaDT, fechaactual, Principal.IpMaquina, codSucursalDT, numSucursalDT, codSecuenciaFacRem, codtipocomprobante,
                                                               timbrado, iniciovigencia, nroserie)
        ' A zero return from ActualizarNroVentaFEMasivo is treated as "nothing updated".
        If creditacew = 0 Then
            Principal.Mensaje("El registro no se ha actualizado, vuelva a intentarlo", Nothing)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Builds a VentaDE for the company and sends one sale through the asynchronous or synchronous
    ''' path, depending on Configuracion.config.Asincrono.
    ''' </summary>
    Private Function EnviarComprobanteElectronico(CodVenta As Long, CodSucursal As Short, establecimiento As String, codcomprobante As Short) As Boolean
        Dim venta As FacturacionElectronica.IDocumentoElectronico
        venta = New FacturacionElectronica.VentaDE(Principal.EmpCodigo)
        ' Every call subscribes DocumentoAprobado on a new VentaDE.
        AddHandler venta.ProcesarDE.DocumentoElectronicoAprobado, New FacturacionElectronica.ProcesarDE.DocumentoElectronicoAprobadoEventHandler(AddressOf DocumentoAprobado)
        If FacturacionElectronica.Configuracion.config.Asincrono = 1 Then
            ' The asynchronous path takes a table of sale codes, here holding a single CODVENTA.
            ' It also takes the establishment and comprobante code and runs with
            ' TipoProcesado.Test.
            Dim dt As DataTable = FnFE.FuncionFE.makeDataTable("CODVENTA")
            dt.Rows.Add(CodVenta)
            venta.ProcesarDocumentoElectronicoAsincrono(dt, establecimiento, codcomprobante, FacturacionElectronica.Ws.TipoProcesado.Test, True)
        Else
            venta.ProcesarDocumentoElectronicoSincrono(CodVenta, True)
        End If

    End Function
    Private Sub DGVRem_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVRem.CellContentClick
        Dim contador As Int16 = 0
        Dim sumamonto As Integer

        If e.ColumnIndex = DGVRem.Columns("Convertir").Index AndAlso e.RowIndex >= 0 Then
            ' The clicked grid row's bound table row is used, so sorting does not change which
            ' row is toggled. The table value is toggled here because the cell's own edit is
            ' not yet committed when CellContentClick fires, and the totals read the table.
            Dim filaVenta As DataRow = DirectCast(DGVRem.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
            If filaVenta("Convertir") = 1 Then
                filaVenta("Convertir") = 0
            Else
                filaVenta("Convertir") = 1
            End If
            ' Totals are rebuilt from scratch over all of dtFacturas, so Label10 and Label11 stay
            ' consistent with the select-all path.
            sumamonto = 0
            For Each row As DataRow In dtFacturas.Rows
                If row("Convertir") = 1 Then
                    sumamonto += row("Monto")
                    contador += 1
                End If
            Next


            Label10.Text = String.Format("{0:N0}", contador)
            Label11.Text = String.Format("{0:N0}", sumamonto)

        End If

    End Sub

    Public Sub DocumentoAprobado(cdc As String)

    End Sub

    ''' <summary>
    ''' Prints two copies of one sale's electronic invoice on Principal.nomImpresora, falling back
    ''' to the machine's configured printer when that is empty.
    ''' </summary>
    Sub imprimirMasivo(codventa As Integer, candecimales As Short)
        Dim con As New Funcion.Sistema
        Dim informes As New SentInformes.Informes
        Dim strAppPath As String = con.AppPath(False)
        ' When running from a "bin" folder, the last four characters "\bin" are cut, so "X\bin"
        ' becomes "X" and DsBalance.xsd is looked for beside it.
        If Strings.Right(strAppPath, 3) = "bin" Then
            strAppPath = Mid(strAppPath, 1, Len(strAppPath) - 4)
        End If
        ' The join with VENTASDE limits this to sales that have electronic document data. isnull
        ' turns a missing CODCOMPROBANTE into '0', which skips printing.
        Dim codcomprobante As String = sentFuncion.ExecuteScalar("SELECT isnull(V.CODCOMPROBANTE,'0') FROM VENTAS V INNER JOIN VENTASDE VDE ON VDE.CODVENTA = V.CODVENTA WHERE V.CODVENTA = " & codventa & "")
        If codcomprobante = "0" Then

            Exit Sub
        End If
        If Principal.nomImpresora = "" Then
            Try
                ' Any error reading the printer is swallowed, and the reader is closed in Finally.
                ' If several rows come back, the last row's printer wins.
                dr = sentdetpc.Ultimo(codcomprobante, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                Try
                    While dr.Read
                        Principal.nomImpresora = dr("impresora")
                    End While
                Catch ex As Exception
                Finally
                    dr.Close()
                End Try
            Catch ex As Exception
            End Try
        End If
        If Principal.nomImpresora = "" Then
            Principal.Mensaje("No ha seleccionado una impresora", Nothing)
            Exit Sub
        End If
        strAppPath = strAppPath + "\DsBalance.xsd"
        Dim rpt As New impFactuElec

        ' The report is filled from ImpfacturaautoimpresorDE using the located schema path,
        ' company, branch, sale code and decimal count.
        rpt.SetDataSource(informes.ImpfacturaautoimpresorDE(strAppPath, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, codventa, candecimales, "", "", "", "", 0))
        rpt.PrintOptions.PrinterName = Principal.nomImpresora
        Dim i As Integer

        ' Two separate one-copy print jobs are sent, with a one-second pause after each.
        For i = 1 To 2
            rpt.PrintToPrinter(1, False, 0, 0)
            System.Threading.Thread.Sleep(1000)
        Next
    End Sub

    Private Sub DGVRem_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs)

    End Sub

    ''' <summary>
    ''' Last field of the filter cycle: Enter moves focus to the load button. Unlike the range
    ''' boxes, '*' does not open a search here.
    ''' </summary>
    Private Sub txtPuntoExpedicion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPuntoExpedicion.KeyPress
        Dim charKey As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(charKey), CompareMethod.Binary) = 0 Then
            charKey = 0
        Else
            If charKey = 13 Then
                Me.TxtCargar.Focus()
            End If
        End If
        If charKey = 0 Then e.Handled = True
    End Sub
End Class
End Namespace
