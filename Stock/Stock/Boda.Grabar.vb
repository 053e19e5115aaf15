' Manages a wedding voucher record on a Windows Forms screen. It prepares a new entry with branch,
' voucher type, currency and VAT defaults, then validates and inserts or updates it together with
' its detail collection detBoda. It can also cancel, delete, search for and page through saved
' records. Paging works on dtCodigo, a list of record codes that VerificarDatos reloads only while
' CargarDatos is True; AsignarDataBinds then reads the current code's full row into dtDescripcion
' and loads the controls from it. Whether Grabar inserts or updates depends on the caption of
' cmdGrabar, which Nuevo sets to "&Grabar" and Modificar sets to "&GrabarMod.".
Namespace Stock
Partial Public Class Boda
    Inherits System.Windows.Forms.Form

#Region "Metodos"

#Region "IvaPredeterminado"
    Private Sub IvaPredeterminado()
        Dim ds As New DataSet
        Dim dtIva As New DataSet

        Try
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            ' The first row of the "Table" table supplies the default VAT code; the binding fills
            ' TextBox12 so its text can serve as the key for the rate lookup just below.
            ds = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA"))
            dtIva = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", dtIva, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dtIva, "Table.COHEFICIENTE"))

            ' Once the rate and coefficient have been read through the bindings, the bindings are
            ' removed and the same text is passed back through TextoSQL, so the controls keep the
            ' values without staying tied to dtIva.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' This check runs in Finally, so the warning appears both when no default exists and
            ' when the lookup above threw.
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno", WinPopup1)
            End If

        End Try

    End Sub
#End Region

