Imports System.Data.SqlClient

Namespace stock
''' <summary>
''' What this copy of the delivery-run screen (frmReparto) calls and its files do not hold: the
''' values its reader loops fill, and its toolbar's procedures, as frmReparto.Abm.vb has them (TextBox4
''' holds the run's code in its Tag, which CargaDetalle and EliminarVenta read).
''' </summary>
Partial Public Class Reparto

    Dim sentFuncion As New Funcion.Funcion
    Dim ser As BD.ABD
    Dim sql As String
    Dim cmd As SqlCommand
    Dim cnn As SqlConnection
    Dim dr, dr2 As SqlDataReader
    ''' <summary>The vehicle's driver as BuscaChofer reads it.</summary>
    Dim DsMover As New DataSet
    ''' <summary>The company's runs by number, read again after a save or a delete.</summary>
    Dim dsRecorrer As DataSet
    Dim faltante As Decimal
    Dim falta As Boolean
    Dim FechaFormato As Date
    Dim VentaAnterior, CODVENTA As Long
    Dim NUMVENTA, FECHAREPARTO As String
    Dim FECHAVENTA, FECHAENTREGA As Date
    Dim CODPRODUCTO As String
    Dim CANTIDAD, CANTENTREGADA, CANTVENDIDA As Decimal
    Dim CODCOMPROBANTE As Integer
    Dim TIPOCOMPROBANTE, ESTADO As String
    Dim CLIENTE, NOMBRE, APELLIDO, DESPRODUCTO, CODIGOBARRA As String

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

    ''' <summary>Saves the run on screen with its lines (their product by its code); the first missing field stops it.</summary>
    Private Sub Grabar()
        If Pantallas.Falta(Not IsDate(TextBox2.Text), "Debes ingresar una fecha valida. Ej 16/11/1980", TextBox2, Val(TextBox6.Tag) = 0, "Ingrese un Vehículo", TextBox6,
                           Val(TextBox3.Tag) = 0, "Ingrese un Chofer", TextBox3, Val(TextBox5.Tag) = 0, "Ingrese una Ruta", TextBox5,
                           dtDetalle.Rows.Count = 0, "El reparto no contiene ventas", TextBox8) Then Exit Sub
        Dim codigo As Long = frmReparto.GrabarReparto(sentReparto, If(cmdGrabar.Text = "&Grabar Mod.", CLng(TextBox4.Text), 0), TextBox1.Text.Trim, CLng(TextBox3.Tag),
                                                      CLng(TextBox5.Tag), CLng(TextBox6.Tag), TextBox2.Text, dtDetalle, False)
        If codigo = 0 Then Exit Sub
        TextBox4.Text = CStr(codigo)
        TextBox4.Tag = codigo
        CargarDatos = True
        VerificarDatos()
        HabilitarBotones()
        cmdGrabar.Text = ""
    End Sub

    ''' <summary>Deletes the run on screen with its lines.</summary>
    Private Sub Eliminar()
        If frmReparto.EliminarReparto(sentReparto, CLng(Val(TextBox4.Text)), TextBox1.Text) Then
            CargarDatos = True
            Cancelar()
        End If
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
    ''' Moves through the company's runs: by paso when relativo, else to the first (0) or the last
    ''' (-1); the run reached is shown with its sales and lines.
    ''' </summary>
    Private Sub Mover(ByVal paso As Integer, ByVal relativo As Boolean)
        VerificarDatos()
        Dim r As DataRow = frmReparto.RepartoEn(sentReparto, dsRecorrer, BindingContext(dsRecorrer, "Table"), paso, relativo)
        Limpiar()
        If r Is Nothing Then Exit Sub
        TextBox4.Text = r("CODREPARTO").ToString
        TextBox4.Tag = CLng(r("CODREPARTO"))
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

    ''' <summary>The company's runs in the list layout.</summary>
    Private Sub InformeMovimiento()
        Pantallas.VerListado(informe.infReparto("Listado de Repartos"))
    End Sub

End Class
End Namespace
