' Form that voids a stock transfer between branches. The user picks a voucher type and a transfer
' number, the form loads that transfer's header, detail and container tables, and the Anular
' button runs a chain of database checks before calling the transfer annulment routine. When the
' voucher type is electronic, the document is first looked up by its CDC and annulment is
' requested from the electronic invoicing web service. Documents processed longer ago go through
' enviarconsulta, which reads the document's state and then annuls locally, requests annulment, or
' refuses. Lookups hand their choice back through shared globals, the chosen transfer code lives
' in TextBox4.Tag for every later query, and the gradient colors are loaded from and saved to an
' XML file beside the executing assembly.
Imports LaMarvin.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel.Design
Imports JalreNix
Imports System.Xml

Namespace Stock
Partial Public Class AnularTransferencia


    Dim sentFuncion As New Funcion.Funcion
    Dim sentVentas As New SentVentas.Ventas
    ''' <summary>
    ''' Transfer data access: it supplies the header, detail, container and status tables and
    ''' performs the actual annulment, all keyed by the transfer code held in TextBox4.Tag.
    ''' </summary>
    Dim sentTransferencia As New SentTransferencias.TransferenciasProduccion
    Dim zalroRex As New ZalroRex.Cobranzas

    Dim sqlc As SqlClient.SqlConnection
    Dim sql As String
    Dim ser As BD.ABD
    Dim cmd As SqlClient.SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    ''' <summary>
    ''' Destination branch code of the selected transfer, read in TextBox4_Validated to build the
    ''' Label4 caption and reset to 0 by Limpiar.
    ''' </summary>
    Dim codSucursal As Long
    ''' <summary>
    ''' Detail rows of the selected transfer, created empty in Texto and replaced by CargarDetalle.
    ''' </summary>
    Dim dtDetalle As DataTable


    ''' <summary>
    ''' Header of the selected transfer; its first row supplies the branch, lot, exchange rate,
    ''' voucher, currency, date, number and ticket values passed to every sentTransferencia.Anular
    ''' call, so a transfer must have been validated before Anular runs or Rows(0) fails.
    ''' </summary>
    Dim dtCabecera As DataTable
    Dim dtEnvase As DataTable


    ''' <summary>
    ''' Color names of the two gradient pickers, captured on each color change and written back to
    ''' the XML settings file when the form closes.
    ''' </summary>
    Dim color1, color2 As String
    ''' <summary>
    ''' Electronic invoicing client, built here from Principal.FAC_URL and rebuilt before each
    ''' annulment request with the FAC_URL read from VENTASCONFIG.
    ''' </summary>
    Dim FacturacionElectronicaServices As New Ws(Principal.FAC_URL)

    ''' <summary>
    ''' Outcome of the last web-service annulment request; both Anular and enviarconsulta set it and
    ''' test it.
    ''' </summary>
    Dim enviarComprobante As Boolean
    ''' <summary>
    ''' Status query client, rebuilt with the FAC_URL3 address before each CDC or status query.
    ''' </summary>
    Dim ConsultaFactura As New ReEnvio_ReConsulta(Principal.URL)
    ''' <summary>
    ''' Status rows of the transfer from sentTransferencia.Dttransferencia; enviarconsulta reads
    ''' ESTADO, FECHA and NROTIMBRADO from it.
    ''' </summary>
    Dim dttransferencia As New DataTable

    ''' <summary>
    ''' Result channel from enviarconsulta back to Anular: Anular sets it to False before each call
    ''' and treats False afterwards as a failed annulment.
    ''' </summary>
    Dim _resultado As Boolean

    Dim sucursal As Long

    ''' <summary>
    ''' Currency of the selected transfer; its DECIMALES value decides how many decimals TxtMoneda4
    ''' shows.
    ''' </summary>
    Dim moneda As Long


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


        cmd = New SqlClient.SqlCommand
        ser = New BD.ABD
        sqlc = New SqlClient.SqlConnection

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Repaints so OnPaintBackground uses the new gradient, then keeps the color names for _Closing
    ''' to persist.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from the top-left picker color to the
    ''' bottom-right one; the brush is disposed in Finally whether or not painting succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        'Declare a brush.
        Dim linearBrush As System.Drawing.Brush

        Try
            ' Create a new System.Drawing.Drawing2D.LinearGradientBrush.
            linearBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(linearBrush, Me.ClientRectangle)

        Catch
            ' You probably shouldn't swallow all errors like this, 
            ' but to avoid them when the ColorPickers are null...
        Finally
            ' Clean up
            If Not (linearBrush Is Nothing) Then linearBrush.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Refreshing on resize makes the gradient be recomputed for the new ClientRectangle.
    ''' </summary>
    Private Sub Caja_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Order matters: Texto creates the data tables that the Cargar methods later clear, Limpiar
    ''' resets the inputs, and Configuraciones applies the saved colors before the form is first
    ''' shown.
    ''' </summary>
    Private Sub Anular_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
        TextBox3.Focus()

    End Sub

    ''' <summary>
    ''' Besides styling the labels, this creates the three named tables that CargarCabecera,
    ''' CargarDetalle and CargarEnvases clear, so it must run before any transfer is validated; it
    ''' also hooks Salir to the form's KeyPress.
    ''' </summary>
    Private Sub Texto()
        dtDetalle = New DataTable("DETALLE")
        dtCabecera = New DataTable("CABECERA")
        dtEnvase = New DataTable("ENVASE")

        Label7.Text = "Motivo"

        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        Label4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label5.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Returns the inputs to their empty state after each successful or refused annulment;
    ''' TextBox3.Tag goes back to 0 so later queries see no voucher type, while TextBox4.Tag and the
    ''' loaded tables keep their values.
    ''' </summary>
    Private Sub Limpiar()

        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""


        motTXT.Text = ""
        TextBox4.Text = ""
        Label4.Text = ""
        Label8.Text = ""
        TxtMoneda4.Text = ""
        ' The amount display goes back to the default decimals until a transfer's currency says
        ' otherwise.
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        codSucursal = 0
        Label6.Text = ""

    End Sub

    ''' <summary>
    ''' Reads the settings XML beside the executing assembly and, among the add nodes under
    ''' configuration/Usuario, applies those whose key is the form name plus Color1 or Color2 to the
    ''' gradient pickers. Other keys are ignored, and a missing file makes XmlDocument.Load throw
    ''' during Load.
    ''' </summary>
    Public Sub Configuraciones()
        Dim a As System.Reflection.Assembly
        a = System.Reflection.Assembly.GetExecutingAssembly
        Dim strAssemblyLocation As String
        strAssemblyLocation = a.Location
        Dim aPath As String
        aPath = strAssemblyLocation
        aPath = System.IO.Path.GetDirectoryName(strAssemblyLocation)
        Dim vFile As New System.IO.FileInfo(aPath & "\ElriVo.xml")
        Dim docXml As New XmlDocument
        docXml.Load(vFile.FullName)
        Dim nodo As XmlNode
        For Each nodo In docXml("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones: it rewrites the value of the same two keys with the names
    ''' captured in ColorChanged and saves the file, so the next opening of the form restores the
    ''' colors. Keys absent from the file are not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim a As System.Reflection.Assembly
        a = System.Reflection.Assembly.GetExecutingAssembly
        Dim strAssemblyLocation As String
        strAssemblyLocation = a.Location
        Dim aPath As String
        aPath = strAssemblyLocation
        aPath = System.IO.Path.GetDirectoryName(strAssemblyLocation)
        Dim vFile As New System.IO.FileInfo(aPath & "\ElriVo.xml")
        Dim docXml As New XmlDocument
        docXml.Load(vFile.FullName)
        Dim nodo As XmlNode
        For Each nodo In docXml("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = color2

                End If


            End If
        Next
        docXml.Save(vFile.FullName)
    End Sub

    ''' <summary>
    ''' Escape (character 27) closes the form; this is hooked to the form's KeyPress in Texto.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim MyChar As Short
        MyChar = Asc(e.KeyChar)

        Select Case MyChar
            Case 27 : Me.Close()
        End Select
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub

    ''' <summary>
    ''' Runs every blocking check first, each showing a message and leaving early, and only then
    ''' annuls. In order: both inputs filled, no linked sale, outside the closed stock period, not
    ''' used by chicken, slaughterhouse or sub-production entries, not posted to accounting, reason
    ''' given for electronic vouchers, voucher type matching the stored transfer, and date after the
    ''' configured closing date.
    ''' </summary>
    Private Sub Anular()

        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante")
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número")
            TextBox4.Focus()
            Exit Sub
        End If


        ' Transfer date as dd/mm/yyyy text (style 103), or empty text when null; it feeds the
        ' closed-period comparison and ControlFechaCierre.
        Dim fecha As Object = Principal.funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103),'')", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo)

        ' Latest stock closing: the code of the STOCKCIERRE row with the greatest end date, then
        ' that end date as dd/mm/yyyy text.
        Dim maxcodcierre = Principal.funcion.Maximo("CODCIERRE", "STOCKCIERRE WHERE FECHAFINCIERRE = (SELECT MAX(FECHAFINCIERRE) FROM STOCKCIERRE)")
        Dim fechafincierre = Principal.funcion.Descripcion_Tabla_Especial("Convert(VARCHAR(10), FECHAFINCIERRE, 103)", "STOCKCIERRE", "CODCIERRE", maxcodcierre)
        If Principal.funcion.Validar_Tabla("CODVENTA", "VENTAS", "CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo) > 0 Then
            Mensaje("Esta transferencia no se puede anular porque esta enlazada a una venta, favor anule la venta para continuar")
            Limpiar()
            TextBox3.Focus()
            Exit Sub
        End If
        ' The closing applies only when one is found. Because the comparison is <=, a closing
        ' ending on the same day as the transfer blocks it, and a transfer dated one day later
        ' passes.
        If fechafincierre <> "0" Or maxcodcierre > 0 Then
            If CDate(fecha) <= CDate(fechafincierre) Then
                Mensaje("No es posible Anular este comprobante, La fecha del Movimiento se encuentra en un rango cerrado de STOCK")
                Limpiar()
                TextBox3.Focus()
                Exit Sub
            End If
        End If

        ' Transfers used as input of a chicken production (checked per company) or of
        ' slaughterhouse entries and sub-entries (checked without company) cannot be voided.
        If Principal.funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo) > 0 Then
            Mensaje("Esta transferencia no se puede anular porque forma parte de una Producción de Pollos")
            Limpiar()
            TextBox3.Focus()
            Exit Sub
        End If
        If Principal.funcion.Validar_Tabla_Sin_Empresa("CODPRODUCCION", "PRODUCCIONMATADEROINGRESO", "CODTRANSFERENCIA", Val(TextBox4.Tag)) > 0 Then
            Mensaje("Esta transferencia no se puede anular porque forma parte de una Producción de Mataderos")
            Limpiar()
            TextBox3.Focus()
            Exit Sub
        End If
        If Principal.funcion.Validar_Tabla_Sin_Empresa("CODPRODUCCIONSUB", "PRODUCCIONMATADEROSUBINGRESO", "CODTRANSFERENCIA", Val(TextBox4.Tag)) > 0 Then
            Mensaje("Esta transferencia no se puede anular porque forma parte de una Producción de Graceria")
            Limpiar()
            TextBox3.Focus()
            Exit Sub
        End If
        ' A MOVIASIENTOMOVI row with this transfer code means the transfer is posted to
        ' accounting.
        If Principal.funcion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & Val(TextBox4.Tag) & " ") > 0 Then
            Mensaje("No se puede Anular. Integrado a la contabiilidad")
            Limpiar()
            TextBox3.Focus()
            Exit Sub
        End If
        ' ELECTRONICO flag of the selected voucher type: 1 routes the annulment through the
        ' electronic invoicing service below, and any other value annuls directly.
        Dim comprobante As Short = Principal.funcion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)

        ' Electronic annulments need a reason because Label8, the reason description, is sent to
        ' the service.
        If motTXT.Text.Trim = "" And comprobante = 1 Then
            MsgBox("Debe cargar el MOTIVO DE LA ANULACION")
            motTXT.Focus()
            Exit Sub
        End If

        Dim miraf As Short
        ' Looks up the voucher type stored for this transfer code on the date shown in Label6; the
        ' result must equal the voucher type in TextBox3.Tag to go on.
        miraf = Principal.funcion.Validar_Tabla("CODCOMPROBANTE", "TRANFERENCIA", "CONVERT(VARCHAR,FECHATRANSFERENCIA,103) = '" & Label6.Text.Trim & "' AND CODTRANSFERENCIA", TextBox4.Tag, EmpCodigo)

        If TextBox3.Tag <> miraf Then
            Mensaje("NO COINCIDEN COMPROBANTE")
            TextBox3.Focus()
            Exit Sub
        End If

        ' Second date gate, the configuration closing date checked by ControlFechaCierre, separate
        ' from the stock closing above.
        If ControlFechaCierre(fecha) = False Then
            Mensaje("No es posible Anular este comprobante, La fecha del Movimiento es menor a la Fecha de Cierre actual de configuración")
            Limpiar()
            TextBox3.Focus()
            Exit Sub
        End If


        ' Transfer amount, requested as the sum of quantity times average cost over the detail
        ' rows; every annulment call below receives it.
        Dim Importe = sentFuncion.Descripcion_Tabla("''), SUM(CANTIDADTRANFERENCIA*COSTOPROMEDIO", "TRANSFERENCIASDETALLE TD INNER JOIN TRANFERENCIA T ON T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA", "TD.CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo)


        '------------------NUEVO ANULAR CON FACTURACION ELECTRONICA-------
        Dim fechahoraactual = CDate(funcion.ExecuteScalar("SELECT GETDATE()"))
        ' Electronic path: the document is looked up by its CDC, and if the service does not know
        ' it the process stops. Otherwise its processing time decides between a direct annulment
        ' request and the status-driven path of enviarconsulta.
        If comprobante = 1 Then

            URL = sentFuncion.Descripcion_Tabla("FAC_URL3", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
            ConsultaFactura = New ReEnvio_ReConsulta(URL)

            Dim giro As ReEnvio_ReConsulta
            Dim anio As String = Principal.funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "TRANFERENCIA", "CODTRANSFERENCIA", TextBox4.Tag, EmpCodigo)

            Dim cdc = Principal.funcion.Descripcion_Tabla("CDC", "TRANFERENCIA", "CODTRANSFERENCIA", TextBox4.Tag, EmpCodigo)
            giro = ConsultaFactura.ConsultaFacturaXCdc(cdc, "")
            If giro.ExisteComprobante = "0" Then
                MsgBox("Inconvenientes en la anulacion, no se pudo realizar el proceso" & vbCrLf & "Consulte con su Adminsitrador o Soporte")
                Exit Sub
            Else
                Dim xmlDocConsulta As New XmlDocument
                ' The processing date comes back as XML. Necesito extracts the timestamp text,
                ' which must match yyyy-MM-ddTHH:mm:ss plus an offset such as -04:00, or
                ' ParseExact throws.
                xmlDocConsulta.LoadXml(giro.FechaProceso)
                anio = giro.Necesito(xmlDocConsulta)
                Dim FechaComprobante As DateTime
                FechaComprobante = DateTime.ParseExact(anio, "yyyy-MM-dd'T'HH:mm:sszzz", System.Globalization.CultureInfo.InvariantCulture)
                ' dias holds minutes, the absolute gap between the database server clock and the
                ' processing time. 2880 minutes is two days: a gap of 1500 requests the annulment
                ' directly, while 3000 goes to enviarconsulta.
                Dim dias = Math.Abs(DateDiff(DateInterval.Minute, CDate(fechahoraactual), FechaComprobante))
                If dias < 2880 Then '2 dias   1440 = 1 dia
                    Principal.FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
                    FacturacionElectronicaServices = New Ws(Principal.FAC_URL)
                    enviarComprobante = FacturacionElectronicaServices.Anular(TextBox4.Tag, cdc, Label8.Text, EmpCodigo, 6)
                Else
                    _resultado = False
                    enviarconsulta(TextBox4.Text, Importe, TextBox4.Tag, cdc, dias)
                    If _resultado = False Then
                        MsgBox("Inconvenientes en la anulacion, no se pudo realizar el proceso" & vbCrLf & "Consulte con su Adminsitrador o Soporte")
                        Exit Sub
                    End If
                    Exit Sub
                End If

                ' The service refused or failed, so the user may retry through enviarconsulta,
                ' which queries the document state and acts on it.
                If enviarComprobante = False Then
                    Dim pregunta As Integer
                    pregunta = MsgBox("Error en el Envio. ¿Reenviar Nuevamente la peticion a la SET?", vbYesNo + vbQuestion, "Anular")
                    If pregunta = vbYes Then
                        _resultado = False
                        enviarconsulta(TextBox4.Text, Importe, TextBox4.Tag, cdc, dias)
                        If _resultado = False Then
                            MsgBox("Inconvenientes en la anulacion, no se pudo realizar el proceso" & vbCrLf & "Consulte con su Adminsitrador o Soporte")
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    ' The service accepted the annulment, so the transfer is now voided locally
                    ' with the header values loaded when TextBox4 was validated.
                    If sentTransferencia.Anular(CODPOLLO, CODPOLLITO, Val(TextBox4.Tag), dtCabecera, dtDetalle, dtEnvase, dtCabecera.Rows(0)("codsucursal"), dtCabecera.Rows(0)("sucursaldestino"), dtCabecera.Rows(0)("CODSUCLOTE"), dtCabecera.Rows(0)("CODSUCLOTEORIGEN"), UsuCodigo, EmpCodigo, dtCabecera.Rows(0)("COTIZACION1"), dtCabecera.Rows(0)("COTIZACION2"), dtCabecera.Rows(0)("CODCOMPROBANTE"), dtCabecera.Rows(0)("CODMONEDA"), dtCabecera.Rows(0)("FECHATRANSFERENCIA"), dtCabecera.Rows(0)("NUMTRANSFERENCIA"), Importe, dtCabecera.Rows(0)("CODTICKETBAL")) = True Then
                        Mensaje("Comprobante anulado correctamente")
                        Limpiar()
                    Else
                        Mensaje("Comprobante no ha sido anulado")
                        Limpiar()
                        TextBox3.Focus()

                    End If
                End If
            End If

        Else
            ' Non-electronic vouchers skip the service and are voided locally at once.
            If sentTransferencia.Anular(CODPOLLO, CODPOLLITO, Val(TextBox4.Tag), dtCabecera, dtDetalle, dtEnvase, dtCabecera.Rows(0)("codsucursal"), dtCabecera.Rows(0)("sucursaldestino"), dtCabecera.Rows(0)("CODSUCLOTE"), dtCabecera.Rows(0)("CODSUCLOTEORIGEN"), UsuCodigo, EmpCodigo, dtCabecera.Rows(0)("COTIZACION1"), dtCabecera.Rows(0)("COTIZACION2"), dtCabecera.Rows(0)("CODCOMPROBANTE"), dtCabecera.Rows(0)("CODMONEDA"), dtCabecera.Rows(0)("FECHATRANSFERENCIA"), dtCabecera.Rows(0)("NUMTRANSFERENCIA"), Importe, dtCabecera.Rows(0)("CODTICKETBAL")) = True Then
                Mensaje("Comprobante anulado correctamente")
                Limpiar()
            Else
                Mensaje("Comprobante no ha sido anulado")
                Limpiar()
                TextBox3.Focus()

            End If
        End If

        TextBox3.Focus()


    End Sub
    ''' <summary>
    ''' Replaces the table with fresh rows for the selected transfer; Clear needs the table created
    ''' in Texto to exist.
    ''' </summary>
    Public Sub CargarDetalle()
        dtDetalle.Rows.Clear()
        dtDetalle = sentTransferencia.DsRecorrerDetalle(Val(TextBox4.Tag))
    End Sub
    ''' <summary>
    ''' Same pattern for the header; Anular reads only its first row.
    ''' </summary>
    Public Sub CargarCabecera()
        dtCabecera.Rows.Clear()
        dtCabecera = sentTransferencia.DsRecorrerDescripcion(TextBox4.Tag)
    End Sub
    Public Sub CargarEnvases()
        dtEnvase.Rows.Clear()
        dtEnvase = sentTransferencia.DsRecorrerEnvase(Val(TextBox4.Tag))
    End Sub

    ''' <summary>
    ''' Enter moves on to the transfer number. An asterisk (42) opens a lookup of voucher types
    ''' flagged for transfers in the current company, whose result arrives through the Campo_*
    ''' globals, with "0" meaning nothing was chosen. Setting Handled keeps the asterisk out of the
    ''' box.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "TRANSFERENCIAs = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas = "0" Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An asterisk lists transfers of the chosen voucher type with their branch route and date. The
    ''' chosen code goes to Tag and the extra Fecha column, returned in Campo1_clave, goes to
    ''' Label6, which TextBox4_Validated and Anular use to pin down the exact transfer.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            motTXT.Focus()
        End If
        If KeyAscii = 42 Then
            buscar_Tabla(" TRANFERENCIA T INNER JOIN TIPOCOMPROBANTE TC ON t.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL S ON T.CODSUCURSAL = S.CODSUCURSAL INNER JOIN SUCURSAL D ON T.SUCURSALDESTINO = D.CODSUCURSAL", "'De la Sucursal'+' '+RTRIM(S.DESSUCURSAL)+' '+'a la Sucursal'+' '+RTRIM(D.DESSUCURSAL)", "T.CODTRANSFERENCIA", "RTRIM(T.NUMTRANSFERENCIA)", "Buscar Transferencia ", "T.CODCOMPROBANTE = " & TextBox3.Tag & " AND T.CODEMPRESA =", "", "", "CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103)", "Fecha", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas = "0" Then
                TextBox4.Text = ""
            Else
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = funcion.Descripcion_Tabla("NUMTRANSFERENCIA", "TRANFERENCIA", "CODTRANSFERENCIA", Campo_clave_tablas, EmpCodigo)
                Label6.Text = Campo1_clave
            End If
            If TextBox3.Text.Trim = "" Then
                Mensaje("Ingrese un COMPROBANTE")
                TextBox3.Focus()
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Up (38) and Down (40) both jump to the transfer number; with two inputs, either direction
    ''' reaches the other one.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode

            Case 38
                '   Aca va la respuesta que uno le quiere dar al evento Presionar tecla Arriba
                TextBox4.Focus()
            Case 40
                '   Aca va la respuesta que uno le quiere dar al evento Presionar tecla Abajo
                TextBox4.Focus()

        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode

            Case 38
                '   Aca va la respuesta que uno le quiere dar al evento Presionar tecla Arriba
                TextBox3.Focus()
            Case 40
                '   Aca va la respuesta que uno le quiere dar al evento Presionar tecla Abajo
                TextBox3.Focus()

        End Select
    End Sub


    ''' <summary>
    ''' Checks the typed voucher number against TIPOCOMPROBANTE through the shared helper and shows
    ''' what it returns. After that, only voucher types whose TRANSFERENCIAS flag is 1 are accepted.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdAnular, Me.TextBox3, Me.Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox3.Text.Trim <> "" Then
            If Principal.funcion.Validar_Tabla("TRANSFERENCIAS", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo) <> 1 Then
                Mensaje("Solo se admiten comprobantes NOTA DE REMISION")
                Limpiar()
                TextBox3.Focus()
                Exit Sub
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Loads everything Anular needs. When the number was typed rather than picked, Label6 takes
    ''' the latest date for that number under the voucher type, so a number repeated across dates
    ''' resolves to its most recent transfer. Destination branch, amount, display decimals and the
    ''' three tables follow, and an empty number clears the form instead.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim LBLFECHA As New Label
        If TextBox4.Text.Trim <> "" Then
            If Label6.Text.Trim = "" Then
                Label6.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),MAX(FECHATRANSFERENCIA), 103) ", "TRANFERENCIA", "CODCOMPROBANTE = '" & TextBox3.Tag & "' AND NUMTRANSFERENCIA", TextBox4.Text.Trim, EmpCodigo)
            End If

            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdAnular, Me.TextBox4, Me.Label6, "CODTRANSFERENCIA", "TRANFERENCIA", "CONVERT(VARCHAR(10), FECHATRANSFERENCIA, 103)", "CODCOMPROBANTE = " & Me.TextBox3.Tag & " AND FECHATRANSFERENCIA = '" & Label6.Text & "' AND NUMTRANSFERENCIA", EmpCodigo))
            If TextBox3.Text.Trim = "" Then
                Mensaje("Ingrese un COMPROBANTE")
                TextBox3.Focus()
            End If
        End If
        If TextBox4.Text <> "" Then

            codSucursal = sentFuncion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo)

            Label4.Text = sentFuncion.Descripcion_Tabla("'TRANSFERIDO A LA SUCURSAL: '+LTRIM(RTRIM(S.DESSUCURSAL))", " SUCURSAL S", "CODSUCURSAL", codSucursal, EmpCodigo)

            TxtMoneda4.Text = sentFuncion.Descripcion_Tabla("''), SUM(CANTIDADTRANFERENCIA*COSTOPROMEDIO", "TRANSFERENCIASDETALLE TD INNER JOIN TRANFERENCIA T ON T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA", "TD.CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo)

            moneda = funcion.Validar_Tabla("CODMONEDA", "TRANFERENCIA", "CODTRANSFERENCIA", TextBox4.Tag, EmpCodigo)
            ' Currencies with zero DECIMALES show whole amounts; all others use
            ' CANDECIMALESIMPORTE.
            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = 0 Then
                TxtMoneda4.TxtMonedaDecimales = 0
            Else
                TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
            End If

            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            ' These three loads must happen before Anular, which reads dtCabecera.Rows(0).
            CargarCabecera()
            CargarDetalle()
            CargarEnvases()
        Else

            Limpiar()

        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    ''' <summary>
    ''' Enter moves to the Anular button. An asterisk opens the reason lookup, and the description
    ''' it puts in Label8 becomes the reason sent to the invoicing service.
    ''' </summary>
    Private Sub motTXT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles motTXT.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdAnular.Focus()
        End If
        If KeyAscii = 42 Then
            buscar_Tabla("MOTIVOANULACION", "DESMOTIVO", "CODMOTIVO", "NUMMOTIVO", "Buscar Motivo Anulacion", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas = "0" Then
                motTXT.Tag = 0
                motTXT.Text = ""
                Label8.Text = ""
            Else
                motTXT.Tag = Campo_clave_tablas
                motTXT.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks the typed reason number against MOTIVOANULACION through the shared helper, which also
    ''' works on Label8, and shows its message.
    ''' </summary>
    Private Sub motTXT_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles motTXT.Validated
        Mensaje(funcion.descripcion_rango(Me.motTXT, Me.Label8, "NUMMOTIVO", "MOTIVOANULACION", "DESMOTIVO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Status-driven annulment, used for documents processed two or more days ago and for retries.
    ''' When the stored ESTADO is 0, it asks the service for the document state. If the document is
    ''' already annulled, only the local annulment remains. If it is NO_ANULADO, the service is
    ''' asked to annul first when it is under three rounded-up days old. _resultado tells Anular the
    ''' outcome.
    ''' </summary>
    Private Sub enviarconsulta(ByVal Numero As String, ByVal importe As String, ByVal codigo As String, ByVal cdc As String, Optional ByVal diasvenc As Integer = 0)
        dttransferencia.Rows.Clear()
        URL = sentFuncion.Descripcion_Tabla("FAC_URL3", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
        ConsultaFactura = New ReEnvio_ReConsulta(URL)
        Dim establecimiento As String
        Dim punto As String
        Dim numero_ As String

        Dim consulta As ReEnvio_ReConsulta
        Dim estado As Short
        Dim fecha As String = ""
        Dim timbrado As String = ""

        dttransferencia = sentTransferencia.Dttransferencia(Val(TextBox4.Tag))
        ' diasvenc arrives in minutes and becomes whole days rounded up: 3000 / 60 / 24 = 2.08,
        ' which becomes 3 and is refused below.
        diasvenc = Math.Ceiling(diasvenc / 60 / 24)
        If dttransferencia.Rows.Count > 0 Then
            ' When there are several rows, the values of the last row are the ones kept.
            For i As Integer = 0 To dttransferencia.Rows.Count - 1
                estado = dttransferencia.Rows(i)("ESTADO")
                fecha = dttransferencia.Rows(i)("FECHA")
                timbrado = dttransferencia.Rows(i)("NROTIMBRADO")
            Next
            If estado = 0 Then
                ' The transfer number is split by position into a 3-digit establishment, a 3-digit
                ' point and a 7-digit number, so 0010020000123 gives 001, 002 and 0000123; a
                ' number shorter than 13 characters makes Substring throw.
                establecimiento = Numero.Substring(0, 3)
                punto = Numero.Substring(3, 3)
                numero_ = Numero.Substring(6, 7)
                consulta = ConsultaFactura.ConsultaEstadoFactura(establecimiento, punto, timbrado, numero_, 7)
                ' The service answer is logged before anything acts on it, so the state seen now
                ' is kept even if a later step fails.
                sentFuncion.InsertarLog("CONSULA API: ESTADO ANULACION = " & consulta.Estado & "; ESTADO COMPROBANTE = " & consulta.EstadoProceso & "; COMPROBANTE N° = " & Numero & "; FECHA = " & fecha, Val(TextBox4.Tag), 6)
                ' Annulled or pending annulment at the service, so only the local annulment is
                ' left; _resultado becomes True whether or not the local call succeeded, and that
                ' call's own message reports the result.
                If consulta.Estado = "ANULADO" Or consulta.Estado = "ANULAR" Then
                    If ControlFechaCierre(fecha) = False Then
                        Mensaje("No es posible Anular este comprobante, La fecha del Movimiento es menor a la Fecha de Cierre actual")
                        _resultado = False
                        Exit Sub
                    End If

                    If sentTransferencia.Anular(CODPOLLO, CODPOLLITO, Val(TextBox4.Tag), dtCabecera, dtDetalle, dtEnvase, dtCabecera.Rows(0)("codsucursal"), dtCabecera.Rows(0)("sucursaldestino"), dtCabecera.Rows(0)("CODSUCLOTE"), dtCabecera.Rows(0)("CODSUCLOTEORIGEN"), UsuCodigo, EmpCodigo, dtCabecera.Rows(0)("COTIZACION1"), dtCabecera.Rows(0)("COTIZACION2"), dtCabecera.Rows(0)("CODCOMPROBANTE"), dtCabecera.Rows(0)("CODMONEDA"), dtCabecera.Rows(0)("FECHATRANSFERENCIA"), dtCabecera.Rows(0)("NUMTRANSFERENCIA"), importe, dtCabecera.Rows(0)("CODTICKETBAL")) = True Then
                        Mensaje("Comprobante anulado correctamente")
                        Limpiar()
                    Else
                        Mensaje("Comprobante no ha sido anulado")
                        Limpiar()
                        TextBox3.Focus()
                    End If
                    _resultado = True
                ElseIf consulta.Estado = "NO_ANULADO" Then
                    ' Three or more rounded-up days is outside the 72-hour window stated in the
                    ' message, so nothing is sent.
                    If diasvenc >= 3 Then
                        MsgBox("El comprobante se encuentra fuera del rango" & vbCrLf & "De fecha valida para la anulacion no mayor a 72hrs.")
                        _resultado = False
                        Exit Sub
                    End If
                    If ControlFechaCierre(fecha) = False Then
                        Mensaje("No es posible Anular este comprobante, La fecha del Movimiento es menor a la Fecha de Cierre actual")
                        _resultado = False
                        Exit Sub
                    End If

                    ' Fresh service client from the company's FAC_URL; the local annulment follows
                    ' only a True answer, and that answer becomes the result.
                    Principal.FAC_URL = sentFuncion.Descripcion_Tabla("FAC_URL", "VENTASCONFIG", " CODEMPRESA = " & EmpCodigo & "---AVE MARIA", "", EmpCodigo)
                    FacturacionElectronicaServices = New Ws(Principal.FAC_URL)
                    enviarComprobante = FacturacionElectronicaServices.Anular(TextBox4.Tag, cdc, Label8.Text, EmpCodigo, 6)
                    If enviarComprobante = True Then
                        If sentTransferencia.Anular(CODPOLLO, CODPOLLITO, Val(TextBox4.Tag), dtCabecera, dtDetalle, dtEnvase, dtCabecera.Rows(0)("codsucursal"), dtCabecera.Rows(0)("sucursaldestino"), dtCabecera.Rows(0)("CODSUCLOTE"), dtCabecera.Rows(0)("CODSUCLOTEORIGEN"), UsuCodigo, EmpCodigo, dtCabecera.Rows(0)("COTIZACION1"), dtCabecera.Rows(0)("COTIZACION2"), dtCabecera.Rows(0)("CODCOMPROBANTE"), dtCabecera.Rows(0)("CODMONEDA"), dtCabecera.Rows(0)("FECHATRANSFERENCIA"), dtCabecera.Rows(0)("NUMTRANSFERENCIA"), importe, dtCabecera.Rows(0)("CODTICKETBAL")) = True Then
                            Mensaje("Comprobante anulado correctamente")
                            Limpiar()
                        Else
                            Mensaje("Comprobante no ha sido anulado")
                            Limpiar()
                            TextBox3.Focus()
                        End If
                    End If
                    _resultado = enviarComprobante
                End If
            End If
        End If


    End Sub

End Class
End Namespace
