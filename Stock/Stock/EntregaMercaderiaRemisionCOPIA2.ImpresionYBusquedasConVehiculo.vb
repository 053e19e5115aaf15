' Handles data entry and printing for a goods-delivery remission form. Validated handlers turn the
' numbers the user types (remission date, vehicle, driver, delivery point, transfer order, receipt
' type) into database codes kept in each TextBox's Tag, where 0 means unresolved. They fill the
' matching description labels and move focus back on failure. Many checks run only while cmdGrabar
' is enabled. Search dialogs exchange their choice through the shared Principal and MdBuscador
' settings, and window state and gradient colours are read from and written back to ElriVo.xml
' beside the assembly. Printing asks for confirmation, resolves and caches the printer name in
' nomImpresora, then feeds a Crystal Reports document from a dataset built by SentInformes.
Option Compare Text

Imports SentDetallePc.DetPc
Imports SentInformes.Informes
Imports System.ComponentModel
Imports System.Xml
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents; TextBox32_Validated sets its text to "1" and then calls its Validated
    ''' handler directly.
    ''' </summary>
    Friend WithEvents TxtMotivoemision As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Passed as the validity-start argument to the autoimpresor report builder in ImpEntrega2,
    ''' next to finvigencia.
    ''' </summary>
    Dim iniciovigencia As String

    ''' <summary>
    ''' Passed to both the autoimpresor and the electronic report builders in ImpEntrega2.
    ''' </summary>
    Dim CODIGO As Integer
    ''' <summary>
    ''' The due date is copied into TextBox31 before anything else, so it follows the remission date
    ''' even when validation fails below.
    ''' </summary>
    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        TextBox31.Text = TextBox30.Text
        If RTrim(TextBox30.Text) = "" Then
            Mensaje("Ingrese la Fecha de Remisión")
            TextBox30.Focus()
        Else
            If cmdGrabar.Enabled Then
                ' The duplicate-number query runs only while editing and only when TextBox29.Tag
                ' is nonzero.
                If Not TextBox29.Tag = 0 Then
                    ' Single quotes are doubled so the typed values stay inside their SQL string
                    ' literals. The query matches remission number, delivery date and branch, and
                    ' the company code goes in as the last argument after the trailing "CODEMPRESA
                    ' = ".
                    If sentFuncion.Validar_NumCodigo("NUMREMISION", "VENTASENTREGA", "NUMREMISION = '" & Replace(TextBox29.Text.Trim, "'", "''") & "' " & _
                                                     " AND FECHAENTREGA = '" & Replace(TextBox30.Text, "'", "''") & "' and CODSUCURSAL = " & SucCodigo & " " & _
                                                     "and CODEMPRESA = ", EmpCodigo) Then
                        Mensaje("El número de Remisión generado ya existe")
                        TextBox29.Focus()
                    Else
                        TextBox31.Focus()
                        If TextBox30.Text = "" Then
                            Mensaje("La fecha del comprobante no puede quedar en blanco")
                            TextBox30.Focus()
                        End If
                        If IsDate(TextBox30.Text) Then
                            ' Assigning the Date back to Text rewrites the entry in the culture's
                            ' short date form, so later CDate calls parse a normalised value.
                            TextBox30.Text = CDate(TextBox30.Text)
                            Dim FechaInicio As Date = CDate(TextBox30.Text)
                            Dim FechaResultante As Date = SumarDiasHabiles(FechaInicio, 3)
                            ' The due date is the start plus 3 days unless that crosses into
                            ' another month, in which case it falls back to the start date. For
                            ' example, 15/03 gives 18/03, but 30/03 would give 02/04, so TextBox31
                            ' keeps 30/03.
                            If FechaResultante.Month <> FechaInicio.Month Then
                                TextBox31.Text = TextBox30.Text
                            Else
                                TextBox31.Text = FechaResultante.ToString("dd/MM/yyyy")
                            End If
                        Else
                            Mensaje("La fecha introducida no es válida")
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds one calendar day per loop pass, with no check of the weekday, so the result is
    ''' fechaInicio plus diasHabiles days. For example, Friday the 10th plus 3 gives Monday the
    ''' 13th. Zero or a negative count returns the start date unchanged.
    ''' </summary>
    Function SumarDiasHabiles(ByVal fechaInicio As Date, ByVal diasHabiles As Integer) As Date
        Dim contadorDias As Integer = 0
        Dim fechaResultante As Date = fechaInicio

        While contadorDias < diasHabiles
            ' Incrementar la fecha resultante en un día
            fechaResultante = fechaResultante.AddDays(1)
            contadorDias += 1


        End While
        Return fechaResultante
    End Function
    ''' <summary>
    ''' Leaving the due-date box always recomputes it from TextBox30 whenever that holds a valid
    ''' date, so a date typed by hand into TextBox31 is overwritten by the same 3-day, same-month
    ''' rule.
    ''' </summary>
    Private Sub TextBox31_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox31.Validated
        If RTrim(TextBox31.Text) = "" Then
            TextBox31.Text = TextBox30.Text
        End If
        If IsDate(TextBox30.Text) Then
            TextBox30.Text = CDate(TextBox30.Text)
            Dim FechaInicio As Date = CDate(TextBox30.Text)
            Dim FechaResultante As Date = SumarDiasHabiles(FechaInicio, 3)
            If FechaResultante.Month <> FechaInicio.Month Then
                TextBox31.Text = TextBox30.Text
            Else
                TextBox31.Text = FechaResultante.ToString("dd/MM/yyyy")
            End If
        Else
            Mensaje("La fecha introducida no es válida")
        End If
    End Sub
    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox32.Validated
        ' Validar_Tabla maps the vehicle number to its CODVEHICULO, and the handler treats 0 as
        ' not found.
        TextBox32.Tag = sentFuncion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "NUMVEHICULO", _
                                                  TextBox32.Text, EmpCodigo, True)
        If TextBox32.Tag = 0 Then
            Mensaje("Vehículo inexistente..verifique!!!")
            TextBox32.Text = ""
            Label53.Text = ""
            TextBox32.Focus()
        Else
            ' A vehicle that exists but has a null required field is cleared, with its Tag reset
            ' to 0, so the form never keeps an incomplete vehicle.
            If Validarvehiculo(CStr(TextBox32.Tag)) Then
                Label53.Text = sentFuncion.Descripcion_Tabla("DESVEHICULO", "VEHICULOS", "CODVEHICULO", CStr(TextBox32.Tag), EmpCodigo, True)
            Else
                TextBox32.Text = ""
                TextBox32.Tag = 0
                Label53.Text = ""
                TextBox32.Focus()
            End If
            ' Vehicle number "60" sets the cost and remission responsibles to "2" and any other
            ' number sets them to "1". Condition "DAP" and motive "1" are the same in both
            ' branches. After a failed Validarvehiculo the text is already "", so the "1" branch
            ' runs.
            If TextBox32.Text = "60" Then
                TxtResponsablecosto.Text = "2"
                ' Each dependent handler is called directly with Nothing arguments, so its lookup
                ' and label fill run as if the user had tabbed out of that box.
                TxtResponsablecosto_Validated(Nothing, Nothing)

                TxtResponsableremision.Text = "2"
                TxtResponsableremision_Validated(Nothing, Nothing)
                TxtCondicionnegociacion.Text = "DAP"
                TxtCondicionnegociacion_Validated(Nothing, Nothing)

                TxtMotivoemision.Text = "1"
                TxtMotivoemision_Validated(Nothing, Nothing)
            Else
                TxtResponsablecosto.Text = "1"
                TxtResponsablecosto_Validated(Nothing, Nothing)

                TxtResponsableremision.Text = "1"
                TxtResponsableremision_Validated(Nothing, Nothing)
                TxtCondicionnegociacion.Text = "DAP"
                TxtCondicionnegociacion_Validated(Nothing, Nothing)

                TxtMotivoemision.Text = "1"
                TxtMotivoemision_Validated(Nothing, Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns False with no message when the vehicle has no row. Otherwise it checks every column
    ''' of the first row for DBNull and names the failing one through campos(x), so the query's
    ''' columns must come in the order Marca, Modalidad transporte, Tipo Transporte, Chapa.
    ''' </summary>
    Private Function Validarvehiculo(ByVal codvehiculo As String) As Boolean
        Dim datos As DataTable = sentFuncion.DTVehiculo(codvehiculo, EmpCodigo)
        If datos.Rows.Count > 0 Then
            Dim campos(3) As String
            campos = {"Marca", "Modalidad transporte", "Tipo Transporte", "Chapa"}
            Dim indice As Short = datos.Columns.Count - 1
            Dim x As Short
            For x = 0 To indice
                If IsDBNull(datos.Rows(0)(x)) Then
                    Mensaje("Verifique " & campos(x) & " del vehículo")
                    Validarvehiculo = False
                    Exit Function
                End If
            Next
            Validarvehiculo = True
        Else
            Validarvehiculo = False
        End If
    End Function
    Private Sub TextBox33_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox33.Validated
        ' The shared dependent-code validation resolves NUMCHOFER into TextBox33.Tag and fills
        ' Label54, and whatever text it returns is shown through Mensaje.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox33, Label54, "CODCHOFER", "CHOFERES", "RTRIM(DESCHOFER)", "NUMCHOFER", EmpCodigo))
        If cmdGrabar.Enabled Then
            If TextBox33.Text.Trim <> "" Then
                Dim direccionChofer As String = sentFuncion.Descripcion_Tabla("DIRECCION", "CHOFERES", "NUMCHOFER", TextBox33.Text.Trim, EmpCodigo, True)

                ' While editing, a driver whose DIRECCION comes back empty is rejected: Tag, text
                ' and label are cleared and focus returns.
                If direccionChofer.Length = 0 Then
                    Mensaje("El chófer seleccionado no tiene una dirección asignada, por favor verifique.")
                    TextBox33.Tag = 0
                    TextBox33.Text = ""
                    Label54.Text = ""
                    TextBox33.Focus()
                    Exit Sub
                End If
            End If
        End If
    End Sub
    Private Sub TextBox37_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox37.Validated
        ' isnull turns a null CODSUCURSAL into 0, so a branch without a code is handled as
        ' non-existent.
        TextBox37.Tag = sentFuncion.Validar_Tabla("isnull(CODSUCURSAL,0)", "SUCURSAL", "NUMSUCURSAL", TextBox37.Text, EmpCodigo, True)
        If TextBox37.Tag <> 0 Then
            Label59.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(TextBox37.Tag), EmpCodigo, True)
            'Ingresando el código de la Sucursal en la grilla para grabarlo posteriormente en Ventas_Entrega.
            If detEntrega.Rows.Count > 0 Then
                Dim x As Integer
                For x = 0 To detEntrega.Rows.Count - 1
                    ' Every detail row receives the entered branch number, not the resolved code,
                    ' in its "Sucursal" column, so changing the delivery point later rewrites all
                    ' rows.
                    detEntrega.Rows(x)("Sucursal") = TextBox37.Text
                Next
            End If
        Else
            Mensaje("No existe el Punto de Entrega ingresado para este tipo de Comprobante.")
            TextBox37.Focus()
            Exit Sub
        End If
        If TextBox37.Text.Trim.Length = 0 Then
            Mensaje("Debe ingresar el Punto de Entrega.")
            TextBox37.Focus()
        End If
    End Sub
    Private Sub TextBox38_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox38.Validated
        If cmdGrabar.Enabled Then
            If TextBox38.Text.Trim.Length > 0 Then
                ' The transfer order is searched only among those of the sale in TextBox4.Tag. The
                ' same lookup runs once to test existence and again to store the code in the Tag.
                If sentFuncion.Validar_Tabla("CODORDENTRANSFER", "ORDENTRANSFERENCIA", _
                                             "CODVENTA = " & TextBox4.Tag & " and NUMORDEN", TextBox38.Text, EmpCodigo, True) > 0 Then
                    TextBox38.Tag = sentFuncion.Validar_Tabla("CODORDENTRANSFER", "ORDENTRANSFERENCIA", _
                                                 "CODVENTA =" & TextBox4.Tag & " and NUMORDEN", TextBox38.Text, EmpCodigo, True)
                    ' SQL Server style 103 shows the order date as dd/mm/yyyy, and the order's
                    ' detail is then loaded into the form.
                    Label61.Text = sentFuncion.Descripcion_Tabla("convert(varchar(10), FECHA, 103)", "ORDENTRANSFERENCIA", "CODVENTA = " & TextBox4.Tag & " and NUMORDEN", TextBox38.Text, Principal.EmpCodigo, True)
                    CargarDetalleOrdenTransfer()
                Else
                    Mensaje("No existe Orden de Transferencia con el Número ingresado.")
                    TextBox38.Text = ""
                    TextBox38.Tag = 0
                    Label61.Text = ""
                    TextBox38.Focus()
                End If
            Else
                ' Clearing the order number while editing also clears its Tag and date label.
                TextBox38.Tag = 0
                Label61.Text = ""
            End If
        End If
    End Sub
    Private Sub TextBox35_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.Validated
        ' The comprobante type is resolved into TextBox35.Tag and Label57 by the shared dependent
        ' validation.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox35, Label57, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

        If TextBox35.Text.Length > 0 Then
            If Not TextBox35.Tag = 0 Then
                Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo, True)
                ' An empty description is reported as a comprobante without an assigned number
                ' range and rejects the entry.
                If Label57.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox35.Tag = 0
                    TextBox35.Text = ""
                    Label57.Text = ""
                    TextBox35.Focus()
                End If
                ' The series comes from DETPC for the branch in TextBox17.Tag, this machine's IP
                ' and the chosen comprobante. Val turns an empty or non-numeric series into 0,
                ' which is rejected only when PCElectronico is True.
                NroSerie = sentFuncion.Descripcion_Tabla("SERIE", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & _
                                                         " And IP = '" & IpMaquina2 & "' AND CODCOMPROBANTE", CStr(TextBox35.Tag), EmpCodigo, True)
                If Val(NroSerie) = 0 And PCElectronico = True Then
                    Mensaje("Verifique el número de serie para este comprobante")
                    TextBox35.Tag = 0
                    TextBox35.Text = ""
                    Label57.Text = ""
                    TextBox35.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated

    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    ''' <summary>
    ''' Sets the shared Principal search fields (key, description, barcode, joined product/line
    ''' table) before opening the dialog. Campo_clave_tablas is reset to 0 first, so a cancelled
    ''' dialog leaves 0.
    ''' </summary>
    Sub buscar_producto()
        Dim buscar As New BuscarCodigo
        Dim rutinas As New Funcion.Funcion

        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = "P.CODPRODUCTO"
        Principal.DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - '  + RTRIM(L.DESLINEA)"
        Principal.NumCodigoBus = "P.CODIGOBARRA"
        Principal.NombretablaBus = "PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA"

        buscar.sentencia_where = "P.CODEMPRESA = "
        buscar.Text = "Producto"
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim datos As parametros
            datos = buscar.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = datos.CodBuscar
        End If
        buscar.Dispose()
    End Sub
    Sub BuscarXNumero()
        ' Lists sales with ESTADO other than 5, showing the date as dd/mm/yyyy and the number
        ' followed by CONTADO for MODALIDADPAGO 0 or CREDITO for 1.
        MdBuscador.Buscar_Tabla_Ultimo("VENTAS", "CONVERT(VARCHAR(10), FECHAVENTA, 103)", "CODVENTA", "(RTRIM(NUMVENTA) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "Buscar Ventas", "ESTADO <> 5 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
        ' "0" means nothing was chosen. Otherwise the chosen CODVENTA is shown in TextBox1 and the
        ' form is loaded from it.
        If MdBuscador.Campo_clave_tablas <> "0" Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
        End If
    End Sub
    ''' <summary>
    ''' Generic form of buscar_producto for any table. The caller passes the code, description and
    ''' number columns, and reads the result from MdBuscador.Campo_clave_tablas, which stays "0"
    ''' when the dialog is not confirmed.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim buscar As New BuscarCodigo
        Dim rutinas As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla
        MdBuscador.Campo_clave_tablas = "0"
        buscar.Text = nombre_tabla
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim datos As parametros
            datos = buscar.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = datos.CodBuscar
        End If
        buscar.Dispose()
    End Sub
    Sub Configuraciones()
        Dim Assm As System.Reflection.Assembly
        Assm = System.Reflection.Assembly.GetExecutingAssembly()

        'ruta del archivo
        Dim Ruta As String = Assm.Location
        Dim r2 As String
        r2 = Ruta
        r2 = System.IO.Path.GetDirectoryName(Ruta)

        ' ElriVo.xml must sit in the assembly's folder, and XmlDocument.Load throws if it is
        ' missing.
        Dim SourceFile As New IO.FileInfo(r2 & "\ElriVo.xml")
        Dim XMLDoc As New Xml.XmlDocument
        XMLDoc.Load(SourceFile.FullName)

        Dim nodo As XmlNode
        ' Only "add" elements directly under configuration/Usuario are read, and each one must
        ' carry a key attribute. The keys set the maximised state (value "1") and the two gradient
        ' colours by name.
        For Each nodo In XMLDoc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemision" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor1" Then
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor2" Then
                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reverses Configuraciones on close. Only "add" entries that already exist with the three keys
    ''' are updated, so a missing key is never created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Dim Assm As System.Reflection.Assembly
        Assm = System.Reflection.Assembly.GetExecutingAssembly()

        'ruta del archivo
        Dim Ruta As String = Assm.Location
        Dim r2 As String
        r2 = Ruta
        r2 = System.IO.Path.GetDirectoryName(Ruta)

        Dim SourceFile As New IO.FileInfo(r2 & "\ElriVo.xml")
        Dim XMLDoc As New Xml.XmlDocument
        XMLDoc.Load(SourceFile.FullName)

        Dim nodo As XmlNode
        For Each nodo In XMLDoc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemision" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor1" Then
                    ' Color1 and Color2 are written as the stored values, which Configuraciones
                    ' reads back with Color.FromName.
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        XMLDoc.Save(SourceFile.FullName)
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        ' While editing, scrolling the grid sends focus back to TextBox9.
        If cmdGrabar.Enabled Then TextBox9.Focus()
    End Sub
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        ' txtFocus's text works as a command, and Option Compare Text makes the checks
        ' case-insensitive. "linea" is replaced by "agregarNuevoDetalle()" before agregarDetalle
        ' runs, so the next If also matches and agregarNuevoDetalle runs too.
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox9.Focus()
        End If
        ' The text is not reset here, so each later focus on txtFocus calls agregarNuevoDetalle
        ' again until something else changes it.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()
        End If
    End Sub
    Sub InformeEntregas()
        Dim rutinasini As New Funcion.Sistema
        Dim sentInf As New SentInformes.Informes
        Dim vi As New VerInformes
        Dim ruta As String = rutinasini.AppPath(False)
        Dim car As String = ruta.Substring(ruta.Length - 3, 3)
        If car = "bin" Then
            ruta = ruta.Substring(0, ruta.Length - 4)
        End If
    End Sub

    Private Sub ImprimirComprobante2()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea imprimir este Comprobante"
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' The printer name is looked up only when none is cached. When the reader returns
            ' several rows, the last "impresora" value wins, and it stays in nomImpresora for
            ' later prints.
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Val(TextBox29.Tag), IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        Do While dr.Read
                            nomImpresora = dr.Item("impresora")
                        Loop
                    Catch ex As Exception
                        Mensaje(ex.Message)
                    Finally
                        ' The reader is closed in Finally, so a failure while reading still
                        ' releases it.
                        dr.Close()
                    End Try
                Catch ex As Exception
                    Mensaje(ex.Message)
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ' Company data is loaded before ImpEntrega2 builds its datasets.
                traerdatosempresa()
                ImpEntrega2(nomImpresora)

            End If
        End If
        msg.Dispose()
    End Sub
    ''' <summary>
    ''' Prints three times, passing the pass number i to the autoimpresor dataset builder. The
    ''' electronic branch does not receive i, so it prints the same dataset on each pass.
    ''' </summary>
    Sub ImpEntrega2(ByVal nomImpresora As String)
        Dim rutinasini As New Funcion.Sistema
        Dim sentInf As New SentInformes.Informes
        For i As Integer = 1 To 3

            Dim ruta As String = rutinasini.AppPath(False)
            Dim printer As Object
            ' When the application path ends in "bin" (case-insensitive), its last four characters
            ' are removed, so "C:\App\bin" becomes "C:\App" and DsBalance.xsd is taken from the
            ' parent folder.
            Dim car As String = ruta.Substring(ruta.Length - 3, 3)
            If car = "bin" Then
                ruta = ruta.Substring(0, ruta.Length - 4)
            End If
            ruta = ruta & "\DsBalance.xsd"

            ' The comprobante's ELECTRONICO flag selects the report, and any value other than "1"
            ' uses the autoimpresor layout with timbrado, validity and issue-point data.
            Dim test As String = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), EmpCodigo, True)
            If test <> "1" Then
                printer = New impNotaRemisionAutoimpresor



                ' printer is declared as Object, so SetDataSource, PrintOptions and PrintToPrinter
                ' are bound at run time.
                printer.SetDataSource(sentInf.ImpEntregaMercaderiaAutoimpresor(ruta, EmpCodigo, EmpDescripcion, Val(TextBox29.Text), TextBox35.Text, Val(TextBox3.Tag), TextBox30.Text, Timbrado, HabTimbrado, iniciovigencia, finvigencia, i, CODIGO, Principal.SucursalTimbrado, Principal.PuntoExpedicion))
                printer.PrintOptions.PrinterName = nomImpresora
                ' Prints one uncollated copy, with page bounds 0 and 0 meaning all pages.
                printer.PrintToPrinter(1, False, 0, 0)
            Else
                Dim printerUltimo As New impNotaRemisionUltimo
                Dim datos As DataSet
                ' The electronic report is built from the remission number text and CODIGO only.
                datos = sentInf.ImpEntregaMercaderiaElectronico(ruta, EmpCodigo, TextBox29.Text, 0, CODIGO)
                printerUltimo.SetDataSource(datos)
                printerUltimo.PrintOptions.PrinterName = nomImpresora
                printerUltimo.PrintToPrinter(1, False, 0, 0)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Same confirmation and printer lookup as ImprimirComprobante2, but it skips traerdatosempresa
    ''' and prints a single copy through ImpEntrega.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Desea imprimir este Comprobante"
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Val(TextBox29.Tag), IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        Do While dr.Read
                            nomImpresora = dr.Item("impresora")
                        Loop
                    Catch ex As Exception
                        Mensaje(ex.Message)
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                    Mensaje(ex.Message)
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ImpEntrega(nomImpresora)
            End If
        End If
        msg.Dispose()
    End Sub
    Sub ImpEntrega(ByVal nomImpresora As String)
        Dim rutinasini As New Funcion.Sistema
        Dim sentInf As New SentInformes.Informes
        Dim printer As New impNotaRemisionACTUAL
        Dim ruta As String = rutinasini.AppPath(False)
        Dim car As String = ruta.Substring(ruta.Length - 3, 3)
        If car = "bin" Then
            ruta = ruta.Substring(0, ruta.Length - 4)
        End If
        ruta = ruta & "\DsBalance.xsd"

        ' The dataset is keyed by company, remission number, comprobante type text and code, and
        ' the remission date text.
        printer.SetDataSource(sentInf.ImpEntregaMercaderia(ruta, EmpCodigo, EmpDescripcion, Val(TextBox29.Text), TextBox35.Text, Val(TextBox3.Tag), TextBox30.Text))

        printer.PrintOptions.PrinterName = nomImpresora
        printer.PrintToPrinter(1, False, 0, 0)

    End Sub


End Class
End Namespace
