' Windows Forms screen for production records that turn cost origins (purchases or transfers of a
' raw material) into by-product detail lines, with browse, create, edit, delete and print. The
' ProduccionMataderoSub object does all data access: DsRecorrerCodigo fills the navigation table
' dtCodigo, whose current row sets Me.Tag, and header, origins and detail are then read for that
' code. The in-memory tables dtOrigenCosto and dtDetalle hold the working set, and MakeTotales
' spreads the origin cost total over the detail lines by price times quantity. Edit mode is shown
' by cmdGrabar being enabled, and its caption "&Grabar" or "&Grabar Mod." tells Grabar, the key
' handlers and CargarProductos whether the record is new or being modified.
Imports System.ComponentModel
Imports System.Xml
Imports System.Reflection
Imports System.IO
Imports System.Drawing.Drawing2D
Imports SentProduccionMataderoSub
Namespace Stock
Partial Public Class ProduccionMataderoSubProductos
    Inherits System.Windows.Forms.Form

    '-----------declaracion de variables-----------
    Dim sentProduccionMataderoSUB As New ProduccionMataderoSub
    ''' <summary>
    ''' Colour names of the two gradient pickers, kept so _Closing can write them back to the
    ''' settings file.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Navigation list of record codes. VerificarDatos replaces the instance, so
    ''' BindingContext(dtCodigo) always refers to the table currently held here.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' dtDetalle and dtOrigenCosto are created once in the constructor and later only cleared,
    ''' never replaced, so the origin dialog and this form keep sharing one dtOrigenCosto instance.
    ''' dtDescripcion is replaced for each record and dtMoneda holds the default-currency lookup.
    ''' </summary>
    Dim dtDescripcion, dtMoneda, dtDetalle, dtOrigenCosto As DataTable
    ''' <summary>
    ''' Set from the session branch SucCodigo whenever the branch box is validated with text.
    ''' </summary>
    Dim codSucursalPertenece As Long
    Dim usuario As String
    ''' <summary>
    ''' 1-based position of the detail row loaded in the entry fields; row access is Rows(Linea -
    ''' 1), and 0 means no row is selected.
    ''' </summary>
    Dim Linea As Integer
    ''' <summary>
    ''' When True, the next VerificarDatos reloads dtCodigo from the database. It is set after save,
    ''' delete, cancel and search, because those can change or bypass the navigation list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Detail entry state: 0 means the entry fields will append a new row, 2 means they overwrite
    ''' row Linea. MakeDataSet and both duplicate checks branch on it.
    ''' </summary>
    Dim estadoDetalle As Integer
    ''' <summary>
    ''' Decimal places for the price field, chosen by DecimalMoneda from the currency's DECIMALES
    ''' column.
    ''' </summary>
    Dim candecimales As Integer

    ''' <summary>
    ''' The order matters: the controls must exist before the tables are built, and the tables must
    ''' exist before Limpiar clears their rows.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        MakeTable()
        ' Both in-memory tables are built here because Limpiar, called next, clears their rows and
        ' would fail on a table that does not exist yet.
        MakeTableOrigenCosto()
        Limpiar()
        Principal.AsignarEventos(Me)
        ' Applies the saved gradient colours for this form from the XML settings file.
        Configuraciones()
        Principal.ConfiguracionProduccion()

    End Sub

    'colores

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh forces OnPaintBackground to repaint with the new gradient. The names are stored
        ' so that closing the form saves the current choice.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Paints the client area with a diagonal gradient from the top-left picker colour to the
    ''' bottom-right one instead of a solid background. Painting errors are swallowed, and the brush
    ''' is disposed in Finally whether or not the fill succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            brush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The grid style is rebuilt on resize because the description column width is derived from the
    ''' form width in MakeDataStyle. Errors are ignored so that a resize before the grid is ready
    ''' does no harm.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Loads the XML file next to the executing assembly and scans the add entries under
    ''' configuration/Usuario. An entry whose key is this form's name plus "Color1" or "Color2" has
    ''' its value converted with AColor and applied to the matching picker. Load has no handler
    ''' here, so a missing or malformed file raises an exception out of the constructor.
    ''' </summary>
    Private Sub Configuraciones()
        Dim a As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim nombre As String
        nombre = a.Location
        Dim inf As New System.IO.FileInfo(IO.Path.GetDirectoryName(nombre) + "\ElriVo.xml")
        Dim Leer As New System.Xml.XmlDocument
        Leer.Load(inf.FullName)
        ' Keys are prefixed with Me.Name, so each form that uses this scheme keeps its own pair of
        ' colour entries in the shared file.
        For Each nodo As XmlNode In Leer("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                    Color1 = TopLeftColor.Color.Name.ToString
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                    Color2 = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Texto runs first because it creates dtCodigo and dtDescripcion and sets the captions. Nuevo
    ''' then opens a blank record in edit mode, so the form starts ready for data entry instead of
    ''' on a stored record.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

    ''' <summary>
    ''' Writes Color1 and Color2 back into the matching add entries of the same XML file and saves
    ''' it. Only entries that already exist are updated; a missing key is not created, so that
    ''' colour is not persisted.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        '--------configuracion de colores------
        'colores
        Dim a As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim nombre As String
        nombre = a.Location
        Dim inf As New System.IO.FileInfo(IO.Path.GetDirectoryName(nombre) + "\ElriVo.xml")
        Dim Leer As New System.Xml.XmlDocument
        Leer.Load(inf.FullName)
        For Each nodo As XmlNode In Leer("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        Leer.Save(inf.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Escape cancels the operation when in edit mode
    ''' (cmdCancelar enabled) and otherwise closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Escape Then
            If CmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub

    '----------declaracion de funciones-------

#Region " Funciones "

    ''' <summary>
    ''' Resets the header, the entry and total fields and both in-memory tables, and detaches the
    ''' grid. The caption of cmdGrabar is blanked, so neither mode caption matches until Nuevo or
    ''' Modificar sets one again.
    ''' </summary>
    Public Sub Limpiar()
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        Fecha1.Text = ""
        Fecha1.ResetText()
        ' Fills the date with the database server's current date, obtained as dd/mm/yyyy text
        ' through Descripcion_Tabla. Nuevo later overwrites it with the local date.
        Fecha1.Text = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
        ' Rows are cleared instead of replacing the tables, so the grid, the report and the origin
        ' dialog keep pointing at the same instances.
        dtDetalle.Rows.Clear()
        dtOrigenCosto.Rows.Clear()
        ' Clearing the table styles before removing the data source leaves the grid blank until
        ' MakeDataStyle and a new binding are applied.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Label9.Text = ""
        Label88.Text = ""
        Label89.Text = ""
        cmdGrabar.Text = ""
        ' Resetting the detail state to 0 makes the next MakeDataSet append rather than overwrite
        ' a row.
        estadoDetalle = 0
        limpiarDetalle()
    End Sub

    ''' <summary>
    ''' Removes the bindings from header controls. AsignarDataBinds binds and then immediately calls
    ''' this, so the controls keep a copy of the values and later edits are not written back into
    ''' dtDescripcion.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Label6.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label88.DataBindings.Clear()
        Label89.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' TxtMoneda1 is cleared here as well, which is how the cotización binding set by
    ''' AsignarDataBinds and MonedaCotizacion is dropped after the value has been copied.
    ''' </summary>
    Private Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Clears only the product entry row and its state. Linea is left as is, so callers that need
    ''' no selected line reset it themselves.
    ''' </summary>
    Private Sub limpiarDetalle()
        TextBox5.Text = ""
        TextBox6.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        estadoDetalle = 0
    End Sub

    ''' <summary>
    ''' Creates dtCodigo and dtDescripcion before any navigation, because VerificarDatos and
    ''' AsignarDataBinds call Rows.Clear on them and would fail on Nothing.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Sucursal"
        Label2.Text = "Producción Nº"
        Label3.Text = "Fecha*"
        Label4.Text = "Moneda*"
        Label5.Text = "Cotización"
        Label8.Text = "Materia Prima"
        Label10.Text = "Entrada - Cantidad Total"
        Label11.Text = "Entrada - Peso Total"
        Label12.Text = "Entrada - Costo Total"

        Label13.Text = "Producto"
        Label14.Text = "Cantidad"
        Label15.Text = "Precio"
        Label16.Text = "Costo"
        Label17.Text = "Sub Total"

        Label18.Text = "Salida - Peso Total"
        Label19.Text = "Salida - Merma Total"

        LinkLabel3.Text = "Origen de Costos"

        ' Detail quantity, cost and subtotal fields use 5 decimals. TxtMoneda6 (sum of origin
        ' quantities) uses 0, while TxtMoneda7 (origin weight) and TxtMoneda8 (origin cost) use 5,
        ' as filled by CargarOrigenCosto.
        TxtMoneda2.TxtMonedaDecimales = 5
        TxtMoneda4.TxtMonedaDecimales = 5
        TxtMoneda5.TxtMonedaDecimales = 5

        TxtMoneda6.TxtMonedaDecimales = 0
        TxtMoneda7.TxtMonedaDecimales = 5
        TxtMoneda8.TxtMonedaDecimales = 5

        ' TxtMoneda9 and TxtMoneda10 show the results of MakeTotales: the summed detail quantity
        ' and the origin weight minus that sum.
        TxtMoneda9.TxtMonedaDecimales = 5
        TxtMoneda10.TxtMonedaDecimales = 5

        Label88.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Label88.ForeColor = Color.IndianRed
        Label89.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Label89.ForeColor = Color.IndianRed

        ' A 1-point white font makes the caption of cmdGrabar practically invisible. The text
        ' still acts as the mode marker that Grabar and the key handlers compare against "&Grabar"
        ' and "&Grabar Mod.".
        cmdGrabar.Font = New Font("Microsoft Sans Serif", 1, FontStyle.Regular)
        cmdGrabar.ForeColor = Color.White

        ' Escape handling is wired by code instead of a Handles clause.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Browse mode. cmdGrabar is disabled, and many handlers read cmdGrabar.Enabled = False as "not
    ''' editing". The origin link is shown and the modify link enabled.
    ''' </summary>
    Public Sub HabilitarBotones()

        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True

        LinkLabel3.Visible = True
        LinkLabel1.Enabled = True

    End Sub

    ''' <summary>
    ''' Edit mode: only save and cancel are available, and the origin link is hidden, so origins are
    ''' opened from the raw-material box instead.
    ''' </summary>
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

        LinkLabel3.Visible = False
        LinkLabel1.Enabled = False

    End Sub


    ''' <summary>
    ''' Starts a new record: the session branch, the next number, the current user and the default
    ''' currency with its rate are filled, and the form switches to edit mode with the insert
    ''' caption.
    ''' </summary>
    Private Sub Nuevo()

        Limpiar()
        TextBox2.Tag = Principal.SucCodigo
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Principal.SucCodigo), EmpCodigo)
        Label6.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Principal.SucCodigo), EmpCodigo)

        ' The next number is the stored maximum plus one, for example 57 gives 58. It is computed
        ' when the form opens a new record, not at save time.
        TextBox3.Text = funcion.Maximo("NUMPRODUCCIONSUB", "PRODUCCIONMATADEROSUB") + 1

        ' The recording-date labels stay hidden for an unsaved record; AsignarDataBinds shows them
        ' again.
        Label89.Visible = False
        Label91.Visible = False
        usuario = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", CStr(UsuCodigo), EmpCodigo)
        Label88.Text = usuario
        ' The local date replaces the server date set by Limpiar.
        Fecha1.Text = Now.ToShortDateString
        ' If no default currency exists, MonedaPredeterminada reports it and offers Cancelar
        ' before the buttons are switched.
        MonedaPredeterminada()
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        TextBox2.Focus()

    End Sub

    ''' <summary>
    ''' Refuses to edit a record that already has rows in MOVIASIENTOMOVI referencing it, or whose
    ''' date lies inside a closed stock period (FECHAINICIOCIERRE &lt;= date &lt;= FECHAFINCIERRE).
    ''' Otherwise, after a Yes/No question (36 is Yes/No plus question icon), it enters edit mode
    ''' with the "&amp;Grabar Mod." caption so Grabar calls Modificar.
    ''' </summary>
    Private Sub Modificar()

        If funcion.Maximo("CODPRODUCCIONMATADEROSUB", "MOVIASIENTOMOVI WHERE CODPRODUCCIONMATADEROSUB = " & Val(Me.Tag) & " ") > 0 Then
            Mensaje("No se puede modificar. Tiene generado el asiento correspondiente", Me.WinPopup1)
        Else
            If funcion.Maximo("CODCIERRE", "STOCKCIERRE WHERE FECHAINICIOCIERRE <= '" & Fecha1.FechaCadena & "' AND FECHAFINCIERRE >= '" & Fecha1.FechaCadena & "' ") > 0 Then
                Mensaje("No se puede modificar. La fecha de movimiento se encuentra dentro de un periodo cerrado de Stock", Me.WinPopup1)
            Else
                If MsgBox("¿Desea modificar este comprobante?", 36, "Producción Harinas/Aceites") = MsgBoxResult.Yes Then
                    DeshabilitarBotones()
                    cmdGrabar.Text = "&Grabar Mod."
                    TextBox2.Focus()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Validates the header in a fixed order and stops at the first failure with a message and
    ''' focus on the field. It then inserts or updates, depending on the caption of cmdGrabar,
    ''' reloads the saved record in browse mode and offers to print it.
    ''' </summary>
    Private Sub Grabar()

        If TextBox2.Text = "" Then
            Mensaje("Ingrese Sucursal", Me.WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox3.Text = "" Then
            Mensaje("Ingrese Número", Me.WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If

        If Not IsDate(Fecha1.FechaCadena) Then
            Mensaje("Ingrese una fecha", Me.WinPopup1)
            Fecha1.Focus()
            Exit Sub
        End If

        ' ControlFechaCierre must return True for the typed date; on failure the date is cleared
        ' so the user has to enter another.
        If ControlFechaCierre(Fecha1.FechaCadena) = False Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", Me.WinPopup1)
            Fecha1.Text = "" : Fecha1.Focus()
            Exit Sub
        End If

        If TextBox4.Text = "" Then
            Mensaje("Ingrese Moneda", Me.WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If

        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", Me.WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", Me.WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If

        ' At least one cost origin is required; without it MakeTotales has no cost to spread.
        If dtOrigenCosto.Rows.Count = 0 Then
            Mensaje("Ingrese origen de Costo", Me.WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        ' CANTIDAD is a String column, so this compares text: at least one line must have a
        ' quantity text other than '0'. Lines with quantity 0 remain in dtDetalle and are passed
        ' to the save call.
        dtDetalle.DefaultView.RowFilter = " CANTIDAD <> '0' "
        If dtDetalle.DefaultView.Count = 0 Then
            Mensaje("Ingrese detalle", Me.WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If
        ' RowFilter only affects DefaultView, which is also what the grid shows, so it is reset
        ' before continuing.
        dtDetalle.DefaultView.RowFilter = ""

        ' The caption chosen by Nuevo or Modificar decides between insert and update. On failure
        ' the method exits and the form stays in edit mode with the data intact.
        If cmdGrabar.Text = "&Grabar" Then
            If sentProduccionMataderoSUB.Insertar(UsuCodigo, EmpCodigo, CLng(TextBox2.Tag), CLng(TextBox4.Tag), CLng(TextBox3.Text), Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, 0, dtOrigenCosto, dtDetalle) Then
                Mensaje("Registro grabado correctamente", Me.WinPopup1)
            Else
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", Me.WinPopup1)
                Exit Sub
            End If
        Else
            If sentProduccionMataderoSUB.Modificar(Val(Me.Tag), UsuCodigo, EmpCodigo, CLng(TextBox2.Tag), CLng(TextBox4.Tag), CLng(TextBox3.Text), Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, 0, dtOrigenCosto, dtDetalle) Then
                Mensaje("Registro grabado correctamente", Me.WinPopup1)
            Else
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", Me.WinPopup1)
                Exit Sub
            End If
        End If

        ' After a successful save the form returns to browse mode before reloading.
        HabilitarBotones()
        cmdNuevo.Focus()
        ' A modified record is reloaded by code through AsignarDataBindsBuscar, which reads
        ' Me.Tag, still holding that record's code. A new record reloads the navigation list and
        ' moves to its last row.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            CargarDatos = True
            Limpiar()
            AsignarDataBindsBuscar(CLng(TextBox2.Tag))
        Else
            CargarDatos = True
            Limpiar()
            VerificarDatos()
            ' Moving to the last row of dtCodigo relies on the order returned by DsRecorrerCodigo
            ' to place the new record there.
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
        ' Printing is offered after every successful save, using the values that were just
        ' reloaded.
        ImprimirComprobante()

    End Sub

    ''' <summary>
    ''' On confirmation, discards the edits and returns to browse mode. CargarDatos = True makes
    ''' VerificarDatos fetch a fresh list and show the record at its current position.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", 36, "Producción Harinas/Aceites") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", Me.WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Me.Tag = 0 means no stored record is loaded, so nothing is deleted. The stored date is read
    ''' from the database rather than the screen and checked against the closing date, then journal
    ''' rows are checked, and only then is the user asked to confirm.
    ''' </summary>
    Private Sub Eliminar()
        If Val(Me.Tag) = 0 Then Exit Sub

        Dim IngresarSQL As Object
        ' Holds the stored date as dd/mm/yyyy text, or an empty string when the column is null.
        IngresarSQL = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHAPRODSUB,103),'')", "PRODUCCIONMATADEROSUB", "CODPRODUCCIONSUB", CStr(Val(Me.Tag)), EmpCodigo)
        If ControlFechaCierre(IngresarSQL) = False Then
            Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", Me.WinPopup1)
            Exit Sub
        End If

        If funcion.Maximo("CODPRODUCCIONMATADEROSUB", "MOVIASIENTOMOVI WHERE CODPRODUCCIONMATADEROSUB = " & Val(Me.Tag) & " ") > 0 Then
            Mensaje("No se puede eliminar. Tiene generado el asiento correspondiente", Me.WinPopup1)
            Exit Sub
        End If

        If MsgBox("¿Desea eliminar este comprobante?", 36, "Producción de Harinas/Aceites") = MsgBoxResult.Yes Then
            ' dtOrigenCosto is passed along with the record identifiers, so the data layer also
            ' receives the cost origins.
            If sentProduccionMataderoSUB.Eliminar(Val(Me.Tag), TextBox3.Text, Label6.Text, UsuCodigo, EmpCodigo, CLng(TextBox2.Tag), dtOrigenCosto) Then
                Mensaje("Registro eliminado correctamente", Me.WinPopup1)
                Limpiar()
                ' The list is reloaded because the deleted code is still in dtCodigo.
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", Me.WinPopup1)
            End If
        End If
        cmdNuevo.Focus()

    End Sub


    ''' <summary>
    ''' Each navigation method calls VerificarDatos first, so dtCodigo is loaded before its position
    ''' is used. Positions outside the list are clamped by the CurrencyManager, so Siguiente on the
    ''' last row and Anterior on the first stay where they are.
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

    ''' <summary>
    ''' Opens the generic search over productions joined to their branch, for the current company,
    ''' also showing date and branch. A returned key other than "0" loads that record.
    ''' </summary>
    Public Sub Buscar()

        Buscar_Tabla("PRODUCCIONMATADEROSUB PM INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PM.CODSUCURSAL", "RTRIM(NUMPRODUCCIONSUB) + ' - ' + RTRIM(S.DESSUCURSAL)", "CODPRODUCCIONSUB", "RTRIM(NUMPRODUCCIONSUB)", "Buscar Producción de Harinas/Aceites", "PM.CODEMPRESA = ", _
                      "", "", "CONVERT(VARCHAR(10), FECHAPRODSUB,103)", "Fecha", "RTRIM(S.NUMSUCURSAL) + ' ' + RTRIM(S.DESSUCURSAL)", "Sucursal", _
                      "", "", "", "", "", "", 0L, "100")

        If MdBuscador.Campo_clave_tablas <> "0" Then
            Me.Tag = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Me.Tag)
            ' The searched record is not tied to the dtCodigo position, so the next navigation
            ' reloads the list first.
            CargarDatos = True
        End If

    End Sub

    ''' <summary>
    ''' Reloads the navigation list only when CargarDatos asks for it, then shows the record at the
    ''' current position.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            ' The old table is cleared and replaced by the one returned, so bindings made
            ' afterwards point at the new instance.
            dtCodigo = sentProduccionMataderoSUB.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the record at the current dtCodigo position into the controls. Each binding pushes
    ''' the current value at once, and the bindings are removed again in LimpiarDatabinds, so the
    ''' controls keep plain values. Origins are loaded before the detail because MakeTotales, called
    ''' by CargarDetalle, reads the origin totals.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Binding Me.Tag to dtCodigo copies the current row's code into Me.Tag, which
        ' DsRecorrerDescripcion needs on the next line.
        Me.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPRODUCCIONSUB"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentProduccionMataderoSUB.DsRecorrerDescripcion(Val(Me.Tag))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPRODUCCIONSUB"))

        'fecha
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))

        'moneda
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))

        ' Shows the user and recording date of the stored record, which Nuevo hides.
        Label89.Visible = True
        Label91.Visible = True
        Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))

        ' Bindings are dropped right after they copied their values, so editing the fields never
        ' writes back into dtDescripcion.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Reformats the copied rate through the currency control's own formatting.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        ' CargarOrigenCosto fills TxtMoneda6 to TxtMoneda8; CargarDetalle then calls MakeTotales,
        ' which only runs when TxtMoneda8 has text.
        CargarOrigenCosto()
        CargarDetalle()

    End Sub

    ''' <summary>
    ''' Same loading sequence as AsignarDataBinds, but Me.Tag is not bound to dtCodigo. The record
    ''' shown is the one whose code callers put in Me.Tag before the call.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentProduccionMataderoSUB.DsRecorrerDescripcion(Val(Me.Tag))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPRODUCCIONSUB"))

        'fecha
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))

        'moneda
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))

        Label89.Visible = True
        Label91.Visible = True
        Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        CargarOrigenCosto()
        CargarDetalle()

    End Sub

    ''' <summary>
    ''' Reads the default currency and shows the first row returned. With no row, Rows(0) throws,
    ''' and the Catch reports it and calls Cancelar, which asks the user before leaving edit mode.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox4.Tag = dtMoneda.Rows(0).Item("CODMONEDA")
            TextBox4.Text = CStr(dtMoneda.Rows(0).Item("NUMMONEDA"))
            Label7.Text = CStr(dtMoneda.Rows(0).Item("DESMONEDA"))
            MonedaCotizacion()
        Catch
            Mensaje("No existe moneda predeterminada", Me.WinPopup1)
            Cancelar()
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The rate field uses 0 decimals when the company setting is off, otherwise
    ''' CANDECIMALESIMPORTE. The price field uses 0 when the currency's DECIMALES column is "0",
    ''' otherwise the same CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(TextBox4.Tag), EmpCodigo) = "0" Then
            candecimales = 0
        Else
            candecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda3.TxtMonedaDecimales = candecimales
    End Sub

    ''' <summary>
    ''' Looks up the rate for the selected currency and date. Binding to Table.Cotizacion1venta and
    ''' clearing the binding at once copies the first row's value into TxtMoneda1 without leaving a
    ''' live link. Errors are swallowed, and the Finally warns when the result is "0".
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dtMonedaCot As New DataSet
            DecimalMoneda()
            dtMonedaCot = funcion.Moneda_Cotizacion(EmpCodigo, TextBox4.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtMonedaCot, "Table.Cotizacion1venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch
        Finally
            If TxtMoneda1.Text = "0" Then Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", Me.WinPopup1)
        End Try
    End Sub


#End Region

    '-----------keypress-------------

#Region " TECLAS PRECIONADAS "

    ''' <summary>
    ''' Enter moves to the date. '*' (code 42) opens the branch search and fills code, number and
    ''' description; the key is then marked handled so the asterisk is not typed. A NUL character is
    ''' also swallowed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then Fecha1.Focus()

        If key = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label6.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If key = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then Fecha1.Focus()
        If key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' '*' in the date shows the control's own message, for example why the typed text is not a
    ''' valid date.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then TextBox7.Focus()

        If key = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If

        If key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Same pattern as the branch box, for the currency. Enter moves to the rate.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then TxtMoneda1.Focus()

        If key = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label7.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If key = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then TextBox7.Focus()
        If key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Enter or '*' in the raw-material box in insert mode opens the origin dialog when the box is
    ''' empty, or moves on to the product code when it already has text. In modify mode either key
    ''' reloads the product list, adding missing by-products. The '*' branch only acts while
    ''' editing.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then
            If TextBox7.Text.Equals("") Then
                If cmdGrabar.Text = "&Grabar" Then
                    AgregarOrigenCosto()
                Else
                    CargarProductos()
                End If
            Else
                If cmdGrabar.Text = "&Grabar" Then
                    TextBox5.Focus()
                Else
                    CargarProductos()
                End If
            End If
        End If

        If key = 42 And cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then
                AgregarOrigenCosto()
            Else
                CargarProductos()
            End If
        End If

        If key = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' '*' opens the product search limited to active products of the family whose number is "9",
    ''' only while editing. Enter moves to quantity, or to the save button when no product is given.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim key As Short = Asc(e.KeyChar)

        If key = 42 Then
            If cmdGrabar.Enabled = True Then
                Dim familiaCode As Integer = funcion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", "9", EmpCodigo)
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODFAMILIA = " & familiaCode & " AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0L, "100")
                ' The search key is compared with the number 0 here, while the other searches
                ' compare with the string "0"; both work because VB converts between them.
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox5.Tag = MdBuscador.Campo_clave_tablas
                    TextBox5.Text = MdBuscador.Campo_numero_tablas
                    TextBox6.Text = MdBuscador.Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If

        If key = Keys.Enter Then
            If TextBox5.Text.Equals("") Then
                cmdGrabar.Focus()
            Else
                TxtMoneda2.Focus()
            End If
        End If
        If key = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress

        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then TxtMoneda3.Focus()
        If key = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress

        Dim key As Short = Asc(e.KeyChar)
        ' Enter in the price field writes the entry row into the grid through AgregarDetalle.
        If key = Keys.Enter Then AgregarDetalle()
        If key = 0 Then e.Handled = True

    End Sub

