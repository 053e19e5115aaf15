' Finds a customer's past tinted-product sales, sends a finished sale as an electronic document
' and prints the resulting invoice. EnviarVentaElectronica checks the voucher-type and branch
' flags, then runs the electronic processing on a background task. When the processor reports a
' document as received, the handler looks up the sale by its CDC and passes it to
' ImprimirComprobante2, which builds the report and prints it. The methods share state through
' control Tags (TextBox2, TextBox4, TextBox13) and the Principal company, branch and machine
' values.
Namespace Stock
Partial Public Class Tintometriconofake
    Inherits System.Windows.Forms.Form

    Sub BuscarHistorial()

        ' The search runs only when TextBox2's Tag is nonzero, but the customer filter is taken
        ' from TextBox4's Tag and concatenated straight into the condition.
        If TextBox2.Tag <> 0 Then
            ' Rows are grouped by sale, product and date, so there is one line per product per
            ' sale, and MAX only picks values from within that group. Sales with ESTADO 5 are
            ' excluded, and the newest dates come first. The price column multiplies the gross
            ' price by [DESC] when it is nonzero. The condition ends with an open "VD.CODEMPRESA =
            ' ", so a value must be appended after it.
            MdBuscador.Buscar_Tabla_OrderBy("CLIENTES C INNER JOIN VENTAS VD On VD.CODCLIENTE = C.CODCLIENTE INNER JOIN VENTASDETALLE V On VD.CODVENTA = V.CODVENTA INNER JOIN PRODUCTOS P On V.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I On I.CODIVA = P.CODIVA INNER JOIN TINTOMETRICO T On V.CODVENTA = T.CODVENTA LEFT OUTER JOIN BASE B On T.CODBASE = B.CODBASE  LEFT OUTER JOIN LINEA L On T.CODLINEA = L.CODLINEA LEFT OUTER JOIN UNIDADMEDIDA U On T.CODUNIDADMEDIDA = U.CODMEDIDA",
            "MAX((ISNULL((RTRIM(P.DESPRODUCTO)),'')+' CODIGO:'+convert(varchar(50), (RTRIM(T.CODIGOCOLOR)))+' BASE:'+convert(varchar(50),(RTRIM(B.DESBASE)))+' MARCA:'+convert(varchar(50),(RTRIM(L.DESLINEA)))+' MEDIDA: '+convert(varchar(50), (RTRIM(U.DESMEDIDA)))))",
            "V.CODVENTA", "CONVERT(VARCHAR(10),VD.FECHAVENTA,103)", "Ver Historial del Cliente",
            "VD.ESTADO <> 5 AND VD.CODCLIENTE= " & TextBox4.Tag & "  AND VD.CODEMPRESA = ", "V.CODVENTA,V.CODPRODUCTO,VD.FECHAVENTA", "CAST(VD.FECHAVENTA AS DATE) DESC", "", "MAX(RTRIM(P.CODIGOBARRA))", "Codigo",
            "STR(MAX(V.CANTIDADVENTA))", "Cantidad", "CASE WHEN MAX(V.[DESC])<>0 THEN STR(MAX(V.PRECIOVENTABRUTO)*MAX(V.[DESC])) ELSE STR(MAX(V.PRECIOVENTABRUTO)) END", "Precio", "(MAX(VD.NUMVENTA))", "Nro. Factura")
        End If


    End Sub

    Private Sub TextBox29_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox29_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Up and Down arrows move focus to the neighbouring fields.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub


    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged


    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub TxtMoneda7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda7.TextChanged

    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub TextBox15_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.GotFocus

    End Sub


    Private Sub TextBox4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox4.Validating

    End Sub


    Private Sub EnviarVentaElectronica(ByVal codventa As Long)

        Dim codcomp As Short = TextBox13.Tag
        ' Only a voucher type whose ELECTRONICO value is 1 is sent; any other result skips
        ' everything below.
        Dim electronico As Short = sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomp, Principal.EmpCodigo, "")

        If electronico = 1 Then

            ' The branch's EnvioDEPorLote flag must also be 1, otherwise nothing is sent.
            Dim Sucursaleenvio As Long = sentFuncion.Validar_Tabla("EnvioDEPorLote", "Sucursal", "CodSucursal", Principal.SucCodigo, Principal.EmpCodigo, "")
            If Sucursaleenvio = 1 Then
                Dim ve As FacturacionElectronica.IDocumentoElectronico = New FacturacionElectronica.VentaDE(Principal.EmpCodigo)
                Me.Mensaje("Se esta iniciando el envio a la SET de este DE")

                ' The handler is attached before the task starts, so a reception reported during
                ' processing is not missed. Quotes in the CDC are doubled before the lookup, and
                ' the matching CODVENTA is printed.
                AddHandler ve.ProcesarDE.DocumentoElectronicoRecibido, Sub(cdc As String)
                                                                           ImprimirComprobante2(sentFuncion.ExecuteScalar("SELECT CODVENTA FROM VENTASDE WHERE CDC = '" & Replace(cdc, "'", "''") & "'"))
                                                                       End Sub
                ' The series is the first three characters of the trimmed text; for example,
                ' "001-002-0000123" gives "001". Text shorter than three characters makes
                ' Substring throw.
                Dim serie As String = TextBox2.Text.Trim.Substring(0, 3)
                Dim dt As DataTable
                ' The processor takes a table, so the single sale is wrapped as a one-row,
                ' one-column table.
                dt = FnFE.FuncionFE.makeDataTable({"CODVENTA"})
                dt.Rows.Add(codventa)
                ' The task is created and then started, so this method returns at once without
                ' waiting or observing any exception from the processing.
                Dim tarea As New Task(Sub()
                                          ve.ProcesarDocumentoElectronicoAsincrono(dt, serie, TextBox13.Tag, FacturacionElectronica.Ws.TipoProcesado.Manual, True)
                                      End Sub)
                tarea.Start()
            End If


        End If
    End Sub


    Public Sub ImprimirComprobante2(ByVal codventa As Long)

        Dim rptTalonDocumento As impFacturaTintoFE
        Dim sentInformesRpt As SentInformes.Informes
        Dim sentSistema As Funcion.Sistema = New Funcion.Sistema()
        sentInformesRpt = New SentInformes.Informes()
        Dim appPath As String
        Dim i As Integer
        Dim impresora As String


        i = 1

        ' i goes 1, 2, 3 and stops at 4, so the whole report is rebuilt and printed three times.
        Do

            appPath = sentSistema.AppPath(False)


            Try
                ' A path ending in "bin" loses its last four characters, so "C:\App\bin" becomes
                ' "C:\App" and the schema is read from there. There is no Catch, so a path shorter
                ' than three characters throws out of the method.
                Dim dir As String = appPath.Substring(appPath.Length - 3, 3)

                If dir = "bin" Then
                    appPath = appPath.Substring(0, appPath.Length - 4)
                End If

            Finally

            End Try

            rptTalonDocumento = New impFacturaTintoFE()


            impresora = ""


            'ACA BUSCAREMOS EL CODIGO DEL COMPROBANTE DE VENTA
            Dim codcomp As Integer = sentFuncion.ExecuteScalar("SELECT MAX(TC.CODCOMPROBANTE) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE " & _
                                                                    "WHERE IP = '" & Replace(Principal.IpMaquina, "'", "''") & "' AND D.CODEMPRESA = " & Principal.EmpCodigo & " AND TC.VENTAS = 1 ")
            'FIN DE BUSQUEDA

            appPath = appPath + "\DsBalance.xsd"

            Mensaje("Direccion " & appPath & " encontrada... ")
            ' The printer is the highest IMPRESORA listed for this machine's IP, branch and
            ' voucher code, or an empty string when none exists.
            impresora = sentFuncion.Descripcion_Tabla("ISNULL(MAX(IMPRESORA),'')", "DETPC", "[IP] = '" & Replace(Principal.IpMaquina, "'", "''") & "' AND CODSUCURSAL = " & Principal.SucCodigo & " AND CODCOMPROBANTE", codcomp, Principal.EmpCodigo)
            Mensaje("Impresora " & impresora & " encontrada... ")
            rptTalonDocumento.DataSourceConnections.Clear()

            Dim dsFactura As DataSet = sentInformesRpt.ImpfacturaautoimpresorTintometricoDE(appPath,
                                                                                 Principal.EmpCodigo,
                                                                                 Principal.EmpDescripcion,
                                                                                 Principal.SucCodigo,
                                                                                 Principal.SucDescripcion,
                                                                                 codventa, canDecimales, "", "", "", "",
                                                                                 0)
            rptTalonDocumento.SetDataSource(dsFactura)
            rptTalonDocumento.PrintOptions.PrinterName = impresora
            ' With a debugger attached, printing goes to the fixed printer name and is not wrapped
            ' in Try, so errors surface directly.
            If Debugger.IsAttached Then
                impresora = "PrimoPDf"
                rptTalonDocumento.PrintOptions.PrinterName = impresora
                rptTalonDocumento.PrintToPrinter(1, False, 0, 0)
                rptTalonDocumento.Dispose()
            Else
                Try

                    rptTalonDocumento.PrintOptions.PrinterName = impresora
                    rptTalonDocumento.PrintToPrinter(1, False, 0, 0)

                Catch ex As Exception
                    ' A failed print only shows a message and the loop continues, so this can
                    ' appear once per copy.
                    MsgBox("No se ha podido Imprimir los informes")
                Finally
                    ' Each pass disposes its report in both branches, because a new one is created
                    ' on every iteration.
                    rptTalonDocumento.Dispose()
                End Try
            End If

            i = i + 1
        Loop Until i > 3



    End Sub

End Class
End Namespace
