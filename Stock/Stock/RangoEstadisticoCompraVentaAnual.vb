' Collects a code for one of four kinds of record and a date range, and checks both before
' building the filter and dates that EstadisticoCompraVentaAnual runs with. The option chosen in
' CheckedListBox1 selects the PRODUCTOS, FAMILIA, LINEA or RUBRO table. Key handlers and Validated
' events look codes up through Funcion.Funcion and normalise the dates. The Mostrar click then
' runs Validaciones, ArmarCondicion and MesesAfectados in that order, and each step leaves its
' result in the condiciones, fechadesde and fechahasta fields. On Load, window state and gradient
' colours are restored from ElriVo.xml beside the assembly, and Closing writes them back to the
' same file.
Imports EsquemasFacturacionElectronica
Imports FacturacionElectronica
Imports cmdCargar
Imports cmdNuevo
Imports cmdBorrar
Imports cmdGrabar
Imports sentColor
Imports Fecha
Imports System.Reflection
Imports System.Xml
Imports System.IO
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System


Namespace stock
Partial Public Class RangoEstadisticoCompraVentaAnual
    Inherits System.Windows.Forms.Form
    Private SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Shared helper for the table lookups made by the key and Validated handlers.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL fragment beginning with "AND ", rebuilt from scratch on each Mostrar click by
    ''' ArmarCondicion.
    ''' </summary>
    Private condiciones As String = ""
    Private orden As String = ""
    Private existencia As Long = 0
    Private costo As Long = 0
    ''' <summary>
    ''' Key returned by the search dialog. It is reset to "0" by Limpiar and at the start of every
    ''' search, so a cancelled search leaves "0".
    ''' </summary>
    Private campo_clave_tablas As String
    Private moneda_informe As Long = 0
    ''' <summary>
    ''' The start values are only prefixes; MesesAfectados overwrites both fields before the report
    ''' step runs.
    ''' </summary>
    Private fechadesde As String = "01/01/"
    Private fechahasta As String = "31/12/"
    Private ann As New Funcion.Sistema
    Private CargarDatos As Boolean = True
    Private ds As New DataSet
    Private DsMover As New DataSet
    ''' <summary>
    ''' Colour names, set only in ColorChanged; Closing writes whatever they hold back to
    ''' ElriVo.xml.
    ''' </summary>
    Private Color1, Color2 As String

    ''' <summary>
    ''' Repaints so the background gradient uses the new colours, and keeps their names for saving
    ''' on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the normal background with a diagonal gradient over the client area. The empty
    ''' Catch means a zero-width or zero-height client area, where the brush constructor throws,
    ''' just leaves the background unpainted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brocha As Brush = Nothing
        Try
            brocha = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brocha, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            ' Runs in Finally so the brush is released even when FillRectangle throws.
            If Not brocha Is Nothing Then brocha.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so the whole form must repaint whenever its size
    ''' changes.
    ''' </summary>
    Private Sub RangoEstadisticoVentasImporte_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. The file, the configuration/Usuario element,
    ''' and key and value attributes on every "add" child must all exist, or this throws. A value of
    ''' "1" means maximized; anything else means normal.
    ''' </summary>
    Public Sub Configuraciones()

        Dim _Assembly As Assembly = Assembly.GetExecutingAssembly()
        Dim FileName As String = _Assembly.Location
        Dim dirName As String = FileName
        dirName = Path.GetDirectoryName(FileName)
        ' The settings file is looked up in the folder of the executing assembly, not the working
        ' directory.
        Dim f As New FileInfo(dirName & "\ElriVo.xml")

        Dim XmlDocument As New XmlDocument
        XmlDocument.Load(f.FullName)

        ' Keys that do not match are ignored. If a key appears more than once, the last "add"
        ' element wins.
        For Each child As XmlNode In XmlDocument("configuration")("Usuario")
            If child.Name = "add" Then
                If child.Attributes.GetNamedItem("key").Value = "RangoEstadisticoCompraVentaAnual" Then
                    If child.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If child.Attributes.GetNamedItem("key").Value = "RangoEstadisticoCompraVentaAnualColor1" Then
                    ' Color.FromName does not throw on an unknown name; it returns a colour whose
                    ' ARGB value is zero.
                    TopLeftColor.Color = Color.FromName(child.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If child.Attributes.GetNamedItem("key").Value = "RangoEstadisticoCompraVentaAnualColor2" Then
                    BottomRightColor.Color = Color.FromName(child.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones with the same file and three keys. Only existing "add" elements are
    ''' updated; none is created, so a key missing from the file is never saved.
    ''' </summary>
    Private Sub RangoEstadisticoCompraVentaAnual_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim _Assembly As Assembly = Assembly.GetExecutingAssembly()
        Dim FileName As String = _Assembly.Location
        Dim dirName As String = FileName
        dirName = Path.GetDirectoryName(FileName)
        Dim f As New FileInfo(dirName & "\ElriVo.xml")

        Dim XmlDocument As New XmlDocument
        XmlDocument.Load(f.FullName)

        For Each child As XmlNode In XmlDocument("configuration")("Usuario")
            If child.Name = "add" Then
                If child.Attributes.GetNamedItem("key").Value = "RangoEstadisticoCompraVentaAnual" Then
                    ' Minimized and Normal both store "0", so only the maximized state is restored
                    ' on the next load.
                    If Me.WindowState = FormWindowState.Maximized Then
                        child.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        child.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If child.Attributes.GetNamedItem("key").Value = "RangoEstadisticoCompraVentaAnualColor1" Then
                    child.Attributes.GetNamedItem("value").Value = Color1
                End If
                If child.Attributes.GetNamedItem("key").Value = "RangoEstadisticoCompraVentaAnualColor2" Then
                    child.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites ElriVo.xml in place with the changed values.
        XmlDocument.Save(f.FullName)
    End Sub

    ''' <summary>
    ''' Styles the direct children of the given control by the exact name of their runtime type. It
    ''' does not recurse, so controls nested inside containers keep their designer fonts and
    ''' colours.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim fn As New Funcion.Funcion
        ' Each size is the Principal setting plus a quarter point; for example, a TAMANO1 of 8
        ' gives an 8.25 pt font.
        Dim tamano1 As Single = CSng(CDbl(Principal.TAMANO1) + 0.25)
        Dim tamano2 As Single = CSng(CDbl(Principal.TAMANO2) + 0.25)
        Dim tamano3 As Single = CSng(CDbl(Principal.TAMANO3) + 0.25)
        Dim tamano4 As Single = CSng(CDbl(Principal.TAMANO4) + 0.25)

        For Each ctl As Control In elControl.Controls
            ' Matching is on the type name string, so a subclass is styled only if its own name is
            ' listed, as TxtConta is.
            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", tamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(CByte(fn.ColorRed(Principal.CONCOLOR1)), CByte(fn.ColorGreen(Principal.CONCOLOR1)), CByte(fn.ColorBlue(Principal.CONCOLOR1)))
            End If
            If ctl.GetType.Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", tamano2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(CByte(fn.ColorRed(Principal.CONCOLOR2)), CByte(fn.ColorGreen(Principal.CONCOLOR2)), CByte(fn.ColorBlue(Principal.CONCOLOR2)))
            End If
            If ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", tamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(CByte(fn.ColorRed(Principal.CONCOLOR4)), CByte(fn.ColorGreen(Principal.CONCOLOR4)), CByte(fn.ColorBlue(Principal.CONCOLOR4)))
            End If
            If ctl.GetType.Name = "Button" Then
                ctl.Font = New Font("Microsoft Sans Serif", tamano3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(CByte(fn.ColorRed(Principal.CONCOLOR3)), CByte(fn.ColorGreen(Principal.CONCOLOR3)), CByte(fn.ColorBlue(Principal.CONCOLOR3)))
            End If
            ' Every direct child gets Salir, so Escape pressed in any of them closes the form.
            AddHandler ctl.KeyPress, AddressOf Salir
        Next
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Character 27 is Escape.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' The text "0" means no message. The lookup helpers return "0" for nothing to report, and
    ''' their results are passed straight in here, so they show no popup in that case.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Resets the form to its default query: no code, the whole current year as the range, and the
    ''' first option selected.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Label4.Text = ""
        TextBox2.Text = "01/01/" & Now.Year.ToString
        TextBox3.Text = "31/12/" & Now.Year.ToString
        limpiarlistbox()
        ' Same "0" sentinel that the search methods use for no selection.
        campo_clave_tablas = CStr(0)
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Requires at least one item in CheckedListBox1. When the index actually changes, setting it
    ''' raises SelectedIndexChanged, which clears TextBox1 and Label4.
    ''' </summary>
    Private Sub limpiarlistbox()
        CheckedListBox1.SelectionMode = SelectionMode.One
        CheckedListBox1.SelectedIndex = 0
        CheckedListBox1.SetItemChecked(0, True)
    End Sub

    Public Sub texto()
        Label1.Text = "Codigo"
        Label2.Text = "Desde Fecha"
        Label3.Text = "Hasta Fecha"
        Label5.Text = "Seleccione una Opción"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    ''' <summary>
    ''' Styling runs first, then defaults and captions. Configuraciones runs last, so the saved
    ''' window state and colours override the designer values.
    ''' </summary>
    Private Sub RangoEstadisticoCompraVentaAnual_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Shows the Buscar dialog filled with rows from fn.Buscar for the current company. Only an OK
    ''' result stores CodBuscar; any other result leaves campo_clave_tablas at "0". The dialog is
    ''' disposed after its result is read.
    ''' </summary>
    Public Sub buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim frmBuscar As New Buscar
        Dim fn As New Funcion.Funcion
        campo_clave_tablas = CStr(0)
        frmBuscar.Text = nombre_tabla
        With frmBuscar
            .Cargar_Datos(fn.Buscar(nombre_campo_codigo, nombre_campo_numcodigo, nombre_campo_descripcion, nombre_tabla, CStr(Principal.EmpCodigo), CInt(ordenbusqueda)))
        End With
        frmBuscar.ShowDialog()
        If frmBuscar.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros = frmBuscar.ResultadoBusqueda
            campo_clave_tablas = resultado.CodBuscar
        End If
        frmBuscar.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as buscar, but passes an extra where text through to fn.Buscar_Tabla.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal [where] As String = "", Optional ByVal ordenbusqueda As Long = 0)
        Dim frmBuscar As New Buscar
        Dim fn As New Funcion.Funcion
        campo_clave_tablas = CStr(0)
        frmBuscar.Text = nombre_tabla
        With frmBuscar
            .Cargar_Datos(fn.Buscar_Tabla(nombre_campo_codigo, nombre_campo_numcodigo, nombre_campo_descripcion, nombre_tabla, [where], Principal.EmpCodigo, CInt(ordenbusqueda)))
        End With
        frmBuscar.ShowDialog()
        If frmBuscar.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros = frmBuscar.ResultadoBusqueda
            campo_clave_tablas = resultado.CodBuscar
        End If
        frmBuscar.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves on to the Desde date. Asterisk (42) opens the search for the table of the
    ''' selected option, then fills TextBox1 and Label4 from the chosen key.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox2.Focus()
        If KeyAscii = 42 Then
            Dim dsCodigo As New DataSet
            Select Case CheckedListBox1.SelectedIndex
                Case 0
                    buscar("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", 1)
                    ' A control property can hold only one binding, so the old one must be cleared
                    ' before Add or it throws.
                    TextBox1.DataBindings.Clear()
                    dsCodigo.Dispose()
                    dsCodigo.Clear()
                    dsCodigo = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, Principal.EmpCodigo)
                    ' The binding expects the returned set to hold a table named Table with a
                    ' NUMCODIGO column, whatever field name was asked for.
                    TextBox1.DataBindings.Add(New Binding("Text", dsCodigo, "Table.NUMCODIGO"))
                    Label4.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, Principal.EmpCodigo)
                    ' A description of "0" means the key was not found, for example after a
                    ' cancelled search, so the label is blanked.
                    If Label4.Text = "0" Then Label4.Text = ""
                    ' Marks the asterisk as handled so it is not typed into the code box.
                    e.Handled = True
                Case 1
                    buscar("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 1)
                    TextBox1.DataBindings.Clear()
                    dsCodigo.Dispose()
                    dsCodigo.Clear()
                    dsCodigo = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, Principal.EmpCodigo)
                    TextBox1.DataBindings.Add(New Binding("Text", dsCodigo, "Table.NUMCODIGO"))
                    Label4.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, Principal.EmpCodigo)
                    If Label4.Text = "0" Then Label4.Text = ""
                    e.Handled = True
                Case 2
                    buscar("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 1)
                    TextBox1.DataBindings.Clear()
                    dsCodigo.Dispose()
                    dsCodigo.Clear()
                    dsCodigo = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, Principal.EmpCodigo)
                    TextBox1.DataBindings.Add(New Binding("Text", dsCodigo, "Table.NUMCODIGO"))
                    Label4.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, Principal.EmpCodigo)
                    If Label4.Text = "0" Then Label4.Text = ""
                    e.Handled = True
                Case 3
                    buscar("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 1)
                    TextBox1.DataBindings.Clear()
                    dsCodigo.Dispose()
                    dsCodigo.Clear()
                    dsCodigo = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, Principal.EmpCodigo)
                    TextBox1.DataBindings.Add(New Binding("Text", dsCodigo, "Table.NUMCODIGO"))
                    Label4.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, Principal.EmpCodigo)
                    If Label4.Text = "0" Then Label4.Text = ""
                    e.Handled = True
            End Select
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Accepts only slash, digits, Backspace, Enter and space; any other key is swallowed through
    ''' KeyAscii 0 and Handled.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim validos As Object = "/0123456789" & vbBack & vbCr & " "
        If InStr(CStr(validos), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Adds separators as you type: a digit typed when the text is 2 or 5 characters long
            ' first appends "/". For example, "01" then "0" becomes "01/0". AppendText always
            ' writes at the end, wherever the caret is.
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) Then
                TextBox2.AppendText("/")
            End If
            If KeyAscii = 13 Then TextBox3.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filter and automatic slashes as the Desde box; Enter moves to the Mostrar button
    ''' instead.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim validos As Object = "/0123456789" & vbBack & vbCr & " "
        If InStr(CStr(validos), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox3.Text.Length = 2 Or TextBox3.Text.Length = 5) Then
                TextBox3.AppendText("/")
            End If
            If KeyAscii = 13 Then cmdMostrar.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down move focus round the three boxes and wrap at both ends; Up from the code box
    ''' goes to Hasta.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' The order matters. Validaciones normalises the date text, ArmarCondicion reads the code and
    ''' option, and MesesAfectados derives the range. The report step then reads the fields those
    ''' steps filled.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            MesesAfectados()
            EstadisticoCompraVentaAnual()
        End If
    End Sub

    ''' <summary>
    ''' The fragment starts with "AND " so it can follow an existing WHERE clause, and single quotes
    ''' are doubled. For example, code O'B gives "AND P.CODIGOBARRA = 'O''B' ". If no option is
    ''' selected, it stays empty.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        Select Case CheckedListBox1.SelectedIndex
            Case 0
                condiciones = condiciones & "AND P.CODIGOBARRA = '" & Replace(TextBox1.Text.Trim, "'", "''") & "' "
            Case 1
                condiciones = condiciones & "AND F.NUMFAMILIA = '" & Replace(TextBox1.Text.Trim, "'", "''") & "' "
            Case 2
                condiciones = condiciones & "AND L.NUMLINEA = '" & Replace(TextBox1.Text.Trim, "'", "''") & "' "
            Case 3
                condiciones = condiciones & "AND R.NUMRUBRO = '" & Replace(TextBox1.Text.Trim, "'", "''") & "' "
        End Select
    End Sub

    ''' <summary>
    ''' Fills a missing end of the range from the year of the other end. For example, Desde
    ''' "15/03/2024" with Hasta empty gives 31/12/2024 as fechahasta. With both empty, the year is
    ''' the last four characters of today's short date.
    ''' </summary>
    Public Sub MesesAfectados()
        If TextBox2.Text.Trim = "" And TextBox3.Text.Trim = "" Then
            fechadesde = "01/01/" & Funcion.Cadenas.Derecha(DateTime.Now.ToShortDateString, 4)
            fechahasta = "31/12/" & Funcion.Cadenas.Derecha(DateTime.Now.ToShortDateString, 4)
        Else
            If TextBox3.Text.Trim = "" Then
                fechadesde = TextBox2.Text
                fechahasta = "31/12/" & Funcion.Cadenas.Derecha(TextBox2.Text, 4)
            ElseIf TextBox2.Text.Trim = "" Then
                fechadesde = "01/01/" & Funcion.Cadenas.Derecha(TextBox3.Text, 4)
                fechahasta = TextBox3.Text
            Else
                fechadesde = TextBox2.Text
                fechahasta = TextBox3.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' The code is required. Empty dates pass, since MesesAfectados fills them in. Each bad date or
    ''' reversed range clears the offending box, focuses it, shows a message and returns False at
    ''' once.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim = "" Then
            Mensaje("Debe introducir un Codigo")
            TextBox1.Focus()
            Validaciones = False
        Else
            If TextBox2.Text.Trim.Length <> 0 Or TextBox3.Text.Trim.Length <> 0 Then
                If TextBox2.Text.Trim <> "" Then
                    Try
                        ' Parses the date and rewrites it in the current culture's short date
                        ' form, so later checks work on normalised text.
                        TextBox2.Text = CStr(CDate(TextBox2.Text))
                    Catch ex As Exception
                        Mensaje("La Fecha Desde esta mal escrita")
                        TextBox2.Text = ""
                        TextBox2.Focus()
                        Validaciones = False
                        Exit Function
                    End Try
                End If
                If TextBox3.Text.Trim <> "" Then
                    Try
                        TextBox3.Text = CStr(CDate(TextBox3.Text))
                    Catch ex As Exception
                        Mensaje("La Fecha Hasta esta mal escrita")
                        TextBox3.Text = ""
                        TextBox3.Focus()
                        Validaciones = False
                        Exit Function
                    End Try
                End If
                If TextBox2.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length <> 0 Then
                    ' The range is rejected only when Hasta is strictly earlier; equal dates pass.
                    If CDate(TextBox3.Text) < CDate(TextBox2.Text) Then
                        Mensaje("La fecha desde debe ser Menor")
                        TextBox3.Text = ""
                        TextBox3.Focus()
                        Validaciones = False
                        Exit Function
                    End If
                End If
            End If
            Validaciones = True
        End If
    End Function

    ''' <summary>
    ''' After leaving the code box, looks the code up in the selected table, fills Label4, and
    ''' passes any message on to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Select Case CheckedListBox1.SelectedIndex
            Case 0
                Mensaje(sentFuncion.descripcion_rango(TextBox1, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", CStr(Principal.EmpCodigo)))
            Case 1
                Mensaje(sentFuncion.descripcion_rango(TextBox1, Label4, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", CStr(Principal.EmpCodigo)))
            Case 2
                Mensaje(sentFuncion.descripcion_rango(TextBox1, Label4, "NUMLINEA", "LINEA", "DESLINEA", CStr(Principal.EmpCodigo)))
            Case 3
                Mensaje(sentFuncion.descripcion_rango(TextBox1, Label4, "NUMRUBRO", "RUBRO", "DESRUBRO", CStr(Principal.EmpCodigo)))
        End Select
    End Sub

    ''' <summary>
    ''' Normalises Desde and rejects it if it falls after Hasta. A blank box is refilled with 1
    ''' January of the current year, so it never stays empty after validation.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length <> 0 Then
            Try
                TextBox2.Text = CStr(CDate(TextBox2.Text))
                If TextBox3.Text.Trim.Length <> 0 Then
                    If CDate(TextBox3.Text) < CDate(TextBox2.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox2.Text = ""
                        TextBox2.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox2.Text = ""
                TextBox2.Focus()
            End Try
        Else
            TextBox2.Text = "01/01/" & Now.Year.ToString
        End If
    End Sub

    ''' <summary>
    ''' Normalises Hasta and checks it against Desde. A blank box is refilled with 31 December of
    ''' the current year.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim.Length <> 0 Then
            Try
                TextBox3.Text = CStr(CDate(TextBox3.Text))
                If TextBox2.Text.Trim.Length <> 0 Then
                    If CDate(TextBox2.Text) > CDate(TextBox3.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox3.Text = ""
                        TextBox3.Focus()
                    ' Same-year check on the last four characters. "01/01/2024" against
                    ' "31/12/2025" is rejected. It runs only when the order check above
                    ' passes, so one message appears at a time.
                    ElseIf Funcion.Cadenas.Derecha(TextBox2.Text, 4) <> Funcion.Cadenas.Derecha(TextBox3.Text, 4) Then
                        Mensaje("La Fecha Hasta debe estar dentro del mismo año")
                        TextBox3.Text = ""
                        TextBox3.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox3.Text = ""
                TextBox3.Focus()
            End Try
        Else
            TextBox3.Text = "31/12/" & Now.Year.ToString
        End If
    End Sub

    ''' <summary>
    ''' Keeps exactly one item checked, the selected one, and clears the code, since it belonged to
    ''' the previous table.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        TextBox1.Text = ""
        Label4.Text = ""
        Dim i As Integer
        Dim seleccionado As Integer = CheckedListBox1.SelectedIndex
        For i = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, False)
        Next
        CheckedListBox1.SetItemChecked(seleccionado, True)
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

End Class
End Namespace