#End Region

    '---------keydown--------

#Region " TECLA PRECIONADA "

    ''' <summary>
    ''' Up and Down arrows move through the entry fields in a ring; Up from the branch goes to the
    ''' price field, and Down from the price field returns to the branch.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda3.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus()
            Case Keys.Down : Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Fecha1.Focus()
            Case Keys.Down : TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda1.Focus()
            Case Keys.Down : TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' With a product code typed, Up and Down move the grid selection with wraparound and load that
    ''' row into the fields for editing. For example, with 3 rows and row index 0 current, Up
    ''' selects index 2 and Linea becomes 3. With no code typed they only move focus.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                e.Handled = True
                If TextBox5.Text.Equals("") Then
                    TextBox7.Focus()
                Else
                    If dtDetalle.Rows.Count > 0 Then
                        dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                        If dgDetalle.CurrentRowIndex = 0 Then
                            dgDetalle.CurrentRowIndex = dtDetalle.Rows.Count - 1
                        Else
                            dgDetalle.CurrentRowIndex -= 1
                        End If
                        dgDetalle.Select(dgDetalle.CurrentRowIndex)
                        Me.Linea = dgDetalle.CurrentRowIndex + 1
                        CargarLinea()
                    End If
                End If

            Case Keys.Down
                e.Handled = True
                If TextBox5.Text.Equals("") Then
                    TxtMoneda2.Focus()
                Else
                    If dtDetalle.Rows.Count > 0 Then
                        dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                        If dgDetalle.CurrentRowIndex = dtDetalle.Rows.Count - 1 Then
                            dgDetalle.CurrentRowIndex = 0
                        Else
                            dgDetalle.CurrentRowIndex += 1
                        End If
                        dgDetalle.Select(dgDetalle.CurrentRowIndex)
                        Me.Linea = dgDetalle.CurrentRowIndex + 1
                        CargarLinea()
                    End If
                End If

        End Select

    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox5.Focus()
            Case Keys.Down : TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda2.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub

#End Region

    '----------validated------


#Region " VALIDATED "

    ''' <summary>
    ''' Shows whatever message the dependent-code validation returns for the branch. A non-empty
    ''' branch stores the session branch SucCodigo rather than the typed code.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(CmdGrabar, TextBox2, Label6, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), Me.WinPopup1)
        If TextBox2.Text <> "" Then
            codSucursalPertenece = SucCodigo
        Else
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
    End Sub

    ''' <summary>
    ''' Only checks while editing: a date inside a closed period is cleared and refocused. A year
    ''' greater than the server's current year only produces a warning; the date is kept.
    ''' </summary>
    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Me.WinPopup1)
        Dim An As String
        If cmdGrabar.Enabled = True Then
            If ControlFechaCierre(Fecha1.FechaCadena) = False Then
                Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", Me.WinPopup1)
                Fecha1.Text = "" : Fecha1.Focus()
                Exit Sub
            End If

            ' The server date is read in the same way as in Limpiar and reduced to its year.
            An = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
            An = CDate(An).Year

            If CDate(Fecha1.Text).Year > An Then
                MsgBox("El año ingresado es mayor al año del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                Fecha1.Focus()
            Else

            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(CmdGrabar, TextBox4, Label7, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Me.WinPopup1)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        If TextBox5.Text <> "" Then
            TextBox5.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox5.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If Val(TextBox5.Tag) = 0 Then
                Mensaje("El codigo de producto no existe", Me.WinPopup1)
                limpiarDetalle()
                TextBox5.Focus()
                Exit Sub
            Else
                Dim i, a As Integer
                a = dtDetalle.Rows.Count
                For i = 1 To a
                    If estadoDetalle = 2 And i <> Me.Linea Then
                        If dtDetalle.Rows(i - 1).Item("CODIGOBARRA") = TextBox5.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", Me.WinPopup1)
                            TextBox5.Focus()
                            Exit Sub
                        End If

                    ElseIf estadoDetalle = Nothing Then
                        If dtDetalle.Rows(i - 1).Item("CODIGOBARRA") = TextBox5.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", Me.WinPopup1)
                            TextBox5.Focus()
                            Exit Sub
                        End If
                    End If
                Next i
                TextBox6.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox5.Tag), EmpCodigo)
            End If
        End If

    End Sub

    Private Sub TxtMoneda2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.Validated
        If TxtMoneda2.Text.Equals("") Then Exit Sub
        ' Reformats the typed quantity with the control's decimals.
        TxtMoneda2.TextoSQL(CDec(TxtMoneda2.Text))
    End Sub
