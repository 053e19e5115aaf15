' Maintains, per product, the percentage assigned to each price list and gas type, shown in a
' read-only grid that is filled from SentMantenimiento. At Load, texto creates the three
' DataTables, and VerificarDatos then loads the product code list. The navigation buttons move a
' BindingContext cursor over that list, and AsignarDataBinds copies the current product's fields
' into the controls before refreshing the grid. Clicking a grid row fills the detail fields for
' editing, and GrabarPrecio inserts or modifies the row depending on whether the product/list/type
' combination already exists. The gradient colours are read from an XML settings file beside the
' assembly when the form is built and written back when it closes.
Option Strict Off
Option Explicit On
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Stock
Partial Public Class MantenimientoProductos
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Product codes, product detail, the percentage grid data and every insert, modify and delete
    ''' request made by this form go through this single instance.
    ''' </summary>
    Private SentMantenimiento As New sentMantenimientoPrecio.sentMantenimientoProductos
    ''' <summary>
    ''' True means dtCodigo must be reloaded on the next VerificarDatos call. It starts True so that
    ''' the first call at Load fetches the list, and Eliminar and Cancelar set it back to True to
    ''' force a reload.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Colour names last captured by ColorChanged; _Closing writes these strings back to the
    ''' settings file.
    ''' </summary>
    Private color1 As String
    Private color2 As String
    Private TEXT_ANTERIOR As String
    Private TEXT_ACTUAL As String
    Private anterior_prioridad As String
    Private actual_prioridad As String
    ''' <summary>
    ''' dtCodigo holds the navigable list of product codes, dtDescripcion the detail row of the
    ''' product being shown, and dt the percentage rows for the grid. All three are created in
    ''' texto, so no code may touch them before Load.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim dt As DataTable
    Dim condicion_guardar As Boolean
    Dim estado_generacion As Integer
    Dim canDecimales As Integer
    Dim listabase As String
    Dim porcentaje As String
    Dim redondeo As String
    ''' <summary>
    ''' 0 while entering a new detail; set to 1 only after a grid row has been picked in
    ''' dGPrecio_MouseUp. TextBox1_Validated reads it to choose between re-validating the product
    ''' and merely restoring its code text.
    ''' </summary>
    Dim modificar As Integer = 0
    ''' <summary>
    ''' Cost text prepared by Button1_Click and consumed by ActualizarListaPrecio, so Button1_Click
    ''' must set it before that method runs.
    ''' </summary>
    Dim CositasDeLaVida As String

    ''' <summary>
    ''' Limpiar only resets controls, so it is safe to run here before texto has created the
    ''' DataTables at Load.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Principal.AsignarEventos(Me)
        Limpiar()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Repaints the gradient with the new colours and keeps their names as strings for _Closing to
    ''' persist.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' An empty client rectangle (for example when minimized) makes the LinearGradientBrush
    ''' constructor throw, and the empty Catch stops that from breaking painting.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            brush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed even when FillRectangle fails, because it is created per paint
            ' call.
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Re-applies the grid style and repaints so the gradient is recomputed for the new client
    ''' size; a style failure is ignored so that the repaint still happens.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            DGStyle()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Loads the XML file next to the executing assembly and scans the add elements under
    ''' configuration/Usuario. Keys are the form's Name plus "Color1" or "Color2", so a form named
    ''' MantenimientoProductos looks for "MantenimientoProductosColor1". If the file or those
    ''' elements are absent, Load or the For Each throws inside the constructor.
    ''' </summary>
    Private Sub Configuraciones()

        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim appPath As String = ensamblado.Location


        Dim fileConfig As String = appPath
        fileConfig = System.IO.Path.GetDirectoryName(appPath)
        Dim fi As New System.IO.FileInfo(fileConfig & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument
        doc.Load(fi.FullName)

        Dim childNode As System.Xml.XmlNode
        For Each childNode In doc.Item("configuration").Item("Usuario")
            If childNode.Name = "add" Then
                If childNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(childNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If childNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(childNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: only add elements whose key already exists get their value
    ''' replaced, and no new keys are added before the file is saved over itself.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim appPath As String = ensamblado.Location

        Dim fileConfig As String = appPath
        fileConfig = System.IO.Path.GetDirectoryName(appPath)
        Dim fi As New System.IO.FileInfo(fileConfig & "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument
        doc.Load(fi.FullName)

        Dim childNode As System.Xml.XmlNode
        For Each childNode In doc.Item("configuration").Item("Usuario")
            If childNode.Name = "add" Then
                If childNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    childNode.Attributes.GetNamedItem("value").Value = color1
                End If
                If childNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    childNode.Attributes.GetNamedItem("value").Value = color2
                End If

            End If
        Next

        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in texto; a character code of 27 (Escape) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 27 Then Me.Close()
    End Sub
  

    ''' <summary>
    ''' HabilitarBotones and DeshabilitarBotones toggle the same six header buttons (delete, search
    ''' and the four navigation buttons) together.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub
    Public Sub DeshabilitarBotones()
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub
    ''' <summary>
    ''' Reloads dtCodigo only while CargarDatos is True and then clears the flag, so the navigation
    ''' methods can call it on every click without re-querying.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then

            ' The rows of the previous table are emptied before the reference is replaced with the
            ' freshly returned table.
            dtCodigo.Rows.Clear()

            dtCodigo = SentMantenimiento.DsRecorrerCodigo(EmpCodigo)

            'Asigna los controles textos a la tabla, en este caso al datagrid de detalles
            AsignarDataBinds()
            ' Lowered only after AsignarDataBinds, so the first product's detail and grid are
            ' shown as part of the load.
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Resets the product header and the detail fields, returns modificar to new-entry mode, and
    ''' unbinds the grid along with its styles.
    ''' </summary>
    Public Sub Limpiar()

        TextBox1.Text = ""
        TextBox6.Text = ""
        TxtMoneda3.Text = ""
        TextBox3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        Label2.Text = ""
        Label3.Text = ""
        modificar = 0


        dGPrecio.DataSource = Nothing
        dGPrecio.TableStyles.Clear()

    End Sub
    ''' <summary>
    ''' Must run before VerificarDatos because it creates dtCodigo, dtDescripcion and dt. The names
    ''' "CODIGO", "DESCRIPCION" and "RESULTADO" are the TableName values, and DGStyle maps its style
    ''' to "RESULTADO".
    ''' </summary>
    Public Sub texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dt = New DataTable("RESULTADO")
        Label1.Text = "Producto*"
        Label7.Text = "Tipo Lista*"
        Label17.Text = "Porcentaje"
        Label19.Text = "Tipo Gas"

        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")

        dGPrecio.CaptionText = "Porcentajes por lista"
        Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        ' Each call adds another Escape handler; in this form texto is called only from _Load.
        AddHandler KeyPress, AddressOf Me.Salir
    End Sub

    ''' <summary>
    ''' The order matters: texto creates the tables that VerificarDatos loads and binds.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        texto()
        HabilitarBotones()
        VerificarDatos()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdbuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub


    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            cmdbuscar.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!", Nothing)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' After the confirmation, removes every list entry of the product whose key is in
    ''' TextBox1.Tag. On success it forces a full reload of the code list, which rebinds the first
    ''' product, and then refreshes the grid.
    ''' </summary>
    Public Sub Eliminar()
        If MsgBox("¿Esta Seguro de Eliminar todas las Listas del Producto? " + vbCrLf + Label2.Text, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Mantenimiento de Precio") = MsgBoxResult.Yes Then
            If SentMantenimiento.EliminarTodo(Val(TextBox1.Tag), UsuCodigo, EmpCodigo) = True Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Principal.Mensaje("Registros Eliminados", Nothing)
                CargarGrilla()
                HabilitarBotonesDet()
                TextBox6.Focus()
            Else
                Mensaje("Registro no fue Eliminado", Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlocks the product field, restores the buttons, and forces VerificarDatos to reload the
    ''' code list and rebind the first product.
    ''' </summary>
    Public Sub Cancelar()

        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
        HabilitarBotonesDet()
    End Sub


    ''' <summary>
    ''' The four navigation methods move the CurrencyManager of dtCodigo, then AsignarDataBinds
    ''' pulls the product at the new position. The manager clamps Position to 0..Count-1, so
    ''' stepping past either end stays on the first or last row.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position() = 0
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        ' At position 0, subtracting 1 is clamped back to 0, and the same product is simply
        ' rebound.
        BindingContext(dtCodigo).Position() -= 1
        AsignarDataBinds()
        HabilitarBotonesDet()
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position() += 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        ' With 8 products, Count - 1 gives position 7, the last row.
        BindingContext(dtCodigo).Position() = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Opens the generic lookup on active products of the company. A nonzero Campo_clave_tablas
    ''' afterwards is taken as the chosen product key, which is then bound through
    ''' AsignarDataBindsBuscar.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            TextBox6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The product key comes from the dtCodigo cursor, while all visible fields come from
    ''' dtDescripcion loaded for that key. The bindings are removed again at the end, so the
    ''' controls keep the values as plain copies that later edits do not write back.
    ''' </summary>
    Private Sub AsignarDataBinds()

        'Borra los campos que ya posea en los Datos
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        'Asigna los como  a la tabla, la columna de la tabla
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPRODUCTO"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentMantenimiento.DsRecorrerDescripcion(Val(TextBox1.Tag), EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        TxtMoneda4.DataBindings.Add(New Binding("Text", dtDescripcion, "ULTIMOCOSTO"))
        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "ULTIMOCOSTOMASALTO"))
        ' The cost texts just pushed in by binding are passed to each TxtMoneda's TextoSQL while
        ' the bindings still hold.
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        ' With TextBox1.Tag now set, the grid is reloaded for that product, the detail fields are
        ' emptied and then unlocked.
        CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()
    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds, but the key comes from the search and the Tag is bound from
    ''' dtDescripcion. The dtCodigo cursor is not moved, so later navigation resumes from its
    ''' previous position.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)

        'Borra los campos que ya posea en los Datos
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        'Asigna los como  a la tabla, la columna de la tabla
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentMantenimiento.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        TxtMoneda4.DataBindings.Add(New Binding("Text", dtDescripcion, "ULTIMOCOSTO"))
        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "ULTIMOCOSTOMASALTO"))
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        CargarGrilla()
        LimpiarDetPrecio()
        HabilitarBotonesDet()


    End Sub

    ''' <summary>
    ''' Characters missing from StringCadena are swallowed. Enter (13) moves to the list field, and
    ''' '*' (42) opens the product lookup while the field is editable, copying the key, code and
    ''' description that were picked.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then TextBox6.Focus()
            If keyascii = 42 And TextBox1.ReadOnly = False Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                ' The '*' itself is never typed into the box.
                e.Handled = True
            End If
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same key scheme as TextBox1_KeyPress, but '*' looks up price lists and fills TextBox6 and
    ''' Label3.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then TextBox3.Focus()
            If keyascii = 42 And TextBox6.ReadOnly = False Then
                Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Listas de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox6.Tag = Campo_clave_tablas
                    TextBox6.Text = Campo_numero_tablas
                    Label3.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The arrow-key handlers form a focus cycle over TextBox1/TextBox6, TextBox3 and TxtMoneda3.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda3.Focus()
            Case Keys.Down : TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda3.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' In new-entry mode the typed code is checked by the shared helper, its message is shown, and
    ''' the product is rebound by its Tag. After a grid pick (modificar = 1), only the code text is
    ''' restored from the Tag so the chosen row is not reloaded.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If modificar = 0 Then
            Dim resultado As String
            resultado = funcion.validacion_codigo_tabla_dependiente_PRODUCTO(cmdEliminar, TextBox1, Label2, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo)
            Principal.Mensaje(resultado, Nothing)
            AsignarDataBindsBuscar(Val(TextBox1.Tag))
        Else
            TextBox1.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox1.Tag), EmpCodigo)

        End If

    End Sub
    ''' <summary>
    ''' Checks the typed list number against TIPOLISTA and shows the message the helper returns.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim resultado As String
        resultado = funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox6, Label3, "CODLISTA", "TIPOLISTA", "DESLISTA", "NUMLISTA", EmpCodigo)
        Principal.Mensaje(resultado, Nothing)
    End Sub
    ''' <summary>
    ''' The data is always fetched for Val(TextBox1.Tag), but the grid changes only when it is
    ''' visible and a product code is shown. When it is hidden, dt is refreshed while the grid keeps
    ''' its old content.
    ''' </summary>
    Private Sub CargarGrilla()

        dt = SentMantenimiento.CargarPrecio(Val(TextBox1.Tag), CANDECIMALESIMPORTE, EmpCodigo)

        If dGPrecio.Visible = True And TextBox1.Text <> "" Then
            If dt.Rows.Count <> 0 Then
                ' The style has to be installed before binding, and it applies only because the
                ' returned table's TableName matches the "RESULTADO" mapping.
                DGStyle()

                dGPrecio.DataSource = dt
                ' Places the cursor on the last row; for 5 rows that is row 4, column 0.
                Dim d As New DataGridCell(dt.Rows.Count - 1, 0)
                dGPrecio.CurrentCell = d
            Else
                dGPrecio.TableStyles.Clear()
                dGPrecio.DataSource = Nothing
            End If
        End If
        TextBox6.Focus()

    End Sub

    ''' <summary>
    ''' Only ever makes the grid visible; it does not reload it, so the next CargarGrilla fills it.
    ''' </summary>
    Public Sub Grilla()
        If dGPrecio.Visible = True Then
        Else
            dGPrecio.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The column order here fixes the positional indexes used in dGPrecio_MouseUp: 0 is NUMLISTA,
    ''' 2 is PORCENTAJE and 3 is NUMTIPOCLIENTE. Reordering these columns changes which values a row
    ''' click copies.
    ''' </summary>
    Private Sub DGStyle()
        Dim TableStyle As New DataGridTableStyle, DataCol As DataGridTextBoxColumn

        '//Mapeamos la tabla con el datagrid.
        TableStyle.MappingName = "RESULTADO" ' Tabla Elegida
        TableStyle.AlternatingBackColor = Color.LightGray

        '//Tabla con cabecera
        DataCol = New DataGridTextBoxColumn()
        DataCol.MappingName = "NUMLISTA" ' Mapeo de la columna con el datagrid
        DataCol.HeaderText = "Tipo Lista" ' Pintamos la cabecera.
        DataCol.Width = 60
        TableStyle.GridColumnStyles.Add(DataCol)

        '//Tabla con cabecera
        DataCol = New DataGridTextBoxColumn()
        DataCol.MappingName = "DESLISTA" ' Mapeo de la columna con el datagrid
        DataCol.HeaderText = "Tipo Lista de Precios" ' Pintamos la cabecera.
        DataCol.Width = 200
        TableStyle.GridColumnStyles.Add(DataCol)


        '//Tabla con cabecera
        DataCol = New DataGridTextBoxColumn()
        DataCol.MappingName = "PORCENTAJE" ' Mapeo de la columna con el datagrid
        DataCol.HeaderText = "Porcentaje" ' Pintamos la cabecera.
        DataCol.Width = 80
        TableStyle.GridColumnStyles.Add(DataCol)

        '//Tabla con cabecera
        DataCol = New DataGridTextBoxColumn()
        DataCol.MappingName = "NUMTIPOCLIENTE" ' Mapeo de la columna con el datagrid
        DataCol.HeaderText = "TipoGas" ' Pintamos la cabecera.
        DataCol.Width = 80
        TableStyle.GridColumnStyles.Add(DataCol)

        '//Tabla con cabecera
        DataCol = New DataGridTextBoxColumn()
        DataCol.MappingName = "DESTIPOCLIENTE" ' Mapeo de la columna con el datagrid
        DataCol.HeaderText = "Descripcion" ' Pintamos la cabecera.
        DataCol.Width = 80
        TableStyle.GridColumnStyles.Add(DataCol)
        TableStyle.SelectionBackColor = Color.PaleGreen
        dGPrecio.TableStyles.Clear()
        dGPrecio.TableStyles.Add(TableStyle)
        dGPrecio.ReadOnly = True
        dGPrecio.CaptionText = "Porcentajes de la lista de Precios"
    End Sub

    ''' <summary>
    ''' Copies the clicked row into the detail fields, looks up the internal keys and descriptions
    ''' from the visible numbers, and switches to edit mode. Errors are shown in full, and focus
    ''' always returns to the list field.
    ''' </summary>
    Private Sub dGPrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGPrecio.MouseUp
        Try

            ' Reset first so that a failed click leaves the form in new-entry mode.
            modificar = 0
            Dim dg As DataGrid = CType(sender, DataGrid)
            ' use the hittest object
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' HitTest returns row -1 for headers, the caption or empty space, and such clicks
            ' change nothing.
            If hti.Row = -1 Then Exit Sub

            TextBox6.Text = dGPrecio.Item(hti.Row, 0)
            TxtMoneda3.Text = dGPrecio.Item(hti.Row, 2)
            TextBox3.Text = dGPrecio.Item(hti.Row, 3)

            TextBox6.Tag = funcion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox6.Text, EmpCodigo)
            Label3.Text = funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox6.Text.Trim, EmpCodigo)
            TextBox3.Tag = funcion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox3.Text, EmpCodigo)
            Label20.Text = funcion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox3.Text.Trim, EmpCodigo)
            ' Set only after all lookups have succeeded, just before the percentage text is passed
            ' to TextoSQL.
            modificar = 1

            TxtMoneda3.TextoSQL(CDec(dGPrecio.Item(hti.Row, 2)))
            dGPrecio.Select(hti.Row)
            cmdSiguiente.Enabled = True
            ' The list and gas type form the key of the row being edited, so they are locked while
            ' only the percentage changes; HabilitarBotonesDet unlocks them again.
            TextBox6.ReadOnly = True
            TextBox3.ReadOnly = True
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            TextBox6.Focus()
        End Try
    End Sub


    ''' <summary>
    ''' Validates the detail and then modifies or inserts. Because of Trim, " 0 " is also rejected
    ''' as the base list, while "00" is not. After a successful save the grid is reloaded and the
    ''' detail is cleared for the next entry.
    ''' </summary>
    Public Sub GrabarPrecio()
        If TextBox6.Text.Trim = "0" Then
            Mensaje("No Puede Modificar Lista Base", Nothing)
            TextBox6.Focus()
            Exit Sub
        End If
        If TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese un Tipo de Lista", Nothing)
            TextBox6.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Trim = "" Then
            Mensaje("Ingrese un TipoGas", Nothing)
            TextBox3.Focus()
            Exit Sub
        End If
        'Modifica
        If SentMantenimiento.ExisteDetallePrecioTipoCliente(Val(TextBox1.Tag), EmpCodigo, Val(TextBox6.Tag), Val(TextBox3.Tag)) = True Then
            TxtMoneda3.Enabled = True
            If SentMantenimiento.Modificar(Val(TextBox1.Tag), Val(TextBox6.Tag), TxtMoneda3.TxtMonedaBase, UsuCodigo, EmpCodigo, Val(TextBox3.Tag)) = True Then
                Mensaje("Se ha modificado correctamente el Porcentaje", Nothing)
                CargarGrilla()
                NuevoPrecio()
                HabilitarBotones()
                HabilitarBotonesDet()
            Else
                Mensaje("El Porcentaje no se modifico", Nothing)
            End If
        Else
            estado_generacion = 0
            If SentMantenimiento.Insertar(Val(TextBox1.Tag), Val(TextBox6.Tag), TxtMoneda3.TxtMonedaBase, UsuCodigo, EmpCodigo, Val(TextBox3.Tag)) = True Then
                Mensaje("Se ha guardado correctamente el Precio", Nothing)
                CargarGrilla()
                NuevoPrecio()
                HabilitarBotones()
            Else
                Mensaje("El Precio no se ha guardado", Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Used only through Button1_Click. It applies the same base-list guard, and both branches send
    ''' CositasDeLaVida and the percentage through ModificarCostoProducto; only the messages and
    ''' whether HabilitarBotonesDet runs differ.
    ''' </summary>
    Public Sub ActualizarListaPrecio()
        If TextBox6.Text.Trim = "0" Then
            Mensaje("No Puede Modificar Lista Base", Nothing)
            TextBox6.Focus()
            Exit Sub
        End If
        'Modifica
        If SentMantenimiento.ExisteDetallePrecioTipoCliente(Val(TextBox1.Tag), EmpCodigo, Val(TextBox6.Tag), Val(TextBox3.Tag)) = True Then
            TxtMoneda3.Enabled = True
            If SentMantenimiento.ModificarCostoProducto(Val(TextBox1.Tag), CositasDeLaVida, TxtMoneda3.TxtMonedaBase, UsuCodigo, EmpCodigo, Val(TextBox3.Tag)) = True Then
                Mensaje("Se ha modificado correctamente el Porcentaje", Nothing)
                CargarGrilla()
                NuevoPrecio()
                HabilitarBotones()
                HabilitarBotonesDet()
            Else
                Mensaje("El Porcentaje no se modifico", Nothing)
            End If
        Else
            estado_generacion = 0
            If SentMantenimiento.ModificarCostoProducto(Val(TextBox1.Tag), CositasDeLaVida, TxtMoneda3.TxtMonedaBase, UsuCodigo, EmpCodigo, Val(TextBox3.Tag)) = True Then
                Mensaje("Se ha guardado correctamente el Precio", Nothing)
                CargarGrilla()
                NuevoPrecio()
                HabilitarBotones()
            Else
                Mensaje("El Precio no se ha guardado", Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears only the detail (list, gas type, percentage and their labels) and leaves the product
    ''' header untouched.
    ''' </summary>
    Public Sub LimpiarDetPrecio()
        TextBox3.Text = ""
        TextBox6.Text = ""
        TxtMoneda3.Text = ""
        Label3.Text = ""
        Label20.Text = ""
    End Sub
    ''' <summary>
    ''' Does nothing until a product code is shown; otherwise it unlocks the key fields that a grid
    ''' pick locked and returns to new-entry mode.
    ''' </summary>
    Public Sub NuevoPrecio()
        If TextBox1.Text = "" Then Exit Sub
        TextBox6.ReadOnly = False
        TextBox3.ReadOnly = False
        modificar = 0
        LimpiarDetPrecio()
        TextBox6.Focus()
    End Sub


    ''' <summary>
    ''' The empty-percentage and no-product checks run only after the user confirms, and the delete
    ''' uses the keys held in the Tag properties rather than the typed text.
    ''' </summary>
    Public Sub EliminarPrecio()
        If MsgBox("¿Esta Seguro de Eliminar el Porcentaje? " + TxtMoneda3.Text + " de la Lista " + TextBox6.Text, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Mantenimiento de Productos") = MsgBoxResult.Yes Then
            If TxtMoneda3.Text = "" Then
                Mensaje("No ha elegido un porcentaje a eliminar", Nothing)
                Exit Sub
            End If
            If TextBox1.Text = "" Then
                Mensaje("No ha seleccionado una producto", Nothing)
                Exit Sub
            End If
            If SentMantenimiento.Eliminar(Val(TextBox1.Tag), Val(TextBox6.Tag), TxtMoneda3.TxtMonedaBase, UsuCodigo, EmpCodigo, Val(TextBox3.Tag)) = True Then
                Mensaje("El Porcentaje se ha eliminado", Nothing)
                CargarGrilla()
                NuevoPrecio()
            Else
                Mensaje("El Porcentaje no se ha eliminado", Nothing)
            End If
        End If
       
    End Sub

    Private Sub cmdGrilla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub

    Private Sub cmdNuevoPre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevoPre.Click
        NuevoPrecio()
    End Sub


    Private Sub cmdGrabarPre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabarPre.Click
        GrabarPrecio()
    End Sub

    Private Sub cmdEliminarPre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminarPre.Click
        EliminarPrecio()
    End Sub
    ''' <summary>
    ''' Unlocks the detail fields again, including TextBox6 and TextBox3, which dGPrecio_MouseUp
    ''' leaves read-only.
    ''' </summary>
    Private Sub HabilitarBotonesDet()
        TextBox6.ReadOnly = False
        TextBox3.ReadOnly = False
        TxtMoneda2.ReadOnly = False
        TxtMoneda3.ReadOnly = False
    End Sub

    ''' <summary>
    ''' An allowed Enter triggers GrabarPrecio directly from the percentage field.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                GrabarPrecio()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox6.Focus()
            Case Keys.Down : TxtMoneda3.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Enter moves to the percentage field, and '*' opens the gas type lookup that fills TextBox3
    ''' and Label20.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TxtMoneda3.Focus()
            End If
        End If
        ' This test sits outside the filter, but a filtered character has already become 0, so
        ' only an allowed '*' gets here.
        If keyascii = 42 And TextBox3.ReadOnly = False Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Listas de Tipo Gas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Checks the typed gas type number against TIPOCLIENTE and shows the helper's message.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim resultado As String
        resultado = funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox3, Label20, "codtipocliente", "tipocliente", "DEStipocliente", "NUMtipocliente", EmpCodigo)
        Principal.Mensaje(resultado, Nothing)
    End Sub
    ''' <summary>
    ''' Runs ActualizarListaPrecio only when the product's last cost matches its sale price in list
    ''' 1. The comparison uses the cost after it has been converted to a whole number.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Si es la lista base
        CositasDeLaVida = ""
        CositasDeLaVida = funcion.Descripcion_Tabla("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", TextBox1.Tag, EmpCodigo)
        ' Dots become commas before CLng, which parses with the current culture. Under a
        ' comma-decimal culture "1250.40" becomes "1250,40", which CLng rounds to 1250.
        CositasDeLaVida = CositasDeLaVida.Replace(".", ",")
        Dim lista_precio_base As Long
        lista_precio_base = CLng(CositasDeLaVida)
        Dim nido As String
        ' The extra condition is appended to the company argument, which narrows the PRECIOVENTA
        ' lookup to list 1.
        nido = funcion.Validar_Tabla("PRECIOVENTA", "PRECIO", "CODPRODUCTO", TextBox1.Tag, EmpCodigo & "  and CODLISTA = 1")
        If lista_precio_base = CDec(nido) Then
            ActualizarListaPrecio()

        End If
    End Sub

    Private Sub cmdbuscar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
End Namespace
