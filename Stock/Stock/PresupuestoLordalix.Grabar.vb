' Implements the saving side of a sales quotation form: preparing a blank quotation, validating
' and inserting it, cancelling, deleting, and moving through saved quotations. Nuevo clears the
' form and loads defaults (branch, date, currency, VAT, price priority). Grabar validates the
' header and detail rows, inserts through sentPresupuesto, then prints and calls Nuevo again.
' Navigation shares dtCodigo and the CargarDatos flag: VerificarDatos reloads the list only while
' the flag is True, so the save, cancel, delete and search paths set it. The caption of cmdGrabar
' also acts as the mode marker, with "&Grabar" meaning a new record and "&Grabar Mod." meaning a
' modification.
Imports MetroFramework
Imports MetroFramework.Drawing
Imports Funcion
Imports BD.MD_conexion
Imports LaMarvin.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Bitmap


Namespace Stock
Partial Public Class PresupuestoLordalix
    Inherits MetroFramework.Forms.MetroForm

#Region "Funciones"


    ''' <summary>
    ''' Sets the decimal places of both amount boxes from the currency's DECIMALES column. A
    ''' currency flagged 0 shows whole amounts, and any other value uses the company-wide
    ''' Principal.CANDECIMALESIMPORTE.
    ''' </summary>
    Sub DecimalPrecio(moneda As Long)
        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(moneda), CStr(Principal.EmpCodigo)) = 0 Then
            TxtMoneda24.TxtMonedaDecimales = 0
            txtPrecio.TxtMonedaDecimales = 0
        Else
            TxtMoneda24.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            txtPrecio.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' Loads the default VAT code, then uses that code's number to look up its percentage and
    ''' coefficient.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim dsIva As New DataSet
            Dim dtIva As New DataTable

            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            dsIva = Principal.funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Principal.EmpCodigo, "PRIORIDAD")

            TextBox12.DataBindings.Add(New Binding("Text", dsIva, "Table.CODIVA"))
            dtIva = sentIva.DsRecorrerDescripcion(Val(TextBox12.Text), Principal.EmpCodigo)

            ' Binding copies the first row's values into Text. Clearing the bindings right after
            ' keeps those values but detaches the boxes, so later edits are not written back into
            ' dtIva.
            TxtMoneda22.DataBindings.Add(New Binding("Text", dtIva, "PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dtIva, "COHEFICIENTE"))

            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch ex As Exception
            MsgBox("Error" & vbNewLine & ex.Message)
        Finally
            ' Finally also runs after the error path. A blank percentage, whether from no default
            ' row or from a failed lookup, therefore shows the missing-VAT notice as well.
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Stores the first price-priority code in TextBox14.Tag. If the table has no rows, Rows(0)
    ''' throws, the empty Catch swallows the error and Tag keeps its previous value. The Finally
    ''' warns only when Tag equals 0.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim dtPrioridad As New DataTable
            dtPrioridad = sentPresupuesto.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD",
                                                Principal.EmpCodigo)
            TextBox14.Tag = dtPrioridad.Rows(0).Item("CODPRIORIDAD")
        Catch ex As Exception

        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique", WinPopup1)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Turns diasVencimiento into a payment frequency and an installment count. Up to 30 days, the
    ''' frequency is the days themselves and the count is 0. Beyond that, a whole quotient of
    ''' days/30 gives frequency 30 and that count, so 90 gives 30 and 3. Any other value falls back
    ''' to the full days with a count of 0.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            cantidadcuotas = diasVencimiento / 30
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If
    End Sub
#End Region

#Region "Funciones Botones"
    ''' <summary>
    ''' Resets the form for a new quotation, with the branch taken from the session and the date set
    ''' to today.
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        TextBox17.Tag = Principal.SucCodigo
        TextBox17.Text =
            Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Principal.SucCodigo),
                                                CStr(Principal.EmpCodigo))
        Label31.Text =
            Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Principal.SucCodigo),
                                                CStr(Principal.EmpCodigo))
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        HabilitarPaneles()
        ' This caption is what makes Grabar insert instead of treating the form as a modification.
        cmdGrabar.Text = "&Grabar"
        cmdGrabar.ForeColor = Color.Transparent
        ConfiguracionVenta()
        ' Company settings decide the editable fields: MODIFICAPRECIO 0 locks the price box,
        ' CALCIVA 1 loads the default VAT, and CALCDESC 1 unlocks the discount box.
        If Principal.MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If
        If Principal.CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        If Principal.CALCDESC = 1 Then
            TxtMoneda17.ReadOnly = False
        Else
            TxtMoneda17.ReadOnly = True
        End If
        OrdenPrioridad()

        txtTipoLista.Enabled = True
        txtFormaCobro.Enabled = True
        TextBox2.Enabled = True
        TextBox7.Enabled = True
        TextBox3.Enabled = True
        Fecha1.Enabled = True
        TextBox3.Focus()
    End Sub
    ''' <summary>
    ''' Checks the header in a fixed order (comprobante, number, date, client, currency, exchange
    ''' rates, seller, then at least one detail row). It stops at the first failure and focuses the
    ''' control that caused it.
    ''' </summary>
    Private Sub Grabar()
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
            Mensaje("Ingrese una fecha", WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If
        If (TextBox2.Text = "") Then
            Mensaje("Ingrese un Cliente")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox6.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ' The second exchange rate is required only when the currency code is not "GS".
        If TextBox6.Text <> "GS" And TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf TextBox6.Text <> "GS" And Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If
        If TextBox7.Text.Length = 0 Then
            Mensaje("Ingrese un Vendedor", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If
        If detPresupuesto.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        ' RadioButton1 is the cash option that VerificaContadoCredito selects, and it is stored as
        ' 0. The installment option is stored as 1.
        Dim estadoCuota As Integer
        If RadioButton1.Checked Then
            estadoCuota = 0
        Else : estadoCuota = 1
        End If
        ' Inserts only in new mode. Insertar returns the new code into TextBox1, and "0" means
        ' failure, which exits before any control is re-enabled.
        If cmdGrabar.Text = "&Grabar" Then
            TextBox1.Text = sentPresupuesto.Insertar(TextBox6.Tag, Principal.UsuCodigo, Principal.EmpCodigo,
                                                     TextBox17.Tag, Me.Sucursal, TextBox2.Tag, TextBox3.Tag,
                                                     TextBox4.Text, Fecha1.FechaCadena,
                                                     TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase,
                                                     TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda10.TxtMonedaBase, TxtMoneda17.TxtMonedaBase, TextBox7.Tag, 0, 1, detPresupuesto, estadoCuota, TextBox18.Text, Principal.IpMaquina, txtTipoLista.Tag, txtFormaCobro.Tag)
            If TextBox1.Text = "0" Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else
                Mensaje("Registro grabado correctamente", WinPopup1)
            End If
        End If
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Flags the code list so the next navigation reloads it and includes the record just
        ' saved.
        CargarDatos = True
        TextBox6.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        txtTipoLista.Enabled = True
        txtFormaCobro.Enabled = True
        TextBox2.Enabled = True
        TextBox7.Enabled = True
        TextBox3.Enabled = True
        Fecha1.Enabled = True
        ' In modification mode only the caption is reset. In new mode the inserted record is
        ' reloaded by its code before printing, and Nuevo then prepares the next quotation.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(TextBox1.Text)
        End If
        Imprimir()
        Nuevo()

    End Sub
    ''' <summary>
    ''' Runs only after the user confirms. In modification mode it resets the detail-line state and
    ''' keeps the loaded data. In new mode it clears the form and reloads the list, because
    ''' CargarDatos is set just before VerificarDatos.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                  "Presupuesto") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            HabilitarBotones()
            cmdNuevo.Focus()
            txtTipoLista.Enabled = True
            txtFormaCobro.Enabled = True
            TextBox2.Enabled = True
            TextBox7.Enabled = True
            TextBox3.Enabled = True
            Fecha1.Enabled = True
            CargarDatos = True
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
                Linea = 0
                EstadoDetalle = 0
                ' Deselecting can fail, for example when there is no current row. The error is
                ' ignored because cancelling should still finish.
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
    ''' Refuses to delete when no quotation is loaded, when ESTADO is 1 (anulado), or when a sale in
    ''' VENTASPRESUPUESTO references the quotation. Only then does it ask for confirmation and pass
    ''' the header and detail to sentPresupuesto.Eliminar.
    ''' </summary>
    Private Sub Eliminar()
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        If funcion.Validar_Tabla("ESTADO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", CStr(Val(TextBox1.Text)), CStr(Principal.EmpCodigo)) = 1 Then
            Mensaje("Este Presupuesto está anulado y no se puede eliminar", WinPopup1)
            Exit Sub
        End If
        If Principal.funcion.Validar_Tabla_Sin_Empresa("CODVENTA", "VENTASPRESUPUESTO", "CODPRESUPUESTO",
                                                  TextBox1.Text) > 0 Then
            Mensaje("Este Presupuesto no se puede eliminar por que pertenece a una Venta", WinPopup1)
            Exit Sub
        End If
        If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                  "Presupuesto") = MsgBoxResult.Yes Then
            If sentPresupuesto.Eliminar(Val(TextBox1.Text), TextBox17.Tag, detPresupuesto, Principal.EmpCodigo,
                                        TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase,
                                        TextBox4.Text, TextBox3.Tag, Principal.UsuCodigo,
                                        Fecha1.FechaCadena, TxtMoneda12.TxtMonedaBase, TextBox2.Tag) Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                limpiar()
                ' Setting the flag before VerificarDatos makes the list reload without the deleted
                ' record.
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Each navigation method first lets VerificarDatos refresh dtCodigo if it is flagged. It then
    ''' moves the binding position, and AsignarDataBinds loads that record.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' The CurrencyManager clamps Position to the valid range, so Siguiente on the last record and
    ''' Anterior on the first leave the position unchanged.
    ''' </summary>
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
    ''' <summary>
    ''' Opens the search dialog over quotations joined to comprobante type and client, limited to
    ''' the company and excluding TIPOVENTA 2. Each entry shows "type number - surname name" with
    ''' the date.
    ''' </summary>
    Public Sub Buscar()
        Buscar_Tabla(
            "PRESUPUESTOVENTAS PV INNER JOIN TIPOCOMPROBANTE T ON PV.CODCOMPROBANTE = T.CODCOMPROBANTE" _
            &
            " INNER JOIN CLIENTES CL ON PV.CODCLIENTE = CL.CODCLIENTE",
            "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(PV.NUMPRESUPUESTO) + ' - ' + LTRIM(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE))",
                     "PV.CODPRESUPUESTO", "RTRIM(PV.NUMPRESUPUESTO)",
            "Buscar Presupuesto", "TIPOVENTA != 2 AND PV.CODEMPRESA =", "", "", "CONVERT(VARCHAR(10), PV.FECHAPRESUPUESTO, 103)",
            "Fecha", "", "", "", "", "", "", "")
        ' A Campo_clave_tablas of zero means nothing was chosen, so the current record is kept.
        If Not (Campo_clave_tablas = 0) Then
            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub
    ''' <summary>
    ''' Reloads the navigation list only when flagged, then clears the flag so later moves reuse the
    ''' same table.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentPresupuesto.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Chooses between a cash quotation and an installment quotation. A client listed in
    ''' VENTASCONFIG is forced to cash, because installments are not allowed for it. Any other
    ''' client is asked, where Yes selects cash and No selects installments. In both cases focus
    ''' moves to the save button.
    ''' </summary>
    Private Sub VerificaContadoCredito()
        If funcion.Validar_Tabla("CLIENTE", "VENTASCONFIG", "CLIENTE", CStr(TextBox2.Tag), CStr(Principal.EmpCodigo)) > 0 Then
            Mensaje("No puede generar cuotas para el cliente salon")
            RadioButton1.Checked = True
            cmdGrabar.Focus()
            Exit Sub
        End If
        If MsgBox("¿Desea Grabar el presupuesto Contado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                  "Presupuesto") = MsgBoxResult.Yes Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        cmdGrabar.Focus()
    End Sub
#End Region

End Class
End Namespace
