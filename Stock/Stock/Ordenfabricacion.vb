' Windows Forms screen for entering, browsing, saving and deleting manufacturing orders (garment
' type, fabric, model and requested quantity), with a detail grid and currency and decimal
' settings. Load builds the tables, sets the captions and starts a new order. The navigation
' buttons reload the list of order codes from `sentOrdenFabricacion` when `CargarDatos` is set,
' move the binding position and copy the current order's fields into the controls. `Grabar`
' inserts or updates depending on the save button's caption. The form's gradient colours are read
' from and written back to an XML file beside the executable.
Imports System.Xml
Imports System.Reflection
Imports System.IO

Namespace Stock
Partial Public Class Ordenfabricacion
    Inherits System.Windows.Forms.Form

    ' The screen's state, as its copy FrmOrdenfabricacion222 keeps it: the gradient's colour names,
    ' the one-shot reload flag and the tables of the codes, the order shown and the default currency.
    Private Color1, Color2 As String
    Private CargarDatos As Boolean
    Private dtCodigo, dtDescripcion, dtMoneda As DataTable

    ''' <summary>
    ''' MakeDataStyle errors are swallowed so that resizing never raises; the form is repainted
    ''' either way.
    ''' </summary>
    Private Sub Ajustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As System.Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Loads the XML file from the executable's folder and walks the children of a fixed node under
    ''' its root. For matching elements whose key is the form's Name plus "Color1" or "Color2", it
    ''' sets the gradient colour from the value attribute through Color.FromName. A missing file
    ''' makes Load throw, and nothing here catches it.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim configFile As String
        Dim exePath As String = asm.Location
        configFile = exePath
        configFile = Path.GetDirectoryName(exePath)
        Dim vFileConfig As New FileInfo(configFile & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(vFileConfig.FullName)
        Dim node, appSettingsNode, element As XmlNode
        appSettingsNode = xmlDoc(Chr(99) + "on" + "fig" + "u" + "r" + "at" + "ion")(Chr(85) + "s" + "u" + "a" + "rio")
        For Each element In appSettingsNode
            If element.Name = Chr(97) & Chr(100) & Chr(100) Then
                node = element
                If node.Attributes.GetNamedItem(Chr(107) + "ey").Value = Me.Name.ToString() + "Color1" Then TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem(Chr(118) + "al" + "ue").Value.ToString())
                If node.Attributes.GetNamedItem(Chr(107) + "ey").Value = Me.Name.ToString() + "Color2" Then BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem(Chr(118) + "al" + "ue").Value.ToString())
            End If
        Next
    End Sub

    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MakeTable()
        Texto()
        Nuevo()

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones but writes in the other direction: it overwrites the value
    ''' attributes of the two colour keys with the Color1 and Color2 fields, then saves the whole
    ''' document back to the same path.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim configFile As String
        Dim exePath As String = asm.Location
        configFile = exePath
        configFile = Path.GetDirectoryName(exePath)
        Dim vFileConfig As New FileInfo(configFile & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(vFileConfig.FullName)
        Dim node, appSettingsNode, element As XmlNode
        appSettingsNode = xmlDoc(Chr(99) + "on" + "fig" + "u" + "r" + "at" + "ion")(Chr(85) + "s" + "u" + "a" + "rio")
        For Each element In appSettingsNode
            If element.Name = Chr(97) & Chr(100) & Chr(100) Then
                node = element
                If node.Attributes.GetNamedItem(Chr(107) + "ey").Value = Me.Name.ToString() + "Color1" Then node.Attributes.GetNamedItem(Chr(118) + "al" + "ue").Value = Color1
                If node.Attributes.GetNamedItem(Chr(107) + "ey").Value = Me.Name.ToString() + "Color2" Then node.Attributes.GetNamedItem(Chr(118) + "al" + "ue").Value = Color2
            End If
        Next
        xmlDoc.Save(vFileConfig.FullName)

    End Sub

    ''' <summary>
    ''' Hooked to KeyPress in Texto. Escape cancels the edit when Cancel is enabled, which happens
    ''' only in edit mode (DeshabilitarBotones). Otherwise it closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the order header and detail. TextBox1.Tag = 0 is what Eliminar reads as "no order
    ''' selected". Blanking cmdGrabar's caption means Grabar matches neither mode until Nuevo sets
    ''' it again.
    ''' </summary>
    Public Sub Limpiar()

        TextBox6.Text = ""
        Fecha1.Text = ""
        Fecha1.ResetText()
        TextBox7.Text = ""
        TextBox10.Text = ""
        TextBox3.Text = ""
        TextBox1.Text = ""
        TextBox1.Tag = 0
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox8.Text = ""
        TextBox11.Text = ""
        detAjustes.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        Label7.Text = ""
        Label29.Text = ""
        Label12.Text = ""
        Label2.Text = ""
        cmdGrabar.Text = ""
        EstadoDetalle = 0
        limpiarDetalle()
    End Sub

    Private Sub LimpiarDatabinds()
        Fecha1.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        Label2.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label12.DataBindings.Clear()
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Clears the detail entry fields and restores the stacking so Volcar1 is above Volcar2.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda6.Text = ""
        TextBox5.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda5.Text = ""
        TextBox8.Text = ""
        TextBox11.Text = ""
    End Sub

    ''' <summary>
    ''' Runs once from Load. The empty tables it creates let VerificarDatos and AsignarDataBinds
    ''' call Rows.Clear before any data is fetched; dtCodigo being Nothing would throw there. A
    ''' second call would register the key handlers twice.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        Label4.Text = "Fecha"
        Label14.Text = "Actual"
        Label11.Text = "Utilizado"
        Label6.Text = "Modelo"
        Label9.Text = "Cantidad de Prendas Solicitadas"
        Label8.Text = "Nº Color"
        Label10.Text = "Descrip."
        Label11.Text = "Utilizados"
        Label13.Text = "Cantidad"
        Label18.Text = "Total"
        Label28.Text = "Tipo de prenda"
        TxtMoneda3.TxtMonedaDecimales = 3
        TxtMoneda19.TxtMonedaDecimales = 5
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda4.Visible = False


        Label18.Font = New Font("Microsoft Sans Serif", 12, (FontStyle.Bold Or FontStyle.Regular))
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, (FontStyle.Bold Or FontStyle.Regular))

        Label12.Font = New Font("Microsoft Sans Serif", 12, (FontStyle.Bold Or FontStyle.Regular))
        Label12.ForeColor = System.Drawing.Color.IndianRed

        AddHandler Me.KeyPress, New Windows.Forms.KeyPressEventHandler(AddressOf Salir)
        AddHandler Me.KeyDown, New KeyEventHandler(AddressOf Opciones)
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, new, delete and search are on; save and cancel are off and the
    ''' Volcar/Borrar detail buttons are hidden. DeshabilitarBotones is its exact opposite.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False

    End Sub

    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' Starts an insert. The "&amp;Grabar" caption is the mode flag Grabar compares against,
    ''' ampersand included, so the text must match exactly.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()

        Fecha1.Text = Now.ToShortDateString
        Label12.Text = UsuDescripcion

        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        Fecha1.Focus()

    End Sub

    Private Sub Modificar()
    End Sub

    ''' <summary>
    ''' Validation stops at the first failure and focuses the offending field. Val turns non-numeric
    ''' text into 0, so "abc" as garment type or "0" as quantity is rejected.
    ''' </summary>
    Private Sub Grabar()
        Dim nuevo As Long

        If Val(TextBox7.Text) = 0 Then
            Mensaje("Ingrese Tipo de Prenda", WinPopup1)
            TextBox7.Focus()
            Return
        End If

        If TextBox2.Tag = 0 Then
            Mensaje("Seleccione un Tejido", WinPopup1)
            TextBox2.Focus()
            Return
        End If

        If TxtMoneda1.Text = "" Or Val(TxtMoneda1.Text) = 0 Then
            Mensaje("Ingrese una cantidad válida", WinPopup1)
            TxtMoneda1.Focus()
            Return
        End If

        Dim k As Boolean

        ' Insert returns the new key, and 0 signals failure. Modify uses TextBox1.Tag, the loaded
        ' order's key, and returns False on failure. Each failure returns early, leaving the
        ' screen in edit mode so the user can retry.
        If cmdGrabar.Text = "&Grabar" Then
            nuevo = sentOrdenFabricacion.Insertar(Fecha1.FechaCadena, TextBox7.Tag, TextBox2.Tag, TextBox3.Text, TxtMoneda1.TxtMonedaBase, TextBox4.Text, EmpCodigo, TextBox1.Text, detAjustes)
            If nuevo = 0 Then
                Mensaje("Error al grabar", WinPopup1)
                Return
            Else
                Mensaje("Grabado correctamente", WinPopup1)
            End If
        ElseIf cmdGrabar.Text = "&Grabar Mod." Then
            k = sentOrdenFabricacion.Modificar(TextBox1.Tag, Fecha1.FechaCadena, TextBox7.Tag, TextBox2.Tag, TextBox3.Text, TxtMoneda1.TxtMonedaBase, TextBox4.Text, EmpCodigo, TextBox1.Text, detAjustes)
            If k = False Then
                Mensaje("No se pudo modificar", WinPopup1)
                Return

            Else
                Mensaje("Modificado correctamente", WinPopup1)
            End If
        End If

        HabilitarBotones()
        cmdNuevo.Focus()
        ' Setting the flag makes the next navigation or VerificarDatos call reload the code list,
        ' so the saved order appears.
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then cmdGrabar.Text = "&Grabar"

    End Sub

    Private Sub Cancelar()

        ' After confirmation, it clears the screen, returns to browse mode and forces an immediate
        ' reload, which rebinds the controls to the first code of the fresh list.
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ordenfabricacion") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()

            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()

        End If
    End Sub

    Private Sub Eliminar()

        ' A zero key means no order is loaded, for example right after Limpiar.
        If Val(TextBox1.Tag) = 0 Then

            Mensaje("Seleccione una Orden de Fabricación", WinPopup1)
            Return
        Else

            If MsgBox("¿Desea eliminar esta Orden de Fabricación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Orden de Fabricación") = MsgBoxResult.Yes Then

                Dim j As Boolean = sentOrdenFabricacion.Eliminar(TextBox1.Tag, EmpCodigo, UsuCodigo)
                If j = True Then
                    Mensaje("Registro eliminado correctamente", WinPopup1)

                    Limpiar()
                    limpiarDetalle()
                    CargarDatos = True
                    VerificarDatos()

                Else
                    Mensaje("El registro no se ha eliminado", WinPopup1)
                End If
            End If
            ' Runs whether or not the deletion was confirmed.
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The four navigation methods share one pattern: refresh the list if flagged, move the
    ''' CurrencyManager for dtCodigo, then rebind. The CurrencyManager clamps positions, so
    ''' Siguiente on the last row stays on it and Anterior on the first stays at 0.
    ''' </summary>
    Public Sub Primero()

        VerificarDatos()

        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()

    End Sub


    Public Sub Siguiente()

        VerificarDatos()

        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()

    End Sub

    Public Sub Anterior()

        VerificarDatos()

        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()

    End Sub

    Public Sub Ultimo()

        VerificarDatos()

        ' With 10 codes this sets position 9.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()

    End Sub


    ''' <summary>
    ''' Opens the generic search with a join, a display expression, the key column and three extra
    ''' display columns. A result other than "0" in Campo_clave_tablas flags the list for reload.
    ''' </summary>
    Public Sub Buscar()

        Buscar_Tabla("AJUSTE A INNER JOIN TIPOCOMPROBANTE TC ON " & _
                     "A.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL", _
                      "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMAJUSTE) + ' - ' + RTRIM(C.DESCONCEPTO)", _
                      "CODAJUSTE", "RTRIM(NUMAJUSTE)", "Buscar Ajuste", _
                     "A.CODEMPRESA = ", _
                    "", "", "(CASE WHEN TIPOAJUSTE = 0 THEN 'MENOS (-)' ELSE 'MAS (+)' END)", "Tipo", _
                     "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "Fecha", "RTRIM(S.NUMSUCURSAL) + ' ' + RTRIM(S.DESSUCURSAL)", "Sucursal", "", "", "")

        If Campo_clave_tablas <> "0" Then CargarDatos = True

    End Sub

    ''' <summary>
    ''' Reloads dtCodigo for the company, or for the company and branch when SucCodigoPertenece is
    ''' anything but the literal "NULL". Assigning a new DataTable gives BindingContext a new
    ''' manager that starts at position 0. Clearing the flag keeps later navigation from refetching.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()

            If SucCodigoPertenece = "NULL" Then
                dtCodigo = sentOrdenFabricacion.DsRecorrerCodigo(EmpCodigo)
            Else
                dtCodigo = sentOrdenFabricacion.DsRecorrerCodigoSucursalPertenece(EmpCodigo, SucCodigoPertenece)
            End If

            AsignarDataBinds()

            CargarDatos = False

        End If
    End Sub

    ''' <summary>
    ''' Binds TextBox1 to the current code row, so its Text holds that row's order code. That code
    ''' (for example, 15 at position 2) is used to fetch the order's description, and the header
    ''' controls are bound to its first row. Clearing the bindings right after leaves the fetched
    ''' values as plain text, so edits are not written back to the tables. TextoSQL then reformats
    ''' the amounts, and CargarDetalle loads the detail lines.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODORDENFABRICACION"))
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODORDENFABRICACION"))

        dtDescripcion.Rows.Clear()

        dtDescripcion = sentOrdenFabricacion.DsRecorrerDescripcion(Val(TextBox1.Text))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))

        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODRUBRO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUBRO"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUBRO"))

        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODLINEA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLINEA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLINEA"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "MODELO"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "MODELO"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "CANTIDADSOLICITADA"))


        ' Sets the decimal places before the amount boxes are reformatted below.
        DecimalMoneda()

        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))


        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()

    End Sub

    ''' <summary>
    ''' Uses the same bind-then-unbind pattern as AsignarDataBinds, with the adjustment columns and
    ''' the two exchange-rate fields.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dtDescripcion.Rows.Clear()

        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAAJUSTE"))

        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCONCEPTO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCONCEPTO"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCONCEPTO"))

        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        DecimalMoneda()

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        CargarDetalle()

    End Sub

    ''' <summary>
    ''' An empty printer name aborts after confirmation. Otherwise the impAjuste report prints one
    ''' uncollated copy with the page range 0 to 0.
    ''' </summary>
    Private Sub ImprimirComprobante()

        If MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then

            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
                Return
            End If

            Mensaje("Imprimiendo comprobante", WinPopup1)
            reporte = New Reportes.impAjuste
            reporte.PrintOptions.PrinterName = nomImpresora
            reporte.PrintToPrinter(1, False, 0, 0)

        End If
    End Sub

    ''' <summary>
    ''' Takes the first row returned for the company's MONEDA table. Any failure, including an empty
    ''' result where Rows(0) throws, shows a message and goes through Cancelar's confirmation.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox6.Tag = dtMoneda.Rows(0)("CODMONEDA")
            TextBox6.Text = dtMoneda.Rows(0)("NUMMONEDA")
            Label7.Text = dtMoneda.Rows(0)("DESMONEDA")
            MonedaCotizacion()

        Catch
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Cancelar()
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Quantity and rate boxes get 0 decimals unless the company's main-decimal setting is on.
    ''' Amount boxes follow the currency in TextBox6.Tag: a DECIMALES value of "0" gives 0 places,
    ''' and anything else gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()

        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        Dim montan As String
        montan = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo)
        If montan = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales

    End Sub

    ''' <summary>
    ''' Fetches the buy/sell rates for the currency and order date and copies Cotizacion1venta and
    ''' Cotizacion2venta by binding briefly to the DataSet's "Table". Exceptions are swallowed, but
    ''' the Finally block still warns when either box holds exactly "0"; a blank box does not
    ''' trigger the warning.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dts As New DataSet
            DecimalMoneda()

            dts = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TxtMoneda1.DataBindings.Add(New Binding("Text", dts, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dts, "Table.Cotizacion2venta"))

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            If TxtMoneda1.Text = "0" Or TxtMoneda2.Text = "0" Then

                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the first sale rate of the product's currency (TextBox10.Tag) for the order date into
    ''' the hidden TxtMoneda15, using the same bind-then-unbind step. There is no Try, so a failed
    ''' lookup raises to the caller.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim dts As New DataSet


        dts = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)

        TxtMoneda15.DataBindings.Clear()

        TxtMoneda15.DataBindings.Add(New Binding("Text", dts, "Table.Cotizacion1Venta"))


        TxtMoneda15.DataBindings.Clear()

        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub

End Class
End Namespace
