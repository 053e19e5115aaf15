' Maintains a list of validity periods, each with an amount, a points value and an in-force flag,
' and edits them through one set of input controls above a read-only grid. Rows arrive from
' sentenciasPuntos, pass through the date and currency controls, and are copied into dtSalarios,
' which the grid shows through a table style. A grid click copies a row back into the controls and
' puts its CODIGO in Fecha1.Tag, and that tag picks insert (0) or update (non-zero) when saving.
' Every save or delete clears the controls and reloads the list. The background gradient colours
' are read from ElriVo.xml on load and written back to it on closing.
Namespace Stock
Partial Public Class ConfigurarPuntos
    ''' <summary>
    ''' The single instance through which this form loads, inserts, updates and deletes its records.
    ''' </summary>
    Private sentenciasPuntos As New SentPuntos.Puntos

    ''' <summary>
    ''' Only runs designer initialisation; the data setup happens later in _Load.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent

    End Sub

    '-----------del PicturBox-------
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Empty table named CODIGO, created in Texto; the navigation buttons move the binding position
    ''' over it.
    ''' </summary>
    Dim dtCodigo As System.Data.DataTable
    ''' <summary>
    ''' Backing table for dgSalarios, built by MakeTableSalarios; it must exist before Limpiar or
    ''' CargarSalarios run, which is why Texto runs first in _Load.
    ''' </summary>
    Dim dtSalarios As DataTable

    ''' <summary>
    ''' Colour names captured by ColorChanged and written back to ElriVo.xml in _Closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Set to 0 when a row is appended or a delete is attempted, and to 2 when a grid row is loaded
    ''' into the controls.
    ''' </summary>
    Dim estadoDetalle As Integer
    ''' <summary>
    ''' Index into dtSalarios of the row last picked in the grid; EliminarSalarios acts only while
    ''' it is zero or more.
    ''' </summary>
    Dim linea As Integer
    ''' <summary>
    ''' Scratch row and counter shared only with MakeDatasetSalarios; the loop counter in
    ''' CargarSalarios is a separate local.
    ''' </summary>
    Dim newRow1 As DataRow
    Dim i As Integer

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        ' Refresh forces OnPaintBackground to redraw the gradient with the new colours.
        Me.Refresh()
        ' Name gives a known colour's name (for example "Red"), which Configuraciones later turns
        ' back into a colour with Color.FromName.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor at the top left
    ''' to BottomRightColor at the bottom right; the base method is not called.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As System.Drawing.Brush
        Try
            ' LinearGradientBrush throws on an empty rectangle, such as a minimised client area;
            ' the empty Catch swallows that and the background is left unpainted.
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' br is still Nothing if the brush constructor threw, so it is disposed only when it
            ' was created.
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A new size needs a full repaint because the gradient spans the whole client area.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
        ' Rebuilds and reattaches the grid's table style on every resize.
        MakeStyleSalarios()
    End Sub


    ''' <summary>
    ''' Reads this form's colours from ElriVo.xml beside the executing assembly. Matching entries
    ''' are "add" elements under configuration/Usuario whose key is the form name plus Color1 or
    ''' Color2, e.g. "ConfigurarPuntosColor1". A missing file or a missing Usuario element raises an
    ''' exception that is not caught here. XmlResolver is Nothing, so no external resources are
    ''' resolved during Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim miAsm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' The file is looked up beside the running assembly, not in the working directory.
        Dim fiAsm As System.IO.FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(miAsm.Location) & "\ElriVo.xml")
        Dim xn As System.Xml.XmlNode
        Dim xml As New System.Xml.XmlDocument
        xml.XmlResolver = Nothing
        xml.Load(fiAsm.FullName)
        ' Iterates the children of configuration/Usuario; if either element is missing the indexer
        ' returns Nothing and the loop throws.
        For Each xn In xml("configuration")("Usuario")
            If xn.Name = "add" Then
                ' Keys are the form's Name plus a suffix, so two forms can share the same file
                ' section without colliding.
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reads the same file as Configuraciones, overwrites the value attribute of the two matching
    ''' keys and saves; keys absent from the file are not added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim miAsm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim fiAsm As System.IO.FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(miAsm.Location) & "\ElriVo.xml")
        Dim xn As System.Xml.XmlNode
        Dim xml As New System.Xml.XmlDocument
        xml.XmlResolver = Nothing
        xml.Load(fiAsm.FullName)
        ' Same lookup path as Configuraciones, so a missing section makes closing throw.
        For Each xn In xml("configuration")("Usuario")
            If xn.Name = "add" Then
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    xn.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    xn.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving rewrites the whole file, including entries that belong to other forms.
        xml.Save(fiAsm.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form when Escape (character 27) arrives; Texto attaches it to the form's
    ''' KeyPress.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub


    ''' <summary>
    ''' Loads the list only while CargarDatos is True, so the navigation buttons do not reload after
    ''' the first load unless FlatCheckBox2 sets the flag again.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Clears the inputs and detaches the grid entirely, removing its table style as well as its
    ''' data source.
    ''' </summary>
    Private Sub Limpiar()
        Fecha1.ResetText()
        Fecha2.ResetText()
        FlatCheckBox1.Checked = False
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""

        ' Fails if dtSalarios has not been created, so Texto must run before this.
        dtSalarios.Rows.Clear()
        dgSalarios.DataSource = Nothing
        dgSalarios.TableStyles.Clear()
    End Sub

    ''' <summary>
    ''' Creates both tables, sets captions and tooltips, fixes the currency decimals and hooks
    ''' Escape-to-close.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        MakeTableSalarios()

        Label3.Text = "Vigencia Desde"
        Label4.Text = "Vigencia Hasta"
        Label5.Text = "Importe"
        Label8.Text = "Puntos"

        FlatCheckBox1.Text = "Vigente"
        FlatCheckBox2.Text = "Adicional"

        ' The DECIMALES value looked up for MONEDA1 chooses the precision: "0" gives 0 decimals,
        ' while any non-zero value, say "2", gives CANDECIMALESIMPORTE rather than that number.
        If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)) = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda1.TxtMonedaDecimales = canDecimales
        TxtMoneda2.TxtMonedaDecimales = canDecimales

        cmdEliminar.Text = "&Eliminar" : cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero" : cmdAnterior.Text = "&Anterior" : cmdSiguiente.Text = "&Siguiente" : cmdUltimo.Text = "&Ultimo"

        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")
        Tool1.SetToolTip(cmdReporte, "Haga clik derecho para seleccionar el tipo de informe")

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Order matters: Texto builds the tables that Limpiar clears, Configuraciones sets the
    ''' colours, and VerificarDatos does the first load.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto() : Limpiar()
        Configuraciones()
        VerificarDatos()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        infSalarios()
    End Sub
    Dim tipo As Integer


    Dim adicional As Integer
    Dim canDecimales As Integer
    ''' <summary>
    ''' Right-click asks for the report type; typing "2" sets tipo to 1, and any other answer,
    ''' including cancel, sets it to 0.
    ''' </summary>
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim s As String = InputBox("Ingrese el tipo de reporte" + Chr(13) + Chr(10) + "1 De todos los Empleados" + Chr(13) + Chr(10) + "2 Sólo de este Empleado")
            If s = CStr(2) Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        AgregarSalarios()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarSalarios()
    End Sub
    '------------------------del Botoneramiento-----------
    Private Sub Eliminar()
        If dtSalarios.Rows.Count = 0 Then
        Else
            Dim f As New frmMensaje
            f.lblMensaje.Text = "¿Está seguro de eliminar el/los registro/s ... Recuerde que son necesarios?"
            f.ShowDialog()
            ' Only a Yes from the confirmation dialog reaches the delete call.
            If f.DialogResult = DialogResult.Yes Then
                ' Fecha1.Tag holds the CODIGO of the loaded row; Val turns an empty or non-numeric
                ' tag into 0.
                If sentenciasPuntos.Eliminar(CLng(Val(Fecha1.Tag)), Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                    Mensaje("Registros Eliminados")
                    CargarSalarios()
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            f.Dispose()
            ' Runs whether or not anything was deleted, so the inputs are always cleared
            ' afterwards.
            AgregarNuevosSalarios()
        End If
    End Sub
    ''' <summary>
    ''' The four navigation methods move the binding position on dtCodigo and then reload; the
    ''' reload queries by EmpCodigo alone.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position() = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        Dim bm As BindingManagerBase = Me.BindingContext(dtCodigo)
        bm.Position() -= 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        Dim bm As BindingManagerBase = Me.BindingContext(dtCodigo)
        bm.Position() += 1
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position() = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Private Sub Buscar()
        Buscar_Tabla("EMPLEADO", "APELLIDO", "CODEMPLEADO", "NUMEMPLEADO", "Buscar Empleado", "", "", "", _
            "NOMBRE", "Nombre", "DOCUMENTOIDENTIDAD", "DNI", "NUMEROIPS", "Número IPS", "", "", "")
        ' Campo_clave_tablas of 0 means the search produced no selection, so the list is left as
        ' it is.
        If CDbl(Campo_clave_tablas) = 0 Then
            Exit Sub
        Else
            AsignarDataBindsBuscar()
        End If
    End Sub
    '----------------------------------funciones varias-------------------
    Private Sub LimpiarDatabinds()
        ' Clears the form's bindings and both extra currency boxes; AsignarDataBinds runs it
        ' before and after the reload.
        Me.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
    End Sub
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        CargarSalarios()
        LimpiarDatabinds()
    End Sub
    Private Sub AsignarDataBindsBuscar()
        LimpiarDatabinds()
        CargarSalarios()
        LimpiarDatabinds()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar() : KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves on to Fecha2; '*' (42) shows the control's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Fecha2.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda1.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha2.Mensaje)
    End Sub
    ''' <summary>
    ''' Characters absent from StringCadena are dropped by marking the event handled; Enter moves to
    ''' TxtMoneda2.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TxtMoneda2.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter in the points box saves, same as clicking Volcar2.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then AgregarSalarios()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Textbox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then AgregarSalarios()
            If KeyAscii = 42 Then
                Buscar_Tabla("TIPOSALARIO", "DESTIPOSALARIO", "CODTIPOSALARIO", " NUMTIPOSALARIO", "Buscar Tipo de Salario", "", "", "", "", "", "", "", "", "", "", "", "")
                If CDbl(Campo_clave_tablas) <> 0 Then
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' The arrow-key handlers move focus between the inputs in a fixed cycle; setting Handled stops
    ''' the control from also using the arrow itself.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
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
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up from the amount box goes to Fecha1, skipping Fecha2.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down from the last input wraps around to Fecha1.
    ''' </summary>
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Textbox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' After each date control validates, its Mensaje text goes to Mensaje.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub
    '----------------------------------Funciones del Formulario-----------------------
    Private Sub infSalarios()

    End Sub


#Region "Salarios"
    ''' <summary>
    ''' Rebuilds dtSalarios from the stored records by loading each record into the input controls
    ''' and then copying the controls into a new row, so grid values carry the controls' formatting.
    ''' </summary>
    Private Sub CargarSalarios()
        Dim DsSalarios As New System.Data.DataTable
        ' The query depends only on EmpCodigo.
        DsSalarios = sentenciasPuntos.DsRecorrerSalarios(EmpCodigo)
        AgregarNuevosSalarios()
        ' Earlier rows are discarded; every reload starts from an empty table.
        dtSalarios.Rows.Clear()
        Try
            Dim i As Integer
            For i = 0 To DsSalarios.Rows.Count - 1
                ' Each source row goes through the controls: TextoSQL takes the decimal text, and
                ' MakeDatasetSalarios reads back FechaCadena and the box text.
                Fecha1.Tag = DsSalarios.Rows(i)("CODIGO")
                Fecha1.Text = CStr(DsSalarios.Rows(i)("FECHAVIGENCIADESDE"))
                Fecha2.Text = CStr(DsSalarios.Rows(i)("FECHAVIGENCIAHASTA"))
                TxtMoneda1.TextoSQL(CStr(CDec(DsSalarios.Rows(i)("IMPORTE"))))
                TxtMoneda2.TextoSQL(CStr(CDec(DsSalarios.Rows(i)("PUNTO"))))
                FlatCheckBox1.Checked = CBool(DsSalarios.Rows(i)("VIGENTE"))
                MakeDatasetSalarios()
                ' Clears the controls between rows so nothing from one record leaks into the next.
                AgregarNuevosSalarios()
            Next
        Catch ex As Exception
            ' A failure partway through keeps the rows already copied, and the Finally block still
            ' binds them.
            MsgBox(ex.ToString)
        Finally
            ' The style is reapplied here because Limpiar and an empty load remove it.
            DsSalarios.Dispose()
            MakeStyleSalarios()
            If Me.dtSalarios.Rows.Count <> 0 Then
                dgSalarios.DataSource = dtSalarios
                ' Selects the first styled column of the last row; with 5 rows that is cell (4,
                ' 0).
                Dim row As Int32 = dtSalarios.Rows.Count - 1
                Dim col As Int32 = 0
                Dim dataGridCell As New DataGridCell(row, col)
                dgSalarios.CurrentCell = dataGridCell
            Else
                ' With no rows the grid is detached rather than bound to an empty table.
                dgSalarios.TableStyles.Clear()
                dgSalarios.DataSource = Nothing
            End If
            ' Leaves the inputs empty with focus on Fecha1, ready for a new entry.
            AgregarNuevosSalarios()
        End Try
    End Sub

    ''' <summary>
    ''' Column order is LIN, CODIGO, the two date strings, IMPORTE, PUNTO and VIGENTE; the local
    ''' variable names do not match the column names they hold.
    ''' </summary>
    Private Sub MakeTableSalarios()
        dtSalarios = New DataTable("dtSalarios")
        dtSalarios.Clear()

        Dim columnaLin As New DataColumn("LIN", GetType(Long))
        Dim columnaFECHAVIGENCIADESDE As New DataColumn("CODIGO", GetType(Long))
        Dim columnaTOR As New DataColumn("FECHAVIGENCIADESDE", GetType(String))
        Dim columnaTIPOSALARIO As New DataColumn("FECHAVIGENCIAHASTA", GetType(String))
        ' IMPORTE and PUNTO hold the text shown in the currency boxes; CargarLineaSalarios
        ' converts them back with CDec.
        Dim columnaIMPORTE As New DataColumn("IMPORTE", GetType(String))
        Dim columnaPUNTO As New DataColumn("PUNTO", GetType(String))
        Dim columnaVIGENTE As New DataColumn("VIGENTE", GetType(Boolean))

        dtSalarios.Columns.Add(columnaLin)
        dtSalarios.Columns.Add(columnaFECHAVIGENCIADESDE)
        dtSalarios.Columns.Add(columnaTOR)
        dtSalarios.Columns.Add(columnaTIPOSALARIO)
        dtSalarios.Columns.Add(columnaIMPORTE)
        dtSalarios.Columns.Add(columnaPUNTO)
        dtSalarios.Columns.Add(columnaVIGENTE)
    End Sub
    ''' <summary>
    ''' Appends one row built from the current control values; it also resets linea and
    ''' estadoDetalle to 0.
    ''' </summary>
    Private Sub MakeDatasetSalarios()
        linea = 0
        estadoDetalle = 0
        ' LIN is one-based: with 3 rows already present, i is 4, the new row gets LIN 4 and is
        ' reached at index 3.
        i = dtSalarios.Rows.Count + 1
        newRow1 = dtSalarios.NewRow()
        newRow1("LIN") = i
        dtSalarios.Rows.Add(newRow1)
        dtSalarios.Rows(i - 1)("CODIGO") = Fecha1.Tag
        dtSalarios.Rows(i - 1)("FECHAVIGENCIADESDE") = Fecha1.FechaCadena
        dtSalarios.Rows(i - 1)("FECHAVIGENCIAHASTA") = Fecha2.FechaCadena
        dtSalarios.Rows(i - 1)("IMPORTE") = TxtMoneda1.Text
        dtSalarios.Rows(i - 1)("PUNTO") = TxtMoneda2.Text
        dtSalarios.Rows(i - 1)("VIGENTE") = FlatCheckBox1.Checked
    End Sub

    ''' <summary>
    ''' MappingName must match the table name given in MakeTableSalarios or the style is ignored;
    ''' LIN and CODIGO have no column style and stay hidden.
    ''' </summary>
    Private Sub MakeStyleSalarios()
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "dtSalarios"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False
        ts1.ReadOnly = True

        Dim TextCol As DataGridTextBoxColumn
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "FECHAVIGENCIADESDE"
        TextCol.HeaderText = "DESDE"
        TextCol.Width = 90
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "FECHAVIGENCIAHASTA"
        TextCol.HeaderText = "HASTA"
        TextCol.Width = 90
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "IMPORTE"
        TextCol.HeaderText = "IMPORTE"
        TextCol.Width = 80
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "PUNTO"
        TextCol.HeaderText = "PUNTOS"
        TextCol.Width = 110
        ts1.GridColumnStyles.Add(TextCol)

        Dim column As New DataGridBoolColumn()
        column.MappingName = "VIGENTE"
        column.HeaderText = "VIGENTE"
        column.Width = 115
        ts1.GridColumnStyles.Add(column)

        ts1.SelectionBackColor = Color.PaleGreen
        ' Read-only at both style and grid level, so edits go only through the input controls.
        dgSalarios.ReadOnly = True
        dgSalarios.TableStyles.Clear()
        dgSalarios.TableStyles.Add(ts1)
    End Sub


    ''' <summary>
    ''' Validates the inputs, then inserts when Fecha1.Tag is 0 and updates that CODIGO otherwise;
    ''' on success it clears and reloads, and on failure the typed values stay.
    ''' </summary>
    Private Sub AgregarSalarios()
        ' A start date is required; the end date is optional and checked only when both are
        ' filled.
        If Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha de Vigencia")
            Fecha1.Focus()
            Exit Sub
        ElseIf Not (Fecha1.FechaCadena = "") And Not (Fecha2.FechaCadena = "") Then
            ' Equal dates pass; only an end date before the start date is rejected.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Exit Sub
            End If
        End If
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese un importe")
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf CDec(TxtMoneda1.Text) = 0 Then
            Mensaje("Ingrese un importe")
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Debe ingresar los puntos")
            Exit Sub
        ElseIf Val(Fecha1.Tag) = 0 Then
            ' CInt on a Boolean yields -1 for True and 0 for False, so that is the in-force value
            ' passed.
            If sentenciasPuntos.Insertar(CLng(Fecha1.Tag), Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, CStr(TxtMoneda2.TxtMonedaBase), CInt(FlatCheckBox1.Checked), UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            If sentenciasPuntos.Modificar(CLng(Val(Fecha1.Tag)), Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, CInt(FlatCheckBox1.Checked), UsuCodigo, EmpCodigo) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        ' Clears the inputs before the reload, and the reload clears them again when it finishes.
        AgregarNuevosSalarios()
        CargarSalarios()
    End Sub
    ''' <summary>
    ''' Sets Fecha1.Tag to 0 so the next save inserts, then empties the inputs and puts focus on
    ''' Fecha1.
    ''' </summary>
    Private Sub AgregarNuevosSalarios()
        Fecha1.Tag = 0
        Fecha1.ResetText()
        Fecha2.ResetText()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda4.Text = ""
        FlatCheckBox1.Checked = False
        Fecha1.Focus()

    End Sub
    ''' <summary>
    ''' Copies row linea back into the controls; IMPORTE and PUNTO must parse as Decimal, otherwise
    ''' CDec throws.
    ''' </summary>
    Private Sub CargarLineaSalarios()
        Fecha1.Tag = dtSalarios.Rows(linea)("CODIGO")
        Fecha1.Text = CStr(dtSalarios.Rows(linea)("FECHAVIGENCIADESDE"))
        Fecha2.Text = CStr(dtSalarios.Rows(linea)("FECHAVIGENCIAHASTA"))
        TxtMoneda1.TextoSQL(CStr(CDec(dtSalarios.Rows(linea)("IMPORTE"))))
        TxtMoneda2.TextoSQL(CStr(CDec(dtSalarios.Rows(linea)("PUNTO"))))
        FlatCheckBox1.Checked = CBool(dtSalarios.Rows(linea)("VIGENTE"))
    End Sub
    ''' <summary>
    ''' Deletes the stored record loaded in the controls after confirmation; if nothing stored is
    ''' loaded (tag 0) it only clears the grid selection.
    ''' </summary>
    Private Sub EliminarSalarios()
        If linea >= 0 Then
            If Val(Fecha1.Tag) = 0 Then
                Try
                    dgSalarios.UnSelect(dgSalarios.CurrentRowIndex)
                Catch ex As Exception
                Finally
                    Fecha1.Focus()
                End Try
            Else
                Dim f As New frmMensaje
                f.lblMensaje.Text = "¿Está seguro de eliminar el registro ?"
                f.ShowDialog()
                If f.DialogResult = DialogResult.Yes Then
                    Try
                        ' Throws if the loaded values cannot be converted; the Catch then asks the
                        ' user to pick a line.
                        If sentenciasPuntos.Eliminar(CLng(Val(Fecha1.Tag)), Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo) Then
                            AgregarNuevosSalarios()
                            CargarSalarios()
                            Mensaje("Registro Eliminado")
                        Else
                            Mensaje("Registro no fue Eliminado")
                        End If
                    Catch ex As Exception
                        Mensaje("Seleccione una Linea!")
                    End Try
                    ' Reset whether the delete succeeded, failed or threw.
                    estadoDetalle = 0
                Else
                    dgSalarios.UnSelect(dgSalarios.CurrentRowIndex)
                End If
                f.Dispose()
            End If
        End If
    End Sub

#End Region
    '---------------------------control del datagrid*fin*---------------------------
    Private Sub dgSalarios_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSalarios.MouseUp
        Dim Xlinea As Integer
        Try
            Dim Acurrent As System.Windows.Forms.DataGrid
            Acurrent = CType(sender, DataGrid)
            'seleccionar la línea sobre la que se pulsa
            Dim myHitTest As DataGrid.HitTestInfo
            myHitTest = Acurrent.HitTest(e.X, e.Y)
            ' Keeps the previous index so a failed load can put it back.
            Xlinea = linea
            linea = myHitTest.Row

            dgSalarios.Select(myHitTest.Row)
            estadoDetalle = 2
            CargarLineaSalarios()
        Catch ex As Exception
            ' A click the hit test does not place on an existing row makes the lookup throw, and
            ' linea goes back to its earlier value.
            linea = Xlinea
        Finally
            ' Focus returns to Fecha1 whether or not a row was loaded.
            Fecha1.Focus()
        End Try
    End Sub
    '----------------------control del datagrid*Fin*--------------------------
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub
    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Toggling this box clears everything and forces an immediate reload through VerificarDatos.
    ''' </summary>
    Private Sub FlatCheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatCheckBox2.CheckedChanged
        Limpiar()
        CargarDatos = True
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' Saves as soon as Volcar2 gets focus, so tabbing onto it also triggers the save.
    ''' </summary>
    Private Sub Volcar2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.GotFocus
        AgregarSalarios()
    End Sub

    Private Sub Volcar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub dgSalarios_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgSalarios.Navigate

    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub Borrar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar1.Click

    End Sub
End Class
End Namespace