#End Region


#Region "GRILLA "

    '-------Cargar Detalle ------

    Private Sub CargarDetalle()

        ' Each stored row is placed in the entry fields and appended through MakeDataSet, so LIN
        ' is renumbered 1..n in load order and every value is formatted by TextoSQL.
        ' limpiarDetalle keeps estadoDetalle at 0, so every call appends.
        dtDetalle.Rows.Clear()
        Dim dtDetalle1 As DataTable = sentProduccionMataderoSUB.DsRecorrerDetalle(Val(Me.Tag))
        limpiarDetalle()
        Try
            For I As Integer = 0 To dtDetalle1.Rows.Count - 1
                TextBox5.Tag = dtDetalle1.Rows(I).Item("CODPRODUCTO")
                TextBox5.Text = dtDetalle1.Rows(I).Item("CODIGOBARRA")
                TextBox6.Text = dtDetalle1.Rows(I).Item("DESCRIPCION")
                TxtMoneda2.Text = CDec(dtDetalle1.Rows(I).Item("CANTIDAD"))
                TxtMoneda3.Text = CDec(dtDetalle1.Rows(I).Item("PRECIO"))
                TxtMoneda4.Text = CDec(dtDetalle1.Rows(I).Item("COSTO"))
                TxtMoneda5.Text = CDec(dtDetalle1.Rows(I).Item("TOTAL"))
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            ' Runs even if a row fails: the grid is styled and bound, the cursor goes to the last
            ' row and totals are recomputed. With no rows the grid is detached instead.
            MakeDataStyle()
            dgDetalle.DataSource = dtDetalle
            If dtDetalle.Rows.Count <> 0 Then
                Dim j As Integer = dtDetalle.Rows.Count - 1
                Dim Coordenadas As DataGridCell = New DataGridCell(j, 0)
                dgDetalle.CurrentCell = Coordenadas
                MakeTotales()
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        cmdNuevo.Focus()
    End Sub

    '-------declaro la tabla y sus columnas-----

    Private Sub MakeTable()

        ' The table name "dtDetalle" must match TableStyle.MappingName in MakeDataStyle, or the
        ' grid ignores the style. Amounts are stored as formatted text, so readers convert them
        ' with CDec.
        dtDetalle = New DataTable("dtDetalle")

        Dim TablaLinea As DataColumn = New DataColumn("LIN", GetType(System.Int64))
        Dim TablaCodProductoDet As DataColumn = New DataColumn("CODPRODUCTO", GetType(System.Int64))
        Dim TablaCodigoProducto As DataColumn = New DataColumn("CODIGOBARRA", GetType(System.String))
        Dim TablaDescripcion As DataColumn = New DataColumn("DESCRIPCION", GetType(System.String))
        Dim TablaCantidad As DataColumn = New DataColumn("CANTIDAD", GetType(System.String))
        Dim TablaPrecio As DataColumn = New DataColumn("PRECIO", GetType(System.String))
        Dim TablaCosto As DataColumn = New DataColumn("COSTO", GetType(System.String))
        Dim TablaTotal As DataColumn = New DataColumn("TOTAL", GetType(System.String))

        dtDetalle.Columns.Add(TablaLinea)
        dtDetalle.Columns.Add(TablaCodProductoDet)
        dtDetalle.Columns.Add(TablaCodigoProducto)
        dtDetalle.Columns.Add(TablaDescripcion)
        dtDetalle.Columns.Add(TablaCantidad)
        dtDetalle.Columns.Add(TablaPrecio)
        dtDetalle.Columns.Add(TablaCosto)
        dtDetalle.Columns.Add(TablaTotal)

    End Sub


    '----inserto los datos en la tabla------
    Private Sub MakeDataSet()

        ' Writes the entry fields into row Linea when editing (state 2), then clears Linea and the
        ' state. Otherwise it appends a row with LIN = count + 1; for example, with 3 rows the new
        ' row gets LIN 4 at index 3. Totals are recomputed after either case.
        Dim Fila As DataRow
        If estadoDetalle = 2 Then  'modificar
            dtDetalle.Rows(Me.Linea - 1).Item("CODPRODUCTO") = TextBox5.Tag
            dtDetalle.Rows(Me.Linea - 1).Item("CODIGOBARRA") = TextBox5.Text
            dtDetalle.Rows(Me.Linea - 1).Item("DESCRIPCION") = TextBox6.Text
            dtDetalle.Rows(Me.Linea - 1).Item("CANTIDAD") = TxtMoneda2.Text
            dtDetalle.Rows(Me.Linea - 1).Item("PRECIO") = TxtMoneda3.Text
            dtDetalle.Rows(Me.Linea - 1).Item("COSTO") = TxtMoneda4.Text
            dtDetalle.Rows(Me.Linea - 1).Item("TOTAL") = TxtMoneda5.Text

            Me.Linea = 0
            estadoDetalle = 0
        Else  'agregar
            Dim I As Integer
            Dim D As Integer

            I = dtDetalle.Rows.Count
            D = I + 1
            Fila = dtDetalle.NewRow()
            Fila.Item("LIN") = D
            dtDetalle.Rows.Add(Fila)

            dtDetalle.Rows(D - 1).Item("CODPRODUCTO") = TextBox5.Tag
            dtDetalle.Rows(D - 1).Item("CODIGOBARRA") = TextBox5.Text
            dtDetalle.Rows(D - 1).Item("DESCRIPCION") = TextBox6.Text
            dtDetalle.Rows(D - 1).Item("CANTIDAD") = TxtMoneda2.Text
            dtDetalle.Rows(D - 1).Item("PRECIO") = TxtMoneda3.Text
            dtDetalle.Rows(D - 1).Item("COSTO") = TxtMoneda4.Text
            dtDetalle.Rows(D - 1).Item("TOTAL") = TxtMoneda5.Text
        End If
        MakeTotales()

    End Sub

    ''' <summary>
    ''' Builds the grid style for dtDetalle. The fixed columns take 600 px (50 + 150 + 4 × 100), and
    ''' the description column gets the form width minus 720, so a 1000 px wide form gives it 280
    ''' px.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim TableStyle As DataGridTableStyle = New DataGridTableStyle
        TableStyle.MappingName = "dtDetalle"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False

        Dim TSTNumero As DataGridTextBoxColumn = New DataGridTextBoxColumn
        TSTNumero.MappingName = "LIN"
        TSTNumero.HeaderText = "Nº"
        TSTNumero.Width = 50
        TableStyle.GridColumnStyles.Add(TSTNumero)

        Dim TSTCodigoProdu As DataGridTextBoxColumn = New DataGridTextBoxColumn
        TSTCodigoProdu.MappingName = "CODIGOBARRA"
        TSTCodigoProdu.HeaderText = "Producto"
        TSTCodigoProdu.Width = 150
        TableStyle.GridColumnStyles.Add(TSTCodigoProdu)

        Dim TSTDescripcion As DataGridTextBoxColumn = New DataGridTextBoxColumn
        TSTDescripcion.MappingName = "DESCRIPCION"
        TSTDescripcion.HeaderText = ""
        TSTDescripcion.Width = Me.Width - 720
        TableStyle.GridColumnStyles.Add(TSTDescripcion)

        Dim TSTCantidad As DataGridTextBoxColumn = New DataGridTextBoxColumn
        TSTCantidad.MappingName = "CANTIDAD"
        TSTCantidad.HeaderText = "Cantidad"
        TSTCantidad.Width = 100
        TSTCantidad.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(TSTCantidad)

        Dim TSTPrecio As DataGridTextBoxColumn = New DataGridTextBoxColumn
        TSTPrecio.MappingName = "PRECIO"
        TSTPrecio.HeaderText = "Precio"
        TSTPrecio.Width = 100
        TSTPrecio.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(TSTPrecio)

        Dim TSTCosto As DataGridTextBoxColumn = New DataGridTextBoxColumn
        TSTCosto.MappingName = "COSTO"
        TSTCosto.HeaderText = "Costo"
        TSTCosto.Width = 100
        TSTCosto.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(TSTCosto)

        Dim TSTTotal As DataGridTextBoxColumn = New DataGridTextBoxColumn
        TSTTotal.MappingName = "TOTAL"
        TSTTotal.HeaderText = "Sub Total"
        TSTTotal.Width = 100
        TSTTotal.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(TSTTotal)

        TableStyle.PreferredRowHeight = 40
        TableStyle.SelectionBackColor = Color.SteelBlue

        ' The grid is read-only; rows are changed through the entry fields, which CargarLinea
        ' fills from the selected row.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyle)

    End Sub

    Private Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox5.Focus()
    End Sub
    ''' <summary>
    ''' Loads row Linea into the entry fields and sets state 2, so the next AgregarDetalle or
    ''' MakeDataSet overwrites this row instead of appending. The code text is selected so typing
    ''' replaces it.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox5.Tag = dtDetalle.Rows(Me.Linea - 1).Item("CODPRODUCTO")
        TextBox5.Text = dtDetalle.Rows(Me.Linea - 1).Item("CODIGOBARRA")
        TextBox6.Text = dtDetalle.Rows(Me.Linea - 1).Item("DESCRIPCION")
        TxtMoneda2.TextoSQL(CDec(dtDetalle.Rows(Me.Linea - 1).Item("CANTIDAD")))
        TxtMoneda3.TextoSQL(CDec(dtDetalle.Rows(Me.Linea - 1).Item("PRECIO")))
        TxtMoneda4.TextoSQL(CDec(dtDetalle.Rows(Me.Linea - 1).Item("COSTO")))
        TxtMoneda5.TextoSQL(CDec(dtDetalle.Rows(Me.Linea - 1).Item("TOTAL")))

        MakeTotales()
        estadoDetalle = 2

        TextBox5.SelectionStart = 0
        TextBox5.Select(0, TextBox5.Text.Length)
        TextBox5.Focus()
    End Sub

    ''' <summary>
    ''' Requires a product code, rejects a code already used in another row (with the same rules as
    ''' TextBox5_Validated), then writes the row and moves the grid to the next row, wrapping to the
    ''' first, loading it for editing. For example, after editing row 2 of 5, row 3 is loaded.
    ''' </summary>
    Private Sub AgregarDetalle()
        If TextBox5.Text.Length = 0 Then
            Mensaje("Ingrese un Producto", Me.WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If
        Dim i As Long
        Dim a As Long
        a = dtDetalle.Rows.Count
        For i = 1 To a
            If estadoDetalle = 2 And i <> Me.Linea Then
                If dtDetalle.Rows(i - 1).Item("CODIGOBARRA") = TextBox5.Text Then
                    Mensaje("Ya existe este codigo en el detalle", Me.WinPopup1)
                    TextBox5.Focus()
                    Exit Sub
                End If
            ElseIf estadoDetalle = Nothing Then
                If dtDetalle.Rows(i - 1).Item("CODIGOBARRA") = TextBox5.Text Then
                    Mensaje("Ya existe este codigo en el detalle", Me.WinPopup1)
                    TextBox5.Focus()
                    Exit Sub
                End If
            End If
        Next i

        MakeDataSet()
        MakeDataStyle()

        If dtDetalle.Rows.Count > 0 Then
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
            If dgDetalle.CurrentRowIndex = dtDetalle.Rows.Count - 1 Then
                dgDetalle.CurrentRowIndex = 0
            Else
                dgDetalle.CurrentRowIndex += 1
            End If
            dgDetalle.Select(dgDetalle.CurrentRowIndex)
            Me.Linea = dgDetalle.CurrentRowIndex + 1
            CargarLinea()
        End If

    End Sub
    ''' <summary>
    ''' Deletes row Linea after confirmation; Linea = Nothing is the same as 0, meaning no row is
    ''' selected. LIN is renumbered 1..n after the delete so it again equals each row's position,
    ''' which dgDetalle_MouseUp relies on. Declining leaves the rows untouched and clears the
    ''' selection.
    ''' </summary>
    Private Sub EliminarDetalle()

        If Me.Linea <> Nothing Then
            If MsgBox("¿Desea eliminar este detalle?", 36, "Producción Harinas/Aceites") = MsgBoxResult.Yes Then
                Dim dsDetalle As New DataSet
                Dim Fila As Integer = Me.Linea - 1
                Me.Linea = Nothing
                Try
                    ' Rows added in memory are removed from the collection by Delete, so the
                    ' renumbering loop below only sees the remaining rows.
                    dtDetalle.Rows(Fila).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", Me.WinPopup1)
                End Try

                For Fila = 0 To dtDetalle.Rows.Count - 1
                    dtDetalle.Rows(Fila).Item("Lin") = Fila + 1
                Next Fila
                estadoDetalle = Nothing
                MakeTotales()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Me.Linea = 0
                estadoDetalle = 0
                TextBox5.Focus()
            End If
            limpiarDetalle()
        End If

        If dtDetalle.Rows.Count <> 0 Then
            dgDetalle.DataSource = dtDetalle
            Dim j As Integer = dtDetalle.Rows.Count - 1
            Dim Coordenadas As DataGridCell = New DataGridCell(j, 0)
            dgDetalle.CurrentCell = Coordenadas
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox5.Focus()

    End Sub
    ''' <summary>
    ''' Only while editing: the first column of the clicked row (LIN) becomes Linea, because LIN
    ''' equals the row's 1-based position. A click outside a data row throws and is ignored by the
    ''' empty Catch.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim Mysource As DataGrid = CType(sender, DataGrid)
            Dim HT As DataGrid.HitTestInfo = Mysource.HitTest(e.X, e.Y)
            Me.Linea = dgDetalle.Item(HT.Row, 0)
            dgDetalle.Select(HT.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Scrolling returns focus to the product box while editing, or to the new button while
    ''' browsing, so the grid never holds the keyboard.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll

        If cmdGrabar.Enabled = True Then
            TextBox5.Focus()
        Else
            cmdNuevo.Focus()
        End If

    End Sub

    '----------------calculos------
    Private Sub MakeTotales()

        ' Runs only when the origin cost total TxtMoneda8 has text. While editing, it spreads that
        ' cost over lines with positive quantity by their price times quantity: with cost 1000, A
        ' qty 10 price 3 (30) and B qty 5 price 14 (70), A gets 300 (unit 30) and B 700 (unit
        ' 140). Lines with quantity 0 keep their values. TxtMoneda9 gets the summed quantity and
        ' TxtMoneda10 the origin weight minus that sum; for example, 500 − 15 = 485.
        Dim Suma As Decimal
        Dim i As Integer
        Dim CoeficienteProducto, CoeficienteCompuesto, Restador As Decimal
        Dim CantidadBRUTO As Decimal

        Try
            If Not TxtMoneda8.Text.Equals("") Then
                If Me.cmdGrabar.Enabled Then
                    CoeficienteCompuesto = CDec(TxtMoneda8.Text)
                    For i = 0 To dtDetalle.Rows.Count - 1
                        If CDec(dtDetalle.Rows(i).Item("CANTIDAD")) > 0 Then
                            CoeficienteProducto += CDec(dtDetalle.Rows(i).Item("PRECIO")) * CDec(dtDetalle.Rows(i).Item("CANTIDAD"))
                        End If
                    Next

                    For i = 0 To dtDetalle.Rows.Count - 1
                        If CDec(dtDetalle.Rows(i).Item("CANTIDAD")) > 0 Then
                            Restador = (CDec(dtDetalle.Rows(i).Item("PRECIO")) * CDec(dtDetalle.Rows(i).Item("CANTIDAD"))) / CoeficienteProducto
                            ' TxtMoneda4 and TxtMoneda5 act as formatters: the value is rounded to
                            ' their decimals, copied into the row as text, and the fields are
                            ' reset to 0.
                            TxtMoneda4.TextoSQL(((CoeficienteCompuesto * Restador) / CDec(dtDetalle.Rows(i).Item("CANTIDAD"))))
                            TxtMoneda5.TextoSQL((CoeficienteCompuesto * Restador))
                            dtDetalle.Rows(i).Item("COSTO") = TxtMoneda4.Text
                            dtDetalle.Rows(i).Item("TOTAL") = TxtMoneda5.Text
                            TxtMoneda4.TextoSQL(0)
                            TxtMoneda5.TextoSQL(0)
                        End If
                        CantidadBRUTO += CDec(dtDetalle.Rows(i).Item("CANTIDAD"))
                    Next
                Else
                    ' In browse mode the stored costs are kept and only the quantity sum is
                    ' recomputed.
                    For i = 0 To dtDetalle.Rows.Count - 1
                        CantidadBRUTO += CDec(dtDetalle.Rows(i).Item("CANTIDAD"))
                    Next
                End If
                TxtMoneda9.TextoSQL(CantidadBRUTO)
                TxtMoneda10.TextoSQL(CDec(TxtMoneda7.Text) - CantidadBRUTO)
            End If
        Catch ex As Exception
            ' Any failure, such as non-numeric text, sets both results to 0; COSTO and TOTAL
            ' already written to earlier rows stay.
            TxtMoneda9.TextoSQL(0)
            TxtMoneda10.TextoSQL(0)
        End Try

    End Sub

#End Region

    '-------------------------------------------origen costos--------------------------------
#Region " Origen de Costo "

    ''' <summary>
    ''' Rebuilds dtOrigenCosto from the stored origins, formatting amounts through TxtMoneda2. TOTAL
    ''' is PESO × COSTO for purchases (CODCOMPRA not "0") and CANTIDAD × COSTO otherwise; for
    ''' example, a purchase with weight 200 and cost 5 gives 1000, and a transfer of 10 at 8 gives
    ''' 80. The entry totals are the quantity of purchase or transfer rows, the summed weight and
    ''' the summed TOTAL.
    ''' </summary>
    Private Sub CargarOrigenCosto()
        dtOrigenCosto.Rows.Clear()
        Dim dtOrigen As DataTable = sentProduccionMataderoSUB.DsRecorrerOrigenCosto(Val(Me.Tag))
        limpiarDetalle()

        TextBox7.Tag = 0
        TextBox7.Text = ""
        Label9.Text = ""
        TxtMoneda6.TextoSQL(0)
        TxtMoneda7.TextoSQL(0)
        TxtMoneda8.TextoSQL(0)

        Dim i As Integer
        Dim CoeficienteProducto, RestadorCantidad As Decimal
        Dim PesoBruto As Decimal
        Try
            For i = 0 To dtOrigen.Rows.Count - 1
                dtOrigenCosto.Rows.Add(dtOrigenCosto.NewRow())
                dtOrigenCosto.Rows(i).Item("LIN") = dtOrigen.Rows(i).Item("LINEANUMERO")
                dtOrigenCosto.Rows(i).Item("CODCOMPRA") = dtOrigen.Rows(i).Item("CODCOMPRA")
                dtOrigenCosto.Rows(i).Item("CODTRANSFERENCIA") = dtOrigen.Rows(i).Item("CODTRANSFERENCIA")
                dtOrigenCosto.Rows(i).Item("TIPO") = dtOrigen.Rows(i).Item("TIPO")
                dtOrigenCosto.Rows(i).Item("COMPROBANTE") = dtOrigen.Rows(i).Item("COMPROBANTE")
                dtOrigenCosto.Rows(i).Item("NUMERO") = dtOrigen.Rows(i).Item("NUMERO")
                dtOrigenCosto.Rows(i).Item("CODPRODUCTO") = dtOrigen.Rows(i).Item("CODPRODUCTO")
                dtOrigenCosto.Rows(i).Item("CODIGOBARRA") = dtOrigen.Rows(i).Item("CODIGOBARRA")
                dtOrigenCosto.Rows(i).Item("DESCRIPCION") = dtOrigen.Rows(i).Item("DESCRIPCION")
                TxtMoneda2.TextoSQL(CDec(dtOrigen.Rows(i).Item("CANTIDAD")))
                dtOrigenCosto.Rows(i).Item("CANTIDAD") = TxtMoneda2.Text
                TxtMoneda2.TextoSQL(CDec(dtOrigen.Rows(i).Item("PESO")))
                dtOrigenCosto.Rows(i).Item("PESO") = TxtMoneda2.Text
                TxtMoneda2.TextoSQL(CDec(dtOrigen.Rows(i).Item("COSTO")))
                dtOrigenCosto.Rows(i).Item("COSTO") = TxtMoneda2.Text

                If dtOrigen.Rows(i).Item("CODCOMPRA") <> "0" Then
                    TxtMoneda2.TextoSQL(CDec(dtOrigen.Rows(i).Item("PESO")) * CDec(dtOrigen.Rows(i).Item("COSTO")))
                    dtOrigenCosto.Rows(i).Item("TOTAL") = TxtMoneda2.Text
                Else
                    TxtMoneda2.TextoSQL(CDec(dtOrigen.Rows(i).Item("CANTIDAD")) * CDec(dtOrigen.Rows(i).Item("COSTO")))
                    dtOrigenCosto.Rows(i).Item("TOTAL") = TxtMoneda2.Text
                End If
                ' The raw-material box shows one product code, or "-----" once a second product
                ' appears, with the descriptions joined by " - " in Label9. After "-----" it stops
                ' changing.
                If Not TextBox7.Text.Equals("-----") Then
                    ' A product counts as new only when it differs from the previous one recorded
                    ' in the Tag, so the comparison is against the last product found, not against
                    ' all earlier ones.
                    If dtOrigen.Rows(i).Item("CODTRANSFERENCIA") <> "0" And TextBox7.Tag <> dtOrigen.Rows(i).Item("CODPRODUCTO") Then
                        TextBox7.Tag = dtOrigen.Rows(i).Item("CODPRODUCTO")
                        If TextBox7.Text.Equals("") Then
                            TextBox7.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox7.Tag), EmpCodigo)
                            Label9.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox7.Tag), EmpCodigo)
                        Else
                            TextBox7.Text = "-----"
                            Label9.Text = Label9.Text & " - " & funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox7.Tag), EmpCodigo)
                        End If
                    End If
                    If dtOrigen.Rows(i).Item("CODCOMPRA") <> "0" And TextBox7.Tag <> dtOrigen.Rows(i).Item("CODPRODUCTO") Then
                        TextBox7.Tag = dtOrigen.Rows(i).Item("CODPRODUCTO")
                        If TextBox7.Text.Equals("") Then
                            TextBox7.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox7.Tag), EmpCodigo)
                            Label9.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox7.Tag), EmpCodigo)
                        Else
                            TextBox7.Text = "-----"
                            Label9.Text = Label9.Text & " - " & funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox7.Tag), EmpCodigo)
                        End If
                    End If
                End If

                If dtOrigen.Rows(i).Item("CODCOMPRA") <> "0" Or dtOrigen.Rows(i).Item("CODTRANSFERENCIA") <> "0" Then
                    CoeficienteProducto += dtOrigen.Rows(i).Item("CANTIDAD")
                End If

                PesoBruto += dtOrigen.Rows(i).Item("PESO")

                If dtOrigen.Rows(i).Item("CODCOMPRA") <> "0" Then
                    RestadorCantidad += CDec(dtOrigen.Rows(i).Item("PESO")) * CDec(dtOrigen.Rows(i).Item("COSTO"))
                Else
                    RestadorCantidad += CDec(dtOrigen.Rows(i).Item("CANTIDAD")) * CDec(dtOrigen.Rows(i).Item("COSTO"))
                End If
                limpiarDetalle()
            Next i
        Finally
            If dtOrigenCosto.Rows.Count > 0 Then
                TxtMoneda6.TextoSQL(CoeficienteProducto)
                TxtMoneda7.TextoSQL(PesoBruto)
                TxtMoneda8.TextoSQL(RestadorCantidad)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the origin dialog on the same dtOrigenCosto instance, so rows it adds or removes are
    ''' seen here after it closes. While editing, it rebuilds the raw-material display, loads the
    ''' by-product list, copies the dialog's quantity, weight and cost totals, and recomputes the
    ''' spread costs. The dialog is disposed only after its fields have been read.
    ''' </summary>
    Private Sub AgregarOrigenCosto()

        Dim Origen As New OrigenCostoSubProducto()
        Origen.TopLeftColor.Color = Me.TopLeftColor.Color
        Origen.BottomRightColor.Color = Me.BottomRightColor.Color
        Origen.dtOrigenCosto = dtOrigenCosto
        Origen.ShowDialog()

        If Me.cmdGrabar.Enabled Then
            TextBox7.Tag = 0
            TextBox7.Text = ""
            Label9.Text = ""
            If dtOrigenCosto.Rows.Count > 0 Then
                For i As Integer = 0 To dtOrigenCosto.Rows.Count - 1
                    If dtOrigenCosto.Rows(i).Item("CODTRANSFERENCIA") <> "0" And TextBox7.Tag <> dtOrigenCosto.Rows(i).Item("CODPRODUCTO") Then
                        TextBox7.Tag = dtOrigenCosto.Rows(i).Item("CODPRODUCTO")
                        If TextBox7.Text.Equals("") Then
                            TextBox7.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox7.Tag), EmpCodigo)
                            Label9.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox7.Tag), EmpCodigo)
                        Else
                            TextBox7.Text = "-----"
                            Label9.Text = Label9.Text & " - " & funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox7.Tag), EmpCodigo)
                            ' Unlike CargarOrigenCosto, the loop stops at the second distinct
                            ' product, since the box already shows "-----".
                            Exit For
                        End If
                    End If

                    If dtOrigenCosto.Rows(i).Item("CODCOMPRA") <> "0" And TextBox7.Tag <> dtOrigenCosto.Rows(i).Item("CODPRODUCTO") Then
                        TextBox7.Tag = dtOrigenCosto.Rows(i).Item("CODPRODUCTO")
                        If TextBox7.Text.Equals("") Then
                            TextBox7.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox7.Tag), EmpCodigo)
                            Label9.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox7.Tag), EmpCodigo)
                        Else
                            TextBox7.Text = "-----"
                            Label9.Text = Label9.Text & " - " & funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox7.Tag), EmpCodigo)
                            Exit For
                        End If
                    End If
                Next i
                CargarProductos()
            End If
            ' The dialog's totals are copied only when its first total field has text; otherwise
            ' the earlier values in TxtMoneda6 to TxtMoneda8 remain.
            If Not CType(Origen.TxtMoneda5, TextBox).Text.Equals("") Then
                TxtMoneda6.TextoSQL(CDec(CType(Origen.TxtMoneda5, TextBox).Text))
                TxtMoneda7.TextoSQL(CDec(CType(Origen.TxtMoneda6, TextBox).Text))
                TxtMoneda8.TextoSQL(CDec(CType(Origen.TxtMoneda7, TextBox).Text))
            End If
            MakeTotales()
            TextBox5.Focus()
        Else
            cmdNuevo.Focus()
        End If
        Origen.Dispose()
    End Sub

    ''' <summary>
    ''' Fetches the active products of family number "9" with their MAYORISTA prices in the selected
    ''' currency. An empty detail is filled with every product at quantity 0 and its price. A
    ''' non-empty detail is left alone in insert mode; in modify mode only products whose
    ''' CODPRODUCTO is missing are appended. The grid is always restyled and the first row loaded
    ''' for editing.
    ''' </summary>
    Private Sub CargarProductos()
        Try
            Dim codFamilia As Long = funcion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", "9", EmpCodigo)
            Dim dtProductos As DataTable = sentProduccionMataderoSUB.DsRecorrerProductos(codFamilia, EmpCodigo, MAYORISTA, CLng(TextBox4.Tag))
            Dim K As Integer
            Dim V As Boolean

            If dtDetalle.Rows.Count = 0 Then
                If dtProductos.Rows.Count > 0 Then
                    limpiarDetalle()
                    For I As Integer = 0 To dtProductos.Rows.Count - 1
                        TextBox5.Tag = dtProductos.Rows(I).Item("CODPRODUCTO")
                        TextBox5.Text = dtProductos.Rows(I).Item("CODIGOBARRA")
                        TextBox6.Text = dtProductos.Rows(I).Item("DESPRODUCTO")
                        TxtMoneda2.TextoSQL(0)
                        TxtMoneda3.TextoSQL(CDec(dtProductos.Rows(I).Item("PRECIO")))
                        TxtMoneda4.TextoSQL(0)
                        TxtMoneda5.TextoSQL(0)
                        MakeDataSet()
                        limpiarDetalle()
                    Next I
                End If
            Else
                ' This Exit Sub is inside the Try, so the Finally still restyles the grid and
                ' loads the first row.
                If cmdGrabar.Text = "&Grabar" Then Exit Sub
                If dtProductos.Rows.Count > 0 Then
                    For I As Integer = 0 To dtProductos.Rows.Count - 1
                        V = False
                        For K = 0 To dtDetalle.Rows.Count - 1
                            ' Matching is by internal product code, so a product is added at most
                            ' once per call, even if the list has rows with other codes in the
                            ' detail.
                            If dtProductos.Rows(I).Item("CODPRODUCTO") = dtDetalle.Rows(K).Item("CODPRODUCTO") Then
                                V = True
                            End If
                        Next

                        If V = False Then
                            TextBox5.Tag = dtProductos.Rows(I).Item("CODPRODUCTO")
                            TextBox5.Text = dtProductos.Rows(I).Item("CODIGOBARRA")
                            TextBox6.Text = dtProductos.Rows(I).Item("DESPRODUCTO")
                            TxtMoneda2.TextoSQL(0)
                            TxtMoneda3.TextoSQL(CDec(dtProductos.Rows(I).Item("PRECIO")))
                            TxtMoneda4.TextoSQL(0)
                            TxtMoneda5.TextoSQL(0)
                            MakeDataSet()
                            limpiarDetalle()
                        End If
                    Next I
                End If
            End If
        Catch ex As Exception
            ' Any failure, including a missing currency in TextBox4.Tag, is shown as a message,
            ' and the Finally still refreshes the grid.
            Mensaje(ex.Message, Me.WinPopup1)
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = dtDetalle
            If dtDetalle.Rows.Count <> 0 Then
                Me.Linea = 1
                dgDetalle.Select(0)
                CargarLinea()
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
            TextBox5.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Schema shared with the origin dialog and the report. CODCOMPRA and CODTRANSFERENCIA tell
    ''' purchase rows from transfer rows (a non-zero value marks the kind), and the amounts are kept
    ''' as formatted text.
    ''' </summary>
    Private Sub MakeTableOrigenCosto()
        dtOrigenCosto = New DataTable("dtOrigenCosto")
        Dim TablaLinea As DataColumn = New DataColumn("LIN", GetType(System.Int64))
        Dim TablaTipo As DataColumn = New DataColumn("TIPO", GetType(System.String))
        Dim TablaCodCompra As DataColumn = New DataColumn("CODCOMPRA", GetType(System.Int64))
        Dim TablaCodTransferencia As DataColumn = New DataColumn("CODTRANSFERENCIA", GetType(System.Int64))
        Dim TablaComprobante As DataColumn = New DataColumn("COMPROBANTE", GetType(System.String))
        Dim TablaNumero As DataColumn = New DataColumn("NUMERO", GetType(System.String))
        Dim TablaCodProd As DataColumn = New DataColumn("CODPRODUCTO", GetType(System.Int64))
        Dim TablaCodigoProducto As DataColumn = New DataColumn("CODIGOBARRA", GetType(System.String))
        Dim TablaDescripcion As DataColumn = New DataColumn("DESCRIPCION", GetType(System.String))
        Dim TablaCantidad As DataColumn = New DataColumn("CANTIDAD", GetType(System.String))
        Dim TablaPeso As DataColumn = New DataColumn("PESO", GetType(System.String))
        Dim TablaCosto As DataColumn = New DataColumn("COSTO", GetType(System.String))
        Dim TablaTotal As DataColumn = New DataColumn("TOTAL", GetType(System.String))
        dtOrigenCosto.Columns.Add(TablaLinea)
        dtOrigenCosto.Columns.Add(TablaTipo)
        dtOrigenCosto.Columns.Add(TablaCodCompra)
        dtOrigenCosto.Columns.Add(TablaCodTransferencia)
        dtOrigenCosto.Columns.Add(TablaComprobante)
        dtOrigenCosto.Columns.Add(TablaNumero)
        dtOrigenCosto.Columns.Add(TablaCodProd)
        dtOrigenCosto.Columns.Add(TablaCodigoProducto)
        dtOrigenCosto.Columns.Add(TablaDescripcion)
        dtOrigenCosto.Columns.Add(TablaCantidad)
        dtOrigenCosto.Columns.Add(TablaPeso)
        dtOrigenCosto.Columns.Add(TablaCosto)
        dtOrigenCosto.Columns.Add(TablaTotal)
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        ' The link is only visible in browse mode, so the dialog opens here outside editing and
        ' AgregarOrigenCosto does not reload the detail afterwards.
        AgregarOrigenCosto()
    End Sub

#End Region

    '-------------IMPRIMIR
    Private Sub ImprimirComprobante()
        ' Builds the report from the visible header texts, the three origin totals and both
        ' in-memory tables, then shows it maximized. TxtMoneda6 to TxtMoneda8 must hold numeric
        ' text, because CDec throws on an empty string.
        If MsgBox("¿Desea imprimir este comprobante?", 36, "Producción de Harinas/Aceites") = MsgBoxResult.Yes Then
            Ver = New VerInformes
            reporte = New Reportes.infProduccionMataderoSUB()
            reporte.SetDataSource(informe.infProduccionMataderoSUB(Label6.Text, TextBox3.Text, Fecha1.Text, Label7.Text, Label9.Text, CDec(TxtMoneda6.Text), CDec(TxtMoneda7.Text), CDec(TxtMoneda8.Text), Me.dtOrigenCosto, Me.dtDetalle, Principal.UsuNivel))
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        End If
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    ''' <summary>
    ''' The Modificar button prints the current record; editing is started from LinkLabel1, which
    ''' calls Modificar.
    ''' </summary>
    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        ImprimirComprobante()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Entry point for editing a stored record; Modificar checks journal entries and closed
        ' periods before switching mode.
        Modificar()
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

End Class
End Namespace
