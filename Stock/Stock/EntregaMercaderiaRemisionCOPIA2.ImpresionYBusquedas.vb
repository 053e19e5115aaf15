' Handles the remission form's field checks, its printing, its record searches and its saved
' window settings. Validated handlers look up the branch, transfer order and voucher type in the
' database through sentFuncion, keep each resolved code in the box's Tag and show its description
' in a label. Printing asks for confirmation and finds the printer for this machine's IP in DETPC
' when nomImpresora is empty. It then fills a report whose data depends on whether the remission
' comes from a sale (venta) or a transfer (transf). The search methods set shared search variables
' before opening a search form and read the pick back from Campo_clave_tablas, which stays "0"
' when nothing is chosen. Window state and gradient colours are read from the XML settings by
' Configuraciones and written back to it on closing.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TextBox35_Validated reads this button's Enabled state and runs the timbrado checks only
    ''' while it is disabled.
    ''' </summary>
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button

    ''' <summary>
    ''' _Closing saves these colour names into the EntregaMercaderiaRemisionColor1/2 settings, while
    ''' Configuraciones loads those settings straight into the gradient colours and not into these
    ''' fields.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Timbrado values that ImpRemElectronico passes unchanged to the electronic remission data
    ''' methods; nothing in this file assigns them.
    ''' </summary>
    Dim nrotimbrado_reme, fechainciovalidez, finvigencia As String
    ''' <summary>
    ''' The printing methods take their own nroremision parameter, which hides this field inside
    ''' them.
    ''' </summary>
    Dim nroremision As Long

    ''' <summary>
    ''' Turns the typed branch number into CODSUCURSAL, which is 0 when the number is not found
    ''' because of the isnull wrapper, and keeps it in Tag. On success it copies the typed number
    ''' into the Sucursal column of every detail row, so the detail rows match the header.
    ''' </summary>
    Private Sub TextBox37_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox37.Validated

        TextBox37.Tag = sentFuncion.Validar_Tabla("isnull(CODSUCURSAL,0)", "SUCURSAL", "NUMSUCURSAL", TextBox37.Text, EmpCodigo)
        If TextBox37.Tag <> 0 Then
            Label59.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox37.Tag, EmpCodigo)
            If detEntrega.Rows.Count > 0 Then
                Dim i As Integer
                For i = 0 To detEntrega.Rows.Count - 1
                    detEntrega.Rows(i)("Sucursal") = TextBox37.Text
                Next
            End If
        Else
            Mensaje("No existe el Punto de Entrega ingresado para este tipo de Comprobante.")
            TextBox37.Focus()
            Exit Sub
        End If
        ' This check runs after the lookup, so blank text that fails the lookup shows the "no
        ' existe" message and returns before this point.
        If TextBox37.Text.Trim.Length = 0 Then
            Mensaje("Debe ingresar el Punto de Entrega.")
            TextBox37.Focus()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Runs only while cmdGrabar is enabled. The order number is matched only among orders whose
    ''' CODVENTA equals TextBox4.Tag, so the same number under another sale is not accepted.
    ''' </summary>
    Private Sub TextBox38_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox38.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox38.Text.Trim.Length > 0 Then
                ' The first lookup only tests that the order exists; the second returns the same
                ' code to store in Tag.
                If sentFuncion.Validar_Tabla("CODORDENTRANSFER", "ORDENTRANSFERENCIA", "CODVENTA = " & TextBox4.Tag & " and NUMORDEN", TextBox38.Text, EmpCodigo) > 0 Then
                    TextBox38.Tag = sentFuncion.Validar_Tabla("CODORDENTRANSFER", "ORDENTRANSFERENCIA", "CODVENTA =" & TextBox4.Tag & " and NUMORDEN", TextBox38.Text, EmpCodigo)
                    ' Style 103 shows the order date as dd/mm/yyyy, for example 05/03/2024.
                    Label61.Text = sentFuncion.Descripcion_Tabla("convert(varchar(10), FECHA, 103)", "ORDENTRANSFERENCIA", "CODVENTA = " & TextBox4.Tag & " and NUMORDEN", TextBox38.Text, EmpCodigo)
                Else
                    Mensaje("No existe Orden de Transferencia con el Número ingresado.")
                    ' Clearing the text and setting Tag to 0 leaves the form in the same state as
                    ' a blank entry, which means no order.
                    TextBox38.Text = ""
                    TextBox38.Tag = 0
                    Label61.Text = ""
                    TextBox38.Focus()
                End If
            Else
                TextBox38.Tag = 0
                Label61.Text = ""
            End If
        End If
    End Sub
    Private Sub TextBox35_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.Validated
        Dim retorno As Short
        ' validacion_codigo_tabla_dependiente receives cmdGrabar, the box and its label, and its
        ' returned text is shown as the message.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox35, Label57, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        ' Reads the voucher type's REMISION column; only the value 1 lets this voucher be used
        ' here.
        retorno = sentFuncion.Validar_Tabla("REMISION", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text.Trim, EmpCodigo)
        If TextBox35.Text.Length > 0 And retorno = 1 Then
            ' This parses as (Tag = 0) = False, so the block runs only when Tag holds a nonzero
            ' code.
            If TextBox35.Tag = 0 = False Then
                Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo)
                ' An empty description is taken to mean the voucher has no number range, so the
                ' entry is rejected and cleared.
                If Label57.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox35.Tag = 0
                    TextBox35.Text = ""
                    Label57.Text = ""
                    TextBox35.Focus()
                    Exit Sub
                End If
            End If
            ' VALIDARRANGO_TIMBRADO runs before vertimbradoelectronico, and both run only while
            ' cmdNuevo is disabled.
            If Me.cmdNuevo.Enabled = False Then
                VALIDARRANGO_TIMBRADO()
                vertimbradoelectronico()
            End If

        Else
            ' The rejection path also empties TextBox29 but keeps the rejected text in TextBox35
            ' and moves focus back to it.
            Mensaje("Este comprobante no puede ser utilizado para REMISION")
            TextBox35.Focus()
            TextBox29.Text = ""
            Exit Sub
        End If
    End Sub

    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
    End Sub

    ''' <summary>
    ''' Asks for confirmation and reuses nomImpresora if it already holds a name; otherwise it reads
    ''' the printer from sentdetpc.Ultimo, keyed by Val(TextBox29.Tag). The last row read wins.
    ''' Lookup errors are caught and ignored, which leaves the name empty so the "no printer"
    ''' message is shown.
    ''' </summary>
    Private Sub ImprimirComprobante2()
        Dim form As New frmMensaje
        form.lblMensaje.Text = "Desea imprimir este Comprobante"
        form.ShowDialog()

        If form.DialogResult = DialogResult.Yes Then
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Val(TextBox29.Tag), IpMaquina, EmpCodigo, principal.SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr("impresora")
                        End While
                    Catch ex As Exception

                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception

                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ' Company data is loaded before the report is sent to the printer.
                traerdatosempresa()
                ImpEntrega2(nomImpresora)
            End If
        End If
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Sends the report to the printer three times, one copy per pass, without setting a data
    ''' source here.
    ''' </summary>
    Sub ImpEntrega2(ByVal nomImpresora As String)
        Dim ruta As String
        Dim sentFuncion As New Funcion.Sistema
        Dim sentInforme As New SentInformes.Informes
        Dim impNotaEntrega As Object = New Reportes.impNotaRemisionActual
        For r = 1 To 3
            ruta = sentFuncion.AppPath
            Try
                Dim Final As String
                ' When AppPath ends in "bin", the last four characters are removed so the schema
                ' is taken from the parent folder, for example C:\App\bin becomes C:\App. A path
                ' shorter than three characters makes Substring throw, and the Finally-only Try
                ' lets that error propagate.
                Final = ruta.Substring(ruta.Length - 3, 3)
                If Final = "bin" Then
                    ruta = ruta.Substring(0, ruta.Length - 4) 'esto utilizo para produccion
                End If
            Finally
            End Try
            ruta = ruta & "\DsBalance.xsd"
            impNotaEntrega.PrintOptions.PrinterName = nomImpresora
            ' Prints one uncollated copy; start and end page 0 print all pages.
            impNotaEntrega.PrintToPrinter(1, False, 0, 0)
        Next
    End Sub

    ''' <summary>
    ''' Unlike ImprimirComprobante2, this clears nomImpresora first, so the printer is looked up
    ''' again on every print, keyed by the voucher type in TextBox35.Tag.
    ''' </summary>
    Private Sub ImprimirComprobante(ByVal nroremision As Long)
        Dim form As New frmMensaje
        form.lblMensaje.Text = "Desea imprimir este Comprobante"
        form.ShowDialog()
        If form.DialogResult = DialogResult.Yes Then
            nomImpresora = ""
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(TextBox35.Tag, IpMaquina, EmpCodigo, principal.SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr("impresora")
                        End While
                    Catch ex As Exception

                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception

                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpEntrega(nomImpresora, nroremision)
            End If
        End If
        form.Dispose()
    End Sub
    ''' <summary>
    ''' Picks the report data by the form's venta and transf flags. Sale data wins when both are
    ''' nonzero, and when both are 0 no data source is set before printing.
    ''' </summary>
    Public Sub ImpEntrega(ByVal nomImpresora As String, ByVal nroremision As Long)
        Dim ruta As String
        Dim sentFuncion As New Funcion.Sistema
        Dim sentInforme As New SentInformes.Informes
        Dim impNotaEntrega As New Reportes.impNotaRemisionActual
        ruta = sentFuncion.AppPath
        Try
            Dim Final As String
            Final = ruta.Substring(ruta.Length - 3, 3)
            If Final = "bin" Then
                ruta = ruta.Substring(0, ruta.Length - 4) 'esto utilizo para produccion
            End If
        Finally
        End Try
        ruta = ruta & "\DsBalance.xsd"

        If venta <> 0 Then
            ' The sale variant passes the voucher number text from TextBox35, while the transfer
            ' variant passes Val of its Tag.
            impNotaEntrega.SetDataSource(sentInforme.impremisionnuevo(ruta, EmpCodigo, EmpDescripcion, TextBox29.Text.Trim, TextBox35.Text, Val(TextBox3.Tag), TextBox30.Text, nroremision))

        ElseIf transf <> 0 Then
            impNotaEntrega.SetDataSource(sentInforme.impremisiontransferencia(ruta, EmpCodigo, EmpDescripcion, TextBox29.Text.Trim, Val(TextBox35.Tag), Val(TextBox3.Tag), TextBox30.Text, nroremision))

        End If


        impNotaEntrega.PrintOptions.PrinterName = nomImpresora
        impNotaEntrega.PrintToPrinter(1, False, 0, 0)

    End Sub

    ''' <summary>
    ''' Prints an electronic remission on the printer configured for this machine's IP for a voucher
    ''' type marked both REMISION and ELECTRONICO. The logo code decides the layout: 0 uses the
    ''' plain report, anything else uses the logo report with the image bytes. The last data
    ''' argument is 1 for a sale and 2 for a transfer, and a sale wins when both are nonzero.
    ''' </summary>
    Public Sub ImpRemElectronico(ByVal codremision As Long, ByVal _venta As Long, ByVal _transf As Long)
        Dim ruta As String
        Dim sentFuncion As New Funcion.Sistema
        Dim Funcion As New Funcion.Funcion
        Dim sentInforme As New SentInformes.Informes
        Dim impNotaEntrega As New impNotaRemisionUltimoLogo
        Dim impLogoAlternativo As New impNotaRemisionUltimo

        ruta = sentFuncion.AppPath
        Dim codc As Integer
        Dim codl As Integer
        Dim imagen As Byte()
        Try
            Dim Final As String
            Final = ruta.Substring(ruta.Length - 3, 3)
            If Final = "bin" Then
                ruta = ruta.Substring(0, ruta.Length - 4) 'esto utilizo para produccion
            End If
        Finally
        End Try
        ruta = ruta & "\DsBalance.xsd"
        'Imprimir solo en la ultima impresora caraquter "Letra" a general remisiones electronicas
        If nomImpresora = "" Then
            ' MAX picks the highest voucher code that qualifies, and ISNULL turns the no-row case
            ' into 0. Single quotes in the IP are doubled so the text stays inside its SQL string
            ' literal.
            Dim cod As Integer = funcion.ExecuteScalar("SELECT ISNULL(MAX(TC.CODCOMPROBANTE),0) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & Replace(principal.IpMaquina, "'", "''") & "' AND D.CODEMPRESA = " & principal.EmpCodigo & " AND TC.REMISION = 1 AND TC.ELECTRONICO = 1 ")
            ' Looks up the printer for this IP, branch and voucher code; ISNULL(MAX(...),'') gives
            ' an empty name when none is set.
            nomImpresora = funcion.Descripcion_Tabla("ISNULL(MAX(IMPRESORA),'')", "DETPC", "[IP] = '" & Replace(principal.IpMaquina, "'", "''") & "' AND CODSUCURSAL = " & principal.SucCodigo & " AND CODCOMPROBANTE", cod, principal.EmpCodigo)
        End If
        ' When a debugger is attached, output always goes to a fixed printer name, whatever was
        ' found above.
        If Debugger.IsAttached Then
            nomImpresora = "PrimoPDF"
        End If
        codc = funcion.ExecuteScalar("SELECT ISNULL(MAX(TC.CODCOMPROBANTE),0) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & Replace(principal.IpMaquina, "'", "''") & "' AND D.CODEMPRESA = " & principal.EmpCodigo & " AND TC.REMISION = 1 AND TC.ELECTRONICO = 1 ")
        ' Reads the logo code for the same IP and voucher filter; a null CODLOGO counts as 0,
        ' which selects the layout without a logo.
        codl = principal.funcion.ExecuteScalar("SELECT MAX(ISNULL(CODLOGO, 0)) FROM DETPC D INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE WHERE IP = '" & Replace(principal.IpMaquina, "'", "''") & "' AND D.CODEMPRESA = " & principal.EmpCodigo & " AND TC.REMISION = 1 AND TC.ELECTRONICO = 1 ")
        imagen = principal.funcion.ExecuteScalar2("SELECT LOGOIMAGEN FROM LOGOS WHERE CODLOGO = " & codl)

        impNotaEntrega.DataSourceConnections.Clear()
        impLogoAlternativo.DataSourceConnections.Clear()

        ' With no printer name, the method shows a message and returns before any report is filled
        ' or printed.
        If nomImpresora <> "" Then
            If codl = 0 Then
                If _venta <> 0 Then
                    impLogoAlternativo.SetDataSource(sentInforme.ImpEntregaMercaderiaElectronico(ruta, EmpCodigo, EmpDescripcion, TextBox29.Text, TextBox35.Text, TextBox35.Tag, TextBox5.Text, nrotimbrado_reme, "", fechainciovalidez, finvigencia, "", codremision, principal.SucursalTimbrado, "", principal.SucCodigo, 1))
                ElseIf _transf <> 0 Then
                    impLogoAlternativo.SetDataSource(sentInforme.ImpEntregaMercaderiaElectronico(ruta, EmpCodigo, EmpDescripcion, TextBox29.Text, TextBox35.Text, TextBox35.Tag, TextBox5.Text, nrotimbrado_reme, "", fechainciovalidez, finvigencia, "", codremision, principal.SucursalTimbrado, "", principal.SucCodigo, 2))
                End If
            Else
                If _venta <> 0 Then
                    impNotaEntrega.SetDataSource(sentInforme.ImpEntregaMercaderiaElectronico2(ruta, principal.EmpCodigo, principal.EmpDescripcion, TextBox29.Text, TextBox35.Text, TextBox35.Tag, TextBox5.Text, nrotimbrado_reme, "", fechainciovalidez, finvigencia, "", codremision, principal.SucursalTimbrado, "", principal.SucCodigo, 1, imagen))
                ElseIf _transf <> 0 Then
                    impNotaEntrega.SetDataSource(sentInforme.ImpEntregaMercaderiaElectronico2(ruta, principal.EmpCodigo, principal.EmpDescripcion, TextBox29.Text, TextBox35.Text, TextBox35.Tag, TextBox5.Text, nrotimbrado_reme, "", fechainciovalidez, finvigencia, "", codremision, principal.SucursalTimbrado, "", principal.SucCodigo, 2, imagen))
                End If
            End If
        Else
            Mensaje("No existe impresora asignada para la impresion")
            Exit Sub
        End If

        ' The same codl test as above, so the report printed is the one that received data.
        If codl = 0 Then
            impLogoAlternativo.PrintOptions.PrinterName = nomImpresora
            impLogoAlternativo.PrintToPrinter(1, False, 0, 0)
        Else
            impNotaEntrega.PrintOptions.PrinterName = nomImpresora
            impNotaEntrega.PrintToPrinter(1, False, 0, 0)
        End If

    End Sub
    ''' <summary>
    ''' The search button opens the remission search by number.
    ''' </summary>
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    ''' <summary>
    ''' Sets the shared search variables for products joined to their line and opens BuscarCodigo.
    ''' The chosen product code ends up in Campo_clave_tablas, which stays "0" on cancel.
    ''' </summary>
    Public Sub buscar_producto()
        Dim form As New BuscarCodigo
        Dim funcion As New Funcion.Funcion
        Campo_clave_tablas = "0"
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"
        form.sentencia_where = "P.CODEMPRESA = "
        form.Text = "Producto"
        form.ShowDialog()
        If form.DialogResult = DialogResult.OK Then
            Dim parametro As parametros
            parametro = form.ResultadoBusqueda
            Campo_clave_tablas = parametro.CodBuscar
        End If
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Lists remissions with ESTADO other than 5, showing date, number, status, voucher description
    ''' and operation type. The type is TRANSFERENCIA when CODVENTA is null and VENTA when
    ''' CODTRANSFERENCIA is null.
    ''' </summary>
    Public Sub BuscarXNumero()

        Buscar_Tabla_Ultimo("REMISION R INNER JOIN TIPOCOMPROBANTE TC ON R.CODCOMPROBANTE = TC.CODCOMPROBANTE", "CONVERT(VARCHAR(10), R.FECHAENTREGA, 103)", "R.CODREMISION", "(RTRIM(R.NUMREMISION)/* + ' - ' + CASE R.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END*/)", "Buscar Ventas", "R.ESTADO <> 5 AND R.CODEMPRESA = ", "", "", "CASE WHEN R.ESTADO = 0 THEN 'NO ANULADO' WHEN R.ESTADO = 1 THEN 'ANULADO' END", "ESTADO", "TC.DESCOMPROBANTE", "COMPROBANTE", " CASE WHEN R.CODVENTA IS NULL THEN 'TRANSFERENCIA' WHEN R.CODTRANSFERENCIA IS NULL  THEN 'VENTA' END", "Tipo Operacion", "", "")

        ' Only a real pick, not the "0" left by a cancel, fills TextBox1 and rebinds the form to
        ' that remission.
        If Campo_clave_tablas <> "0" Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If


    End Sub

    ''' <summary>
    ''' A generic grid search that passes table, columns, filters and up to four extra display
    ''' columns to BuscadoresGrilla. It returns code, number, description and the four extra values
    ''' through the shared Campo variables.
    ''' </summary>
    Public Sub Buscar_Tabla2(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, _
                             Optional ByVal Titulo_Buscador As String = "", Optional ByVal sentencia_where As String = "", Optional ByVal group_by As String = "", Optional ByVal having As String = "", _
                             Optional ByVal opCampo1 As String = "", Optional ByVal opCampo1Text As String = "", Optional ByVal opCampo2 As String = "", Optional ByVal opCampo2Text As String = "", Optional ByVal opCampo3 As String = "", Optional ByVal opCampo3Text As String = "", Optional ByVal opCampo4 As String = "", Optional ByVal opCampo4Text As String = "", _
                             Optional ByVal PrimerasPalabras As String = "")
        Dim form As New BuscadoresGrilla

        ' Every output is reset to "0" first, so a cancelled search cannot leave an earlier pick
        ' behind.
        Campo_clave_tablas = "0"
        Campo_numero_tablas = "0"
        Campo_descripcion_tablas = "0"

        Campo1_clave = "0"
        Campo2_clave = "0"
        Campo3_clave = "0"
        Campo4_clave = "0"

        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        form.Titulo_Buscador = Titulo_Buscador
        form.sentencia_where = sentencia_where
        form.group_by = group_by
        form.having = having

        form.opCampo1 = opCampo1
        form.opCampo2 = opCampo2
        form.opCampo3 = opCampo3
        form.opCampo4 = opCampo4

        form.opCampo1Text = opCampo1Text
        form.opCampo2Text = opCampo2Text
        form.opCampo3Text = opCampo3Text
        form.opCampo4Text = opCampo4Text
        form.PrimerasPalabras = PrimerasPalabras

        form.ShowDialog()
        If form.DialogResult = DialogResult.OK Then
            Dim parametro As parametros

            parametro = form.ResultadoBusqueda

            Campo_clave_tablas = parametro.CodigoBuscar
            Campo_numero_tablas = parametro.NumeroBuscar
            Campo_descripcion_tablas = parametro.DescripcionBuscar

            Campo1_clave = parametro.Campo1
            Campo2_clave = parametro.Campo2
            Campo3_clave = parametro.Campo3
            Campo4_clave = parametro.Campo4

        End If
        form.Dispose()
    End Sub
    ''' <summary>
    ''' Same flow as buscar_producto for any table, with the table name as the window title; only
    ''' the code is returned.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim form As New BuscarCodigo
        Dim funcion As New Funcion.Funcion
        Campo_clave_tablas = "0"
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda 'le paso el campo para buscar
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        form.Text = nombre_tabla
        form.ShowDialog()
        If form.DialogResult = DialogResult.OK Then
            Dim parametro As parametros
            parametro = form.ResultadoBusqueda
            Campo_clave_tablas = parametro.CodBuscar
        End If
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Walks the add entries under configuration/Usuario in the settings file. The value "1"
    ''' maximises the window and any other value restores it. The colour entries are converted by
    ''' Color.FromName.
    ''' </summary>
    Sub Configuraciones()
        Dim Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim assemblyPath As String = Assembly.Location
        Dim Direcc As String = assemblyPath
        Direcc = System.IO.Path.GetDirectoryName(assemblyPath)
        ' Window settings live in ElriVo.xml beside the running assembly.
        Dim Ruta As New System.IO.FileInfo(Direcc & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        ' Load throws if the settings file is missing or malformed, and nothing here catches that
        ' error.
        doc.Load(Ruta.FullName)
        Dim node As Xml.XmlNode
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemision" Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next node
    End Sub

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    ''' <summary>
    ''' Writes the current window state, 1 for maximised and 0 otherwise, and Color1/Color2 back
    ''' into the same settings entries, then saves the file. Only entries that already exist are
    ''' updated; none are added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim assemblyPath As String = Assembly.Location
        Dim Direcc As String = assemblyPath
        Direcc = System.IO.Path.GetDirectoryName(assemblyPath)
        Dim Ruta As New System.IO.FileInfo(Direcc & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument()
        doc.Load(Ruta.FullName)
        Dim node As Xml.XmlNode
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemision" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next node
        doc.Save(Ruta.FullName)
        Dim leer As String
    End Sub


    ''' <summary>
    ''' Has no Handles clause. When called while saving is enabled, it returns focus to TextBox9.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' txtFocus.Text works as a command flag read when the box gets focus.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If txtFocus.Text = "linea" Then
            ' The flag is set before agregarDetalle runs. If agregarDetalle leaves it unchanged,
            ' the next If also runs agregarNuevoDetalle; if it sets "nolimpia", the method returns
            ' at once.
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        ' Adds a new detail row and puts the cursor back on TextBox9.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        ' "nolimpia" only moves focus and adds no detail row.
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Resolves the application folder the same way as the print methods, trimming a trailing bin
    ''' folder.
    ''' </summary>
    Public Sub InformeEntregas()
        Dim ruta As String
        Dim sentFuncion As New Funcion.Sistema
        Dim sentInforme As New SentInformes.Informes
        Dim visualizador As New VerInformes
        ruta = sentFuncion.AppPath
        Try
            Dim Final As String
            Final = ruta.Substring(ruta.Length - 3, 3)
            If Final = "bin" Then
                ruta = ruta.Substring(0, ruta.Length - 4) 'esto utilizo para produccion
            End If
        Finally

        End Try

    End Sub


End Class
End Namespace