#Region "OrdenPrioridad"
    Private Sub OrdenPrioridad()

        Dim dt As New DataTable
        Try
            dt = sentPresupuesto.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            ' Rows(0) throws when the query returns no rows; the empty Catch swallows it and Tag
            ' keeps whatever it held before.
            TextBox14.Tag = dt.Rows(0).Item("CODPRIORIDAD")

        Catch ex As Exception

        Finally
            ' This check runs in Finally, so it happens whether or not the lookup above failed.
            If TextBox14.Tag = 0 Then

                Mensaje("No existe orden en Precio Prioridad, por favor verifique", WinPopup1)
            End If
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Splits diasVencimiento into a payment frequency and an instalment count. For example, 20
    ''' days gives frequency 20 with 0 instalments, and 90 days gives 90 / 30 = 3, so the frequency
    ''' is 30 with 3 instalments.
    ''' </summary>
    Private Sub PrimerVencimiento()

        frecuencia = 0
        cantidadcuotas = 0

        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0


        Else
            cantidadcuotas = diasVencimiento / 30


            ' Int(x) = x is true only when the division left no fraction; any other result falls
            ' back to one term of diasVencimiento days with no instalment count.
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If


        End If
    End Sub

    ''' <summary>
    ''' Resets the form for a new entry. It fills the branch from SucCodigo and the voucher type
    ''' from the fixed code "BOD", which is translated into its code and its description. It then
    ''' applies currency, configuration and VAT defaults.
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        TextBox17.Tag = SucCodigo
        TextBox17.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label31.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox3.Text = "BOD"
        TextBox3.Tag = funcion.Descripcion_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text.Trim, EmpCodigo)
        Label20.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
        Fecha1.Text = Now.ToShortDateString

        MonedaPredeterminada()

        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        HabilitarPaneles()

        cmdGrabar.Text = "&Grabar"
        ' ConfiguracionVenta runs before the MODIFICAPRECIO, CALCIVA and CALCDESC checks below,
        ' which decide whether the price and discount fields can be edited and whether the default
        ' VAT is loaded.
        ConfiguracionVenta()

        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If

        If CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If

        OrdenPrioridad()
        ' The validation handler is called directly with Nothing arguments, so the voucher-type
        ' logic runs as if the user had left TextBox3.
        TextBox3_Validated(Nothing, Nothing)

        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Checks the header fields in order; the first empty or invalid one shows a message, takes the
    ''' focus and stops the save. It then inserts or updates according to the cmdGrabar caption,
    ''' prints, and finishes by calling Nuevo, so the form is always blank after a successful save.
    ''' </summary>
    Private Sub Grabar()

        Dim intIVA As Integer
        Dim NumFAc, NomArchivo As String


        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If

        If Not IsDate(Fecha1.FechaCadena) Then
            Mensaje("Ingrese la Fecha de Carga", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If

        If Not IsDate(Fecha2.FechaCadena) Then
            Mensaje("Ingrese la Fecha de la Boda", WinPopup1)
            Fecha2.Focus()
            Exit Sub
        End If


        If TextBox2.Text = "" Then
            Mensaje("Ingrese Codigo de la Novia", Nothing)
            TextBox2.Focus()
            Exit Sub
        End If


        If TextBox8.Text = "" Then
            Mensaje("Ingrese Codigo del Novio", Nothing)
            TextBox8.Focus()
            Exit Sub
        End If

        If TextBox6.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If


        ' The empty-text check comes before the zero check so each case gets its own message;
        ' Val("") would also return 0.
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If

        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If


        ' Despite its name, intIVA carries the payment mode: 0 when RadioButton1 is checked, the
        ' same value that AsignarDataBinds maps to RadioButton1 through MODALIDADPAGO.
        If RadioButton1.Checked = True Then
            intIVA = 0
        Else
            intIVA = 1
        End If


        If cmdGrabar.Text = "&Grabar" Then

            ' InsertarBoda returns the new record's code, which is placed in TextBox1; a returned
            ' "0" is treated as a failed insert. NomArchivo and NumFAc keep the code and voucher
            ' type for imprimir_1.
            TextBox1.Text = sentPresupuesto.InsertarBoda(TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, Sucursal, TextBox3.Tag, TextBox4.Text, _
                                                         Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, _
                                                         TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, _
                                                         TxtMoneda17.TxtMonedaBase, TextBox2.Tag, TextBox8.Tag, _
                                                         TextBox18.Text, TextBox13.Text, 0, TextBox11.Text, detBoda, intIVA, IpMaquina, TxtMoneda12.TxtMonedaBase)

            NomArchivo = TextBox1.Text
            NumFAc = TextBox3.Tag

            If TextBox1.Text = "0" Then
                Mensaje("El registro no se ha grabado. Vuelva a intentarlo.", WinPopup1)
                Exit Sub
            Else
                Mensaje("Registro grabado correctamente", WinPopup1)
            End If

        End If


        If cmdGrabar.Text = "&GrabarMod." Then

            ' ModificarBoda returns a Boolean and receives the existing code from TextBox1 ahead
            ' of the same header fields, flags and detBoda that the insert uses.
            If sentPresupuesto.ModificarBoda(TextBox1.Text, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox17.Tag, Sucursal, TextBox3.Tag, _
                                                         TextBox4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, _
                                                         TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, _
                                                         TxtMoneda17.TxtMonedaBase, TextBox2.Tag, TextBox8.Tag, _
                                                         TextBox18.Text, TextBox13.Text, 0, TextBox11.Text, detBoda, intIVA, IpMaquina, TxtMoneda12.TxtMonedaBase) Then

                NomArchivo = TextBox1.Text
                NumFAc = TextBox3.Tag
                Mensaje("Registro grabado correctamente")
            Else
                Mensaje("El registro no se ha grabado. Vuelva a intentarlo.")
                Exit Sub
            End If

        End If

        HabilitarBotones()
        cmdNuevo.Focus()
        ' Setting CargarDatos makes the next VerificarDatos call reload dtCodigo, so the new
        ' record becomes available for paging.
        CargarDatos = True
        TextBox6.ReadOnly = False
        TxtMoneda1.ReadOnly = False

        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            ' Reloads the saved record by its code before printing; Nuevo clears it again straight
            ' afterwards.
            AsignarDataBindsBuscar(TextBox1.Text)
        End If
        imprimir_1(NomArchivo, NumFAc)

        Nuevo()

    End Sub

    ''' <summary>
    ''' After confirmation, modify mode only returns the button to insert mode, resets the detail
    ''' line state and clears the grid selection; any error from UnSelect, such as having no current
    ''' row, is ignored. In other modes the form is cleared and the code list is reloaded.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Boda") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)

            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            If cmdGrabar.Text = "&GrabarMod." Then
                cmdGrabar.Text = "&Grabar"
                Linea = 0
                EstadoDetalle = 0
                Try
                    dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Catch ex As Exception

                End Try

            Else
                limpiar()
                limpiarDetalle()
                VerificarDatos()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Does nothing when no record is loaded. Otherwise, after confirmation, it passes the header
    ''' values and detBoda to EliminarBoda, and on success clears the form and forces a reload of
    ''' the code list.
    ''' </summary>
    Private Sub Eliminar()

        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        End If


        If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Boda") = MsgBoxResult.Yes Then
            If sentPresupuesto.EliminarBoda(Val(TextBox1.Text), TextBox17.Tag, detBoda, EmpCodigo, TextBox6.Tag, _
                                            TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox4.Text, TextBox3.Tag, UsuCodigo, Fecha1.FechaCadena, _
                                            TxtMoneda12.TxtMonedaBase, TextBox2.Tag, TextBox8.Tag) Then
                Mensaje("Registro eliminado correctamente", WinPopup1)

                limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)

            End If
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Only switches cmdGrabar to update mode when the user answers Yes; the dialog is disposed
    ''' whatever the answer.
    ''' </summary>
    Private Sub Modificar()
        Dim dialogo As New frmMensaje

        dialogo.lblMensaje.Text = "¿Desea modificar el Comprobante?"
        dialogo.ShowDialog()
        If dialogo.DialogResult = Windows.Forms.DialogResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&GrabarMod."
        End If
        dialogo.Dispose()
    End Sub
#End Region

#Region "Mantenimiento"

    ''' <summary>
    ''' Each navigation method first refreshes dtCodigo if a reload is pending, then moves the
    ''' binding position and reloads the controls. The CurrencyManager keeps the position inside the
    ''' row range, so Siguiente on the last row and Anterior on the first row stay put.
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
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

#End Region


#Region "Buscador"
    Public Sub Buscar()


        ' Opens the search dialog over wedding records joined with the voucher type and the
        ' bride's and groom's client rows. It lists voucher number, wedding number and both
        ' surnames, returns B.CODBODA as the key, filters by company and adds the wedding date as
        ' a dd/mm/yyyy column.
        MdBuscador.Buscar_Tabla("BODAS B INNER JOIN TIPOCOMPROBANTE T ON B.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN CLIENTES CL1 ON CL1.CODCLIENTE = B.CODCLIENTENOVIA INNER JOIN CLIENTES CL2 ON CL2.CODCLIENTE = B.CODCLIENTENOVIO ", "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(B.NUMBODA) + ' - ' + LTRIM(RTRIM(CL1.APELLIDO) + ' - ' + RTRIM(CL2.APELLIDO))", "B.CODBODA", "RTRIM(B.NUMBODA)", "Buscar Boda", "B.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), B.FECHABODA, 103)", "Fecha", "", "", "", "", "", "", "")

        ' A key of 0 means nothing was chosen, so the form is left unchanged.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Requeries the code list only when CargarDatos asks for it, then clears the flag so later
    ''' navigation reuses the cached dtCodigo.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then

            dtCodigo.Rows.Clear()

            dtCodigo = sentPresupuesto.DsRecorrerCodigoBoda(EmpCodigo)

            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub VerificaContadoCredito()

        ' When the bride's client code is found in VENTASCONFIG's CLIENTE column, instalments are
        ' not allowed and cash payment (RadioButton1) is forced without asking.
        If funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CLIENTE", TextBox2.Tag, EmpCodigo) > 0 Then
            Mensaje("No puede generar cuotas para el cliente salon")
            RadioButton1.Checked = True
            cmdGrabar.Focus()
        Else

            If MsgBox("¿Desea Grabar el presupuesto Contado?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Presupuesto") = MsgBoxResult.Yes Then
                RadioButton1.Checked = True
            Else
                RadioButton2.Checked = True
            End If

            cmdGrabar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Loads the controls for the record at the current dtCodigo position. It binds TextBox1 to
    ''' that position's code, fetches the full row into dtDescripcion, binds each field, and then
    ''' clears the bindings and passes the amounts through TextoSQL. Once the bindings are gone,
    ''' edits no longer write back into dtDescripcion. It ends by loading the detail lines.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()


        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODBODA"))


        ' With no current code, for example when dtCodigo is empty, the method stops here and the
        ' other controls stay unbound.
        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        End If
        dtDescripcion = sentPresupuesto.DsRecorrerDescripcionBoda(Val(TextBox1.Text.Trim))

        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTENOVIA"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTENOVIA"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLINOVIA"))
        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRECCIONNOVIA"))


        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTENOVIO"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTENOVIO"))
        Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLINOVIO"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRECCIONNOVIO"))


        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "TELEFONONOVIA"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "TELEFONONOVIO"))

        Dim TelefonoNovia As String
        Dim TelefonoNovio As String

        TelefonoNovia = TextBox7.Text
        TelefonoNovio = TextBox5.Text

        ' Mobile numbers are shown only when both landline fields came back empty; if either one
        ' has a value, both landlines are kept.
        If (TelefonoNovia = "" And TelefonoNovio = "") Then

            TextBox7.DataBindings.Clear()
            TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "CELULARNOVIA"))
            TextBox5.DataBindings.Clear()
            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "CELULARNOVIO"))
        End If

        ' The printer is looked up from DETPC using the branch and voucher-type codes bound just
        ' above, combined with this machine's IP, so these bindings must come first.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMBODA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAPROCESO"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHABODA"))

        CheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOBODA"))

        ' MODALIDADPAGO goes through the radio button's Tag: 0 selects RadioButton1 (cash), and
        ' any other value selects RadioButton2.
        RadioButton1.DataBindings.Add(New Binding("Tag", dtDescripcion, "MODALIDADPAGO"))
        If Val(RadioButton1.Tag) = 0 Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))

        ' DecimalMoneda and DecimalCotizacion run after the currency is bound and before the
        ' amount fields are bound.
        DecimalMoneda()
        DecimalCotizacion()

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)

        ' The detail lines are loaded last, after the header values have been copied into the
        ' controls.
        CargarDetalle()
    End Sub



End Class
End Namespace
