Imports System.Data.SqlClient
Imports System.Globalization

Namespace stock
''' <summary>
''' What the older delivery-run screen calls and its files do not hold: the run on screen cleared
''' and shown (TextBox4 its code, TextBox1 its number, TextBox2 its date, TextBox6 the vehicle,
''' TextBox3 the driver, TextBox5 the route), its buttons' two states, the moves through the
''' company's runs, and the save, change and delete through SentReparto.Reparto.
''' </summary>
Partial Public Class frmReparto

    ''' <summary>The run's lines as SentReparto.Reparto.Dsdetalle reads them; CargaDetalle closes it.</summary>
    Dim dr2 As SqlDataReader
    ''' <summary>The date of the line read, as Dsdetalle gives it (dd/MM/yyyy).</summary>
    Dim FECHAREPARTO As String
    ''' <summary>The company's runs by number, read again after a save or a delete.</summary>
    Dim dsRecorrer As DataSet

    ''' <summary>The states of a run's line (ESTADOREPARTO): loading, delivered, not delivered.</summary>
    Const EnCarga As Long = 6, Entregado As Long = 1, NoEntregado As Long = 2

    Private Sub Limpiar()
        Pantallas.Vaciar(TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, Label4, Label6, Label8)
        maketables()
        dsVentas = New DataSet
        dsDetalle = New DataSet
        MostrarDataGrid()
        Limpiar_DgVenta()
        Limpiar_DgDetalle()
        Linea_2 = 0
    End Sub

    ''' <summary>The moves and the change and delete are offered only while the company has runs.</summary>
    Private Sub VerificarDatos()
        If CargarDatos OrElse dsRecorrer Is Nothing Then
            dsRecorrer = sentReparto.DsRecorrerCodigo(EmpCodigo)
            CargarDatos = False
        End If
        Dim hay As Boolean = dsRecorrer.Tables(0).Rows.Count > 0
        For Each boton As Control In {cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo, cmdModificar, cmdEliminar}
            boton.Enabled = hay
        Next
    End Sub

    Private Sub HabilitarBotones()
        Pantallas.Botones(Me, True)
    End Sub

    ''' <summary>A new run dated today, its number the next of the company's.</summary>
    Private Sub Nuevo()
        Limpiar()
        TextBox1.Text = CStr(sentFuncion.Maximo("CAST(NUMREPARTO AS NUMERIC(10))", "REPARTO WHERE CODEMPRESA = " & EmpCodigo & " ") + 1)
        TextBox2.Text = Now.ToString("dd/MM/yyyy")
        Pantallas.Botones(Me, False)
        cmdGrabar.Text = "&Grabar"
        TextBox2.Focus()
    End Sub

    Private Sub Modificar()
        If Val(TextBox4.Text) = 0 Then Exit Sub
        Pantallas.Botones(Me, False)
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    Private Sub Cancelar()
        Limpiar()
        HabilitarBotones()
        cmdGrabar.Text = ""
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' Saves the run on screen: a new one with its lines (loading), or the change of its header and
    ''' lines (the lines added since, loading). The first missing field stops it.
    ''' </summary>
    Private Sub Grabar()
        If Pantallas.Falta(Not IsDate(TextBox2.Text), "Debes ingresar una fecha valida. Ej 16/11/1980", TextBox2, Val(TextBox6.Tag) = 0, "Ingrese un Vehículo", TextBox6,
                           Val(TextBox3.Tag) = 0, "Ingrese un Chofer", TextBox3, Val(TextBox5.Tag) = 0, "Ingrese una Ruta", TextBox5,
                           dtDetalle.Rows.Count = 0, "El reparto no contiene ventas", TextBox8) Then Exit Sub
        Dim codigo As Long = GrabarReparto(sentReparto, If(cmdGrabar.Text = "&Grabar Mod.", CLng(TextBox4.Text), 0), TextBox1.Text.Trim, CLng(TextBox3.Tag), CLng(TextBox5.Tag),
                                           CLng(TextBox6.Tag), TextBox2.Text, dtDetalle, True)
        If codigo = 0 Then Exit Sub
        TextBox4.Text = CStr(codigo)
        CargarDatos = True
        VerificarDatos()
        HabilitarBotones()
        cmdGrabar.Text = ""
    End Sub

    ''' <summary>
    ''' Saves a run (codigo 0: a new one) and its lines: a line added on screen (no state yet) is
    ''' inserted loading, one read back is changed (delivered or not). Its product is the code in
    ''' CodProducto, or, where porBarra, a line read back holds its barcode there. Gives the run's
    ''' code, 0 when it was not saved.
    ''' </summary>
    Friend Shared Function GrabarReparto(ByVal sentReparto As Global.SentReparto.Reparto, ByVal codigo As Long, ByVal numero As String, ByVal chofer As Long, ByVal ruta As Long,
                                         ByVal vehiculo As Long, ByVal fecha As String, ByVal detalle As DataTable, ByVal porBarra As Boolean) As Long
        If codigo <> 0 Then
            If Not sentReparto.ModificarReparto(codigo, numero, chofer, ruta, vehiculo, fecha, UsuCodigo, EmpCodigo) Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo")
                Return 0
            End If
        Else
            codigo = sentReparto.Insertar(numero, chofer, ruta, vehiculo, fecha, UsuCodigo, EmpCodigo)
            If codigo = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                Return 0
            End If
        End If
        Dim sentFuncion As New Funcion.Funcion
        For Each fila As DataRow In detalle.Rows
            Dim cantidad As String = CDec(fila("Cantidad")).ToString(CultureInfo.InvariantCulture)
            Dim estado As String = fila("Estado").ToString
            If estado = "" Then
                sentReparto.InsertarDetalle(codigo, CLng(fila("Venta")), CLng(Val(fila("CodProducto").ToString)), EnCarga, fecha, "", cantidad, fila("Descripcion").ToString, UsuCodigo, EmpCodigo)
            Else
                Dim producto As Long = If(porBarra, sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", fila("CodProducto").ToString, EmpCodigo), CLng(Val(fila("CodProducto").ToString)))
                Dim tipo As Long = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", fila("TipoComprobante").ToString, EmpCodigo)
                Dim venta As Long = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", fila("NumVenta").ToString, EmpCodigo & " AND CODCOMPROBANTE = " & tipo)
                sentReparto.ModificarRepartoDetalle(codigo, CStr(venta), producto, CStr(If(estado.StartsWith("E.Compl") OrElse estado = "EC", Entregado, NoEntregado)),
                                                    fecha, fila("FechaEntrega").ToString, cantidad, UsuCodigo, EmpCodigo)
            End If
        Next
        Mensaje("Registro grabado correctamente")
        Return codigo
    End Function

    ''' <summary>Deletes the run on screen with its lines.</summary>
    Private Sub Eliminar()
        If EliminarReparto(sentReparto, CLng(Val(TextBox4.Text)), TextBox1.Text) Then
            CargarDatos = True
            Cancelar()
        End If
    End Sub

    ''' <summary>Deletes a run with its lines once the user confirms; True when it was deleted.</summary>
    Friend Shared Function EliminarReparto(ByVal sentReparto As Global.SentReparto.Reparto, ByVal codigo As Long, ByVal numero As String) As Boolean
        If codigo = 0 Then Return False
        If MsgBox("Desea eliminar el Reparto " & numero & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Return False
        If sentReparto.Eliminar(codigo) Then
            Mensaje("Registro Eliminado")
            Return True
        End If
        Mensaje("Registro no fue Eliminado")
        Return False
    End Function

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
    ''' Moves through the company's runs: by paso when relativo, else to the first (0) or the last
    ''' (-1); the run reached is shown with its sales and lines.
    ''' </summary>
    Private Sub Mover(ByVal paso As Integer, ByVal relativo As Boolean)
        VerificarDatos()
        Dim r As DataRow = RepartoEn(sentReparto, dsRecorrer, BindingContext(dsRecorrer, "Table"), paso, relativo)
        Limpiar()
        If r Is Nothing Then Exit Sub
        TextBox4.Text = r("CODREPARTO").ToString
        TextBox1.Text = r("NUMREPARTO").ToString
        TextBox2.Text = r("FECHAREPARTO").ToString
        TextBox6.Tag = r("CODVEHICULO") : TextBox6.Text = r("NUMVEHICULO").ToString : Label8.Text = r("DESVEHICULO").ToString
        TextBox5.Tag = r("CODRUTA") : TextBox5.Text = r("NUMRUTA").ToString : Label6.Text = r("DESRUTA").ToString
        TextBox3.Text = r("NUMCHOFER").ToString : Label4.Text = r("DESCHOFER").ToString
        TextBox3.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox3.Text, EmpCodigo)
        CargaDetalle()
        MakeStyleVenta()
        MakeStyleDetalle()
        MostrarDataGrid()
    End Sub

    ''' <summary>
    ''' The company's run reached in lista (its runs, dsRecorrer): by paso when relativo, else the first
    ''' (0) or the last (-1), as DsRecorrerDescripcion reads it; Nothing where there is none.
    ''' </summary>
    Friend Shared Function RepartoEn(ByVal sentReparto As Global.SentReparto.Reparto, ByVal dsRecorrer As DataSet, ByVal lista As BindingManagerBase,
                                     ByVal paso As Integer, ByVal relativo As Boolean) As DataRow
        If lista.Count = 0 Then Return Nothing
        lista.Position = If(relativo, lista.Position + paso, If(paso < 0, lista.Count - 1, 0))
        Dim cabecera As DataTable = sentReparto.DsRecorrerDescripcion(CLng(dsRecorrer.Tables(0).Rows(lista.Position)("CODREPARTO")), EmpCodigo).Tables(0)
        Return If(cabecera.Rows.Count = 0, Nothing, cabecera.Rows(0))
    End Function

    ''' <summary>The vehicle's own driver (VEHICULOS.CODCHOFER), when it has one.</summary>
    Private Sub AsignarChofer()
        Dim chofer As DataTable = sentReparto.BuscaChofer(CLng(TextBox6.Tag), EmpCodigo).Tables(0)
        If chofer.Rows.Count = 0 Then Exit Sub
        TextBox3.Tag = chofer.Rows(0)("CODCHOFER")
        TextBox3.Text = chofer.Rows(0)("NUMCHOFER").ToString
        Label4.Text = chofer.Rows(0)("DESCHOFER").ToString
    End Sub

    ''' <summary>The sales of the voucher type in TextBox8: the one picked goes to TextBox7, which validates it.</summary>
    Private Sub Buscar_Venta()
        If Val(TextBox8.Tag) = 0 Then
            Mensaje("Debe cargar un tipo de comprobante")
            TextBox8.Focus()
            Exit Sub
        End If
        MdBuscador.Buscar_Tabla("VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "NUMVENTA", "Buscar Venta", "CODCOMPROBANTE = " & Val(TextBox8.Tag) & " AND CODEMPRESA = ")
        If Val(MdBuscador.Campo_clave_tablas) <> 0 Then TextBox7.Text = MdBuscador.Campo_numero_tablas.Trim
    End Sub

End Class
End Namespace
