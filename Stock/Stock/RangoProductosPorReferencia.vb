' Runs a stock-by-reference report form: the user gives a range of product references
' (CODIGOORIGINAL), a stock filter, a branch and up to three sort criteria. On Mostrar,
' Validaciones checks the range, ArmarCondicion rebuilds the filter fragments in the condiciones
' and condicionExistencia fields, and ArmarOrden appends an ORDER BY clause to condiciones before
' ExistenciaporReferencia runs. Loading styles the direct child controls, resets every criterion,
' sets captions and then reads window state and gradient colours from ElriVo.xml next to the
' assembly. Closing writes those same keys back to that file.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Xml
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports Funcion

Namespace stock
Partial Public Class RangoProductosPorReferencia
    Dim SentInformes As New SentInformes.Informes
    Dim sentsucursal As New SentSucursal.Sucursal
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL WHERE fragment whose clauses each start with AND. ArmarCondicion resets and fills it,
    ''' then ArmarOrden appends the ORDER BY clause to the same string, so the two must run in that
    ''' order.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionExistencia As String
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    Dim moneda_informe As Long = 0
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Refresh repaints the background at once so the new gradient shows as soon as either colour
    ''' picker changes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Refresh()
        ' Colour names are kept here and written to the settings file on close. Configuraciones
        ' reads them back as a colour name or, for unnamed colours, as ARGB hex.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. Any error while creating the brush or filling is
    ''' swallowed by the empty Catch, so painting never raises.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim gb As Brush
        Try
            gb = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gb, ClientRectangle)
        Catch
        Finally
            ' gb is still Nothing here when the brush constructor threw, so only a brush that was
            ' created gets disposed.
            If gb IsNot Nothing Then
                gb.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so every resize must repaint or the old gradient
    ''' would be stretched or cut off.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize

        Refresh()
    End Sub

    ''' <summary>
    ''' Walks the add elements under configuration/Usuario in ElriVo.xml and applies the three keys
    ''' it recognises. A MovimientoCompras value of "1" maximises the form and any other value gives
    ''' Normal. The colour values go through Funcion.AColor. Keys that are absent leave the designer
    ''' values unchanged.
    ''' </summary>
    Sub Configuraciones()
        Dim asm As Reflection.Assembly

        asm = System.Reflection.Assembly.GetExecutingAssembly()

        Dim Path As String = asm.Location

        Dim Directorio As String

        Directorio = Path
        Directorio = System.IO.Path.GetDirectoryName(Path)

        ' The settings file always sits in the same folder as the running assembly, not in the
        ' working directory.
        Dim systemInfo As FileInfo = New FileInfo(Directorio & "\ElriVo.xml")

        Dim configDoc As XmlDocument = New XmlDocument
        configDoc.Load(systemInfo.FullName)

        Dim aNode As XmlNode

        For Each aNode In configDoc("configuration")("Usuario")
            If aNode.Name = "add" Then
                If aNode.Attributes.GetNamedItem("key").Value = "MovimientoCompras" Then
                    If aNode.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If aNode.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(aNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If aNode.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(aNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Updates only add elements that already exist under configuration/Usuario and then saves the
    ''' whole document. A key missing from the file is therefore never created, and its setting is
    ''' not kept between sessions.
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim asm As Reflection.Assembly

        asm = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Path As String = asm.Location
        Dim Directorio As String

        Directorio = Path
        Directorio = System.IO.Path.GetDirectoryName(Path)

        Dim systemInfo As FileInfo = New FileInfo(Directorio & "\ElriVo.xml")

        Dim configDoc As XmlDocument = New XmlDocument
        configDoc.Load(systemInfo.FullName)

        Dim aNode As XmlNode

        For Each aNode In configDoc("configuration")("Usuario")
            If aNode.Name = "add" Then
                If aNode.Attributes.GetNamedItem("key").Value = "MovimientoCompras" Then
                    ' Stores "1" for Maximized and "0" for Normal or Minimized, matching what
                    ' Configuraciones reads back.
                    If Me.WindowState = FormWindowState.Maximized Then
                        aNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        aNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If aNode.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor1" Then
                    aNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If aNode.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor2" Then
                    aNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        configDoc.Save(systemInfo.FullName)
    End Sub

    ''' <summary>
    ''' Handles only the direct children of elControl, because there is no recursion into
    ''' containers. Each child gets Salir on KeyPress so Escape closes the form from it. Fonts and
    ''' colours are chosen by exact runtime class name, so a control whose class has another name
    ''' matches no branch and keeps its designer style. Font sizes are the TAMANO values plus 0.25
    ''' points.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Funcion As New Funcion.Funcion
        Dim tam1, tam2, tam3, tam4 As Single
        tam1 = TAMANO1 + 0.25
        tam2 = TAMANO2 + 0.25
        tam3 = TAMANO3 + 0.25
        tam4 = TAMANO4 + 0.25

        For Each ctrl As Control In elControl.Controls
            AddHandler ctrl.KeyPress, AddressOf Salir

            If ctrl.GetType.Name = "TextBox" Or ctrl.GetType.Name = "RadioButton" Or ctrl.GetType.Name = "TxtConta" Or ctrl.GetType.Name = "ComboBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctrl.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR1), Funcion.ColorGreen(CONCOLOR1), Funcion.ColorBlue(CONCOLOR1))
            End If
            If ctrl.GetType.Name = "Label" Or ctrl.GetType.Name = "GroupBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctrl.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR2), Funcion.ColorGreen(CONCOLOR2), Funcion.ColorBlue(CONCOLOR2))
            End If
            If ctrl.GetType.Name = "CheckBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctrl.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR4), Funcion.ColorGreen(CONCOLOR4), Funcion.ColorBlue(CONCOLOR4))
            End If
            If ctrl.GetType.Name = "Button" Then
                ctrl.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctrl.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR3), Funcion.ColorGreen(CONCOLOR3), Funcion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' 27 is the Escape character.
        If KeyAscii = 27 Then
            Close()
        End If
    End Sub
    Sub Mensaje(ByVal mensaje_desplegar As String)

        ' The string "0" means no message, so callers can pass it to show nothing.
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            ' With auto-show and auto-hide set, the popup appears and then fades out by itself at
            ' the given speed.
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    Public Sub Limpiar()

        TextBox3.Text = ""
        TextBox4.Text = ""
        CheckBox4.Checked = True
        CheckBox5.Checked = True
        CheckBox6.Checked = True

        ' The cargar routines only add items, so the lists are cleared first; without this each
        ' Limpiar would duplicate the four entries.
        ComboBox1.Items.Clear()
        FlatComboBox1.Items.Clear()
        ComboBox3.Items.Clear()

        cargarcombobox1()
        cargarFlatComboBox1()
        cargarcombobox3()
        ComboBox1.SelectedIndex = -1
        FlatComboBox1.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        ComboBox1.Enabled = True
        FlatComboBox1.Enabled = True
        ComboBox3.Enabled = True

        Label10.Text = ""
        Label11.Text = ""

        cargarcombobox2()

        SubCargarSucursal()

        Campo_clave_tablas = 0

        TextBox3.Focus()

    End Sub

    ''' <summary>
    ''' Binds ComboHS to the company's branches plus one extra row with code "0" that stands for all
    ''' branches. Example: with 3 branches Rows.Count is 3, fila_ becomes 4, and the added row sits
    ''' at index 3 = fila_ - 1.
    ''' </summary>
    Sub SubCargarSucursal()

        Dim sucursal As New SentSucursal.Sucursal
        Dim ds As DataSet
        Dim fila As DataRow
        Dim fila_ As Integer

        ds = sentsucursal.ComBoSucursal(EmpCodigo)

        fila_ = ds.Tables("Table").Rows.Count + 1

        fila = ds.Tables("Table").NewRow()

        ds.Tables("Table").Rows.Add(fila)

        ds.Tables("Table").Rows(fila_ - 1)("DESSUCURSAL") = "-- TODOS --"
        ds.Tables("Table").Rows(fila_ - 1)("CODSUCURSAL") = "0"

        ComboHS.DataSource = ds
        ComboHS.DisplayMember = "Table.DESSUCURSAL"
        ComboHS.ValueMember = "Table.CODSUCURSAL"
        ' The extra row is last, so selecting the last item makes "all branches" the default;
        ' ArmarCondicion treats a SelectedValue of 0 as that choice.
        ComboHS.SelectedIndex = ComboHS.Items.Count - 1

    End Sub

    ''' <summary>
    ''' With Sorted on, the list shows CODIGOBARRA, COLOR, DESCRIPCION, TALLE, and ArmarOrden maps
    ''' each label to its column name.
    ''' </summary>
    Private Sub cargarcombobox1()
        ComboBox1.Items.Add("CODIGOBARRA")
        ComboBox1.Items.Add("DESCRIPCION")
        ComboBox1.Items.Add("COLOR")
        ComboBox1.Items.Add("TALLE")
        ComboBox1.Sorted = True
    End Sub
    Private Sub cargarFlatComboBox1()
        FlatComboBox1.Items.Add("CODIGOBARRA")
        FlatComboBox1.Items.Add("DESCRIPCION")
        FlatComboBox1.Items.Add("COLOR")
        FlatComboBox1.Items.Add("TALLE")
        FlatComboBox1.Sorted = True
    End Sub

    Private Sub cargarcombobox3()
        ComboBox3.Items.Add("CODIGOBARRA")
        ComboBox3.Items.Add("DESCRIPCION")
        ComboBox3.Items.Add("COLOR")
        ComboBox3.Items.Add("TALLE")
        ComboBox3.Sorted = True
    End Sub


    Sub texto()

        Label2.Text = "Desde Referencia"
        Label9.Text = "Hasta Referencia"
        Label14.Text = "Criterio 1"
        Label15.Text = "Criterio 2"
        Label16.Text = "Criterio 3"


        CheckBox4.Text = "Asc"
        CheckBox5.Text = "Asc"
        CheckBox6.Text = "Asc"

        cmdLimpiar1.Text = Chr(34)
        cmdLimpiar2.Text = Chr(34)
        cmdLimpiar3.Text = Chr(34)

        ' The ampersand makes Alt+M an accelerator for the button; Alt+L does the same for Limpiar
        ' below.
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub

    ''' <summary>
    ''' AsignarEventos runs first so styling covers the controls before they are filled.
    ''' Configuraciones runs last so window state and colours from the settings file override the
    ''' designer values.
    ''' </summary>
    Private Sub FichaArticulo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Limpiar()

        texto()

        Call Configuraciones()

        TextBox3.Focus()

    End Sub

    ''' <summary>
    ''' Passes the table and column names through the shared search variables to a modal
    ''' BuscarCodigo. Campo_clave_tablas is cleared first, so after the call it is 0 on cancel and
    ''' the chosen key on OK.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, _
                   ByVal nombre_campo_descripcion As String, _
                   ByVal nombre_campo_codigo As String, _
                   ByVal nombre_campo_numcodigo As String, _
                   Optional ByVal ordenbusqueda As Long = 0)
        ' **************************************************************************************************
        ' Buscar Pagos
        ' **************************************************************************************************
        Dim buscarCodigo As New BuscarCodigo
        ' Limpiamos las variables para
        ' las busquedas
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        buscarCodigo.Text = nombre_tabla
        buscarCodigo.ShowDialog()
        If buscarCodigo.DialogResult = DialogResult.OK Then
            ' Llamamos al parametro de retorno
            Dim res As parametros = buscarCodigo.ResultadoBusqueda
            Campo_clave_tablas = res.CodBuscar
        End If
        buscarCodigo.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves to the Hasta box. A '*' (42) opens the product lookup and, if a product is
    ''' picked, puts its key in Tag and Campo_numero_tablas in the text.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = Windows.Forms.Keys.Enter Then
            TextBox4.Focus()
        End If

        If KeyAscii = 42 Then
            Dim dsIdruben As New DataSet
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOORIGINAL", "Productos", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
            End If
            ' Setting KeyAscii to 0 marks the key as handled below, so the '*' itself is never
            ' typed into the box.
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same handling as the Desde box, except that Enter moves focus on to the Mostrar button.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = Windows.Forms.Keys.Enter Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Dim dsIdruben As New DataSet
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOORIGINAL", "Productos", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
        Exit Sub
    End Sub

    ''' <summary>
    ''' ArmarCondicion must come before ArmarOrden because it resets condiciones to an empty string,
    ''' which would wipe out an ORDER BY appended earlier.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = False Then
            Exit Sub
        End If
        Call ArmarCondicion()
        Call ArmarOrden()

        Call ExistenciaporReferencia()

    End Sub


    Private Sub cargarcombobox2()
        ComboBox2.Items.Clear()

        ComboBox2.Items.Add("TODOS")
        ComboBox2.Items.Add("POSITIVOS")
        ComboBox2.Items.Add("NEGATIVOS")
        ComboBox2.Items.Add("CERO")
        ComboBox2.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Builds a text range on CODIGOORIGINAL with quotes doubled: both bounds give BETWEEN, only
    ''' Desde gives &gt;=, only Hasta gives &lt;=, and none adds no clause. Example: Desde "A100"
    ''' and Hasta "B" give AND P.CODIGOORIGINAL BETWEEN 'A100' AND 'B'.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        condicionExistencia = ""

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOORIGINAL BETWEEN '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND P.CODIGOORIGINAL >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
        End If

        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOORIGINAL <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If

        ' Stock is the sum of PRODUCTOSUCURSAL.CANTIDAD for the product. It covers all branches
        ' when ComboHS is 0 and only the selected branch otherwise, and ISNULL counts a product
        ' with no rows as 0.
        Select Case ComboBox2.Text
            Case "POSITIVOS"
                If ComboHS.SelectedValue = 0 Then
                    condicionExistencia = condicionExistencia & " AND ISNULL((SELECT SUM(PS.CANTIDAD) FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO ), 0) > 0 "
                Else
                    condicionExistencia = condicionExistencia & " AND ISNULL((SELECT SUM(PS.CANTIDAD) FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = " & ComboHS.SelectedValue & "), 0) > 0 "
                End If
            Case "NEGATIVOS"
                If ComboHS.SelectedValue = 0 Then
                    condicionExistencia = condicionExistencia & " AND ISNULL((SELECT SUM(PS.CANTIDAD) FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO ), 0) < 0 "
                Else
                    condicionExistencia = condicionExistencia & " AND ISNULL((SELECT SUM(PS.CANTIDAD) FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = " & ComboHS.SelectedValue & " ), 0) < 0 "
                End If
            Case "CERO"
                If ComboHS.SelectedValue = 0 Then
                    condicionExistencia = condicionExistencia & " AND ISNULL((SELECT SUM(PS.CANTIDAD) FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO ), 0) = 0 "
                Else
                    condicionExistencia = condicionExistencia & " AND ISNULL((SELECT SUM(PS.CANTIDAD) FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = " & ComboHS.SelectedValue & " ), 0) = 0 "
                End If
            ' For one specific branch the two alternatives together accept any summed quantity,
            ' whether zero or not.
            Case "TODOS"
                If ComboHS.SelectedValue > 0 Then
                    condicionExistencia = condicionExistencia & " AND ((ISNULL((SELECT SUM(PS.CANTIDAD) FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = " & ComboHS.SelectedValue & " ), 0) = 0) or ( ISNULL((SELECT SUM(PS.CANTIDAD) FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = P.CODPRODUCTO AND PS.CODSUCURSAL = " & ComboHS.SelectedValue & " ), 0) <> 0)) "
                End If
        End Select

    End Sub


    ''' <summary>
    ''' Maps the three criteria to columns and removes repeats: criterion 2 is dropped if it equals
    ''' criterion 1, and criterion 3 if it equals either. Criteria 2 and 3 are ignored when
    ''' criterion 1 is empty. Example: DESCRIPCION ascending, DESCRIPCION, then TALLE unchecked
    ''' gives " ORDER BY  DESPRODUCTO, DESTALLE  DESC".
    ''' </summary>
    Public Sub ArmarOrden()
        Dim campo1, campo2, campo3 As String
        Dim Orden1 As Boolean

        Select Case ComboBox1.SelectedItem
            Case "CODIGOBARRA"
                campo1 = "CODIGOBARRA"
            Case "DESCRIPCION"
                campo1 = "DESPRODUCTO"
            Case "COLOR"
                campo1 = "DESCOLOR"
            Case "TALLE"
                campo1 = "DESTALLE"
        End Select

        Select Case FlatComboBox1.SelectedItem
            Case "CODIGOBARRA"
                campo2 = "CODIGOBARRA"
            Case "DESCRIPCION"
                campo2 = "DESPRODUCTO"
            Case "COLOR"
                campo2 = "DESCOLOR"
            Case "TALLE"
                campo2 = "DESTALLE"
        End Select

        Select Case ComboBox3.SelectedItem
            Case "CODIGOBARRA"
                campo3 = "CODIGOBARRA"
            Case "DESCRIPCION"
                campo3 = "DESPRODUCTO"
            Case "COLOR"
                campo3 = "DESCOLOR"
            Case "TALLE"
                campo3 = "DESTALLE"
        End Select

        Select Case campo2
            ' A Case holding a variable is an equality test, so the blank is taken only when both
            ' criteria name the same column.
            Case campo1
                campo2 = ""
        End Select

        ' Revisa que la tercera variable no sea igual a la primera ni a la segunda
        Select Case campo3
            Case campo1
                campo3 = ""
            Case campo2
                campo3 = ""
        End Select

        Orden1 = False

        If Trim$(campo1).Length <> 0 Then
            condiciones = condiciones & " ORDER BY "
            If Trim$(campo1).Length <> 0 Then
                condiciones = condiciones & " " & campo1 & ""
                ' An unchecked Asc box means descending for that column only; the other columns
                ' keep the default ascending order.
                If CheckBox4.Checked = False Then
                    condiciones = condiciones & " DESC"
                End If
            End If

            If Trim$(campo2).Length <> 0 Then
                condiciones = condiciones & ", " & campo2 & " "
                If CheckBox5.Checked = False Then
                    condiciones = condiciones & " DESC"
                End If
            End If

            If Trim$(campo3).Length <> 0 Then
                condiciones = condiciones & ", " & campo3 & " "
                If CheckBox6.Checked = False Then
                    condiciones = condiciones & " DESC"
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks the range only when both bounds are filled. If either bound is non-numeric they are
    ''' compared as strings, so "B" before "A" is rejected. If both are numeric, Val compares
    ''' numbers, so 9 to 10 passes even though "9" sorts after "10" as text.
    ''' </summary>
    Function Validaciones() As Boolean

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(TextBox3.Text) And IsNumeric(TextBox4.Text)) Then
                If TextBox3.Text > TextBox4.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            Else
                If Val(TextBox3.Text) > Val(TextBox4.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            End If

        End If


        Return True
    End Function

    ''' <summary>
    ''' Sets up a product lookup over active products, joining department, colour and size. ISNULL
    ''' turns a missing outer-joined colour or size into an empty piece of the " - " separated
    ''' description.
    ''' </summary>
    Sub buscar_producto()
        ' **************************************************************************************************
        ' Buscar Producto
        ' **************************************************************************************************
        Dim buscarCodigo As New BuscarCodigo
        Dim funciones As New Funcion.Funcion
        ' Limpiamos las variables para
        ' las busquedas
        Campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        buscarCodigo.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        buscarCodigo.Text = "PRODUCTOS"
        buscarCodigo.ShowDialog()
        If buscarCodigo.DialogResult = DialogResult.OK Then
            ' Llamamos al parametro de retorno
            Dim res As parametros = buscarCodigo.ResultadoBusqueda
            Campo_clave_tablas = res.CodBuscar
        End If
        buscarCodigo.Dispose()
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move between the Desde and Hasta boxes; the same mapping is used on
    ''' both boxes.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox3.Focus()

            Case Windows.Forms.Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox3.Focus()

            Case Windows.Forms.Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Clearing criterion 1 removes the whole ORDER BY, even when criteria 2 or 3 are still
    ''' selected.
    ''' </summary>
    Private Sub cmdLimpiar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar1.Click
        ComboBox1.SelectedIndex = -1
        ComboBox1.Focus()
    End Sub

    ''' <summary>
    ''' Criterion 2 can be cleared only once criterion 3 is empty; otherwise a popup asks the user
    ''' to clear criterion 3 first.
    ''' </summary>
    Private Sub cmdLimpiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar2.Click
        If ComboBox3.Text.Trim.Length = 0 Then
            FlatComboBox1.SelectedIndex = -1
            FlatComboBox1.Focus()
        Else
            Mensaje("Debe eliminar primero el Criterio 3")
            If ComboBox3.Enabled Then ComboBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Criterion 3 depends on no other criterion, so it can always be cleared.
    ''' </summary>
    Private Sub cmdLimpiar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar3.Click
        ComboBox3.SelectedIndex = -1
        ComboBox3.Focus()
    End Sub
End Class
End Namespace
