' Edits production recipes in a Windows Forms dialog: a header (product, number, date, costing
' currency and its quotes) plus a grid of raw-material lines, each with a quantity, a converted
' cost and a subtotal. Records come from the SentFormula.FormulaReceta object as DataTables, and
' their values reach the controls by adding a Binding and removing it at once, so the controls
' never stay bound. Lines are typed into TextBox9, TxtMoneda3 and TxtMoneda4, then committed into
' the in-memory detMateriaPrima table when the txtFocus box gets focus, because its Text acts as a
' command. EstadoDetalle and Linea decide whether a commit appends a line or overwrites one, and
' cmdGrabar.Enabled serves as the flag for whether editing is open. Grabar validates and inserts
' the recipe, activates it and closes the dialog with OK.
Imports System.ComponentModel
Imports Stock.Principal
Imports Reportes
Imports SentFormula

Namespace Stock
Partial Public Class OrdenProdEditarFormula

    ''' <summary>
    ''' Data-access object for recipes: lists codes, loads header and detail tables, checks
    ''' duplicates, inserts, deletes and activates.
    ''' </summary>
    Dim sentFormula As New SentFormula.FormulaReceta
    ''' <summary>
    ''' Colour names last reported by ColorChanged; _Closing writes these two values back to the XML
    ''' settings file.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' 1-based number of the grid line picked for editing, taken from its "Lin" column; 0 means no
    ''' line is selected.
    ''' </summary>
    Dim Linea As Integer
    ''' <summary>
    ''' When True, the next VerificarDatos reloads the recipe code list from the database, then sets
    ''' it back to False.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Detail entry mode: 0 means the next commit appends a new line, and 2 means it overwrites the
    ''' row at Linea.
    ''' </summary>
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' dtCodigo is the navigable list of recipe codes, dtDescripcion holds the header of one
    ''' recipe, and detMateriaPrima is the in-memory line table that is shown and saved.
    ''' </summary>
    Dim dtCodigo, dtDescripcion, detMateriaPrima, dtDatos, dtMoneda As DataTable
    ''' <summary>
    ''' Scratch values for converting a material's cost from its own currency into the recipe's
    ''' currency.
    ''' </summary>
    Private costo, costoPromedio, cotiproducto, cotizacion, cantidad As Decimal
    ''' <summary>
    ''' Decimal places for cost amounts (line subtotal and total), set by DecimalMoneda from the
    ''' recipe currency.
    ''' </summary>
    Private Candecimales As Integer
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        MakeTable()
        ' MakeTable must run first, because Limpiar clears the rows of detMateriaPrima, which
        ' MakeTable creates.
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints so the gradient in OnPaintBackground picks up the new colour at once.
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString

    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradientBrush As Brush
        Try
            ' Fills the whole client area with a diagonal gradient between the two colour
            ' controls, which replaces the default background paint.
            gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)

        Catch
        Finally
            ' The brush is disposed in Finally, so it is released even if painting fails; any
            ' painting error is otherwise swallowed.
            If Not (gradientBrush Is Nothing) Then gradientBrush.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' The description column's width depends on the form width, so the grid style is
            ' rebuilt on each resize; errors here are ignored.
            MakeDataStyle()
        Catch ex As Exception

        End Try
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads the gradient colours from ElriVo.xml in the executable's folder: each "add" element
    ''' under configuration/Usuario whose key is MadreColor1 or MadreColor2 gives a colour name for
    ''' Color.FromName.
    ''' </summary>
    Private Sub Configuraciones()

        Dim executingAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim directoryPath As String = executingAssembly.Location

        Dim parentPath As String = directoryPath
        parentPath = System.IO.Path.GetDirectoryName(directoryPath)

        Dim confFile As New System.IO.FileInfo(parentPath & "\" & "ElriVo.xml")
        Dim configDoc As New System.Xml.XmlDocument
        ' XmlDocument.Load throws if the file is missing or malformed, and nothing here catches
        ' it, so a bad file stops the form from being built.
        configDoc.Load(confFile.FullName)
        Dim Item As Xml.XmlNode
        For Each Item In configDoc.Item("configuration").Item("Usuario")

            Select Case Item.Name
                Case "add"
                    Select Case Item.Attributes.GetNamedItem("key").Value
                        Case "MadreColor1"
                            TopLeftColor.Color = Color.FromName(Item.Attributes.GetNamedItem("value").Value.ToString)
                        Case "MadreColor2"
                            BottomRightColor.Color = Color.FromName(Item.Attributes.GetNamedItem("value").Value.ToString)
                    End Select
            End Select

        Next

    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Texto creates dtCodigo, dtDescripcion and dtDatos, so it must run before any load or
        ' navigation that uses those tables.
        Texto()
        DeshabilitarBotones()
        ' Opens the form on the recipe whose code the caller put in Textbox4.Tag before showing
        ' it.
        AsignarDataBindsBuscar(Textbox4.Tag)
    End Sub

    ''' <summary>
    ''' Saves the current gradient colours into the same XML entries that Configuraciones reads,
    ''' overwriting the file on every close.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing

        Dim executingAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim directoryPath As String = executingAssembly.Location

        Dim parentPath As String = directoryPath
        parentPath = System.IO.Path.GetDirectoryName(directoryPath)

        Dim confFile As New System.IO.FileInfo(parentPath & "\" & "ElriVo.xml")
        Dim configDoc As New System.Xml.XmlDocument
        configDoc.Load(confFile.FullName)
        Dim Item As Xml.XmlNode

        For Each Item In configDoc.Item("configuration").Item("Usuario")

            Select Case Item.Name
                Case "add"
                    Select Case Item.Attributes.GetNamedItem("key").Value
                        Case "MadreColor1"
                            Item.Attributes.GetNamedItem("value").Value = Color1
                        Case "MadreColor2"
                            Item.Attributes.GetNamedItem("value").Value = Color2
                    End Select
            End Select
        Next
        configDoc.Save(confFile.FullName)

    End Sub

#End Region
#Region "  Procedimientos  "
    ''' <summary>
    ''' Escape (ASCII 27) asks to cancel and then closes the form whatever the answer; it is wired
    ''' to the form's KeyPress in Texto.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Cancelar()
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets the header fields and the line table, clears the grid's style and source, and sets
    ''' entry mode back to append.
    ''' </summary>
    Public Sub Limpiar()
        textbox2.Text = ""
        Textbox4.Text = ""
        TextBox6.Text = ""
        Fecha1.Text = ""
        Fecha1.ResetText()
        TextBox9.Text = ""
        TextBox10.Text = ""

        detMateriaPrima.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        Label1.Text = "Datos del Producto"
        Label7.Text = ""
        cmdGrabar.Text = ""
        EstadoDetalle = 0
        FlatCheckBox1.Checked = False
        limpiarDetalle()

    End Sub
    ''' <summary>
    ''' Drops every header binding, so controls keep their current values but no longer follow a
    ''' data row.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        textbox2.DataBindings.Clear()
        Textbox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label7.DataBindings.Clear()
        FlatCheckBox1.DataBindings.Clear()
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
    ''' Clears only the line-entry fields and puts the plain "add" image in front of its hover twin.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
    End Sub
    ''' <summary>
    ''' Creates the lookup tables and sets label captions, fonts and decimal places at load time;
    ''' the quote and product-cost fields TxtMoneda2, 15, 18 and 19 hold values but stay hidden.
    ''' </summary>
    Private Sub Texto()


        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")

        Label2.Text = "Rendimiento"
        Label5.Text = "Producto*"
        Label3.Text = "Número"
        Label4.Text = "Fecha"
        Label6.Text = "Moneda*"
        Label9.Text = "Cotización"
        Label8.Text = "Materia Prima*"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"
        Label13.Text = "Sub Total"
        Label18.Text = "Total Costo"

        FlatCheckBox1.Text = "Activo"
        LinkLabel1.Text = "Imprimir Receta"
        LinkLabel2.Text = "Listado de Recetas"
        cmdGrabar.Text = "A C E P T A R"

        ' Quantity, unit cost and yield fields show 5 decimals, so small recipe quantities are not
        ' rounded away.
        TxtMoneda3.TxtMonedaDecimales = 5
        TxtMoneda4.TxtMonedaDecimales = 5
        TxtMoneda5.TxtMonedaDecimales = 5
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False

        Label3.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Textbox4.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Textbox4.ForeColor = Color.IndianRed
        Label18.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Label2.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        TxtMoneda5.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Label1.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        FlatCheckBox1.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        cmdGrabar.Font = New Font("Microsoft Sans Serif", 15.0!, FontStyle.Bold)

        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Locks editing: it disables save, hides the add and delete line buttons and enables the
    ''' activate link; elsewhere a disabled cmdGrabar means "not editing".
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdGrabar.Enabled = False
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
        LinkLabel3.Enabled = True

    End Sub

    ''' <summary>
    ''' Opens editing, the reverse of HabilitarBotones, and the grid click, grid scroll and '*'
    ''' search act only while cmdGrabar is enabled.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdGrabar.Enabled = True
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
        LinkLabel3.Enabled = False

    End Sub

    Private Sub Nuevo()

        Limpiar()
        ' Proposes the next number as the highest CODRECETA in PRODUCCIONRECETA plus one.
        Textbox4.Text = funcion.Maximo("CODRECETA", "PRODUCCIONRECETA") + 1
        Fecha1.Text = Now.ToShortDateString
        ' Primes the txtFocus command box, so its next focus clears the entry fields and moves to
        ' TextBox9.
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        FlatCheckBox1.Checked = False
        textbox2.Focus()
    End Sub

    Private Sub Modificar()
        If MsgBox("¿Desea modificar esta Receta?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Receta") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
        End If
    End Sub

    ''' <summary>
    ''' Validation runs in order and stops at the first failure: product, costing currency, both
    ''' quotes present and non-zero, at least one line, and no existing recipe with the same
    ''' components.
    ''' </summary>
    Private Sub Grabar()

        If textbox2.Text = "" Then
            Mensaje("Ingrese un Producto", WinPopup1)
            textbox2.Focus()
            Exit Sub
        End If
        ' TextBox6.Tag holds the currency code copied from the recipe header; 0 means the product
        ' has no costing currency.
        If TextBox6.Tag = 0 Then
            Mensaje("Producto no tiene definido una Moneda de Costo", WinPopup1)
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

        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If


        If detMateriaPrima.Rows.Count = 0 Then
            Mensaje("La Receta número " & Textbox4.Text & " no contiene líneas de Materia Prima", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        ' ControlRecetaDet returns False when another recipe already has these components, and
        ' that blocks the save.
        If Not sentFormula.ControlRecetaDet(Textbox4.Text.Trim, detMateriaPrima, EmpCodigo) Then
            Mensaje("Ya existe una receta con estos componentes", WinPopup1)
            Exit Sub
        End If

        ' Saves the header with the yield (TxtMoneda5), currency and both quotes, plus the whole
        ' detMateriaPrima table, in one call.
        If sentFormula.Insertar(Textbox4.Text, textbox2.Tag, Fecha1.FechaCadena, TxtMoneda5.TxtMonedaBase, 0, UsuCodigo, EmpCodigo, detMateriaPrima, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase) Then
            Mensaje("Registro grabado correctamente", WinPopup1)
            FlatCheckBox1.Checked = True
            ' Finds the stored code (CODRECETA) of the recipe just saved by its number, so
            ' ActivarDesactivarFormula below acts on that record.
            Textbox4.Tag = funcion.Descripcion_Tabla("CODRECETA", "PRODUCCIONRECETA", "NUMRECETA", Textbox4.Text, EmpCodigo)
        Else
            Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
            Exit Sub
        End If
        HabilitarBotones()
        ' Newly saved recipes are activated straight away, and then the dialog closes with OK for
        ' the caller.
        ActivarDesactivarFormula()

        DialogResult = Windows.Forms.DialogResult.OK
        Close()

    End Sub

    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Receta") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            ' Forcing a reload means VerificarDatos fetches the code list again and shows the
            ' record at the current position.
            CargarDatos = True
            VerificarDatos()

        End If
    End Sub

    Private Sub Eliminar()

        ' Val takes only the leading digits of a number such as "12/3", so only an empty or
        ' non-numeric number skips deletion.
        If Val(Textbox4.Text) = 0 Then Exit Sub

        If MsgBox("¿Desea eliminar esta Receta?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Recetas") = MsgBoxResult.Yes Then
            If sentFormula.Eliminar(Textbox4.Text, textbox2.Tag, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                Limpiar()
                ' Once a record is deleted the cached code list is out of date, so it is reloaded
                ' before showing another record.
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
                Exit Sub
            End If
        End If

    End Sub

    Public Sub Primero()
        VerificarDatos()
        ' The BindingContext position is clamped by the currency manager, so stepping past either
        ' end stays on the first or last record.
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

    Public Sub Buscar()
        ' Opens the shared search dialog over recipes joined to products for the current company;
        ' the chosen key comes back in campo_clave_tablas, and "0" means nothing was chosen.
        Buscar_Tabla("PRODUCCIONRECETA PF INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PF.CODPRODUCTO", "RTRIM(P.CODIGOBARRA) + ' - ' + RTRIM(P.DESPRODUCTO)", "PF.CODRECETA", "PF.NUMRECETA", "Buscar Receta", "PF.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), PF.FECHARECETA, 103)", "Fecha", "(CASE PF.ESTADO WHEN 0 THEN 'No' ELSE 'Si' END)", "Activo", "", "", "", "", "")
        If campo_clave_tablas <> "0" Then
            Textbox4.Tag = campo_clave_tablas

            AsignarDataBindsBuscar(Val(Textbox4.Tag))
            CargarDatos = True
        End If
    End Sub
    ''' <summary>
    ''' Reloads the code list only when CargarDatos is set, so navigation does not query the
    ''' database on every step.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentFormula.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the recipe at the current dtCodigo position: the code goes into Textbox4.Tag, then the
    ''' header table for that code is fetched and its fields are copied into the controls.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Bindings are added and then removed further down, which copies the current row's values
        ' into the controls once and leaves them unbound.
        Textbox4.DataBindings.Add(New Binding("Tag", dtCodigo, "CODRECETA"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentFormula.DsRecorrerDescripcion(Val(Textbox4.Tag))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRECETA"))
        textbox2.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        textbox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        ' Label2.Tag gets the product's unit code, and the caption then names that unit, for
        ' example "Rendimiento en kilos".
        Label2.Tag = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", Val(textbox2.Tag).ToString, EmpCodigo)
        Label2.Text = "Rendimiento en " & funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", Val(Label2.Tag), EmpCodigo).ToLower
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        ' Decimal places are set after TextBox6.Tag gets the currency and before the quote values
        ' are copied in.
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        FlatCheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        If FlatCheckBox1.Checked Then LinkLabel3.Text = "Desactivar" Else LinkLabel3.Text = "Activar"
        ' Removing the bindings here keeps the values just copied but stops later edits from
        ' writing back to dtDescripcion.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' TextoSQL is called with each field's own text, so the copied value is rewritten through
        ' the control's own handling.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Loads the recipe whose code is given, like AsignarDataBinds, but also renames it to an
    ''' unused number based on the product's recipe count.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentFormula.DsRecorrerDescripcion(parametro_busqueda)
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRECETA"))
        textbox2.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        textbox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        Dim Barras As String = ""
        Dim Numero_Recibo As String = 0
        Dim Numero_Barra As String
        Dim Numero_Completo As String
        ' Keeps the text before the last "/": "12/3" gives "12" and "7/1/2" gives "7/1"; with no
        ' slash the whole number is used.
        For i As Integer = 1 To Textbox4.Text.Trim.Length
            If Mid(Textbox4.Text.Trim, i, 1) = "/" Then
                Barras = Mid(Textbox4.Text.Trim, 1, i - 1)
            End If
        Next
        If Barras = "" Then Barras = Textbox4.Text.Trim

        ' Counts existing recipes for this product. If it has 2, the number starts as "12/2", and
        ' each time that number already exists the suffix goes up by one, for at most as many
        ' tries as the count.
        Numero_Barra = funcion.Descripcion_Tabla("COUNT(NUMRECETA)", "PRODUCCIONRECETA", "CODPRODUCTO", textbox2.Tag, EmpCodigo)
        Numero_Completo = Numero_Barra
        Textbox4.Text = Barras.Trim & "/" & Numero_Barra
        For i As Integer = 1 To Numero_Barra
            If funcion.Descripcion_Tabla("NUMRECETA", "PRODUCCIONRECETA", "NUMRECETA", Textbox4.Text, EmpCodigo) <> "0" Then
                ' Numero_Completo is a String, but adding 1 performs numeric addition, so "2"
                ' becomes 3.
                Numero_Completo += 1
                Textbox4.Text = Barras.Trim & "/" & Numero_Completo
            End If
        Next

        Label2.Tag = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", Val(textbox2.Tag).ToString, EmpCodigo)
        Label2.Text = "Rendimiento en " & funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", Val(Label2.Tag), EmpCodigo).ToLower
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        FlatCheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        If FlatCheckBox1.Checked Then LinkLabel3.Text = "Desactivar" Else LinkLabel3.Text = "Activar"
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Quote fields get 0 or CANDECIMALESIMPORTE decimals from the company setting. Cost fields get
    ''' 0 decimals when the recipe currency's DECIMALES is "0", and CANDECIMALESIMPORTE otherwise.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0

        Else
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE

        End If
        ' Needs TextBox6.Tag to already hold the recipe currency code, so callers set it first.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(TextBox6.Tag), Principal.EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = Principal.CANDECIMALESIMPORTE

        End If

        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales
    End Sub

    ''' <summary>
    ''' Fetches the sale quotes for the recipe currency on the recipe date; errors are swallowed,
    ''' and the Finally block warns when either quote came back as "0".
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim ds As New DataSet
            DecimalMoneda()
            ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            ' The binding paths take columns from the first row of the dataset's "Table", and the
            ' immediate Clear leaves only the copied values.
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2venta"))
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
    ''' Copies the quote of the material's currency (TextBox10.Tag) on the recipe date into
    ''' TxtMoneda15, which cost conversion uses as the multiplier.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        Dim ds As New DataSet()
        ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub
    ''' <summary>
    ''' Product quote, last-cost and average-cost fields use 5 decimals for the conversion.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        TxtMoneda15.TxtMonedaDecimales = 5
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda19.TxtMonedaDecimales = 5
    End Sub

#End Region
#Region " Controles  "


    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub
    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter moves on to the material code field; a key that maps to ASCII 0 is swallowed.
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Typing '*' (ASCII 42) opens the active-product search, but only while editing; either
        ' way the '*' itself is never inserted.
        If KeyAscii = 42 Then
            If cmdGrabar.Enabled Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                ' The search returns the key, code and description in shared fields, and 0 means
                ' the search was cancelled.
                If campo_clave_tablas <> 0 Then
                    TextBox9.Tag = campo_clave_tablas
                    TextBox9.Text = campo_numero_tablas
                    TextBox10.Text = campo_descripcion_tablas
                End If

            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter in the cost field writes "linea" into txtFocus and focuses it, which commits the
        ' line being entered.
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Arrow keys in the entry fields move focus to the field above or below, and some wrap around
    ''' to TextBox9.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                textbox2.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Resolves a typed material code to an active product, refuses codes already in the lines, and
    ''' fills in the description, currency and unit cost in the recipe currency. An empty code
    ''' clears the entry and moves to save.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then

            ' The extra text is appended to the company code, so the lookup also requires
            ' PRODUCTOACTIVO = 1.
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If Val(TextBox9.Tag) <> 0 Then
                For i As Integer = 1 To detMateriaPrima.Rows.Count
                    ' While editing line Linea, that line is skipped so a material can keep its
                    ' own code; in append mode every line is checked.
                    If EstadoDetalle = 2 And Not i = Linea Then
                        If detMateriaPrima.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    ElseIf EstadoDetalle = 0 Then
                        If detMateriaPrima.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                Next


                ' ProductoDatos returns the material's description, currency, last cost and
                ' average cost, and only its first row is read.
                dtDatos = sentFormula.ProductoDatos(TextBox9.Tag)
                TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
                DecimalCotizacionProducto()
                TxtMoneda15.Text = ""
                CotizacionMonedaProducto()
                TxtMoneda18.Text = CType(dtDatos.Rows(0).Item("ULTIMOCOSTO"), Decimal)
                TxtMoneda19.Text = CType(dtDatos.Rows(0).Item("COSTOPP"), Decimal)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                ' Cost is converted only when the material's currency differs from the recipe's.
                ' Otherwise the average cost is used as it is.
                If TextBox10.Tag <> TextBox6.Tag Then
                    ' Stops when the material quote is missing or the recipe quote is missing or
                    ' zero, so the division below never divides by zero.
                    If Not IsNumeric(TxtMoneda15.Text) OrElse Not IsNumeric(TxtMoneda1.Text) OrElse CType(TxtMoneda1.Text, Decimal) = 0 Then
                        Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                    costo = CType(TxtMoneda18.Text, Decimal)
                    costoPromedio = CType(TxtMoneda19.Text, Decimal)
                    cotiproducto = CType(TxtMoneda15.Text, Decimal)
                    cotizacion = CType(TxtMoneda1.Text, Decimal)
                    ' Converted cost = average cost × material quote ÷ recipe quote, for example
                    ' 2.5 × 4 ÷ 1 = 10. It is not rounded here, and the last-cost field is set to
                    ' the same value.
                    TxtMoneda4.TextoSQL(((costoPromedio * cotiproducto) / cotizacion).ToString)
                    TxtMoneda19.TextoSQL(((costoPromedio * cotiproducto) / cotizacion).ToString)
                    TxtMoneda18.TextoSQL(CType(TxtMoneda4.Text, Decimal).ToString)
                Else
                    TxtMoneda4.TextoSQL(CType(TxtMoneda19.Text, Decimal).ToString)
                End If
            Else
                Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
            cmdGrabar.Focus()
        End If
    End Sub

    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Dim s As String
        s = Fecha1.Mensaje
        Mensaje(s, WinPopup1)
    End Sub
    ''' <summary>
    ''' Subtotal = quantity × unit cost, rounded to Candecimales; for example 2 × 3.14159 with 2
    ''' decimals gives 6.28. Nothing happens while either field is empty.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated


        If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub

        Dim a As Decimal = CType(TxtMoneda3.Text, Decimal)
        Dim b As Decimal = CType(TxtMoneda4.Text, Decimal)

        TxtMoneda6.TextoSQL(Math.Round((a * b), Candecimales).ToString)

    End Sub

    ''' <summary>
    ''' Rebuilds detMateriaPrima from the stored detail of the recipe in Textbox4.Tag. Each row goes
    ''' through the entry fields, is converted like a typed line, and is appended by MakeDataSet.
    ''' </summary>
    Public Sub CargarDetalle()

        detMateriaPrima.Rows.Clear()
        Dim dtDetalle As DataTable
        ' Val turns a missing tag into 0, so no recipe loaded means an empty detail.
        dtDetalle = sentFormula.DsRecorrerDetalle(Val(Textbox4.Tag))
        limpiarDetalle()

        Try
            For i As Integer = 0 To dtDetalle.Rows.Count - 1
                TextBox9.Tag = dtDetalle.Rows(i).Item("CODPRODUCTO")
                TextBox9.Text = dtDetalle.Rows(i).Item("CODIGOBARRA")
                TextBox10.Text = dtDetalle.Rows(i).Item("DESPRODUCTO")
                TextBox10.Tag = dtDetalle.Rows(i).Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                TxtMoneda3.Text = CType(dtDetalle.Rows(i).Item("CANTIDAD"), Decimal)
                TxtMoneda18.Text = CType(dtDetalle.Rows(i).Item("COSTOULTIMO"), Decimal)
                TxtMoneda19.Text = CType(dtDetalle.Rows(i).Item("COSTOPROMEDIO"), Decimal)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)

                If TextBox10.Tag <> TextBox6.Tag Then
                    costo = CType(TxtMoneda18.Text, Decimal)
                    costoPromedio = CType(TxtMoneda19.Text, Decimal)
                    cotiproducto = CType(TxtMoneda15.Text, Decimal)
                    cotizacion = CType(TxtMoneda1.Text, Decimal)
                    ' Same conversion as TextBox9_Validated, but rounded to Candecimales, and it
                    ' uses the quote currently in TxtMoneda1.
                    TxtMoneda4.TextoSQL(Math.Round(((costoPromedio * cotiproducto) / cotizacion), Candecimales).ToString)
                    TxtMoneda19.TextoSQL(Math.Round(((costoPromedio * cotiproducto) / cotizacion), Candecimales).ToString)
                    TxtMoneda18.TextoSQL(CType(TxtMoneda4.Text, Decimal).ToString)
                Else
                    TxtMoneda4.TextoSQL(CType(TxtMoneda19.Text, Decimal).ToString)
                End If
                ' The subtotal is recomputed from the stored quantity and the converted cost, not
                ' read from the database.
                TxtMoneda6.Text = Math.Round(((CType(dtDetalle.Rows(i).Item("CANTIDAD"), Decimal) * CType(TxtMoneda4.Text, Decimal))), Candecimales).ToString
                TxtMoneda3.TextoSQL(CType(TxtMoneda3.Text, Decimal).ToString)
                TxtMoneda19.TextoSQL(CType(TxtMoneda19.Text, Decimal).ToString)
                TxtMoneda6.TextoSQL(CType(TxtMoneda6.Text, Decimal).ToString)
                ' MakeDataSet appends the row because entry mode is 0 at this point, and it also
                ' refreshes the totals.
                MakeDataSet()
                limpiarDetalle()
            Next

        Finally

            ' Runs in Finally, so the grid is restyled and rebound even if loading a row fails
            ' partway.
            MakeDataStyle()
            dgDetalle.DataSource = detMateriaPrima


            If detMateriaPrima.Rows.Count <> 0 Then
                ' Selects the last line; with no lines the grid is emptied instead, since a style
                ' with no rows is not kept.
                Dim Fila As New DataGridCell(detMateriaPrima.Rows.Count - 1, 0)
                dgDetalle.CurrentCell = Fila
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If


        End Try


    End Sub

    ''' <summary>
    ''' Defines the line table. "Lin" is the 1-based position that Linea refers to, and quantity and
    ''' cost values are kept as text in the form's own formatting.
    ''' </summary>
    Private Sub MakeTable()

        Dim nlin As DataColumn
        Dim ncodigo As DataColumn
        Dim nproducto As DataColumn
        Dim ndescripcion As DataColumn
        Dim ncodmedida As DataColumn
        Dim nmedida As DataColumn
        Dim ncantidad As DataColumn
        Dim neliminado As DataColumn
        Dim nultimocosto As DataColumn
        Dim ncostopromedio As DataColumn
        Dim ncosto As DataColumn
        Dim ntotal As DataColumn


        ' The table name must equal the MappingName in MakeDataStyle, or the grid ignores the
        ' custom column style.
        detMateriaPrima = New DataTable("detMateriaPrima")

        nlin = New DataColumn("Lin", GetType(Long))
        ncodigo = New DataColumn("Codigo", GetType(String))
        nproducto = New DataColumn("CodProducto", GetType(Long))
        ndescripcion = New DataColumn("Descripcion", GetType(String))
        ncodmedida = New DataColumn("CodMedida", GetType(String))
        nmedida = New DataColumn("Medida", GetType(String))
        ncantidad = New DataColumn("Cantidad", GetType(String))
        neliminado = New DataColumn("Eliminado", GetType(Short))
        nultimocosto = New DataColumn("UltimoCosto", GetType(String))
        ncostopromedio = New DataColumn("Costopromedio", GetType(String))
        ncosto = New DataColumn("Costo", GetType(String))
        ntotal = New DataColumn("Total", GetType(String))


        detMateriaPrima.Columns.Add(nlin)
        detMateriaPrima.Columns.Add(ncodigo)
        detMateriaPrima.Columns.Add(ndescripcion)
        detMateriaPrima.Columns.Add(ncodmedida)
        detMateriaPrima.Columns.Add(nmedida)
        detMateriaPrima.Columns.Add(ncantidad)
        detMateriaPrima.Columns.Add(neliminado)
        detMateriaPrima.Columns.Add(nproducto)
        detMateriaPrima.Columns.Add(ncostopromedio)
        detMateriaPrima.Columns.Add(nultimocosto)
        detMateriaPrima.Columns.Add(ncosto)
        detMateriaPrima.Columns.Add(ntotal)


    End Sub
    ''' <summary>
    ''' Commits the entry fields into detMateriaPrima: in mode 2 it overwrites row Linea and returns
    ''' to append mode, otherwise it adds a row numbered count + 1. Totals are recomputed
    ''' afterwards.
    ''' </summary>
    Private Sub MakeDataSet()

        If EstadoDetalle = 2 Then
            detMateriaPrima.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detMateriaPrima.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text

            ' The unit is looked up from the product each time, so both the code and the name of
            ' the unit are stored with the line.
            Dim codigo_medida As Long = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox9.Tag), EmpCodigo)
            detMateriaPrima.Rows(Linea - 1).Item("CodMedida") = codigo_medida
            detMateriaPrima.Rows(Linea - 1).Item("Medida") = funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", codigo_medida, EmpCodigo)
            detMateriaPrima.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detMateriaPrima.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detMateriaPrima.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda19.Text
            detMateriaPrima.Rows(Linea - 1).Item("Costo") = TxtMoneda4.Text
            detMateriaPrima.Rows(Linea - 1).Item("Total") = TxtMoneda6.Text
            detMateriaPrima.Rows(Linea - 1).Item("Eliminado") = 0
            detMateriaPrima.Rows(Linea - 1).Item("CodProducto") = TextBox9.Tag

            Linea = 0
            EstadoDetalle = 0
        Else
            Dim item As Integer
            Dim fila As DataRow

            ' Lin matches the row's position only because EliminarDetalle renumbers the lines
            ' after each delete.
            item = detMateriaPrima.Rows.Count + 1
            fila = detMateriaPrima.NewRow

            fila("Lin") = item

            detMateriaPrima.Rows.Add(fila)

            detMateriaPrima.Rows(item - 1).Item("Codigo") = TextBox9.Text
            detMateriaPrima.Rows(item - 1).Item("Descripcion") = TextBox10.Text

            Dim codigo_medida As Long = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox9.Tag), EmpCodigo)
            detMateriaPrima.Rows(item - 1).Item("CodMedida") = codigo_medida
            detMateriaPrima.Rows(item - 1).Item("Medida") = funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", codigo_medida, EmpCodigo)
            detMateriaPrima.Rows(item - 1).Item("Cantidad") = TxtMoneda3.Text
            detMateriaPrima.Rows(item - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detMateriaPrima.Rows(item - 1).Item("Costopromedio") = TxtMoneda19.Text
            detMateriaPrima.Rows(item - 1).Item("Costo") = TxtMoneda4.Text
            detMateriaPrima.Rows(item - 1).Item("Total") = TxtMoneda6.Text
            detMateriaPrima.Rows(item - 1).Item("Eliminado") = 0
            detMateriaPrima.Rows(item - 1).Item("CodProducto") = TextBox9.Tag
        End If

        MakeTotales()
    End Sub
    ''' <summary>
    ''' Builds the grid style for the seven visible columns, sets the grid read-only and replaces
    ''' any earlier style.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim TableStyle As New DataGridTableStyle
        Dim ObjTextBox As DataGridTextBoxColumn

        TableStyle.MappingName = "detMateriaPrima"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False

        ObjTextBox = New DataGridTextBoxColumn
        With ObjTextBox
            .MappingName = "Lin"
            .HeaderText = "Nº"
            .Width = 50
        End With
        TableStyle.GridColumnStyles.Add(ObjTextBox)

        ObjTextBox = New DataGridTextBoxColumn
        With ObjTextBox
            .MappingName = "Codigo"
            .HeaderText = "Producto"
            .Width = 150
        End With
        TableStyle.GridColumnStyles.Add(ObjTextBox)

        ObjTextBox = New DataGridTextBoxColumn
        With ObjTextBox
            .MappingName = "Descripcion"
            .HeaderText = ""
            ' The six fixed columns take 600 pixels and another 120 are left free, so on a
            ' 1000-pixel form the description is 280 wide.
            .Width = Me.Width - 720
        End With
        TableStyle.GridColumnStyles.Add(ObjTextBox)

        ObjTextBox = New DataGridTextBoxColumn
        With ObjTextBox
            .MappingName = "Medida"
            .HeaderText = "Unidad"
            .Width = 100
        End With
        TableStyle.GridColumnStyles.Add(ObjTextBox)

        ObjTextBox = New DataGridTextBoxColumn
        With ObjTextBox
            .MappingName = "Cantidad"
            .HeaderText = "Cantidad"
            .Width = 100
            .Alignment = HorizontalAlignment.Right
        End With
        TableStyle.GridColumnStyles.Add(ObjTextBox)

        ObjTextBox = New DataGridTextBoxColumn
        With ObjTextBox
            .MappingName = "Costo"
            .HeaderText = "Costo"
            .Width = 100
            .Alignment = HorizontalAlignment.Right
        End With
        TableStyle.GridColumnStyles.Add(ObjTextBox)

        ObjTextBox = New DataGridTextBoxColumn
        With ObjTextBox
            .MappingName = "Total"
            .HeaderText = "Sub Total"
            .Width = 100
            .Alignment = HorizontalAlignment.Right
        End With
        TableStyle.GridColumnStyles.Add(ObjTextBox)

        TableStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyle)
    End Sub
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Loads line Linea into the entry fields and switches to overwrite mode, so the next commit
    ''' replaces that line instead of adding one.
    ''' </summary>
    Private Sub CargarLinea()

        TextBox9.Text = detMateriaPrima.Rows(Linea - 1).Item("Codigo")
        TextBox9.Tag = detMateriaPrima.Rows(Linea - 1).Item("CodProducto")
        TextBox10.Text = detMateriaPrima.Rows(Linea - 1).Item("Descripcion")
        TxtMoneda3.TextoSQL(CType(detMateriaPrima.Rows(Linea - 1).Item("Cantidad"), Decimal).ToString)
        TxtMoneda4.TextoSQL(CType(detMateriaPrima.Rows(Linea - 1).Item("Costo"), Decimal).ToString)
        TxtMoneda18.TextoSQL(CType(detMateriaPrima.Rows(Linea - 1).Item("UltimoCosto"), Decimal).ToString)
        TxtMoneda19.TextoSQL(CType(detMateriaPrima.Rows(Linea - 1).Item("CostoPromedio"), Decimal).ToString)
        TxtMoneda6.TextoSQL(CType(detMateriaPrima.Rows(Linea - 1).Item("Total"), Decimal).ToString)


        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Validates and commits the entry fields as a line. A code and a non-zero numeric quantity are
    ''' required, and the material must not already be in another line.
    ''' </summary>
    Public Sub agregarDetalle()

        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If


        If Not IsNumeric(TxtMoneda3.Text) Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            ' "nolimpia" tells txtFocus_GotFocus to keep the entered values and leave focus on the
            ' quantity field.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If CType(TxtMoneda3.Text, Decimal) = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        For j As Long = 1 To detMateriaPrima.Rows.Count
            If EstadoDetalle = 2 And Not j = Linea Then
                If detMateriaPrima.Rows(j - 1).Item("codigo") = TextBox9.Text Then
                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
            ElseIf EstadoDetalle = 0 Then
                If detMateriaPrima.Rows(j - 1).Item("codigo") = TextBox9.Text Then
                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If

        Next

        ' The style is rebuilt after the commit, so a grid that was emptied earlier gets its
        ' columns back.
        MakeDataSet()
        MakeDataStyle()

        limpiarDetalle()

        If detMateriaPrima.Rows.Count <= 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            dgDetalle.DataSource = detMateriaPrima
            Dim Fila As New DataGridCell(detMateriaPrima.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = Fila
        End If


    End Sub

    ''' <summary>
    ''' Deletes line Linea after confirmation, then renumbers "Lin" from 1. Rows added in memory and
    ''' never accepted are removed outright by Delete, so the loop sees only the remaining rows.
    ''' </summary>
    Private Sub EliminarDetalle()

        If Linea <> 0 Then

            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Receta") = MsgBoxResult.Yes Then
                Dim DsEliminar As New DataSet()
                Dim registro As Integer
                registro = Linea - 1
                ' Linea is cleared before the delete, so a failed delete still leaves no line
                ' selected.
                Linea = 0
                Try
                    detMateriaPrima.Rows(registro).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                For registro = 0 To detMateriaPrima.Rows.Count - 1
                    detMateriaPrima.Rows(registro).Item("Lin") = registro + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
            Else
                ' If the user declines, the row is unselected, but Linea keeps its value.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
        End If

        If detMateriaPrima.Rows.Count <> 0 Then
            dgDetalle.DataSource = detMateriaPrima
            Dim Fila As New DataGridCell(detMateriaPrima.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = Fila
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()

    End Sub
    ''' <summary>
    ''' While editing, a click on a grid row reads its "Lin" value into Linea and loads that line
    ''' for editing; any exception from the hit test or lookup is ignored.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp

        If Not cmdGrabar.Enabled Then Exit Sub

        Try
            Dim hti As DataGrid.HitTestInfo
            Dim dg As DataGrid = CType(sender, DataGrid)
            hti = dg.HitTest(e.X, e.Y)
            Linea = CType(dgDetalle.Item(hti.Row, 0), Integer)
            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch

        Finally

        End Try

    End Sub
    ''' <summary>
    ''' While editing, scrolling the grid returns focus to the material code field.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll

        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            Exit Sub

        End If
    End Sub
    ''' <summary>
    ''' Yield sums only the quantities of products with ACTUALIZARSTOCK = 1, while total cost sums
    ''' every subtotal. For example, A (qty 2, tracked, 20) plus B (qty 0.5, untracked, 5) gives
    ''' yield 2 and total 25.
    ''' </summary>
    Private Sub MakeTotales()
        Dim total1 As Decimal
        Dim total2 As Decimal
        Dim valor As Decimal

        For registro As Integer = 1 To detMateriaPrima.Rows.Count
            If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", detMateriaPrima.Rows(registro - 1).Item("CODPRODUCTO"), EmpCodigo) = 1 Then
                valor = CType(detMateriaPrima.Rows(registro - 1).Item("Cantidad"), Decimal)
                total1 += valor
            End If
            valor = CType(detMateriaPrima.Rows(registro - 1).Item("Total"), Decimal)
            total2 += valor
        Next

        TxtMoneda5.Text = total1.ToString
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda12.Text = total2.ToString
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub
    ''' <summary>
    ''' Runs the command stored in txtFocus.Text. "linea" commits the line, and
    ''' "agregarNuevoDetalle()" clears the entry fields. "nolimpia" only moves focus to the material
    ''' code.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus

        If txtFocus.Text = "linea" Then
            ' The text is set before the commit, so it stays "agregarNuevoDetalle()" on success
            ' and the next block clears the fields. agregarDetalle replaces it with "nolimpia"
            ' when the quantity is bad.
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If

        If txtFocus.Text = "nolimpia" Then TextBox9.Focus()

    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Imprimir()
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        infFormula()
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        ActivarDesactivarFormula()
    End Sub

    ''' <summary>
    ''' Opens the single-recipe report for the current code and cost decimals in a maximized viewer
    ''' window that is not modal.
    ''' </summary>
    Private Sub Imprimir()

        Ver = New VerInformes
        Reporte = New Reportes.impFormula
        Reporte.SetDataSource(informe.ImpReceta(Val(Textbox4.Tag), Candecimales, 1))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = Reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Opens the list of all recipes in the same viewer, using the current cost decimals.
    ''' </summary>
    Private Sub infFormula()

        Ver = New VerInformes
        Reporte = New Reportes.infReceta
        Reporte.SetDataSource(informe.InfRecetas(Candecimales, 1))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = Reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Asks the data layer to activate the recipe in Textbox4.Tag; on success the box is checked,
    ''' and the link caption always follows the box's state.
    ''' </summary>
    Private Sub ActivarDesactivarFormula()
        If sentFormula.Activar(Val(Textbox4.Tag), UsuCodigo, EmpCodigo) Then
            Mensaje("Receta activada", WinPopup1)
            FlatCheckBox1.Checked = True
        End If
        If FlatCheckBox1.Checked Then LinkLabel3.Text = "Desactivar" Else LinkLabel3.Text = "Activar"
    End Sub

#End Region

End Class
End Namespace
