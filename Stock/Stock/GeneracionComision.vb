' Records a sales commission for one seller over a date range and lets the user browse, search and
' delete saved commissions. In edit mode, validating the second date checks that the range is not
' already generated, loads the seller's cash-sale, credit-sale and return totals, and builds
' detFactura with the sale and return codes behind them. Validating the total then picks the
' percentage from the COMISIONVENDEDOR row whose amount range contains it, cmdCalcular turns that
' into the commission, and Grabar sends it all to objGenerarComision. Browsing moves a
' BindingContext over dtCodigo and copies each record into the controls through temporary
' bindings. The caption of cmdGrabar acts as the new-versus-modify flag, and ElriVo.xml stores the
' window state and gradient colors.
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Data
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports Reportes
Imports SentGenerarComision
Imports WinPopup

Namespace Stock
Partial Public Class GeneracionComision

    ''' <summary>
    ''' Every read, insert, modify and delete of a commission goes through this object; the form
    ''' itself never touches the commission tables except for the duplicate-range check and the
    ''' percentage lookup.
    ''' </summary>
    Dim objGenerarComision As New SentGenerarComision.GenerarComision
    ''' <summary>
    ''' When True, the next VerificarDatos reloads dtCodigo from the database. Save, cancel and
    ''' delete set it back to True so that navigation afterwards sees the new list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' dtCodigo holds the list of commission keys (column CODCOMI) that the navigation buttons move
    ''' through. dtDescripcion holds the single full record fetched for the current key. Both are
    ''' created in Texto and must exist before VerificarDatos or AsignarDataBinds run.
    ''' </summary>
    Dim dtCodigo, dtDescripcion As DataTable
    ''' <summary>
    ''' Currency code captured from the default currency in MonedaPredeterminada and passed to both
    ''' Insertar and Modificar.
    ''' </summary>
    Dim codmoneda As Long
    ''' <summary>
    ''' tipo is the report order passed to the report query: 1 after choosing "2" in the right-click
    ''' prompt, otherwise 0. decimales and canDecimales are filled by DecimalMoneda.
    ''' </summary>
    Dim tipo, decimales, canDecimales As Integer
    ''' <summary>
    ''' Names of the two gradient colors as last reported by ColorChanged; _Closing writes them back
    ''' to the configuration file.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Used only by CargarTotalVentasVendedor; MakeDatasetFacturas and recuperarDetalle declare
    ''' their own local reader of the same name.
    ''' </summary>
    Dim dr4 As SqlClient.SqlDataReader
    ''' <summary>
    ''' Holds detFactura once the first detail row is read. Limpiar and Nuevo replace it with an
    ''' empty DataSet.
    ''' </summary>
    Dim myDataSet2 As Object = New System.Data.DataSet
    ''' <summary>
    ''' Detail lines sent with Insertar: one row per sale or return that makes up the commission.
    ''' MakeTableFacturas replaces this table with a new, empty one on every rebuild.
    ''' </summary>
    Dim detFactura As New DataTable("FACTURA")
    ''' <summary>
    ''' Lin value of the row most recently appended to detFactura.
    ''' </summary>
    Dim LineaFactu As Integer
    ''' <summary>
    ''' total keeps the last sum computed by CargarTotalVentasVendedor: cash sales plus credit sales
    ''' minus returns.
    ''' </summary>
    Dim tc, tcre, td, total As Decimal

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Paso de Parametros a agregarDetalle"
    ''' <summary>
    ''' Repaints the form with the new gradient and records both color names so that _Closing can
    ''' store them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As _
    System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient between the two picker colors instead of the default background.
    ''' Drawing errors are swallowed, so a failed paint leaves the background unpainted rather than
    ''' raising.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim controlBrush As Brush

        Try
            controlBrush = New LinearGradientBrush( _
            Me.ClientRectangle, _
            TopLeftColor.Color, _
            BottomRightColor.Color, _
            LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle( _
             controlBrush, _
             Me.ClientRectangle)
        Catch ex As Exception

        Finally
            ' The brush is Nothing when its constructor threw, for example for a client area with
            ' zero width or height, so it is disposed only if it was created.
            If Not controlBrush Is Nothing Then
                controlBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A gradient depends on the client rectangle, so the whole form is redrawn after every resize.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml next to the executable. The key equal to the form name holds "1" for
    ''' maximized; the keys form name + "Color1" and "Color2" hold the gradient colors by name.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asmExecutingAssembly As System.Reflection.Assembly
        Dim strNombreAssembly, strDirectorio As String
        asmExecutingAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        strNombreAssembly = asmExecutingAssembly.Location
        strDirectorio = strNombreAssembly
        ' The file is looked up in the folder of the running assembly, not in the current working
        ' directory.
        strDirectorio = System.IO.Path.GetDirectoryName(strNombreAssembly)
        Dim arch As New System.IO.FileInfo(strDirectorio + "\ElriVo.xml")
        Dim MiConf As New Xml.XmlDocument
        MiConf.Load(arch.FullName)
        ' Only "add" elements under configuration/Usuario are examined. Any other child node is
        ' skipped. The method has no error handling, so a missing file or element stops the load.
        For Each xNodo As Xml.XmlNode In MiConf.Item("configuration").Item("Usuario")
            If xNodo.Name = "add" Then
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(xNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(xNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it rewrites the same three keys and saves the file. Only keys that
    ''' already exist are updated; none are added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asmExecutingAssembly As System.Reflection.Assembly
        Dim strNombreAssembly, strDirectorio As String
        asmExecutingAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        strNombreAssembly = asmExecutingAssembly.Location
        strDirectorio = strNombreAssembly
        strDirectorio = System.IO.Path.GetDirectoryName(strNombreAssembly)
        Dim arch As New System.IO.FileInfo(strDirectorio + "\ElriVo.xml")
        Dim MiConf As New Xml.XmlDocument
        MiConf.Load(arch.FullName)
        For Each xNodo As Xml.XmlNode In MiConf.Item("configuration").Item("Usuario")
            If xNodo.Name = "add" Then
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        MiConf.Save(arch.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. The Esc key (27) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse state: navigation, new and delete are on, while save and cancel are off. Several
    ''' Validated handlers test cmdGrabar.Enabled to know whether the form is in this state.
    ''' </summary>
    Private Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub

    ''' <summary>
    ''' Edit state, the exact opposite of HabilitarBotones; navigation is blocked until the user
    ''' saves or cancels.
    ''' </summary>
    Private Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

    ''' <summary>
    ''' Lazily reloads the key list for the company only when CargarDatos asks for it, then shows
    ''' the record at the current binding position.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            ' dtCodigo must already exist here, which is why _Load calls Texto before this method.
            dtCodigo.Rows.Clear()
            dtCodigo = objGenerarComision.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Empties every entry control and resets TextBox1.Tag to 0, so Eliminar finds no loaded
    ''' record. It also starts a new, empty detFactura and DataSet, so that no detail from a
    ''' previous record can be saved with the next one.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        Label10.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        MakeTableFacturas()
        myDataSet2 = New System.Data.DataSet("detFactura")
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Creates the two navigation tables, sets the captions, fonts and tooltips, and hooks the Esc
    ''' handler.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label1.Text = "Código Comisión"
        Label2.Text = "Vendedor"
        Label7.Text = "Ventas Contado"
        Label5.Text = "Total"
        Label11.Text = "Ventas Crédito"
        Label3.Text = "Devoluciones"
        Label9.Text = "Porcentaje"

        Label10.Text = ""

        Label4.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        Label4.ForeColor = Color.IndianRed
        TxtMoneda5.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        TxtMoneda5.ForeColor = Color.IndianRed

        Label5.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TxtMoneda6.ForeColor = Color.IndianRed

        ' The exact caption "&Grabar" (versus "&Grabar Mod.") is compared in Grabar, Cancelar,
        ' MakeDatasetFacturas and recuperarDetalle to tell an insert from a modification.
        cmdNuevo.Text = "&Nuevo"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        cmdCalcular.Text = "&Calcular"

        ' The percentage box uses the quantity decimal count, while the amount boxes get theirs
        ' from DecimalMoneda.
        TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD

        Tool1.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdCalcular, "Calcular Comisión")

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub


#End Region

#Region "Eventos"
    ''' <summary>
    ''' Order matters: the tables are created in Texto before VerificarDatos loads the list.
    ''' Configuraciones applies the stored window state and colors over the designer defaults. Nuevo
    ''' then switches straight into a blank new record, so the form opens in edit mode.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Limpiar()
        Principal.AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        Nuevo()

    End Sub

#End Region

#Region "Botones"
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Buscar()
    End Sub
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        infComisionVendedor()
    End Sub
#End Region

#Region "Botones Operaciones"
    ''' <summary>
    ''' Starts a new commission. It clears the form, puts the server date in TextBox4, loads the
    ''' default currency and its rates, and proposes the next number. For example, a last number of
    ''' "41" gives 42. When UltimoNumero yields 0 or non-numeric text, the number stays blank for
    ''' manual entry.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        ' Limpiar has just emptied TextBox4, so the server date is always filled in here;
        ' MonedaCotizacion uses that date to pick the rates.
        If TextBox4.Text = "" Then
            TextBox4.Text = funcion.FunFechaServidor
        End If
        Dim sNumMoneda As String
        MonedaPredeterminada()
        sNumMoneda = objGenerarComision.UltimoNumero(Principal.EmpCodigo)
        If Val(sNumMoneda) <> 0 Then
            TextBox1.Text = Val(sNumMoneda) + 1
        End If

        MakeTableFacturas()
        myDataSet2 = New System.Data.DataSet("detFactura")
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Locks the commission number and switches the save caption to "&amp;Grabar Mod.", which makes
    ''' Grabar call Modificar instead of Insertar.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Checks, in order: number, seller, computed commission and at least one detail row. Each
    ''' failure shows a message and stays in edit mode. The amounts are sent as each box's
    ''' TxtMonedaBase: TxtMoneda2 cash, TxtMoneda6 total, TxtMoneda3 credit, TxtMoneda4 returns,
    ''' TxtMoneda1 percentage, TxtMoneda5 commission, with TxtMoneda1.Tag as the matched range row.
    ''' Only the insert sends detFactura; the modification identifies the record by TextBox1.Tag.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Principal.Mensaje("Ingrese un código", Nothing)
            TextBox1.Focus()
        Else
            If TextBox2.Text.Trim = "" Then
                Principal.Mensaje("Ingrese un Vendedor", Nothing)
                TextBox2.Focus()
            Else
                If TxtMoneda5.Text.Trim = "" Then
                    Principal.Mensaje("Debe Generar la Comisión para Grabar el registro", Nothing)
                Else
                    If detFactura.Rows.Count() = 0 Then
                        Principal.Mensaje("Debe generar Comisión para grabar registro", Nothing)
                        cmdCalcular.Focus()
                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            If objGenerarComision.Insertar(TextBox1.Text, TextBox2.Tag, Fecha1.Text, _
                                           Fecha2.Text, TxtMoneda2.TxtMonedaBase, TxtMoneda6.TxtMonedaBase, _
                                           TxtMoneda3.TxtMonedaBase, _
                                           TxtMoneda4.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, _
                                           TxtMoneda5.TxtMonedaBase, TxtMoneda1.Tag, Principal.UsuCodigo, Principal.EmpCodigo, codmoneda, _
                                           TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase, _
                                           detFactura) Then
                                Principal.Mensaje("Registro guardado correctamente", Nothing)
                            Else
                                Principal.Mensaje("El registro no se ha guardado", Nothing)
                                ' Leaving here keeps the typed data and the edit state so the user
                                ' can retry.
                                Exit Sub
                            End If
                        Else
                            If objGenerarComision.Modificar(Val(TextBox1.Tag), TextBox1.Text.Trim, TextBox2.Tag, _
                                            Fecha1.Text, Fecha2.Text, TxtMoneda2.TxtMonedaBase, _
                                            TxtMoneda6.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, _
                                            TxtMoneda4.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, _
                                            TxtMoneda5.TxtMonedaBase, TxtMoneda1.Tag, Principal.UsuCodigo, Principal.EmpCodigo, codmoneda, _
                                            TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase) Then
                                Principal.Mensaje("Registro Modificado", Nothing)
                            Else
                                Principal.Mensaje("Registro No se Modifico", Nothing)
                                Exit Sub
                            End If
                        End If

                        TextBox1.ReadOnly = False
                        HabilitarBotones()
                        cmdNuevo.Focus()
                        ' Forces the next VerificarDatos to reload the key list so that it
                        ' includes the record just written.
                        CargarDatos = True
                        ' After a modification the edited values stay on screen. After an insert
                        ' the form reloads the list and shows its last key.
                        If cmdGrabar.Text = "&Grabar Mod." Then
                            cmdGrabar.Text = "&Grabar"
                        Else
                            Limpiar()
                            VerificarDatos()
                            ' Moving the binding position does not refresh the controls, so
                            ' AsignarDataBinds is called to read the key at the new position.
                            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                            AsignarDataBinds()
                        End If
                    End If
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Leaves edit mode without saving. For a modification only the caption is reset, so the typed
    ''' values stay visible until the next navigation reloads them. For a new record the form is
    ''' cleared and the list reloaded.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    ''' <summary>
    ''' Acts only when a saved record is loaded, that is, when TextBox1.Tag is non-zero. After a Yes
    ''' in the confirmation dialog the record is removed by key, user and company. On success the
    ''' form is cleared and the key list is reloaded. The dialog is disposed whatever the answer.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Tag) <> 0 Then
            Dim Msg As New frmMensaje
            Msg.lblMensaje.Text = "¿Desea realizar el proceso de reversion de generación de comisión?"
            Msg.ShowDialog()
            If Msg.DialogResult = DialogResult.Yes Then
                If objGenerarComision.Eliminar(CLng(Val(TextBox1.Tag)), Principal.UsuCodigo, Principal.EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Principal.Mensaje("Registro Eliminado", Nothing)
                Else
                    Principal.Mensaje("Registro no fue Eliminado", Nothing)
                End If
            End If
            Msg.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each navigation first makes sure the key list is loaded. The CurrencyManager clamps Position
    ''' to the valid range, so moving past either end stays on the first or last record.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count() - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' MdBuscador shows a lookup over commissions joined with their sellers and returns the chosen
    ''' key in Campo_clave_tablas, or 0 when nothing was picked, in which case the form is left
    ''' unchanged.
    ''' </summary>
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla("COMISIONVENDEDOR CV INNER JOIN VENDEDOR V ON V.CODVENDEDOR = CV.CODVENDEDOR", "LTRIM(RTRIM(V.DESVENDEDOR) +'-'+ RTRIM(CV.NUMCOMISION))", "CV.CODCOMISION", "CV.NUMCOMISION", "Buscar Comision por Vendedor", "CV.CODEMPRESA = 1--", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Tag = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
        End If
    End Sub
#End Region

#Region "Procedimientos"
    ''' <summary>
    ''' Removes every binding this form adds. The controls keep their last displayed values but stop
    ''' tracking the tables, and fresh bindings can then be added without two bindings landing on
    ''' the same property.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()

        Label6.DataBindings.Clear()
        Label10.DataBindings.Clear()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Works in two stages. First it binds TextBox1.Tag to the current row of dtCodigo to read its
    ''' key, then it fetches that record into dtDescripcion and binds the controls to it to copy its
    ''' values. Finally all bindings are removed, so later typing never writes back into either
    ''' table.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCOMI"))
        ' The old record table is emptied before its reference is replaced by the newly fetched
        ' one.
        dtDescripcion.Rows.Clear()
        dtDescripcion = objGenerarComision.DsRecorrerDescripcion(CLng(Val(TextBox1.Tag)))

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMI"))
        TxtMoneda1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMISION"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHADESDE"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAHASTA"))
        ' The decimal counts are set before the amounts are bound, so the values are shown with
        ' the currency's precision.
        DecimalMoneda()
        MonedaCotizacion()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENCOMI"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALCONTADO"))
        TxtMoneda3.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALCREDITO"))
        TxtMoneda4.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDEVOLUCION"))
        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTECOMISION"))
        TxtMoneda6.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTAL"))
        ' These stored rates are bound after MonedaCotizacion has run, so they replace the current
        ' rates it wrote and the record shows the rates it was saved with.
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        ' Each amount is passed through TextoSQL and then has its commas removed, so later
        ' arithmetic and TxtMonedaBase read plain numbers.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda2.Text = Replace(TxtMoneda2.Text, ",", "")
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda3.Text = Replace(TxtMoneda3.Text, ",", "")
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda4.Text = Replace(TxtMoneda4.Text, ",", "")
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda5.Text = Replace(TxtMoneda5.Text, ",", "")
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda6.Text = Replace(TxtMoneda6.Text, ",", "")
        ' Runs while TextBox1.Tag still holds the current key, because recuperarDetalle loads the
        ' detail lines of that key.
        recuperarDetalle()

        LimpiarDatabinds()

    End Sub
    ''' <summary>
    ''' Loads the record picked in Buscar by its explicit key rather than by the binding position.
    ''' It fills the number, seller, the two range amounts in TxtMoneda2 and TxtMoneda3, and the
    ''' percentage, then loads the detail lines and drops the bindings.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Clear()
        dtDescripcion = objGenerarComision.DsRecorrerDescripcion(parametro)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMISION"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        DecimalMoneda()
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTEDESDE"))
        TxtMoneda3.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTEHASTA"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENCOMI"))


        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda2.Text = Replace(TxtMoneda2.Text, ",", "")
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda3.Text = Replace(TxtMoneda3.Text, ",", "")

        recuperarDetalle()
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Characters missing from StringCadena are swallowed through e.Handled. Because Enter must
    ''' itself be in StringCadena to reach the inner check, it moves on to the seller only when a
    ''' number has been typed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox1.Text = "" Then
                    Mensaje("Ingrese un Código", Nothing)
                Else
                    TextBox2.Focus()
                End If
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Besides the same character filter, Enter moves to the first date when a seller is present.
    ''' '*' opens the seller lookup, which fills the seller code into Tag, its number into Text and
    ''' its name into Label10; the '*' itself is swallowed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox2.Text = "" Then
                    Mensaje("Ingrese un Vendedor", Nothing)
                    TextBox2.Focus()
                Else
                    Fecha1.Focus()
                End If
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", MdBuscador.Campo_clave_tablas, EmpCodigo)
                    Label10.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", MdBuscador.Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter in the percentage box jumps to the calculate button.
    ''' </summary>
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdCalcular.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter moves from cash sales to credit sales, and from there (next handler) to the percentage
    ''' box.
    ''' </summary>
    Private Sub Txtmoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' No character filter here. Enter requires a date before moving to the second date, and '*'
    ''' shows the control's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If Fecha1.Text = "" Then
                Principal.Mensaje("Ingrese la Fecha", Nothing)
                Fecha1.Focus()
            Else
                Fecha2.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Principal.Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If Fecha2.Text = "" Then
                Principal.Mensaje("Ingrese la Fecha", Nothing)
                Fecha2.Focus()
            Else
                TxtMoneda6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Principal.Mensaje(Fecha2.Mensaje)
        End If

    End Sub
    ''' <summary>
    ''' Enter with a blank total sends the user back to the dates to regenerate it; otherwise it
    ''' goes to calculate.
    ''' </summary>
    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda6.Text = "" Then
                Fecha1.Focus()
            Else
                cmdCalcular.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter on the calculate button moves to save; the click handler does the calculation.
    ''' </summary>
    Private Sub cmdCalcular_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmdCalcular.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The arrow handlers form two chains. Down runs TextBox1, TextBox2, Fecha1, Fecha2,
    ''' cmdCalcular, and Up from TextBox1 wraps to TxtMoneda1. The other chain runs TxtMoneda2,
    ''' TxtMoneda3, TxtMoneda1, TextBox1. e.Handled suppresses the control's own arrow behavior.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                cmdCalcular.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Checked only in edit mode. Validar_Tabla returns the key of a commission with this number
    ''' for the company, so 0 means the number is free. A number already in use is cleared and focus
    ''' returns to it.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox1.Text = "" Then
                TextBox1.Tag = 0
            Else
                If funcion.Validar_Tabla("CODCOMISION", "COMISIONVENDEDOR", "NUMCOMISION", TextBox1.Text, EmpCodigo) = 0 Then
                    Principal.Mensaje("Código Nuevo!!!", Nothing)
                    TextBox2.Focus()
                Else
                    Principal.Mensaje("Código Existe..!!!", Nothing)
                    TextBox1.Text = ""
                    TextBox1.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' In edit mode it resolves the typed seller number to the internal seller code in Tag and the
    ''' name in Label10. An unknown number clears all three, leaving Tag at 0, which Grabar and the
    ''' totals queries receive as the seller.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox2.Text = "" Then
                TextBox2.Tag = 0
                Label10.Text = ""
            Else
                If funcion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox2.Text, EmpCodigo) <> 0 Then
                    TextBox2.Tag = funcion.Descripcion_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox2.Text, EmpCodigo)
                    Label10.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox2.Tag, EmpCodigo)
                Else
                    Principal.Mensaje("Código no existe", Nothing)
                    TextBox2.Text = ""
                    TextBox2.Tag = 0
                    Label10.Text = ""
                    TextBox2.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub
    ''' <summary>
    ''' The step that loads the data. In edit mode, once both dates are set, it checks COMISION for
    ''' a commission already generated for this seller with exactly these dates. An empty result
    ''' means none exists, so the running totals are reset and the sales totals and detail lines are
    ''' loaded. Otherwise the range is refused and the form is cleared. Single quotes in the dates
    ''' are doubled to keep the SQL literals intact.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Dim Valor As String
        Principal.Mensaje(Fecha2.Mensaje)
        If cmdGrabar.Enabled = False Then Exit Sub
        Valor = funcion.ExecuteScalar("SELECT ISNULL(CODCOMISION,0) FROM COMISION WHERE CODVENDEDOR = " & CLng(Val(TextBox2.Tag)) & " AND FECHADESDE = '" & Replace(Fecha1.Text, "'", "''") & "'  AND FECHAHASTA = '" & Replace(Fecha2.Text, "'", "''") & "'")
        If Valor = "" Then
            tc = 0
            td = 0
            tcre = 0
            total = 0
            CargarTotalVentasVendedor()
            ' CargarTotalVentasVendedor already builds the detail lines. This second call starts
            ' from a new empty detFactura again, so the lines are replaced rather than duplicated.
            MakeDatasetFacturas()
        Else
            Principal.Mensaje("Rango ya Generado para este vendedor..!!!", Nothing)
            Limpiar()
        End If
    End Sub
    ''' <summary>
    ''' Finds the seller's commission band: the COMISIONVENDEDOR row whose IMPORTEDESDE to
    ''' IMPORTEHASTA range, both ends inclusive, contains the total. For example, a total of 1500000
    ''' in a 1000000–2000000 band at 3 stores that band's CODCOMISION in TxtMoneda1.Tag and 3 as the
    ''' percentage. A blank result means no band covers the total.
    ''' </summary>
    Private Sub TxtMoneda6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.Validated
        If TxtMoneda6.Text <> "" Then
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
            Dim codVendedor As Long = CLng(Val(TextBox2.Tag))
            ' The invariant culture renders the total with a '.' decimal separator, so the number
            ' is valid inside the SQL text whatever the user's locale is.
            Dim importe As String = CDec(Val(TxtMoneda6.TxtMonedaBase)).ToString(System.Globalization.CultureInfo.InvariantCulture)
            TxtMoneda1.Tag = funcion.ExecuteScalar("SELECT CODCOMISION FROM COMISIONVENDEDOR WHERE CODVENDEDOR = " & codVendedor & " AND " & importe & " >= IMPORTEDESDE  AND " & importe & " <= IMPORTEHASTA  ")
            TxtMoneda1.Text = funcion.ExecuteScalar("SELECT PORCENCOMI FROM COMISIONVENDEDOR WHERE CODVENDEDOR = " & codVendedor & " AND " & importe & " >= IMPORTEDESDE  AND " & importe & " <= IMPORTEHASTA  ")

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            If TxtMoneda1.Text = "" Then
                Principal.Mensaje("Registre Porcentaje de Comision para este Rango", Nothing)
                TxtMoneda6.Focus()
                Exit Sub
            End If
        End If
        cmdCalcular.Focus()
    End Sub

    ''' <summary>
    ''' Builds the percentage-per-seller Crystal report from informe.infComisionVendedor in the
    ''' order chosen by tipo, and shows it maximized with the group tree hidden.
    ''' </summary>
    Private Sub infComisionVendedor()
        Dim titulo As String
        titulo = "Listado de Porcentaje de Comision por Vendedor"
        Ver = New VerInformes
        reporte = New infPorcenComiVendedor
        reporte.SetDataSource(informe.infComisionVendedor(tipo, titulo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' A right click asks for the report order. Only the answer "2" selects tipo 1; any other
    ''' answer, including an empty one from Cancel, selects 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            Dim campos As String
            campos = InputBox("Ingrese el orden del reporte" _
                                & vbCrLf & "" + "1 Orden Alfabético" + vbCrLf _
                                & "2 Orden Numerico")
            If campos = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub


    ''' <summary>
    ''' Takes the DECIMALES setting of the currency numbered "GS" for the company. A value of 0
    ''' makes the five amount boxes whole numbers; any other value gives them CANDECIMALESIMPORTE
    ''' decimals.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", "GS", EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda2.TxtMonedaDecimales = canDecimales
        TxtMoneda3.TxtMonedaDecimales = canDecimales
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
    End Sub


    ''' <summary>
    ''' Commission = total × percentage / 100, computed through late-bound conversion of the box
    ''' texts. For example, total 1500000 at 3 gives 45000. The result is locked so that it cannot
    ''' be edited before saving. A blank or zero total sets percentage and commission to 0, locks
    ''' both and asks for another period.
    ''' </summary>
    Private Sub cmdCalcular_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCalcular.Click
        If TxtMoneda6.Text <> "" AndAlso TxtMoneda6.Text <> 0 Then
            If TxtMoneda1.Text = "" Then
                Principal.Mensaje("Registre Porcentaje de Comision para este Rango", Nothing)
                TxtMoneda6.Focus()
                Exit Sub
            End If
            TxtMoneda5.Text = TxtMoneda6.Text * TxtMoneda1.Text / 100
            TxtMoneda5.TextoSQL(TxtMoneda5.Text)
            TxtMoneda5.Text = Replace(TxtMoneda5.Text, ",", "")
            TxtMoneda5.ReadOnly = True
            cmdGrabar.Focus()
        Else
            TxtMoneda1.Text = 0
            TxtMoneda1.ReadOnly = True
            TxtMoneda5.Text = 0
            TxtMoneda5.ReadOnly = True
            Mensaje("No se registran Ventas en el Periodo ingresado", Nothing)
            Fecha1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Loads the company's default currency through funcion.Predeterminado, shows the first row of
    ''' its "Table" in TextBox3 and Label6, copies the code into codmoneda and loads that currency's
    ''' rates. Errors are swallowed; the Finally still warns when no currency number ended up on
    ''' screen.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dsMoneda As New DataSet
            dsMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox3.DataBindings.Clear()
            Label6.DataBindings.Clear()
            Label6.DataBindings.Add(New Binding("Text", dsMoneda, "Table.DESMONEDA"))
            TextBox3.DataBindings.Add(New Binding("Text", dsMoneda, "Table.NUMMONEDA"))
            TextBox3.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.CODMONEDA"))
            codmoneda = TextBox3.Tag
            MonedaCotizacion()

        Catch ex As Exception
        Finally
            If TextBox3.Text = "" Then
                Principal.Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fetches the rates for the currency in TextBox3.Tag at the date in TextBox4 and keeps the
    ''' four values in the Tags of the radio buttons. TxtMoneda7 receives the first sale rate and
    ''' TxtMoneda8 the second sale rate. When the lookup fails, the exception is swallowed and both
    ''' boxes keep their previous rates.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dscotizacion As New DataSet
            dscotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox3.Tag, TextBox4.Text)

            TxtMoneda7.DataBindings.Clear()
            TxtMoneda8.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dscotizacion, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dscotizacion, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dscotizacion, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dscotizacion, "Table.Cotizacion2Compra"))
            rbCotizacion1Venta.Checked = True

            TxtMoneda7.Text = rbCotizacion1Venta.Tag
            TxtMoneda7.TextoSQL(TxtMoneda7.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda8.Text = rbCotizacion2Venta.Tag
            TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The company-wide DecimalPrincipal flag decides whether the two rate boxes show
    ''' CANDECIMALESIMPORTE decimals or none.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda7.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda8.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda7.TxtMonedaDecimales = 0
            TxtMoneda8.TxtMonedaDecimales = 0
        End If
    End Sub

    ''' <summary>
    ''' Creates a new, empty detail table instead of clearing the old one, so any reference to the
    ''' previous table keeps its rows. Lin is a 1-based line number, and each row carries a sale
    ''' code or a return code with 0 in the other column.
    ''' </summary>
    Private Sub MakeTableFacturas()
        Dim col, col3, col4 As DataColumn
        detFactura = New DataTable("detFactura")
        'Creamos las columnas 
        col = New DataColumn("Lin", GetType(System.Int64))
        col3 = New DataColumn("CodVenta", GetType(System.Int64))
        col4 = New DataColumn("CodDevolucion", GetType(System.Int64))
        Dim colTipo As DataColumn = New DataColumn("Tipo", GetType(System.String))
        detFactura.Columns.Add(col)
        detFactura.Columns.Add(col3)
        detFactura.Columns.Add(col4)
        detFactura.Columns.Add(colTipo)
    End Sub

    ''' <summary>
    ''' Rebuilds the detail lines from the sales and returns of the seller between the two dates. A
    ''' row whose TIPO is "D" becomes a return and any other TIPO a sale. For example, reader rows
    ''' (V,101) and (D,55) become Lin 1 with CodVenta 101 and CodDevolucion 0, and Lin 2 with
    ''' CodVenta 0 and CodDevolucion 55.
    ''' </summary>
    Private Sub MakeDatasetFacturas()
        MakeTableFacturas()

        limpiarFactura()
        Dim dr4 As SqlClient.SqlDataReader
        dr4 = objGenerarComision.drTotaVendedor(TextBox2.Tag, Fecha1.Text, Fecha2.Text)

        Try
            Dim nlinea As DataRow

            Do While dr4.Read()
                ' The table joins myDataSet2 on the first row read, and only when no table with
                ' that name is there yet.
                If myDataSet2.Tables.Contains("detFactura") = False Then
                    myDataSet2.Tables.Add(detFactura)
                End If
                If cmdGrabar.Text = "&Grabar Mod." Then
                    If dr4("TIPO") = "D" Then
                        detFactura.Rows(LineaFactu - 1)("CodDevolucion") = dr4("CODIGO")
                        detFactura.Rows(LineaFactu - 1)("Codventa") = 0
                    Else
                        detFactura.Rows(LineaFactu - 1)("Codventa") = dr4("CODIGO")
                        detFactura.Rows(LineaFactu - 1)("CodDevolucion") = 0
                    End If
                    LineaFactu = 0
                Else
                    ' Lin is the next 1-based line number, so Lin - 1 addresses the row just
                    ' added.
                    Dim Lin As Integer = detFactura.Rows.Count + 1
                    nlinea = detFactura.NewRow
                    nlinea("Lin") = Lin
                    detFactura.Rows.Add(nlinea)
                    If dr4("TIPO") = "D" Then
                        detFactura.Rows(Lin - 1)("CodDevolucion") = dr4("CODIGO")
                        detFactura.Rows(Lin - 1)("Codventa") = 0
                    Else
                        detFactura.Rows(Lin - 1)("Codventa") = dr4("CODIGO")
                        detFactura.Rows(Lin - 1)("CodDevolucion") = 0
                    End If
                    LineaFactu = detFactura.Rows(Lin - 1)("Lin")
                End If

            Loop
        Finally
            ' The reader is closed in Finally, so an error on a row still releases the
            ' connection's reader.
            dr4.Close()
        End Try

        TxtMoneda6.Focus()

    End Sub

    Public Sub limpiarFactura()
        TextBox5.Text = ""
        TextBox5.Tag = ""
        TextBox6.Text = ""
        TextBox6.Tag = ""
        TextBox7.Text = ""

    End Sub

    ''' <summary>
    ''' Reads the seller's totals for the date range. Each row overwrites the three boxes, so the
    ''' last row read wins. The total is cash plus credit minus returns: 800000 + 500000 − 100000
    ''' gives 1200000. The returns box is fed from the TOTALDESCUENTO column. It then builds the
    ''' detail lines for the same range.
    ''' </summary>
    Public Sub CargarTotalVentasVendedor()

        dr4 = objGenerarComision.drTotalVentasVendedor(TextBox2.Tag, Fecha1.Text, Fecha2.Text)
        Dim Texto As String
        Dim Ventacontado As Decimal
        Dim Creditos As Decimal
        Dim Devoluciones As Decimal
        Try
            Do While dr4.Read()
                TxtMoneda2.Text = dr4("TOTALVENTACONTADO")
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                ' The decimal is taken from the box text after TextoSQL and before the commas are
                ' removed.
                Ventacontado = TxtMoneda2.Text
                Texto = TxtMoneda2.Text
                TxtMoneda2.Text = Replace(Texto, ",", "")
                TxtMoneda3.Text = dr4("TOTALVENTACREDITO")
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                Creditos = TxtMoneda3.Text
                Texto = TxtMoneda3.Text
                TxtMoneda3.Text = Replace(Texto, ",", "")
                TxtMoneda4.Text = dr4("TOTALDESCUENTO")
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                Devoluciones = TxtMoneda4.Text
                Texto = TxtMoneda4.Text
                TxtMoneda4.Text = Replace(Texto, ",", "")
                total = Ventacontado + Creditos - Devoluciones
                TxtMoneda6.TextoSQL(total)
                TxtMoneda6.Text = Replace(TxtMoneda6.Text, ",", "")
            Loop
        Finally
            dr4.Close()
        End Try

        MakeDatasetFacturas()

    End Sub

    ''' <summary>
    ''' Rebuilds detFactura from the saved detail lines of the commission keyed by TextBox1.Tag,
    ''' copying the stored CODVENTA and CODDEVOLUCION pairs in reader order with the same 1-based
    ''' numbering as MakeDatasetFacturas.
    ''' </summary>
    Private Sub recuperarDetalle()
        MakeTableFacturas()

        limpiarFactura()
        Dim dr4 As SqlClient.SqlDataReader
        dr4 = objGenerarComision.drdetalleComision(Val(TextBox1.Tag))

        Try
            Dim nlinea As DataRow

            Do While dr4.Read()
                If myDataSet2.Tables.Contains("detFactura") = False Then
                    myDataSet2.Tables.Add(detFactura)
                End If
                If cmdGrabar.Text = "&Grabar Mod." Then
                    detFactura.Rows(LineaFactu - 1)("CodDevolucion") = dr4("CODDEVOLUCION")
                    detFactura.Rows(LineaFactu - 1)("Codventa") = dr4("CODVENTA")
                    LineaFactu = 0
                Else
                    Dim Lin As Integer = detFactura.Rows.Count + 1
                    nlinea = detFactura.NewRow
                    nlinea("Lin") = Lin
                    detFactura.Rows.Add(nlinea)

                    detFactura.Rows(Lin - 1)("CodDevolucion") = dr4("CODDEVOLUCION")
                    detFactura.Rows(Lin - 1)("Codventa") = dr4("CODVENTA")
                    LineaFactu = detFactura.Rows(Lin - 1)("Lin")
                End If

            Loop
        Finally
            dr4.Close()
        End Try

        TxtMoneda6.Focus()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub
#End Region

End Class
End Namespace
