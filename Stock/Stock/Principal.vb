' Holds the stock application's shared state and its startup path: the logged-in user, company and
' branch, configuration values loaded from the database and from an XML file beside the
' executable, and the helpers the forms call. Main sets the es-PY culture and shows the login
' dialog. It then runs the loaders in a fixed order and opens the MDI window only if the login
' left Entrar nonzero. AsignarEventos and ActualizaFormulario paint forms with the loaded sizes
' and colours. CargarConfiguracionFacturacionElectronica loads mail settings and installs two
' callbacks that email electronic invoices and credit notes, using GetCorreos for the recipients
' and BODYCORREO for the HTML body.
Imports Funcion.Sistema
Imports sentUsuarios
Imports SentConfiguracion
Imports SentParametros
Imports SentInformes
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports System.Text
Imports WinPopup
Imports Scripting
Imports FacturacionElectronica
Imports Emailer
Imports System.Data

Namespace Stock
Module Principal

#Region "Variables Utilizadas"

    ''' <summary>
    ''' One reader shared by every database loader below. Each loader assigns it and closes it in
    ''' its Finally, so the loaders must run one after another and never overlap.
    ''' </summary>
    Private dr As SqlDataReader

    Public UsuCodigo As Int64
    Public UsuDescripcion As String
    Public UsuNivel As Integer
    Public UsuPassword As String
    ''' <summary>
    ''' Company key passed to every configuration query in this module. Main's loaders read it right
    ''' after the login dialog closes, so they see whatever value it holds at that moment.
    ''' </summary>
    Public EmpCodigo As Int64
    Public EmpDescripcion As String
    Public SucCodigo As Int64
    Public SucDescripcion As String
    Public SucCodigoPertenece As String
    ''' <summary>
    ''' Main sets this to 0 before showing the login dialog. Afterwards, 0 ends the process and any
    ''' other value opens the main window.
    ''' </summary>
    Public Entrar As Int64
    Public CodBuscar As Int64
    Public CodBuscarCuenta As Int64
    Public NumBuscarCuenta As Int64
    Public nomImpresora As String
    ''' <summary>
    ''' Filled from the Usuario section of the XML file by ConfiguracionFactura. The sale mail
    ''' callback also passes it to the invoice PDF export.
    ''' </summary>
    Public IpMaquina As String
    Public IpMaquina2 As String
    Public IpMaquinaImp, IpMaquinaSuc, PuntoExpedicion As String 'equipo de impresion, sucursal y punto de expedicion (ElriVo.xml)
    Public IpMaquina3 As String 'punto de emision de los pedidos (ElriVo.xml)
    Public CodigoBus As String
    Public NumCodigoBus As String
    Public DescripcionBus As String
    Public NombretablaBus As String
    Public DesModulo As String
    Public NumSistemas As String
    Public ModuloCodigo As String
    Public NroTimbrado As String  'Almacena el numero de timbrado
    Public puertoTicket As String
    Public CUEDIFCAMPAGO As String 'Diferencia de Cambio de Cuenta contable de Pago
    Public NUMCUEDIFCAMPAGO As String ' numero de cuenta de diferencia de cambio de pago
    Public DESCUEDIFCAMPAGO As String  'Descripcion de la Cuenta Contable de Diferencia de Pago
    Public CUEDIFCAMCOBRO As String 'Diferencia de Cambio de Cuenta contable de Cobro
    Public NUMCUEDIFCAMCOBRO As String ' numero de cuenta de diferencia de cambio de Cobro
    Public DESCUEDIFCAMCOBRO As String  'Descripcion de la Cuenta Contable de Diferencia de Cobro 


    ''' <summary>
    ''' Loaded by CargarConfiguraciones from the company's configuration row. Numeric settings such
    ''' as the decimal counts are kept as text, so each caller converts them.
    ''' </summary>
    Public CANDECIMALESIMPORTE, CANDECIMALESCANTIDAD, MONEDA1, MONEDA2, PRODUCTO1 As String
    Public PRODUCTO2, PRODUCTO3, PRODUCTO4, PRODUCTO5 As String
    Public CALCIVA, CALCDESC As String
    Public PORCENDESC, COSTOPP, COSTOUC As String


    ''' <summary>
    ''' Colour settings stay as text. AsignarEventos passes each one to the Funcion colour helpers
    ''' to get its red, green and blue parts.
    ''' </summary>
    Public CONCOLOR1, CONCOLOR2, CONCOLOR3, CONCOLOR4, CONCOLOR5 As String
    Public CONCOLOR6, CONCOLOR7, CONCOLOR8, CONCOLOR9, CONCOLOR10 As String
    ''' <summary>
    ''' Font sizes stored as text. AsignarEventos parses them with CDbl under the current culture,
    ''' which Main sets to es-PY.
    ''' </summary>
    Public TAMANO1, TAMANO2, TAMANO3, TAMANO4, TAMANO5, TAMANO6 As String
    ''' <summary>
    ''' AsignarEventos uses the third character of FORMATOFECHA as the separator for Fecha controls.
    ''' For example, "dd/MM/yyyy" yields "/", so the value needs at least three characters.
    ''' </summary>
    Public FORMATOFECHA, FECGRA As String

    Public CONCOMPRAS, CONVENTAS, CONCAJA, CONCOBROS, CONPAGOS As String
    Public CONBANCOS, CONDEVO, CONTRANSFER, CONAJUSTE, CONTARJE As String
    Public CONNDEBITO, CONNCREDITO As String
    Public CONRETENPRO, CONRETENCLI As String

    ''' <summary>
    ''' Filled by ConfiguracionVenta. Each column is converted to Int64 on assignment.
    ''' </summary>
    Public MAYORISTA, MINORISTA As Int64
    Public VENCIMIENTOFACTURA As Int64
    Public PORCIENTODESCUENTO, CONTROLLIMITE As Int64
    Public MODIFICAPRECIO, STOCKNEGATIVO As Int64
    Public CLIENTESGENERALES As Int64
    Public RANGOCOMPROBANTE As Int64
    Public RANGOTICKET, PRODUCTODESCUENTO As Int64

    'Variables de la Caja

    Public NumCaja As Int64
    Public NumeroCaja As String

    'Variables del cobrador

    Public CodCobrador As Int64
    Public NumCobrador As String
    Public DesCobrador As String

    'Variables Contables 

    Public CUENTAMERCADERIA As String
    ''' <summary>
    ''' These accounts and the tax flags below are filled by ParametrosContables.
    ''' </summary>
    Public CUENTACOSTO As String
    Public CUENTAVENTA As String
    Public IVA_VENTAS As Int32
    Public IRE_VENTAS As Int32
    Public IRP_RSP_VENTAS As Integer
    Public NOIMPUTA_VENTAS As Integer
    Public IVA_COMPRAS As Int32
    Public IRE_COMPRAS As Integer
    Public IRP_RSP_COMPRAS As Integer
    Public NOIMPUTA_COMPRAS As Integer
    Public CUENTAPROVEEDOR As String
    Public CUENTACLIENTE As String
    ''' <summary>
    ''' Used by AsignarEventos as the input mask of every TxtConta control.
    ''' </summary>
    Public FORMATOCUENTA As String

    ''' <summary>
    ''' Main creates this only after a successful login. GetCorreos, VerificarModulos and both mail
    ''' callbacks call it, so they rely on that step having run.
    ''' </summary>
    Public funcion As Funcion.Funcion
    Public informe As SentInformes.Informes

    ''' <summary>
    ''' Mensaje and ActualizaFormulario reach the main window through this field, so it must be set
    ''' before either is used.
    ''' </summary>
    Public MDI As MDIStock2

    Public Ver As VerInformes
    Public reporte
    ''' <summary>
    ''' These are filled from the "Margen" section of ElriVo.xml by ConfiguracionFactura.
    ''' </summary>
    Public predeterminado, l, t, r, b As Integer

    ''' <summary>
    ''' Filled only by ConfiguracionProduccion, which Main does not call.
    ''' </summary>
    Public CODPOLLO, CODPOLLITO As Int64

    Public SucursalTimbrado As String
    Public CajaTimbrado As String
    Public devoluciontimbrado As String
    Public GAS As String
    Public totalventa As Decimal
    ''' <summary>
    ''' Set by Consultar_Archivo to a label with the executable's last write date and time, or to
    ''' empty text when the file cannot be read.
    ''' </summary>
    Public FechaActualizacion As String
#End Region
    ''' <summary>
    ''' One configuration object shared by CargarConfiguraciones, ConfiguracionVenta and
    ''' ConfiguracionProduccion, each of which reads one result set through it.
    ''' </summary>
    Private objConfiguracion As New SentConfiguracion.Configuracion
    Private SentParametros As New SentParametros.ConParametros
#Region "Validar Datos"
#Region "Validar Datos"
    'Esta Variable acepta Solo Letras'
    Public stringserie As String = _
        "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZ" & Chr(8) & Chr(13) & Chr(32)
    'Esta Variable Acepta Todo
    Public StringCadena As String = _
        """" & "," & "." & "-" & ";" & " " & ":" & "_" & "´" & "ç" & "¨" & "Ç" & "`" & "+" & "^" & "*" & "¡" & _
        "º" & "ª" & "!" & "·" & "$" & "%" & "&" & "/" & "(" & ")" & "=" & "?" & "¿" & "¡" & "\" & "|" & "@" & "#" & "~" & "€" & "¬" & "[" & "]" & "{" & "}" & "<" & ">" & _
        "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZ" & "áéíóú" & "ÁÉÍÓÚ" & "@" & "0123456789" & "*" & Chr(8) & Chr(13) & Chr(32)
    'Esta variable sola acepta numeros
    Public NumCadena As String = _
        "0123456789" & Chr(8) & Chr(13) & Chr(32)
#End Region
#End Region

#Region "Declaracion de funciones"

    Sub Main()
        ' The screens read and write dates and amounts the Spanish way, day first (es-PY).
        Globalization.CultureInfo.DefaultThreadCurrentCulture = New Globalization.CultureInfo("es-PY")
        ' The main thread's culture is set explicitly as well, so the loaders, the CDbl
        ' conversions and the forms on this thread parse with es-PY.
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.DefaultThreadCurrentCulture
        ' VerificarModulos looks this value up in SISTEMAS.NUMSISTEMAS to find the system code it
        ' registers modules under.
        NumSistemas = CStr(2)
        Entrar = 0
        ' The login form is held as Object, so ShowDialog is a late-bound call. The dialog is
        ' modal, and Main waits here until it closes.
        Dim FrmAcceso As Object = New Acceso2022
        FrmAcceso.ShowDialog()
        ' These loads run even when Entrar is still 0. ConfiguracionFactura has no Try, so a
        ' missing or malformed ElriVo.xml throws here, before the Entrar check.
        ConfiguracionFactura()
        ' Each database loader catches its own errors. A failed query leaves its fields at their
        ' previous values, which are Nothing or zero at startup, and startup goes on.
        CargarConfiguraciones()
        ConfiguracionVenta()
        ParametrosContables()
        ' Fills FechaActualizacion from the executable's last write time.
        Consultar_Archivo()
        ' Installs the invoice and credit note mail callbacks. It must run before any electronic
        ' document is emailed.
        CargarConfiguracionFacturacionElectronica()
        If Entrar = 0 Then
            End
        Else
            ' The shared helper objects exist only from here on. Code that runs after a failed
            ' login never sees them.
            funcion = New Funcion.Funcion
            informe = New Informes
            MDI = New MDIStock2

            ' The report object gets its own copy of the company key and name. Changing EmpCodigo
            ' later does not update informe.
            informe.empCodigo = EmpCodigo
            informe.empDescripcion = EmpDescripcion
            ' ShowDialog blocks until the main window closes. Main then returns and the
            ' application ends.
            MDI.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' If the query returns several rows, each row overwrites the fields, so the last one wins. If
    ''' it returns no rows, every field keeps its previous value.
    ''' </summary>
    Public Sub CargarConfiguraciones()
        Try
            ' The outer Try silently absorbs a failure of the query call itself. The inner Try
            ' only covers reading the rows.
            dr = objConfiguracion.BuscarConfiguracion(EmpCodigo)
            Try
                ' A column that fails to convert, such as a NULL into a String, leaves the loop
                ' through the Catch, which shows the error. The fields after it stay unset.
                While dr.Read

                    MONEDA1 = dr("MONEDA1")
                    MONEDA2 = dr("MONEDA2")
                    CANDECIMALESIMPORTE = dr("CANDECIMALESIMPORTE")
                    CANDECIMALESCANTIDAD = dr("CANDECIMALESCANTIDAD")
                    FORMATOFECHA = dr("FORMATOFECHA")
                    PRODUCTO1 = dr("PRODUCTO1")
                    PRODUCTO2 = dr("PRODUCTO2")
                    PRODUCTO3 = dr("PRODUCTO3")
                    PRODUCTO4 = dr("PRODUCTO4")
                    PRODUCTO5 = dr("PRODUCTO5")
                    CALCIVA = dr("CALCIVA")
                    CALCDESC = dr("CALCDESC")
                    COSTOPP = dr("COSTOPP")
                    CONCOLOR1 = dr("COLOR1")
                    CONCOLOR2 = dr("COLOR2")
                    CONCOLOR3 = dr("COLOR3")
                    CONCOLOR4 = dr("COLOR4")
                    CONCOLOR5 = dr("COLOR5")
                    CONCOLOR6 = dr("COLOR6")
                    CONCOLOR7 = dr("COLOR7")
                    CONCOLOR8 = dr("COLOR8")
                    CONCOLOR9 = dr("COLOR9")
                    CONCOLOR10 = dr("COLOR10")
                    TAMANO1 = dr("TAMANO1")
                    TAMANO2 = dr("TAMANO2")
                    TAMANO3 = dr("TAMANO3")
                    TAMANO4 = dr("TAMANO4")
                    TAMANO5 = dr("TAMANO5")
                    TAMANO6 = dr("TAMANO6")

                    CONCOMPRAS = dr("CONCOMPRAS")
                    CONVENTAS = dr("CONVENTAS")
                    CONCAJA = dr("CONCAJA")
                    CONCOBROS = dr("CONCOBROS")
                    CONPAGOS = dr("CONPAGOS")
                    CONBANCOS = dr("CONBANCOS")
                    CONDEVO = dr("CONDEVO")
                    CONTRANSFER = dr("CONTRANSFER")
                    CONAJUSTE = dr("CONAJUSTE")
                    CONTARJE = dr("CONTARJE")
                    CONNDEBITO = dr("CONNDEBITO")
                    CONNCREDITO = dr("CONNCREDITO")
                    CONRETENPRO = dr("CONRETENPRO")
                    CONRETENCLI = dr("CONRETENCLI")

                    CUEDIFCAMPAGO = dr("CUEDIFCAMPAGO")
                    CUEDIFCAMCOBRO = dr("CUEDIFCAMCOBRO")
                    ' The number and description columns are named NUMDIF… and DESDIF…, unlike the
                    ' fields they fill.
                    NUMCUEDIFCAMPAGO = dr("NUMDIFCAMPAGO")
                    NUMCUEDIFCAMCOBRO = dr("NUMDIFCAMCOBRO")
                    DESCUEDIFCAMPAGO = dr("DESDIFCAMPAGO")
                    DESCUEDIFCAMCOBRO = dr("DESDIFCAMCOBRO")
                    FORMATOCUENTA = dr("FORMATOCUENTA")

                End While
            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                ' Closing in Finally releases the shared reader even after a conversion error, so
                ' the next loader can reuse it.
                dr.Close()
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Styles only the direct children of elControl. It does not recurse, which is why
    ''' ActualizaFormulario also calls it on each child. Controls are matched by their runtime type
    ''' name, so a subclass with a different name is skipped. A control whose type name matches more
    ''' than one block gets all of them in order.
    ''' </summary>
    Public Sub AsignarEventos(ByVal elControl As Control)
        'Asignar tamaños y colores a controles unicamente

        Dim objFuncion As Funcion.Funcion
        objFuncion = New Funcion.Funcion

        Dim TamanoLetra1, TamanoLetra2, TamanoLetra3, TamanoLetra4, TamanoLetra5 As Single
        ' Each size gets a quarter point added. For example, TAMANO1 "8" becomes 8.25 points. CDbl
        ' throws if the setting is Nothing or not numeric, so the configuration must have loaded
        ' first.
        TamanoLetra1 = CDbl(TAMANO1) + 0.25
        TamanoLetra2 = CDbl(TAMANO2) + 0.25
        TamanoLetra3 = CDbl(TAMANO3) + 0.25
        TamanoLetra4 = CDbl(TAMANO4) + 0.25
        TamanoLetra5 = CDbl(TAMANO5) + 0.25

        Dim con As Control
        For Each con In elControl.Controls
            ' Input controls use size 1 and colour 1. Fecha and TxtConta also get extra settings
            ' in their own blocks further down.
            If con.GetType.Name = "TextBox" Or _
                 con.GetType.Name = "Fecha" Or con.GetType.Name = "TxtConta" Or _
                 con.GetType.Name = "TxtMoneda" Or con.GetType.Name = "ComboBox" Or _
                  con.GetType.Name = "FlatComboBox" Then

                con.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The stored colour text goes to three Funcion helpers that return the red, green
                ' and blue components for Color.FromArgb.
                con.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR1), objFuncion.ColorGreen(CONCOLOR1), objFuncion.ColorBlue(CONCOLOR1))
            End If
            ' Labels and containers use size 2 and colour 2. The container itself is styled here,
            ' but its contents only when ActualizaFormulario passes that container in.
            If con.GetType.Name = "LinkLabel" Or _
                  con.GetType.Name = "Label" Or _
                 con.GetType.Name = "GroupBox" Or _
                 con.GetType.Name = "RadioButton" Or _
                 con.GetType.Name = "Panel" Or _
                 con.GetType.Name = "FlatCheckBox" Then
                con.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                con.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR2), objFuncion.ColorGreen(CONCOLOR2), objFuncion.ColorBlue(CONCOLOR2))
            End If

            ' A plain CheckBox uses the input size with colour 4, unlike FlatCheckBox, which uses
            ' the label group.
            If con.GetType.Name = "CheckBox" Then
                con.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                con.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR4), objFuncion.ColorGreen(CONCOLOR4), objFuncion.ColorBlue(CONCOLOR4))
            End If

            ' Buttons use size 3 and colour 3.
            If con.GetType.Name = "Button" Then
                con.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                con.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR3), objFuncion.ColorGreen(CONCOLOR3), objFuncion.ColorBlue(CONCOLOR3))
            End If

            If con.GetType.Name = "Fecha" Then
                ' Takes the third character of the date format as the separator. Substring throws
                ' if FORMATOFECHA is shorter than three characters or Nothing.
                CType(con, Fecha.Fecha).Separador = FORMATOFECHA.Substring(2, 1)
                con.Refresh()
            End If
            ' The grid body uses size 5 and colour 3, while its caption and headers use size 2.
            If con.GetType.Name = "DataGrid" Then
                con.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra5, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                con.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR3), objFuncion.ColorGreen(CONCOLOR3), objFuncion.ColorBlue(CONCOLOR3))
                CType(con, DataGrid).CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                CType(con, DataGrid).HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            End If

            If con.GetType.Name = "TxtConta" Then
                ' The account box takes its input mask straight from the configured account
                ' format, and Refresh redraws it with the new mask.
                CType(con, TxtConta.TxtConta).Mask = FORMATOCUENTA
                con.Refresh()
            End If


        Next con


    End Sub

    ''' <summary>
    ''' For each open MDI child, styles the form's direct controls and then the direct controls of
    ''' each of those. This reaches two levels. For example, a TextBox inside a GroupBox on a form
    ''' is styled, but one in a Panel inside that GroupBox is not.
    ''' </summary>
    Public Sub ActualizaFormulario()
        Dim i, j As Integer
        For i = 0 To MDI.MdiChildren.Length - 1
            AsignarEventos(MDI.MdiChildren(i))
            For j = 0 To MDI.MdiChildren(i).Controls.Count - 1
                AsignarEventos(MDI.MdiChildren(i).Controls(j))
            Next
        Next
    End Sub

    ''' <summary>
    ''' The text "0" means there is nothing to show, and the call does nothing. Without a popup
    ''' argument, the main window's popup is used, so MDI must exist. Both branches apply the same
    ''' title and auto-hide settings.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String, Optional ByRef win As WinPopup.WinPopup = Nothing)

        If mensaje_desplegar <> "0" Then

            If win Is Nothing Then
                MDI.WinPopup1.WinPopupTitulo = "ElriVo"
                MDI.WinPopup1.WinPopupMensaje = mensaje_desplegar
                MDI.WinPopup1.WinPopupAutoHide = True
                MDI.WinPopup1.WinPopupGosthSpeed = 25
                MDI.WinPopup1.WinPopupAutoShow = True
                MDI.WinPopup1.WinPopupGosth = True
            Else
                win.WinPopupTitulo = "ElriVo"
                win.WinPopupMensaje = mensaje_desplegar
                win.WinPopupAutoHide = True
                win.WinPopupGosthSpeed = 25
                win.WinPopupAutoShow = True
                win.WinPopupGosth = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the XML configuration file from the folder of the running assembly. If the Usuario or
    ''' Margen section is missing, the indexer returns Nothing and the For Each throws. Since Main
    ''' does not catch that, startup stops.
    ''' </summary>
    Sub ConfiguracionFactura()
        'Manipulacion de Archivos o Documentos XML de Configuracion
        Dim ensamblado As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim ruta As String = ensamblado.Location
        Dim direccion As String = ruta
        direccion = Path.GetDirectoryName(ruta)

        ' The path is built from the assembly's folder, not from the current directory, so the
        ' file must sit beside the executable.
        Dim susFichero As New FileInfo(direccion & "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(susFichero.FullName)

        ' Only "add" elements are read, so comments and other nodes are skipped. Keys are compared
        ' exactly and case-sensitively, unknown keys are ignored, and a repeated key leaves the
        ' last value. An add element without a key or value attribute makes GetNamedItem return
        ' Nothing, and .Value then throws.
        For Each selectNodes As XmlNode In xmlDoc("configuration")("Usuario")
            If selectNodes.Name = "add" Then
                If selectNodes.Attributes.GetNamedItem("key").Value = "IpMaquina" Then IpMaquina = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "NroTimbrado" Then NroTimbrado = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "PuertoTicket" Then puertoTicket = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "SucursalTimbrado" Then SucursalTimbrado = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "CajaTimbrado" Then CajaTimbrado = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "Gas" Then GAS = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "IpMaquinaImp" Then IpMaquinaImp = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "IpMaquinaSuc" Then IpMaquinaSuc = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "PuntoExpedicion" Then PuntoExpedicion = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "PuntoExpedicion2" Then PuntoExpedicion2 = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "IpMaquina3" Then IpMaquina3 = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "IpMaquina2" Then IpMaquina2 = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "ImpresoraRemota" Then nombreImpresoraRemota = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "codSucursalMinorista" Then codSucursalMinorista = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "SucDescuento" Then SucDescuento = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "TipoCliDescuento" Then TipoCliDescuento = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "LimiteDescuento" Then LimiteDescuento = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "compminorista" Then compminorista = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "compmayorista" Then compmayorista = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "DiasBuscador" Then DIASBUSCADOR = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "TopBuscador" Then TOPBUSCADOR = selectNodes.Attributes.GetNamedItem("value").Value
            End If
        Next

        ' The Margen values are converted to Integer on assignment. A value that is not numeric
        ' throws and ends the load.
        For Each selectNodes As XmlNode In xmlDoc("configuration")("Margen")
            If selectNodes.Name = "add" Then
                If selectNodes.Attributes.GetNamedItem("key").Value = "Predeterminado" Then predeterminado = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "Izquierdo" Then l = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "Superior" Then t = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "Derecho" Then r = selectNodes.Attributes.GetNamedItem("value").Value
                If selectNodes.Attributes.GetNamedItem("key").Value = "Inferior" Then b = selectNodes.Attributes.GetNamedItem("value").Value
            End If
        Next
        LeerDirActual()
    End Sub

    ''' <summary>
    ''' Loads the sale and stock rules for the company. A NULL or non-numeric column fails its Int64
    ''' conversion, shows the error, and leaves the later fields unset for that row.
    ''' </summary>
    Sub ConfiguracionVenta()
        Try
            dr = objConfiguracion.BuscarConfiguracionStock(EmpCodigo)
            Try
                While dr.Read
                    VENCIMIENTOFACTURA = dr("VencimientoFactura")
                    PORCIENTODESCUENTO = dr("PorcientoDescuento")
                    CONTROLLIMITE = dr("ControlLimite")
                    MODIFICAPRECIO = dr("ModificaPrecio")
                    STOCKNEGATIVO = dr("StockNegativo")

                    MAYORISTA = dr("MAYORISTA")
                    MINORISTA = dr("MINORISTA")
                    ' The column CLIENTES fills CLIENTESGENERALES.
                    CLIENTESGENERALES = dr("CLIENTES")
                    RANGOCOMPROBANTE = dr("RANGOCOMPROBANTE")
                    RANGOTICKET = dr("RANGOTICKET")
                    PRODUCTODESCUENTO = dr("PRODUCTODESCUENTO")
                End While
            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                dr.Close()
            End Try
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the other loaders, except that a conversion error inside the loop is
    ''' swallowed without a message. The two codes then keep their previous values.
    ''' </summary>
    Sub ConfiguracionProduccion()
        Try
            dr = objConfiguracion.BuscarConfiguracionProduccion(EmpCodigo)
            Try
                While dr.Read
                    CODPOLLO = dr("CODPOLLO")
                    CODPOLLITO = dr("CODPOLLITO")
                End While
            Catch
            Finally
                dr.Close()
            End Try
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Loads the accounting accounts and the tax flags for the company from the parameter row.
    ''' </summary>
    Public Sub ParametrosContables()
        Try
            dr = SentParametros.BuscarParametro(EmpCodigo)
            Try
                While dr.Read
                    ' The temporary accounts do not map in order: 1 is cost, 2 is supplier, 3 is
                    ' customer and 4 is sales. An account not set up (NULL) is read as empty.
                    CUENTAMERCADERIA = dr("CUENTACOMPRA").ToString
                    CUENTACOSTO = dr("CUENTATEMPORAL1").ToString
                    CUENTAVENTA = dr("CUENTATEMPORAL4").ToString
                    CUENTAPROVEEDOR = dr("CUENTATEMPORAL2").ToString
                    CUENTACLIENTE = dr("CUENTATEMPORAL3").ToString
                    ' The tax flags are converted directly to Integer, without ToString. Unlike
                    ' the accounts, a NULL here throws into the Catch and the remaining flags stay
                    ' unset.
                    IVA_VENTAS = dr("IVA_VENTAS")
                    IRE_VENTAS = dr("IRE_VENTAS")
                    IRP_RSP_VENTAS = dr("IRP_RSP_VENTAS")
                    NOIMPUTA_VENTAS = dr("NOIMPUTA_VENTAS")
                    IVA_COMPRAS = dr("IVA_COMPRAS")
                    IRE_COMPRAS = dr("IRE_COMPRAS")
                    IRP_RSP_COMPRAS = dr("IRP_RSP_COMPRAS")
                    NOIMPUTA_COMPRAS = dr("NOIMPUTA_COMPRAS")
                End While
            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                dr.Close()
            End Try
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Registers every module key in the Modulos section of the XML file for the current company
    ''' and user. It stops at the first insert that fails and shows an error popup. The success
    ''' popup appears only when all inserts succeed. It needs funcion and MDI, so it can only run
    ''' after Main's successful login path.
    ''' </summary>
    Sub VerificarModulos()
        Dim ensamblado As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim ruta As String = ensamblado.Location
        Dim Modulo As String
        Dim CodSistema As Long
        Dim sentMod As New sentUsuarios.sentUsuarios
        Dim direccion As String = ruta
        direccion = Path.GetDirectoryName(ruta)

        Dim susFichero As New FileInfo(direccion & "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(susFichero.FullName)

        For Each selectNodes As XmlNode In xmlDoc("configuration")("Modulos")
            If selectNodes.Name = "add" Then
                Modulo = selectNodes.Attributes.GetNamedItem("key").Value.ToString
                ' Looks up the system code in SISTEMAS by NumSistemas and the company.
                CodSistema = funcion.Validar_Tabla("CODSISTEMAS", "SISTEMAS", "NUMSISTEMAS", NumSistemas, EmpCodigo)
                If sentMod.InsertarModulos(EmpCodigo, UsuCodigo, CodSistema, Modulo) = False Then
                    Mensaje("Ha ocurrido un error en el proceso")
                    Exit Sub
                End If
            End If
        Next
        Mensaje("Módulos verificados correctamente")
    End Sub

    ''' <summary>
    ''' Reads the executable's last write time through the scripting FileSystemObject COM component
    ''' and formats it into FechaActualizacion for display.
    ''' </summary>
    Private Sub Consultar_Archivo()
        Dim fs As Scripting.FileSystemObject = New Scripting.FileSystemObjectClass
        Dim aFile As Scripting.File

        Dim ensamblado As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim ruta As String = ensamblado.Location
        Dim Direccion As String = ruta
        Dim Archivo As New FileInfo(Direccion)
        Dim Fecha As String
        Dim File As String
        Fecha = System.IO.File.GetLastWriteTime(ruta)
        File = Archivo.ToString

        Try
            ' GetFile throws when the path does not exist. The user then sees an error box and the
            ' label stays empty.
            aFile = fs.GetFile(File)
        Catch ex As Exception
            MessageBox.Show("No existe el fichero", " Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            FechaActualizacion = ""
            Exit Sub
        End Try

        ' The label is built from the file's last-modified date, then its hour and minute, taken
        ' from the COM file object.
        FechaActualizacion = "Fecha de Versión : " & Format(aFile.DateLastModified.Date, "") & " Hora: " & Format(aFile.DateLastModified.Hour, "") _
        & ":" & Format(aFile.DateLastModified.Minute, "")
        ' Drops both COM references once the label is built.
        aFile = Nothing
        fs = Nothing

    End Sub

    ''' <summary>
    ''' Mail settings come from the first row of the mail configuration table. If there is no row,
    ''' Rows(0) throws before a new ConfiguracionCorreo is created, so the previous settings remain.
    ''' A NULL column stops the fill partway, and the error is swallowed. The two callbacks below
    ''' are installed either way.
    ''' </summary>
    Private Sub CargarConfiguracionFacturacionElectronica()
        Try
            Dim dtr As DataRow = New SentConfiguracion.Configuracion().DsRecuperarConfiguracionMail().Rows(0)
            FacturacionElectronica.Configuracion.ConfiguracionCorreo = New Emailer.ConfiguracionCorreo
            With FacturacionElectronica.Configuracion.ConfiguracionCorreo
                .BCC = dtr.Item("BCC")
                .CC = dtr.Item("CC")
                .CorreoDeEnvio = dtr.Item("CorreoDeEnvio")
                .CredencialMail = dtr.Item("CREDENCIALMAIL")
                .CredencialPassword = dtr.Item("CREDENCIALPASSW")
                .puerto = dtr.Item("PUERTO")
                .host = dtr.Item("HOST")
            End With

        Catch ex As Exception
        End Try
        ' The invoicing library calls this with a document's control code (CDC). Everything else
        ' is looked up from that code, and module fields such as EmpCodigo, UsuCodigo and
        ' IpMaquina are read when the callback runs, not when it is installed.
        VentaDE._EnvioCorreo = Sub(cdc)
                                   Dim logger As LogFE = New LogFE("Envio de Correo de Ventas")
                                   Dim mensajeEnvio As String = ""
                                   logger.Register("--Instanciando el reporte")
                                   Dim info As New SentInformes.Informes
                                   Dim sis As New Funcion.Sistema
                                   logger.Register("--Empezando el envio del correo del comprobante con cdc " & cdc)
                                   ' Finds the sale by its CDC in VENTASDE, then finds the
                                   ' customer of that sale in VENTAS.
                                   Dim CodVenta As Int64 = funcion.Validar_Tabla("CODVENTA", "VENTASDE", "CDC = '" & Replace(cdc, "'", "''") & "' ---", cdc, EmpCodigo)
                                   Dim codcliente As Int64 = funcion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", CStr(CodVenta), EmpCodigo)
                                   ''Setenado los datos a imprimir 
                                   logger.Register("--Seteando los datos del reporte")
                                   Dim CodConf As String = ""
                                   Dim correoEnvio As New Correo
                                   Dim listaAdjuntos As New List(Of String)
                                   ' The branch number and collector number are resolved from the
                                   ' sale. The collector number is used below to fetch the
                                   ' collector's name for the PDF.
                                   Dim num_suc As String = funcion.Validar_Sucursal(CodVenta)
                                   Dim num_cob As String
                                   Dim FIRMADO_SIFEN As String = "0"
                                   num_cob = funcion.Validar_Cobrador(CodVenta)

                                   '--------------------------------------------------'
                                   '--Parte de recuperacion de xml
                                   '--------------------------------------------------'
                                   logger.Register("--Recuperando el xml firmado")
                                   ' The signed XML stored with the sale becomes the second
                                   ' attachment.
                                   Dim xmldoc As String = funcion.Descripcion_Tabla("XML_FIRMADO", "VENTASDE", "CDC = '" & Replace(cdc, "'", "''") & "' ----", cdc, EmpCodigo)
                                   '--------------------------------------------------'
                                   '--Parte de Exportacion del reporte a pdf 
                                   '-------------------------------------------------'
                                   logger.Register("--Exportando el reporte a pdf")
                                   ' The collector and the branch printed on the PDF are the
                                   ' sale's: num_cob, looked up above, and its CODSUCURSAL.
                                   Dim cobrador = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", num_cob, EmpCodigo)
                                   Dim codSucursal As Int64 = funcion.Validar_Tabla("CODSUCURSAL", "VENTAS", "CODVENTA", CStr(CodVenta), EmpCodigo)
                                   ' The report export returns the path of the generated PDF, and
                                   ' that path is attached as is.
                                   Dim archivoPDF As String = info.ImprimirTicket_NUEVO_EMAIL(CodVenta, codSucursal, FIRMADO_SIFEN, EmpCodigo, UsuCodigo, IpMaquina, cobrador)
                                   '--------------------------------------------------------------------------------
                                   listaAdjuntos.Add(archivoPDF)
                                   ' Writes the XML under a relative name, so it lands in the
                                   ' process's current directory. A second send for the same CDC
                                   ' overwrites the earlier file.
                                   System.IO.File.WriteAllText("XML_" & cdc & ".xml", xmldoc)
                                   listaAdjuntos.Add("XML_" & cdc & ".xml")
                                   ' BCC and CC are single-element arrays built from the stored
                                   ' mail settings.
                                   correoEnvio.BCC = {FacturacionElectronica.Configuracion.ConfiguracionCorreo.BCC}
                                   correoEnvio.CC = {FacturacionElectronica.Configuracion.ConfiguracionCorreo.CC}
                                   logger.Register("--Recuperando los correos del cliente")
                                   ' GetCorreos may return empty text after telling the user there
                                   ' is no valid address. The send below is still attempted with
                                   ' that empty recipient, and any failure ends up in the Catch.
                                   Dim correos As String = GetCorreos(codcliente)
                                   logger.Register("--Lista de correos receptores." & correos)
                                   correoEnvio.Adjuntos = listaAdjuntos.ToArray()

                                   logger.Register("---- LISTA DE ADJUNTOS A ENVIAR ----")
                                   ' Logs each attachment path with whether the file exists, so a
                                   ' missing PDF or XML can be traced in the log.
                                   If correoEnvio.Adjuntos IsNot Nothing Then


                                       For Each adjunto In correoEnvio.Adjuntos
                                           logger.Register("ADJUNTO: [" & adjunto & "]  Exists=" & System.IO.File.Exists(adjunto))
                                       Next

                                   Else
                                       logger.Register("? correo.Adjuntos = Nothing")
                                   End If

                                   logger.Register("---------------------------------------")

                                   logger.Register("--Seteando el body del correo")
                                   ' The customer name is built in SQL as trimmed surname, a
                                   ' space, then trimmed first name. ISNULL keeps one missing part
                                   ' from blanking the whole name.
                                   correoEnvio.Body = BODYCORREO(funcion.Descripcion_Tabla("ISNULL(RTRIM(APELLIDO),'') + ' ' + ISNULL(RTRIM(NOMBRE),'') ", "CLIENTES",
                                                                           "CODCLIENTE", CStr(codcliente), EmpCodigo), cdc, "Factura Electrónica")
                                   correoEnvio.Destinatario = correos
                                   correoEnvio.Asunto = "Se ha emitido el comprobante con cdc " & cdc
                                   Try
                                       logger.Register("--Enviando el correo")
                                       ' Enviar gets mensajeEnvio as an argument, and the Finally
                                       ' logs its final value whether or not Enviar threw.
                                       correoEnvio.Enviar(FacturacionElectronica.Configuracion.ConfiguracionCorreo, mensajeEnvio)
                                   Catch ex As Exception
                                       ' A send error shows a modal message and is logged with the
                                       ' full exception. It does not propagate to the invoicing
                                       ' library.
                                       MsgBox("ERROR al enviar correo: " & ex.Message, MsgBoxStyle.Critical)
                                       logger.Register("--Ha ocurrido un error al enviar el correo. Detalles =" & ex.ToString)
                                   Finally
                                       logger.Register(mensajeEnvio)
                                   End Try

                               End Sub

        ' Same flow as the sale callback, for credit notes. The return is looked up in
        ' DEVOLUCIONDE and DEVOLUCION, and its PDF comes from the return ticket export, which
        ' takes the branch number, collector number and CDC.
        DevolucionDE._EnvioCorreo = Sub(cdc)
                                        Dim logger As LogFE = New LogFE("Envio de Correo de Nota de Crédito")
                                        Dim mensajeEnvio As String = ""
                                        logger.Register("--Instanciando el reporte")
                                        Dim info As New SentInformes.Informes
                                        Dim sis As New Funcion.Sistema
                                        logger.Register("--Empezando el envio del correo del comprobante con cdc " & cdc)
                                        ' Finds the return by its CDC, then finds its customer in
                                        ' DEVOLUCION.
                                        Dim coddev As Int64 = funcion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCIONDE", "CDC = '" & Replace(cdc, "'", "''") & "' ---", cdc, EmpCodigo)
                                        Dim codcliente As Int64 = funcion.Validar_Tabla("CODCLIENTE", "DEVOLUCION", "CODDEVOLUCION", CStr(coddev), EmpCodigo)
                                        ''Setenado los datos a imprimir 
                                        logger.Register("--Seteando los datos del reporte")
                                        Dim CodConf As String = ""
                                        Dim correoEnvio As New Correo
                                        Dim listaAdjuntos As New List(Of String)
                                        ' Branch and collector numbers come from the return's own
                                        ' helpers and are passed as text to the return ticket
                                        ' export.
                                        Dim num_suc As String = funcion.Validar_Sucursal_Dev(coddev)
                                        Dim num_cob As String
                                        Dim FIRMADO_SIFEN As String = "1"
                                        num_cob = funcion.Validar_Cobrador_dEV(coddev)

                                        '--------------------------------------------------'
                                        '--Parte de recuperacion de xml
                                        '--------------------------------------------------'
                                        logger.Register("--Recuperando el xml firmado")
                                        Dim xmldoc As String = funcion.Descripcion_Tabla("XML_FIRMADO", "DEVOLUCIONDE", "CDC = '" & Replace(cdc, "'", "''") & "' ----", cdc, EmpCodigo)
                                        '--------------------------------------------------'
                                        '--Parte de Exportacion del reporte a pdf 
                                        '-------------------------------------------------'
                                        logger.Register("--Exportando el reporte a pdf")
                                        ' The returned path names the credit note PDF that is
                                        ' attached below.
                                        Dim archivoPDF As String = info.ImprimirTicket_Devolucion_EMAIL(coddev, num_suc, num_cob, 0, EmpCodigo.ToString(), cdc, 0, "")
                                        '--------------------------------------------------------------------------------
                                        listaAdjuntos.Add(archivoPDF)
                                        ' As in the sale callback, the XML is written under a
                                        ' relative name and overwrites any earlier file for the
                                        ' same CDC.
                                        System.IO.File.WriteAllText("XML_" & cdc & ".xml", xmldoc)
                                        listaAdjuntos.Add("XML_" & cdc & ".xml")
                                        correoEnvio.BCC = {FacturacionElectronica.Configuracion.ConfiguracionCorreo.BCC}
                                        correoEnvio.CC = {FacturacionElectronica.Configuracion.ConfiguracionCorreo.CC}
                                        logger.Register("--Recuperando los correos del cliente")
                                        ' Recipients are resolved the same way as for sales. An
                                        ' empty result still reaches Enviar.
                                        Dim correos As String = GetCorreos(codcliente)
                                        logger.Register("--Lista de correos receptores." & correos)
                                        correoEnvio.Adjuntos = listaAdjuntos.ToArray()

                                        logger.Register("---- LISTA DE ADJUNTOS A ENVIAR ----")
                                        If correoEnvio.Adjuntos IsNot Nothing Then


                                            For Each adjunto In correoEnvio.Adjuntos
                                                logger.Register("ADJUNTO: [" & adjunto & "]  Exists=" & System.IO.File.Exists(adjunto))
                                            Next

                                        Else
                                            logger.Register("? correo.Adjuntos = Nothing")
                                        End If

                                        logger.Register("---------------------------------------")

                                        logger.Register("--Seteando el body del correo")
                                        ' The body uses the credit note wording. Otherwise the
                                        ' customer name is built the same way as for invoices.
                                        correoEnvio.Body = BODYCORREO(funcion.Descripcion_Tabla("ISNULL(RTRIM(APELLIDO),'') + ' ' + ISNULL(RTRIM(NOMBRE),'') ", "CLIENTES",
                                                                                "CODCLIENTE", CStr(codcliente), EmpCodigo), cdc, "Nota de Crédito Electrónica")
                                        correoEnvio.Destinatario = correos
                                        correoEnvio.Asunto = "Se ha emitido el comprobante con cdc " & cdc
                                        Try
                                            logger.Register("--Enviando el correo")
                                            ' The outcome text from Enviar is logged in the
                                            ' Finally whether or not the send threw.
                                            correoEnvio.Enviar(FacturacionElectronica.Configuracion.ConfiguracionCorreo, mensajeEnvio)
                                        Catch ex As Exception
                                            MsgBox("ERROR al enviar correo: " & ex.Message, MsgBoxStyle.Critical)
                                            logger.Register("--Ha ocurrido un error al enviar el correo. Detalles =" & ex.ToString)
                                        Finally
                                            logger.Register(mensajeEnvio)
                                        End Try

                                    End Sub
    End Sub

    ''' <summary>
    ''' Reads the customer's three address columns, keeps those that IsValidEmail accepts, and joins
    ''' them with commas in that order. For example, if EMAIL is A, EMAIL2 fails validation and
    ''' EMAILSET is B, listo becomes "A,B," and then "A,B". The same address in two columns is
    ''' listed twice.
    ''' </summary>
    Public Function GetCorreos(ByVal codCliente As Long) As String
        Dim EMAILCLIENTE As String
        Dim EMAILCLIENTE2 As String
        Dim EMAILCLIENTESET As String
        ' Each column is trimmed in SQL. codCliente is a Long, so only digits reach the query
        ' text.
        EMAILCLIENTE = funcion.ExecuteScalar("SELECT RTRIM(EMAIL) FROM CLIENTES WHERE CODCLIENTE = " & codCliente)
        EMAILCLIENTE2 = funcion.ExecuteScalar("SELECT RTRIM(EMAIL2) FROM CLIENTES WHERE CODCLIENTE = " & codCliente)
        EMAILCLIENTESET = funcion.ExecuteScalar("SELECT RTRIM(EMAILSET) FROM CLIENTES WHERE CODCLIENTE = " & codCliente)
        Dim listo As String = ""

        'If quiero romper el debugger pulsar alt + pause break y luego click en pause break
        If System.Diagnostics.Debugger.IsAttached Then
            ' With a debugger attached, all three addresses are replaced by one fixed test
            ' address, so mail sent while debugging does not reach the customer.
            EMAILCLIENTE = "pruebas@correo.example"
            EMAILCLIENTE2 = "pruebas@correo.example"
            EMAILCLIENTESET = "pruebas@correo.example"
        End If
        If funcion.IsValidEmail(EMAILCLIENTE) Then listo = EMAILCLIENTE & ","
        If funcion.IsValidEmail(EMAILCLIENTE2) Then listo = listo & EMAILCLIENTE2 & ","
        If funcion.IsValidEmail(EMAILCLIENTESET) Then listo = listo & EMAILCLIENTESET & ","

        ' No valid address: the user is told and the caller gets empty text.
        If listo.Trim() = "" Then

            MsgBox("El cliente no posee una direccion de correo válida, por lo que no se le enviará el correo con el kuDE", MsgBoxStyle.Information)
            Return ""
        Else
            ' Cuts at the last comma to drop the trailing separator added after each accepted
            ' address.
            listo = listo.Substring(0, listo.LastIndexOf(",")) 'Eliminar la ultima coma 
        End If
        Return listo
    End Function

    ''' <summary>
    ''' Builds the HTML body of the notification mail. The four dynamic values are HTML-encoded
    ''' first, and the layout uses nested tables with inline styles. tipo is shown in the title, the
    ''' header, the opening paragraph and the document box. For example, "Factura Electrónica" gives
    ''' the title "Factura Electrónica emitida".
    ''' </summary>
    Public Function BODYCORREO(cliente As String, cdc As String, tipo As String) As String

        ' Escapamos datos dinámicos 
        Dim clienteSeguro = System.Net.WebUtility.HtmlEncode(cliente)
        Dim cdcSeguro = System.Net.WebUtility.HtmlEncode(cdc)
        Dim tipoSeguro = System.Net.WebUtility.HtmlEncode(tipo)
        ' The company name for the signature is read from EmpDescripcion when the body is built.
        Dim empresaSegura = System.Net.WebUtility.HtmlEncode(EmpDescripcion)

        ' Creamos el StringBuilder 
        Dim html As New System.Text.StringBuilder()

        ' Añadimos el html 
        html.AppendLine("<!DOCTYPE html>")
        html.AppendLine("<html lang=""es"">")
        html.AppendLine("<head>")
        html.AppendLine("<meta charset=""UTF-8"">")
        html.AppendLine("<meta name=""viewport"" content=""width=device-width, initial-scale=1.0"">")
        html.AppendLine("<title>" & tipoSeguro & " emitida</title>")
        html.AppendLine("</head>")
        html.AppendLine("<body style=""margin:0;padding:0;background-color:#edf2f8;font-family:Arial,Helvetica,sans-serif;"">")
        html.AppendLine("<table role=""presentation"" width=""100%"" cellpadding=""0"" cellspacing=""0"" border=""0"" style=""background-color:#edf2f8;"">")
        html.AppendLine("<tr><td align=""center"" style=""padding:35px 12px;"">")
        html.AppendLine("<table role=""presentation"" width=""600"" cellpadding=""0"" cellspacing=""0"" border=""0"" style=""width:100%;max-width:600px;background-color:#ffffff;border-radius:12px;overflow:hidden;"">")

        ' Header
        html.AppendLine("<tr><td align=""center"" style=""background-color:#12294c;padding:40px 25px;"">")
        html.AppendLine("<div style=""font-size:12px;font-weight:bold;letter-spacing:2px;color:#8bd2f7;margin-bottom:15px;"">")
        html.AppendLine("NOTIFICACIÓN ELECTRÓNICA")
        html.AppendLine("</div>")

        html.AppendLine("<h1 style=""font-size:25px;line-height:34px;color:#ffffff;margin:0;font-weight:bold;"">")
        html.AppendLine(tipoSeguro & "<br>Emitida")
        html.AppendLine("</h1>")

        html.AppendLine("<p style=""font-size:13px;color:#b9cde5;margin:15px 0 0;"">")
        html.AppendLine("Comprobante electrónico disponible")
        html.AppendLine("</p>")
        html.AppendLine("</td></tr>")

        ' Body 
        html.AppendLine("<tr><td style=""padding:35px 30px;"">")

        ' Badge/Visual 
        html.AppendLine("<table role=""presentation"" width=""100%"" cellpadding=""0"" cellspacing=""0"" border=""0"">")
        html.AppendLine("<tr><td align=""center"" style=""padding-bottom:28px;"">")
        html.AppendLine("<span style=""display:inline-block;background-color:#e9f7ef;color:#16834a;padding:12px 18px;border-radius:25px;font-size:12px;font-weight:bold;letter-spacing:0.5px;"">")
        ' The check mark is written as a numeric HTML character reference.
        html.AppendLine("&#10003; &nbsp; DOCUMENTO EMITIDO CORRECTAMENTE")
        html.AppendLine("</span>")
        html.AppendLine("</td></tr></table>")

        html.AppendLine("<p style=""font-size:16px;color:#1e293b;font-weight:bold;margin:0 0 16px;"">")
        html.AppendLine("Estimado/a " & clienteSeguro & ",")
        html.AppendLine("</p>")

        html.AppendLine("<p style=""font-size:14px;color:#475569;line-height:24px;margin:0 0 25px;"">")
        html.AppendLine("Nos complace informarle que su <strong>" & tipoSeguro & "</strong> ")
        html.AppendLine("ha sido <strong>emitida correctamente</strong>. ")
        html.AppendLine("Encontrará los documentos correspondientes adjuntos a este correo electrónico.")
        html.AppendLine("</p>")

        ' Cuadro CDC 
        html.AppendLine("<table role=""presentation"" width=""100%"" cellpadding=""0"" cellspacing=""0"" border=""0"" style=""background-color:#f5f8fc;border:1px solid #e1e8f1;border-radius:8px;"">")
        html.AppendLine("<tr><td style=""padding:20px 18px 12px;"">")
        html.AppendLine("<span style=""font-size:16px;font-weight:bold;color:#18375d;"">")
        html.AppendLine("&#128196; &nbsp; Información del documento")
        html.AppendLine("</span>")
        html.AppendLine("</td></tr>")

        html.AppendLine("<tr><td style=""padding:12px 18px;border-top:1px solid #e1e8f1;"">")
        html.AppendLine("<div style=""font-size:11px;color:#64748b;letter-spacing:0.5px;margin-bottom:7px;"">")
        html.AppendLine("TIPO DE DOCUMENTO")
        html.AppendLine("</div>")
        html.AppendLine("<div style=""font-size:14px;color:#1e293b;font-weight:bold;"">")
        html.AppendLine(tipoSeguro)
        html.AppendLine("</div>")
        html.AppendLine("</td></tr>")

        html.AppendLine("<tr><td style=""padding:15px 18px;border-top:1px solid #e1e8f1;"">")
        html.AppendLine("<div style=""font-size:11px;color:#64748b;letter-spacing:0.5px;margin-bottom:7px;"">")
        html.AppendLine("CÓDIGO DE CONTROL (CDC)")
        html.AppendLine("</div>")
        ' The CDC is one long unbroken string, so these styles let it wrap anywhere instead of
        ' widening the box.
        html.AppendLine("<div style=""font-size:13px;color:#1e293b;font-weight:bold;overflow-wrap:anywhere;word-break:break-all;line-height:22px;"">")
        html.AppendLine(cdcSeguro)
        html.AppendLine("</div>")
        html.AppendLine("</td></tr>")

        html.AppendLine("</table>")

        ' Cuadro Archivos 
        html.AppendLine("<table role=""presentation"" width=""100%"" cellpadding=""0"" cellspacing=""0"" border=""0"" style=""margin-top:22px;background-color:#eef5ff;border-left:4px solid #2866b1;border-radius:6px;"">")
        html.AppendLine("<tr><td style=""padding:20px;"">")
        html.AppendLine("<div style=""font-size:15px;color:#18375d;font-weight:bold;margin-bottom:10px;"">")
        html.AppendLine("&#128206; &nbsp; Documentos adjuntos")
        html.AppendLine("</div>")
        html.AppendLine("<p style=""font-size:13px;color:#475569;line-height:22px;margin:0;"">")
        html.AppendLine("El <strong>KuDE</strong> correspondiente a su comprobante electrónico ")
        html.AppendLine("se encuentra adjunto a este correo para su consulta y respaldo.")
        html.AppendLine("</p>")
        html.AppendLine("</td></tr>")
        html.AppendLine("</table>")

        ' Mensaje final 
        html.AppendLine("<p style=""font-size:14px;color:#475569;line-height:24px;margin:28px 0 18px;"">")
        html.AppendLine("Le recomendamos verificar la información del documento. ")
        html.AppendLine("Si tiene alguna consulta o necesita información adicional, ")
        html.AppendLine("no dude en ponerse en contacto con nosotros.")
        html.AppendLine("</p>")

        html.AppendLine("<p style=""font-size:14px;color:#475569;line-height:24px;margin:0 0 25px;"">")
        html.AppendLine("Agradecemos su confianza en nuestros servicios.")
        html.AppendLine("</p>")

        html.AppendLine("<p style=""font-size:14px;color:#475569;line-height:24px;margin:0;"">")
        html.AppendLine("Saludos cordiales,<br>")
        ' Signs the mail with the encoded company name.
        html.AppendLine("<strong style=""color:#18375d;font-size:15px;"">" & empresaSegura & "</strong>")
        html.AppendLine("</p>")
        html.AppendLine("</td></tr>")

        ' Footer 
        html.AppendLine("<tr><td align=""center"" style=""background-color:#edf2f8;padding:25px 20px;"">")
        html.AppendLine("<p style=""font-size:12px;color:#64748b;line-height:20px;margin:0;"">")
        html.AppendLine("Este es un correo automático.<br>")
        html.AppendLine("Por favor, no responda a este mensaje.")
        html.AppendLine("</p>")

        html.AppendLine("<p style=""font-size:11px;color:#94a3b8;margin:14px 0 0;"">")
        html.AppendLine("Notificación de documentos electrónicos")
        html.AppendLine("</p>")
        html.AppendLine("</td></tr>")

        html.AppendLine("</table>")
        html.AppendLine("</td></tr>")
        html.AppendLine("</table>")
        html.AppendLine("</body>")
        html.AppendLine("</html>")

        ' Returns the whole document as one string. Each AppendLine added a line break, which does
        ' not change how the HTML is rendered.
        Return html.ToString()

    End Function


#End Region

End Module
End Namespace
