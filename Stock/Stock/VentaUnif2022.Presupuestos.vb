' Handles the quote and printing side of a sales form. It loads stamp (timbrado) data for the
' chosen voucher type, prints the invoice through Crystal Reports, emails approved electronic
' documents, and checks work, transaction-type and quote codes typed into the form. Quotes picked
' for the sale live in a DataTable kept in Panel3.Tag and bound to DGPresupuestos. Adding or
' removing grid rows re-sums its TOTAL column into TxtTotalPresupuestos and calls MakeTotales2022.
' LinkLabel1_LinkClicked (or Alt+P) must run first, since it creates that table. Option Compare
' Text makes string checks such as "bin" and "APROBADO" case-insensitive.
Option Compare Text
Imports System.Data.SqlClient
Imports FacturacionElectronica

Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves numcompro to a voucher-type code, then reads stamp number, enable flag and validity
    ''' dates for that code, machine, company and branch; any error is swallowed and the fields keep
    ''' their old values.
    ''' </summary>
    Public Sub Traerdatosempresa()
        Try
            codcompro = sentfuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo.ToString, True)
            ' A missing code only clears and refocuses the box; the stamp lookup below still runs,
            ' with code 0.
            If codcompro = 0 Then
                Mensaje("No existe el tipo de comprobante " + numcompro + " para la secuencia !!!")
                TxtTipoComprobante.Tag = 0
                TxtTipoComprobante.Text = ""
                TxtTipoComprobante.Focus()
            End If
            dr = sentdetpc.Ultimo(codcompro, IpMaquina2, EmpCodigo, SucCodigo)
            Try
                ' If several rows come back, the last row read wins.
                While dr.Read
                    HabTimbrado = dr("HABTIMBRADO")
                    Timbrado = dr("NROTIMBRADO")
                    iniciovigencia = dr("FECHAVALIDEZINICIO")
                    finvigencia = dr("FECHAVALIDEZFIN")
                End While
            Catch
            Finally
                dr.Close()
            End Try
        Catch
        End Try

    End Sub


    Private Sub TxtTotalPresupuestos_TextChanged(sender As Object, e As EventArgs) Handles TxtTotalPresupuestos.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TxtPresupuesto_TextChanged(sender As Object, e As EventArgs) Handles TxtPresupuesto.TextChanged

    End Sub
    Private Sub TxtProducto_TextChanged(sender As Object, e As EventArgs) Handles TxtProducto.TextChanged

    End Sub
    ''' <summary>
    ''' Long.Parse throws on empty or non-numeric text, so only an invariant-culture integer such as
    ''' "1234" ever gets joined into the SQL strings below.
    ''' </summary>
    Private Function CodVentaNumerico() As String
        Return Long.Parse(Me.TxtCodventa.Text.Trim).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles cmdEnviarMail.Click
        Dim estadoset As String
        estadoset = Principal.sentFunction.Descripcion_Tabla("ESTADOSET", "ventasde", "codventa = " & CodVentaNumerico() & " -------", Me.TxtCodventa.Text, Principal.EmpCodigo, True)
        ' Mail goes out only when the stored state is exactly APROBADO (case-insensitive here);
        ' the CDC read from ventasde is what VentaDE receives.
        If estadoset = "APROBADO" Then
            Mensaje("Se esta enviando el correo...")
            Me.cmdEnviarMail.Enabled = False
            Dim cdc As String = Principal.sentFunction.Descripcion_Tabla("cdc", "ventasde", "codventa = " & CodVentaNumerico() & " -------", Me.TxtCodventa.Text, Principal.EmpCodigo, True)
            Dim de As New VentaDE(Principal.EmpCodigo)
            de.DocumentoAprobado(cdc)
            Me.cmdEnviarMail.Enabled = True

        Else
            Mensaje("El comprobante aun no esta con un estadO APROBADO, intente enviarlo una vez que este aprobado")
        End If
    End Sub
    ''' <summary>
    ''' busca el comprobante en la DB y lo imprime en los 2 formatos disponibles
    ''' </summary>
    ''' <param name="nomImpresora"></param>
    ''' <param name="nomImpresora2"></param>
    Public Sub Impfactura2(nomImpresora As String,
                           nomImpresora2 As String, Optional Reimpresion As Boolean = False)
        ' cont starts at 1, so a normal print walks copies 1 through the configured count, while a
        ' reprint narrows the range to the single chosen copy.
        Dim cont As Integer = 1
        Dim canImpre As Integer = cont
        Dim nomRPT As String
        Dim Siste As New Funcion.Sistema
        Dim sentInfo As New SentInformes.Informes


        ' Per-company copy count; the loop below converts it to Integer, so it must hold a number.
        Dim cant As String = sentfuncion.Validar_Tabla("CANTIDADIMPRESIONFACTURA", "CONFIGURACION", "CODEMPRESA", EmpCodigo.ToString, EmpCodigo.ToString, True)

        If Reimpresion Then
            Dim opcion = ""
            While Not (opcion = "1" Or opcion = "2" Or opcion = "3")
                ' Val returns 0 for a cancelled or non-numeric answer, and opcion becomes "0", so
                ' the check below ends the reprint without printing; values such as 4 just ask
                ' again.
                opcion = Val(InputBox("¿Como desea reimprimir?" & vbCrLf & "1: Original" & vbCrLf & "2: Duplicado" & vbCrLf & "3: Triplicado", "Reimpresion", 2))
                If Val(opcion) = Nothing Then
                    Mensaje("Comprobante no impreso...")
                    Exit Sub
                End If
                ' Setting both start and end to the choice prints one copy, e.g. choice 2 runs the
                ' loop only with cont = 2.
                canImpre = opcion
                cant = canImpre
            End While
        End If

        Dim CON As Integer = canImpre
        Dim CANT2 As Integer = cant
        For cont = CON To CANT2 'copias en cantidad [actual]
            nomRPT = Siste.AppPath(False)
            ' Under the debugger, output goes to the PDF printer instead of the real one.
            If Debugger.IsAttached Then nomImpresora = "PrimoPDF"  'tickeadora
            Try
                Dim bin As String
                ' When running from a bin folder the path is cut back to its parent, e.g.
                ' "C:\App\bin" becomes "C:\App", so the dataset schema is looked up there.
                bin = nomRPT.Substring(nomRPT.Length - 3, 3)
                If (bin = "bin") Then
                    nomRPT = nomRPT.Substring(0, nomRPT.Length - 4)
                End If
            Finally
            End Try
            nomRPT = nomRPT & "\DsBalance.xsd"

            Dim report As CrystalDecisions.CrystalReports.Engine.ReportDocument
            Dim dsr As System.Data.DataSet

            ' CON and CRE print the pre-printed stamp layout; any other type prints the
            ' electronic-invoice layout.
            If Me.TxtTipoComprobante.Text = "CON" Or Me.TxtTipoComprobante.Text = "CRE" Then
                report = New impFacturaAutoimpresor

                report.SetDataSource(sentInfo.Impfacturaautoimpresorfinal2(nomRPT, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, Me.TxtCodventa.Text, Me.canDecimales, Me.TextBox25.Text, sino, Timbrado, HabTimbrado, iniciovigencia, finvigencia, cont, Me.TxtPresupuesto.Text))
            Else
                ' Only a warning: an empty or non-APROBADO state still prints.
                Dim estadoset = sentfuncion.ExecuteScalar("SELECT UPPER(RTRIM(ISNULL(MENSAJESET,'')))MENSAJESET  FROM VENTASDE WHERE CODVENTA = " & CodVentaNumerico() & " ")
                If estadoset = "" Then
                    Mensaje("ATENCION!!! La venta aún no cuenta con CDC")
                Else
                    If Not estadoset = "APROBADO" Then
                        Mensaje("ATENCION!!! La venta cuenta con un valor distinto a APROBADO")
                    End If
                End If
                report = New impFacturaElectronica
                ' dsr is only assigned in this branch, so the copy-1 tweak below applies to
                ' electronic invoices only.
                dsr = sentInfo.ImpfacturaautoimpresorDE(nomRPT, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, Me.TxtCodventa.Text, Me.canDecimales, Me.TextBox25.Text, HabTimbrado, finvigencia, cont, Me.TxtVendedor.Text.Trim)
                report.SetDataSource(dsr)
            End If
            ' Copies 1 and 2 go to the first printer, copy 3 to the second.
            Select Case cont
                Case 1
                    If dsr IsNot Nothing Then
                        ' Copy 1 marks Campo40 of the header row and rebinds the dataset so the
                        ' report sees the change.
                        dsr.Tables("Cabecera").Rows(0).Item("Campo40") = "1"
                        report.SetDataSource(dsr)
                    End If
                    report.PrintOptions.PrinterName = nomImpresora 'tickeadora
                Case 2
                    report.PrintOptions.PrinterName = nomImpresora 'tickeadora
                Case 3
                    report.PrintOptions.PrinterName = nomImpresora2 'a4 o carta
            End Select
            ' One page set per pass; the loop itself produces each copy.
            report.PrintToPrinter(1, False, 0, 0) 'cantidad 1 cada copia la hace manualmente
            report.Close()
            report.Dispose()
        Next

        ' The sale is flagged as printed after the loop, even when the range was empty.
        sentfuncion.ExecuteScalar("UPDATE VENTAS SET IMPRESO=1 where CODVENTA = " & CodVentaNumerico() & " ")
    End Sub

    Private Sub TextBox26_Validated(sender As Object, e As EventArgs) Handles TxtObra.Validated
        ' Only checked while the form is in edit mode, i.e. while Grabar is enabled.
        If Not Me.CmdGrabar.Enabled Then Exit Sub
        If Me.TxtObra.Text = "" Then
            Me.LblObra.Text = ""
            Me.TxtVendedor.Focus()
            Exit Sub
        End If
        Me.TxtObra.Text = Me.TxtObra.Text.ToUpper
        Me.LblObra.Text = ""
        ' Lookup is by client tag and work number, with single quotes doubled; a miss yields 0,
        ' which rejects the input.
        Me.TxtObra.Tag = sentfuncion.ExecuteScalar("SELECT CODOBRA FROM OBRA WHERE CODCLIENTE = " & Me.TxtCliente.Tag & " AND NUMOBRA = '" & Replace(Me.TxtObra.Text, "'", "''") & "'")
        If Me.TxtObra.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            Me.TxtObra.Text = ""
            Me.TxtObra.Focus()
            Exit Sub
        End If
        Me.LblObra.Text = sentfuncion.Descripcion_Tabla("DESOBRA", "OBRA", "CODOBRA", Me.TxtObra.Tag, EmpCodigo, True)
    End Sub

    Private Sub Txt_Transaccion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Txt_Transaccion.KeyPress
        Dim Letra As Short
        Letra = Asc(e.KeyChar)
        ' 42 is '*', which opens the transaction-type search; 13 (Enter) jumps to the save button.
        If Letra = 42 Then
            Buscar_Tabla_Ultimo("TIPOTRANSACCION", "LTRIM(RTRIM(DESTIPOTRANSACCION))", "CODTIPOTRANSACCION", "NUMTIPOTRANSACCION", "Buscar Tipo Transaccion", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas = 0 Then
                Txt_Transaccion.Tag = 0
                Txt_Transaccion.Text = ""
            Else
                Txt_Transaccion.Tag = campo_clave_tablas
                Txt_Transaccion.Text = campo_numero_tablas
            End If
            e.Handled = True
        End If
        If Letra = 13 Then
            Me.CmdGrabar.Focus()
        End If
    End Sub

    Private Sub Txt_Transaccion_Validated(sender As Object, e As EventArgs) Handles Txt_Transaccion.Validated
        If Not Me.CmdGrabar.Enabled Then Exit Sub
        If Not Txt_Transaccion.Text = "" Then
            ' Tag holds the resolved code; 0 means not found.
            Txt_Transaccion.Tag = sentfuncion.Validar_Tabla("CODTIPOTRANSACCION", "TIPOTRANSACCION", "NUMTIPOTRANSACCION", Txt_Transaccion.Text, EmpCodigo.ToString, True)
            If Txt_Transaccion.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                Txt_Transaccion.Focus()
            Else
                LblTipoTransaccion.Text = sentfuncion.Descripcion_Tabla("DESTIPOTRANSACCION", "TIPOTRANSACCION", "CODTIPOTRANSACCION", Txt_Transaccion.Tag, EmpCodigo, True)
            End If
        End If

    End Sub
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Panel3.Visible = True
        Txt_Presupuestos.Text = ""
        Txt_Presupuestos.Tag = Nothing
        Txt_Presupuestos.Focus()
        ' The panel works on a copy, so the chosen rows start from dtPresupuestos and edits made
        ' here don't touch it; the Tag is set before binding because RowsAdded reads it.
        Dim ds As DataTable = dtPresupuestos.Copy
        Panel3.Tag = ds 'depositamos las filas que ya habían sido elegidas
        DGPresupuestos.DataSource = Panel3.Tag
    End Sub

    Private Sub Txt_Presupuesto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Txt_Presupuestos.KeyPress
        Dim Letra As Short
        Letra = Asc(e.KeyChar)
        ' Keys not in StringCadena are mapped to 0 and so ignored.
        If InStr(StringCadena, (Chr(Letra)), vbTextCompare) = 0 Then
            Letra = 0
        End If
        If Letra = 42 Then 'con *
            ' The search lists quotes of this company not in state 5, with no sale yet, with
            ' advance payment and matching the current price type; the extra column returns the
            ' quote total.
            Buscar_Tabla_Ultimo("PRESUPUESTOVENTAS", "(RTRIM(NUMPRESUPUESTO) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "CODPRESUPUESTO", "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)", "Buscar Presupuesto", "ESTADO <>  5 AND CODVENTAS IS NULL AND CONANTICIPO = 1 AND TIPOPRECIO = " & tipoprecio & " AND CODEMPRESA = ", "", "", "CAST(TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO AS FLOAT)", "Total Presupuesto", "", "", "", "", "", "", "", "")  'campos sobre los que realizara la busqueda
            If campo_clave_tablas = "0" Then
                Txt_Presupuestos.Tag = 0
                Txt_Presupuestos.Text = ""
            Else
                Dim tot As New TxtMoneda.TxtMoneda 'para formatear el numero correctamente desde sql
                ' TxtMoneda reformats the SQL total, and the quote number is the part before " - "
                ' in the search description, e.g. "0045 - CONTADO" gives "0045".
                tot.TextoSQL(campo1_clave)
                Txt_Presupuestos.Tag = tot.Text
                Txt_Presupuestos.Text = campo_descripcion_tablas.Split("-")(0).Trim

                Dim drt As DataRow
                drt = Panel3.Tag.NewRow
                drt("TOTAL") = Txt_Presupuestos.Tag
                drt("PRESUPUESTO") = Txt_Presupuestos.Text
                Try
                    ' A duplicate quote raises ConstraintException, kept from the schema copied
                    ' off dtPresupuestos, and the row is not added.
                    Panel3.Tag.rows.add(drt)
                Catch x As ConstraintException
                    Mensaje("Este presupuesto ya fue añadido")
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
                Txt_Presupuestos.Text = ""
                Txt_Presupuestos.Tag = Nothing
            End If
        End If
        If Letra = 13 Then
            If Txt_Presupuestos.Text.Trim.Length = 0 Then
                Button3.Focus()
            End If
        End If

        ' Every keypress is consumed, so characters never reach the box directly.
        e.Handled = True
        If Letra = 0 Then e.Handled = True
    End Sub


    Private Sub Txt_Presupuesto_Validated(sender As Object, e As EventArgs) Handles Txt_Presupuestos.Validated
        If Me.Txt_Presupuestos.Text = "" Then Exit Sub
        Dim preid As Long
        ' Manual entry path: the number is resolved to a quote id first, 0 meaning unknown.
        preid = sentfuncion.Validar_Tabla("CODPRESUPUESTO", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", Txt_Presupuestos.Text.Trim, EmpCodigo.ToString, True)
        If preid = 0 Then
            Mensaje("No existe el presupuesto")
            Txt_Presupuestos.Text = ""
            Txt_Presupuestos.Tag = Nothing
            Exit Sub
        Else
            ' Total = gravada + IVA − discount, e.g. 100 + 10 − 5 = 105, formatted through
            ' TxtMoneda before being stored in the row.
            Txt_Presupuestos.Tag = sentfuncion.Descripcion_Tabla("CAST(TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO AS FLOAT)", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", Txt_Presupuestos.Text.Trim, EmpCodigo, True)
            Dim tot As New TxtMoneda.TxtMoneda
            tot.TextoSQL(Txt_Presupuestos.Tag)
            Txt_Presupuestos.Tag = tot.Text

            Dim drt As DataRow
            drt = Panel3.Tag.NewRow
            drt("TOTAL") = Txt_Presupuestos.Tag
            drt("PRESUPUESTO") = Txt_Presupuestos.Text.Trim
            Try
                Panel3.Tag.rows.add(drt)
            Catch x As System.Data.ConstraintException
                Mensaje("Este presupuesto ya fue añadido")
            End Try

            Txt_Presupuestos.Text = ""
            Txt_Presupuestos.Tag = Nothing
        End If
    End Sub

    Private Sub VentaPresupuesto2022_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Alt+P opens the quote panel just like the link.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Alt Then
            LinkLabel1_LinkClicked(Nothing, Nothing)
        End If
    End Sub

    Private Sub TxtObservacion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtObservacion.KeyPress, TextBox1.KeyPress, TextBox10.KeyPress
        Dim Letra As Short
        Letra = Asc(e.KeyChar)
        If Letra = 13 Then
            ' Enter hands focus to TxtFocus, with "linea" marking where it came from; this handler
            ' serves three boxes.
            Me.TxtFocus.Text = "linea"
            Me.TxtFocus.Focus()
        End If
        If Letra = 0 Then e.Handled = True
    End Sub
    Private Sub TxtObservacion_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtObservacion.KeyDown, TextBox1.KeyDown, TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtDetalleGravada.Focus()
            Case Keys.Down
                Me.TxtProducto.Focus()
        End Select
    End Sub


    Private Sub DGPresupuestos_KeyDown(sender As Object, e As KeyEventArgs) Handles DGPresupuestos.KeyDown
        Dim linea As DataGridViewRow
        ' 46 is the Delete key code; removing grid rows also removes their bound DataRows, which
        ' fires RowsRemoved, and errors are ignored.
        If e.KeyValue = 46 Then
            Try
                For Each linea In DGPresupuestos.SelectedRows
                    DGPresupuestos.Rows.Remove(linea)
                Next
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub DGPresupuestos_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DGPresupuestos.RowsRemoved
        Dim totales As Decimal = 0
        ' Mono's grid also raises this when the form is disposed, with no quotes panel open.
        If Panel3.Tag Is Nothing Then Exit Sub
        ' Rows already deleted throw on access and are skipped, so only live rows count, e.g. 100
        ' and 250.5 give 350.5.
        For Each dr As DataRow In Panel3.Tag.rows
            Try
                totales += dr("TOTAL")
            Catch x As System.Data.RowNotInTableException
            Catch y As System.Data.DeletedRowInaccessibleException
            End Try
        Next
        ' The summed total feeds the form totals recomputed by MakeTotales2022.
        TxtTotalPresupuestos.TextoSQL(totales)
        MakeTotales2022()
    End Sub

    Private Sub DGPresupuestos_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DGPresupuestos.RowsAdded
        Dim totales As Decimal
        ' Same sum as on removal, without the guards; Panel3.Tag must already hold the table.
        For Each dr As DataRow In Panel3.Tag.rows
            totales += dr("TOTAL")
        Next
        TxtTotalPresupuestos.TextoSQL(totales)
        MakeTotales2022()
    End Sub

    Private Sub GroupPresupuesto_VisibleChanged(sender As Object, e As EventArgs) Handles GroupPresupuesto.VisibleChanged
    End Sub


End Class
End Namespace
