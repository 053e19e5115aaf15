' Supports a fixed-asset sale form by loading a sale's payment details, printing its invoice or
' ticket, and submitting it as an electronic receipt. Validating the collection branch fills form
' fields from the stamp data: the receipt number in TextBox4, NroTimbrado, FechaValidez, the valid
' range and nomImpresora. Imprimir asks whether to print and loops until a valid printer name
' exists or the user cancels. EnviarComprobanteElectronico re-runs that branch validation before
' capturing the printer name, then registers a print handler and processes the document
' synchronously or asynchronously according to configuration.
Namespace Stock
Partial Public Class VentasActivoFijoFE
    Inherits System.Windows.Forms.Form

    Private sub CargarFormacobro()

        ' All four tables are keyed by the sale number in TextBox1; Val turns non-numeric text
        ' into 0.
        dtFormaCobro = sentVentas.DsRecorrerFormasCobro(Val(TextBox1.Text))
        dtCheque = sentVentas.DsRecorrerCheque(Val(TextBox1.Text))
        dtTarjeta = sentVentas.DsRecorrerTarjeta(Val(TextBox1.Text))
        dtNotaCredito = sentVentas.DsRecorrerNotaCredito(Val(TextBox1.Text))
    End Sub

    Private Sub Imprimir()
        Dim frmMensaje As New frmMensaje
        frmMensaje.lblMensaje.Text = "Desea imprimir este Comprobante"
        frmMensaje.ShowDialog()
        If frmMensaje.DialogResult() = DialogResult.Yes Then

            ' Each OK re-reads the printer configured in DETPC for this branch, receipt type and
            ' machine IP. An invalid name is cleared so the loop asks again, while Cancel leaves
            ' the loop with the name still empty.
            Do While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")

                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = 1 Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    'CHEQUEA IMPRESORA
                    Dim pd1 As New System.Drawing.Printing.PrintDocument
                    pd1.PrinterSettings.PrinterName = nomImpresora
                    If pd1.PrinterSettings.IsValid = False Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    Else

                    End If
                    pd1.Dispose()
                Else
                    Exit Do
                End If
            Loop
            ' An empty name here means the user cancelled, so the ticket is not sent anywhere.
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
            Else
                Dim nomCobrador As String
                nomCobrador = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                ' The ticket call reads the puerto field, so it is refreshed from puertoTicket
                ' first.
                Me.puerto = puertoTicket


                informe.ImprimirTicket_NUEVO(nomImpresora, TextBox1.Text, SucCodigo, nomCobrador, canDecimales, EmpCodigo, vuelto, totalcobrado2, puerto, NroTimbrado, FechaValidez, "")

            End If

        End If

        frmMensaje.Dispose()

    End Sub

    ''' <summary>
    ''' Builds the report path, asks at most once about per-unit printing, then chooses invoice or
    ''' ticket data by the form's Tag and prints one copy to the given printer.
    ''' </summary>
    Public Sub Impfactura_ANTES(ByVal nomImpresora As String)
        Dim appPath As String
        Dim objFuncion As New Funcion.Sistema
        Dim objInforme As New SentInformes.Informes
        Dim i As Integer
        Dim permisoImprimirUnidad As Boolean = False

        appPath = objFuncion.AppPath(False)

        Try
            ' Strips a trailing "bin" folder, so "C:\App\bin" becomes "C:\App" and the report is
            ' looked up beside it.
            Dim direccion As String = appPath.Substring(appPath.Length - 3, 3)
            If direccion = "bin" Then
                appPath = appPath.Substring(0, appPath.Length - 4)
            End If
        Finally

        End Try


        Dim strReportPath As String = appPath
        ' The report file is nombrereport plus ".rpt" in the resolved folder.
        strReportPath = (strReportPath + "\" + nombrereport) & ".rpt"
        Dim report As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        report.Load(strReportPath)

        ' The same folder's DsInforme.xsd is handed to the data builders.
        appPath = appPath & "\DsInforme.xsd"

        For i = 0 To detVentas.Rows.Count - 1

            If funcion.Validar_Tabla("OPCIONIMPRIMIR", "PRODUCTOS", "CODPRODUCTO", detVentas.Rows(i).Item("CodProducto"), EmpCodigo) > 0 Then

                If MessageBox.Show("Desea imprimir por UNIDAD?", "Facturación", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    permisoImprimirUnidad = True
                End If
                ' Stops at the first product flagged with OPCIONIMPRIMIR, so the unit question is
                ' asked at most once per sale.
                Exit For

            End If

        Next

        ' Tag 1 selects the invoice format, and any other value prints a ticket that uses the unit
        ' choice.
        If Me.Tag = 1 Then
            report.SetDataSource(objInforme.impFacturaNuevoFormato(appPath, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, cantidadLineas))
        Else
            report.SetDataSource(objInforme.impTICKET(appPath, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, permisoImprimirUnidad))
        End If
        report.PrintOptions.PrinterName = nomImpresora
        ' Arguments are the copy count, collation, and start and end pages, with 0 and 0 meaning
        ' all pages.
        report.PrintToPrinter(1, False, 0, 0)
        report.Close()
        report.Dispose()


    End Sub

    ''' <summary>
    ''' Resolves paths exactly like Impfactura_ANTES but always uses the continuous invoice data and
    ''' never asks about unit printing.
    ''' </summary>
    Public Sub Impfactura(ByVal nomImpresora As String)
        Dim appPath As String
        Dim objFuncion As New Funcion.Sistema
        Dim objInforme As New SentInformes.Informes

        appPath = objFuncion.AppPath(False)

        Try
            Dim direccion As String = appPath.Substring(appPath.Length - 3, 3)
            If direccion = "bin" Then
                appPath = appPath.Substring(0, appPath.Length - 4)
            End If
        Finally

        End Try

        Dim strReportPath As String = appPath
        strReportPath = (strReportPath + "\" + nombrereport) & ".rpt"
        Dim report As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        report.Load(strReportPath)
        appPath = appPath & "\DsInforme.xsd"

        report.SetDataSource(objInforme.impFacturaNuevoFormatoContinuo_NUEVO(appPath, EmpCodigo, SucCodigo, TextBox1.Text, canDecimales, cantidadLineas))
        report.PrintOptions.PrinterName = nomImpresora
        ' Passes 0 as the copy count, whereas Impfactura_ANTES passes 1.
        report.PrintToPrinter(0, False, 0, 0)
        report.Close()
        report.Dispose()

    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated

        ' Only the length is checked, so "1234567" triggers the message and focus returns to the
        ' box.
        If TextBox17.TextLength <> 8 Then
            Mensaje("El número del Timbrado debe tener 8 dígitos")
            TextBox17.Focus()
        End If

    End Sub
    Private Sub Fecha_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.TextChanged, TextBox22.TextChanged
        Dim dia As String
        Dim posicion As String
        ' The caret position drives segment selection in a dd/mm/yyyy text: at position 2 the
        ' month (3–4) is selected, and at position 5 the year (6–9). sender is used late-bound.
        dia = sender.SelectionStart
        posicion = dia
        Select Case posicion
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub
    Private Sub Fecha_GotFocus(sender As Object, e As EventArgs) Handles TextBox5.GotFocus, TextBox22.GotFocus
        ' Entering the field selects the day part first.
        sender.Select(0, 2)
    End Sub
    Private Sub txtSucursalCob_Validated(sender As Object, e As EventArgs) Handles txtSucursalCob.Validated
        txtSucursalCob.Text = txtSucursalCob.Text.ToUpper()
        lblSucursalCob.Text = ""
        ' The Tag holds the numeric branch code, and 0 is treated as not found.
        txtSucursalCob.Tag = funcion.Validar_Tabla("CODSUCURSALCOB", "SUCURSAL_COB", "NUMSUCURSALCOB", txtSucursalCob.Text, CType(EmpCodigo, String))

        If txtSucursalCob.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
        Else
            lblSucursalCob.Text = funcion.Descripcion_Tabla("DESSUCURSALCOB", "SUCURSAL_COB", "NUMSUCURSALCOB", txtSucursalCob.Text, EmpCodigo)

            ' Takes the sale branch number linked to this collection branch; an empty result means
            ' there is no link, so the selection is reset.
            txtNumSucursal.Text = CType(funcion.ExecuteScalar("Select max(isnull(Rtrim(NUMSUCURSAL),'')) FROM SUCURSAL WHERE CODSUCURSAL = (SELECT CODSUCURSAL FROM SUCURSAL_COB WHERE CODSUCURSALCOB = " & txtSucursalCob.Tag & ")"), String)
            If txtNumSucursal.Text.Trim() = "" Then
                MsgBox("La Sucursal de Rendición no tiene enlazada una Sucursal para grabar este Movimiento, puede cargarlo desde 'Archivos/Sucursal Rendicion'", MsgBoxStyle.Information)
                lblSucursalCob.Text = ""
                txtSucursalCob.Tag = 0
                txtSucursalCob.Text = ""
                Return
            End If
            ' If the sale branch validation clears txtNumSucursal, the collection branch is reset
            ' as well.
            txtNumSucursal_Validated(Nothing, Nothing)
            If txtNumSucursal.Text = "" Then
                lblSucursalCob.Text = ""
                txtSucursalCob.Tag = 0
                txtSucursalCob.Text = ""
                Return
            End If

            Dim est = funcion.Descripcion_Tabla("ESTABLECIMIENTO", "SUCURSAL_COB", "CODSUCURSALCOB", txtSucursalCob.Tag, EmpCodigo)
            Dim punExp = funcion.Descripcion_Tabla("PUNTO_EXPEDICION", "SUCURSAL_COB", "CODSUCURSALCOB", txtSucursalCob.Tag, EmpCodigo)

            ' Starts the receipt number with establishment and expedition point; the next sequence
            ' number is appended below.
            Me.TextBox4.Text = est & punExp

            Me.SucursalIP = est
            Me.PuntoExpedicionIP = punExp

            Dim dtTimbr = funcion.getDatosTimbrado(CInt(txtSucursalCob.Tag), CInt(TextBox3.Tag))
            ' Without stamp data for this branch and receipt type, the selection is cleared and
            ' focus goes back to the receipt type.
            If dtTimbr.Rows.Count = 0 Then
                Me.txtSucursalCob.Text = ""
                Me.txtSucursalCob.Tag = 0
                Me.lblSucursalCob.Text = ""
                Mensaje("Este tipo de comprobante no tiene un rango válido para este cobrador...")
                Me.TextBox3.Focus()

            Else
                RangoDesde = dtTimbr.Rows(0)("RANGO1")
                RangoHasta = dtTimbr.Rows(0)("RANGO2")
                NroTimbrado = dtTimbr.Rows(0)("NROTIMBRADO")
                TextBox17.Text = NroTimbrado
                Me.validez = dtTimbr.Rows(0)("HASTAVALIDEZ")
                Me.Serie = dtTimbr.Rows(0)("SERIE")
                FechaValidez = dtTimbr.Rows(0)("InicioValidezTimbrado")

                ' The next number is the last used plus one, padded to seven digits. For example,
                ' "001" and "002" with Ultimo 41 give "0010020000042".
                Dim tmp = dtTimbr.Rows(0)("Ultimo") + 1
                TextBox4.Text = TextBox4.Text + (tmp.ToString().PadLeft(7, "0"))

                ' This printer name is what Imprimir and EnviarComprobanteElectronico later use.
                nomImpresora = dtTimbr.Rows(0)("NOMIMPRESORA")
            End If

        End If
    End Sub
    Private Sub txtSucursalCob_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSucursalCob.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Enter (13) moves to TextBox2, and '*' (42) opens the lookup instead of being typed.
        If Tecla = 13 Then
            TextBox2.Focus()
        End If
        If Tecla = 42 Then
            Buscar_Tabla("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal Rendicion",
                    "", "", "", "", "", "", "", "", "", "", "", "")
            ' "0" means nothing was picked in the lookup, so the fields are kept.
            If Campo_clave_tablas <> "0" Then

                txtSucursalCob.Tag = Campo_clave_tablas 'codigo numerico
                txtSucursalCob.Text = Campo_numero_tablas 'codigo alfanumerico
                lblSucursalCob.Text = Campo_descripcion_tablas 'descripcion o nombre o razon social
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' The arrow keys move between the receipt type field and TextBox2.
    ''' </summary>
    Private Sub txtSucursalCob_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSucursalCob.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Function EnviarComprobanteElectronico(ByVal CodVenta As Long) As Boolean
        ' Only receipt types whose ELECTRONICO column is "1" are submitted; others do nothing
        ' here.
        If sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo) = "1" Then
            Dim documento As FacturacionElectronica.IDocumentoElectronico = New FacturacionElectronica.VentaDE(CShort(EmpCodigo))
            ' Re-validating refreshes TextBox4 and nomImpresora before they are read below.
            txtSucursalCob_Validated(Nothing, Nothing)
            ' Copying into a local makes the handler print to the printer known at registration,
            ' even if nomImpresora changes later.
            Dim impresora As String = nomImpresora
            AddHandler documento.ProcesarDE.DocumentoElectronicoRecibido, Sub(cdc As String) Imprimir(CInt(CodVenta), impresora)
            If FacturacionElectronica.Configuracion.config.Asincrono = 1 Then
                Dim dtVentas As DataTable = FnFE.FuncionFE.makeDataTable(New String() {"CODVENTA"})
                dtVentas.Rows.Add(CodVenta)
                ' The first three characters of TextBox4 are the establishment, so TextBox4 must
                ' already hold at least three characters.
                Dim establecimiento As String = TextBox4.Text.Substring(0, 3)
                documento.ProcesarDocumentoElectronicoAsincrono(dtVentas, establecimiento, CInt(TextBox3.Tag), FacturacionElectronica.Ws.TipoProcesado.Normal, True)
            Else
                documento.ProcesarDocumentoElectronicoSincrono(CodVenta, True)
            End If
        End If
    End Function

End Class
End Namespace
