Imports VB = Microsoft.VisualBasic

Namespace Stock
''' <summary>
''' What the customer's remission screen calls and its files do not hold, as its nearest copy (the
''' return screen DevolucionFE) does it: its fields, the start that makes its data classes and lines
''' table, the save (SentDevolucion.Devolucion.insertarRemision) and delete (eliminarREME), the
''' moves through the company's remissions, the search, the lines added and deleted, the voucher's
''' number on this PC and F9's product search.
''' </summary>
Partial Public Class RemisionCliente

    Dim sentVentas As New Global.SentVentas.Ventas
    Dim dtCodigo, dtDescripcion, detPrecio As DataTable
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim CargarDatos As Boolean = True
    Dim RetornarPrioridad, CargarFormaPago, EstadoDetalle6, EstadoDetalle7, EstadoDetalle8 As Integer
    Dim tipoLista As Long
    Dim Color1, Color2 As String
    Dim descuentogra, descuentoexe, prebruventa, prenetventa, prelisventa, cosventa, ivaventa, descventa, porcomiventa, costopromedio As Decimal

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        sentDevolucion = New Global.SentDevolucion.Devolucion
        sentFuncion = New Funcion.Funcion
        MakeTable()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Saves the remission on screen with its lines; the number is the first free one from the
    ''' voucher's, and the saved remission is shown. The first missing field stops it (the vehicle
    ''' too: the remission is read back joined to it).
    ''' </summary>
    Private Sub Grabar()
        If Falta(Val(TextBox3.Tag) = 0, "Ingrese un Comprobante", TextBox3, TextBox4.Text.Trim = "", "Ingrese un Número", TextBox3,
                 Not IsDate(Fecha1.FechaCadena), "Ingrese una fecha", Fecha1, Val(TextBox2.Tag) = 0, "Ingrese un Cliente", TextBox2,
                 Val(TextBox6.Tag) = 0, "Ingrese una Moneda", TextBox6, Val(TxtMoneda1.TxtMonedaBase) = 0, "Ingrese una Cotizacion", TxtMoneda1,
                 Val(TextBox13.Tag) = 0, "Ingrese un Vendedor", TextBox13, Val(txtVehiculo.Tag) = 0, "Ingrese un Vehículo", txtVehiculo,
                 detDevolucion.Rows.Count = 0, "El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle", TextBox9) Then Exit Sub
        TextBox1.Text = CStr(sentDevolucion.insertarRemision(CLng(TextBox6.Tag), UsuCodigo, EmpCodigo, CInt(Val(TextBox11.Tag)), CLng(TextBox2.Tag), CInt(TextBox3.Tag),
                                                             TextBox4.Text.Trim, CDate(Fecha1.FechaCadena), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase,
                                                             TxtMoneda7.TxtMonedaBase, TxtMoneda8.Tag, TxtMoneda11.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase,
                                                             CStr(Val(TextBox7.Tag)), TxtMoneda17.TxtMonedaBase, detDevolucion, IpMaquina, CLng(TextBox13.Tag),
                                                             CStr(Val(TextBox4.Text)), TextBox12.Text.Trim, TextBox17.Text.Trim, txtDireccion.Text.Trim, txtKM.Text.Trim,
                                                             CStr(Val(txtCiudadDestino.Tag)), CStr(Val(txtVehiculo.Tag)), CStr(Val(TxtResponsablecosto.Tag)),
                                                             CStr(Val(TxtResponsableremision.Tag)), CStr(Val(TxtCondicionnegociacion.Tag)), CStr(Val(cmb_motivoemision.SelectedValue))))
        If TextBox1.Text = "0" Then
            Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
            Exit Sub
        End If
        Mensaje("Registro grabado correctamente", WinPopup1)
        HabilitarBotones()
        CargarDatos = True
        AsignarDataBindsBuscar(Val(TextBox1.Text))
        cmdNuevo.Focus()
    End Sub

    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Remisión") <> MsgBoxResult.Yes Then Exit Sub
        Mensaje("Operación Cancelada", WinPopup1)
        Limpiar()
        HabilitarBotones()
        cmdNuevo.Focus()
    End Sub

    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Remisión") <> MsgBoxResult.Yes Then Exit Sub
        If sentDevolucion.eliminarREME(Val(TextBox1.Text), Val(TextBox11.Tag), detDevolucion, UsuCodigo, EmpCodigo, Val(TextBox6.Tag), Val(TextBox3.Tag),
                                       TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Fecha1.FechaCadena, TxtMoneda12.TxtMonedaBase, TextBox4.Text, TextBox5.Text) Then
            Mensaje("Registro eliminado correctamente", WinPopup1)
            Limpiar()
            CargarDatos = True
        Else
            Mensaje("El registro no se ha eliminado", WinPopup1)
        End If
        cmdNuevo.Focus()
    End Sub

    Private Sub Primero()
        Mover(0, False)
    End Sub

    Private Sub Anterior()
        Mover(-1, True)
    End Sub

    Private Sub Siguiente()
        Mover(1, True)
    End Sub

    Private Sub Ultimo()
        Mover(-1, False)
    End Sub

    ''' <summary>
    ''' Moves through the company's remissions (read again after a save, a delete or a search): by
    ''' paso when relativo, else to the first (0) or the last (-1); the one reached is shown.
    ''' </summary>
    Private Sub Mover(ByVal paso As Integer, ByVal relativo As Boolean)
        If CargarDatos Then
            dtCodigo = sentDevolucion.DsRecorrerCodigorREME(EmpCodigo).Copy
            CargarDatos = False
        End If
        Dim lista As BindingManagerBase = BindingContext(dtCodigo)
        lista.Position = If(relativo, lista.Position + paso, If(paso < 0, lista.Count - 1, 0))
        If lista.Count = 0 Then Exit Sub
        TextBox1.Text = CStr(dtCodigo.Rows(lista.Position)("CODREMISIONCLIENTE"))
        AsignarDataBindsBuscar(Val(TextBox1.Text))
    End Sub

    Private Sub Buscar()
        Buscar_Tabla("REMISIONCLIENTE D INNER JOIN TIPOCOMPROBANTE T ON D.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN CLIENTES CL ON D.CODCLIENTE = CL.CODCLIENTE",
                     "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(D.NUMREMISIONCLIENTE) + ' - ' + LTRIM(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE))",
                     "D.CODREMISIONCLIENTE", "RTRIM(D.NUMREMISIONCLIENTE)", "Buscar Remisión", "D.CODEMPRESA =", "", "",
                     "CONVERT(VARCHAR(10), D.FECHADEVOLUCION, 103)", "Fecha", "", "", "", "", "", "", "")
        If Val(Campo_clave_tablas) = 0 Then Exit Sub
        TextBox1.Text = Campo_clave_tablas
        AsignarDataBindsBuscar(Val(TextBox1.Text))
        CargarDatos = True
    End Sub

    ''' <summary>
    ''' No layout of the files prints a customer's remission: the screen says it was not printed, as
    ''' its copy does on a PC with no printer.
    ''' </summary>
    Private Sub Imprimir()
        If VB.MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Remisión") = MsgBoxResult.Yes Then
            Mensaje("Comprobante no impreso", WinPopup1)
        End If
    End Sub

    ''' <summary>The voucher typed; while a new remission is entered, its number is the next of this PC's range (DETPC).</summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If Not cmdGrabar.Enabled OrElse Val(TextBox3.Tag) = 0 Then Exit Sub
        Dim punto As String = "CODSUCURSAL = " & Val(TextBox11.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP"
        If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", punto, IpMaquina, EmpCodigo) Then
            TextBox4.Text = CStr(Val(funcion.Descripcion_Tabla("ULTIMO", "DETPC", punto, IpMaquina, EmpCodigo)) + 1)
        Else
            TextBox4.Text = ""
            Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
        End If
    End Sub

    Public Sub AgregarDetalle()
        If Falta(TextBox9.Text = "", "Ingrese el Producto", TextBox9, TxtMoneda3.Text = "" OrElse CDec(TxtMoneda3.Text) <= 0, "Ingrese la cantidad", TxtMoneda3,
                 TxtMoneda4.Text = "" OrElse CDec(TxtMoneda4.Text) = 0, "Ingrese el Precio", TxtMoneda4) Then
            txtFocus.Text = "nolimpia"
            Exit Sub
        End If
        MakeDataSet()
        MakeDataStyle()
        MostrarDetalle()
        LimpiarDetalle()
    End Sub

    ''' <summary>Deletes the line picked (Linea), or all of them when none is.</summary>
    Private Sub EliminarDetalle()
        If Linea <> 0 Then
            If VB.MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Remisión") = MsgBoxResult.Yes Then
                detDevolucion.Rows(Linea - 1).Delete()
                For i As Integer = 0 To detDevolucion.Rows.Count - 1
                    detDevolucion.Rows(i)("Lin") = i + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
            End If
            Linea = 0
            agregarNuevoDetalle()
        ElseIf VB.MsgBox("¿Desea eliminar todo el detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Remisión") = MsgBoxResult.Yes Then
            detDevolucion.Rows.Clear()
            MakeTotales()
        End If
        MostrarDetalle()
    End Sub

    ''' <summary>The lines in the grid, the last one current; the currency and the sale stay fixed while there are lines.</summary>
    Private Sub MostrarDetalle()
        Dim hay As Boolean = detDevolucion.Rows.Count > 0
        If hay Then
            dgDetalle.DataSource = detDevolucion
            dgDetalle.CurrentCell = New DataGridCell(detDevolucion.Rows.Count - 1, 0)
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox6.ReadOnly = hay
        TxtMoneda1.ReadOnly = hay
        TextBox8.ReadOnly = hay
        TextBox7.ReadOnly = hay
    End Sub

    ''' <summary>F9 opens the product search.</summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            MdBuscador.Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "",
                                     "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso",
                                     "", "", "", "", "", 1)
        End If
    End Sub

End Class
End Namespace
