' A Windows Forms filter screen for a report of quantities sold, limited by ranges of branch,
' product barcode, family, line, rubro, product state and sale date. Each code box takes a typed
' value. The asterisk key instead opens a lookup dialog, which leaves the chosen key in
' campo_clave_tablas for the description queries that follow. Enter and the arrow keys move
' through the boxes in a fixed order. Mostrar runs Validaciones first; ArmarCondicion then fills
' condiciones, MesesAfectados fills fechadesde and fechahasta, and EstadisticoCompras passes all
' three to the report. Window state and the two gradient colours are read from ElriVo.xml beside
' the assembly on load and written back on close.
Imports System.Xml
Imports System.Xml.XPath
Imports System.Reflection
Imports System.IO
Imports System.ComponentModel
Imports BD.ABD
Imports SentInformes.Informes
Imports Funcion.Funcion
Imports Funcion
Namespace stock
Partial Public Class RangoEstadisticoVentasCantidad
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL filter text built by ArmarCondicion and passed unchanged to the report by
    ''' EstadisticoCompras. It is reset to empty on each build and stays empty while CheckBox3 is
    ''' checked.
    ''' </summary>
    Dim condiciones As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    ''' <summary>
    ''' Key chosen in the last lookup dialog. Limpiar and buscar set it to 0, and the asterisk
    ''' handlers pass it to DsRecorrerTabla and Descripcion_Tabla right after the dialog closes.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim moneda_informe As Long = 0
    ''' <summary>
    ''' Report period bounds. The initial prefixes here are always replaced by MesesAfectados before
    ''' EstadisticoCompras reads them, because cmdMostrar_Click is the only caller of the report and
    ''' calls MesesAfectados first.
    ''' </summary>
    Dim fechadesde As String = "01/01/"
    Dim fechahasta As String = "31/12/"

    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet

    ''' <summary>
    ''' Colour names last reported by the two colour pickers. Only ColorChanged assigns them, and
    ''' the Closing handler writes them to ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Refreshes so that OnPaintBackground redraws the gradient with the new colour. It also keeps
    ''' each picker's colour name so the Closing handler can save it.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the client area. Any exception is swallowed and the background is
    ''' simply not drawn. One example is the exception LinearGradientBrush raises for a zero-size
    ''' rectangle, as when the window is minimized.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            Using myBrush As Brush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
            End Using
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A resize changes ClientRectangle, so the whole form is refreshed and the gradient stretches
    ''' over the new size. Without this, only the newly exposed strip would be repainted.
    ''' </summary>
    Private Sub RangoEstadisticoVentasCantidad_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Under configuration/Usuario,
    ''' each add element's key picks a setting. A value of "1" maximizes the window and any other
    ''' value leaves it normal; the colour keys are parsed by colour name. The file and both
    ''' elements must exist, and every add element needs a key attribute, or Load fails.
    ''' </summary>
    Sub Configuraciones()
        ' The settings file is looked up in the folder of the assembly, not the working directory,
        ' so the same file is found however the program was started.
        Dim currentAssembly As Assembly = Assembly.GetExecutingAssembly()
        Dim currentFilePath As String = currentAssembly.Location
        Dim d As String = currentFilePath
        d = Path.GetDirectoryName(currentFilePath)
        Dim fi As New FileInfo(d & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)
        Dim nod As XmlNode
        ' Only direct children of Usuario are visited. Nodes that are not add elements, such as
        ' XML comments, fail the Name test and are skipped.
        For Each nod In doc("configuration")("Usuario")
            If nod.Name = "add" Then
                If nod.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasCantidad" Then
                    If (nod.Attributes.GetNamedItem("value").Value) = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Color.FromName does not fail on an unknown name; it returns a colour with a zero
                ' ARGB value. A misspelt value therefore gives a transparent gradient end rather
                ' than an error.
                If nod.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasCantidadColor1" Then
                    TopLeftColor.Color = Color.FromName(nod.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nod.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasCantidadColor2" Then
                    BottomRightColor.Color = Color.FromName(nod.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Updates only keys already present in ElriVo.xml; missing keys are not created. The whole
    ''' document is written back on every close.
    ''' </summary>
    Private Sub RangoEstadisticoVentasCantidad_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim currentAssembly As Assembly = Assembly.GetExecutingAssembly()
        Dim currentFilePath As String = currentAssembly.Location
        Dim d As String = currentFilePath
        d = Path.GetDirectoryName(currentFilePath)
        Dim fi As New FileInfo(d & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)
        Dim nod As XmlNode
        ' The document is loaded fresh at close rather than reused from Configuraciones. Keys
        ' changed in the file while this form was open are therefore kept when it is saved.
        For Each nod In doc("configuration")("Usuario")
            If nod.Name = "add" Then
                If nod.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasCantidad" Then
                    ' Mirrors the test in Configuraciones. Only Maximized is saved as "1", so a
                    ' form closed while minimized reopens in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nod.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nod.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nod.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasCantidadColor1" Then
                    ' The saved value is the name the picker last reported through ColorChanged.
                    ' Configuraciones reads it back with Color.FromName.
                    nod.Attributes.GetNamedItem("value").Value = Color1
                End If

                If nod.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasCantidadColor2" Then
                    nod.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next
        doc.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Walks only the direct children of elControl; Load passes the form itself, so controls nested
    ''' inside a GroupBox or panel get neither the handler nor the styling. Every child gets Salir
    ''' on KeyPress. The exact type name then picks one of three font sizes and a foreground colour.
    ''' The colour is built from a CONCOLOR value split into red, green and blue by the Funcion
    ''' helpers.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncio2 As New Funcion.Funcion
        ' Each size is a TAMANO value plus a quarter point; for example, a TAMANO1 of 8 gives 8.25
        ' for text boxes, radio buttons, combos and check boxes.
        Dim s1 As Single = TAMANO1 + 0.25
        Dim s2 As Single = TAMANO2 + 0.25
        Dim s3 As Single = TAMANO3 + 0.25
        Dim s4 As Single = TAMANO4 + 0.25
        For Each c As Control In elControl.Controls
            AddHandler c.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.Salir)
            ' Type names are compared as exact strings. A derived control whose class has another
            ' name keeps its designer font and colour, while TxtConta is matched by its own name.
            If c.GetType().Name = "TextBox" Or c.GetType().Name = "RadioButton" Or c.GetType().Name = "TxtConta" Or c.GetType().Name = "ComboBox" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", s1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Convert.ToByte throws when a component is outside 0 to 255. Called from Load,
                ' that exception would stop the form from loading.
                c.ForeColor = Drawing.Color.FromArgb(Convert.ToByte(sentFuncio2.ColorRed(CONCOLOR1)), Convert.ToByte(sentFuncio2.ColorGreen(CONCOLOR1)), Convert.ToByte(sentFuncio2.ColorBlue(CONCOLOR1)))
            End If
            If c.GetType().Name = "Label" Or c.GetType().Name = "GroupBox" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", s2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Drawing.Color.FromArgb(Convert.ToByte(sentFuncio2.ColorRed(CONCOLOR2)), Convert.ToByte(sentFuncio2.ColorGreen(CONCOLOR2)), Convert.ToByte(sentFuncio2.ColorBlue(CONCOLOR2)))
            End If
            If c.GetType().Name = "CheckBox" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", s1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Check boxes share the text box font size but take their colour from CONCOLOR4.
                c.ForeColor = Drawing.Color.FromArgb(Convert.ToByte(sentFuncio2.ColorRed(CONCOLOR4)), Convert.ToByte(sentFuncio2.ColorGreen(CONCOLOR4)), Convert.ToByte(sentFuncio2.ColorBlue(CONCOLOR4)))
            End If
            If c.GetType().Name = "Button" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", s3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Drawing.Color.FromArgb(Convert.ToByte(sentFuncio2.ColorRed(CONCOLOR3)), Convert.ToByte(sentFuncio2.ColorGreen(CONCOLOR3)), Convert.ToByte(sentFuncio2.ColorBlue(CONCOLOR3)))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Escape, character 27, closes the form from any control AsignarEventos reached. Code boxes
    ''' also run their own KeyPress handlers, which ignore this key.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim intkeyAscii As Short = Asc(e.KeyChar)
        If intkeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The literal "0" means there is nothing to show, so the Validated handlers can pass the
    ''' results of descripcion_rango and validacion_rango_informe straight in. Any other text goes
    ''' to WinPopup1 with automatic show and hide. The title and timing settings are applied again
    ''' on every call.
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
    ''' Clears every range box and description label, but gives Hasta Fecha (TextBox16) today's
    ''' date. A bare Mostrar after Limpiar therefore reports from the first of January of the
    ''' current year up to today, through MesesAfectados. CheckBox3 is left as it was.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""

        TextBox15.Text = ""
        TextBox16.Text = Now.ToShortDateString
        Label6.Text = ""
        Label7.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label25.Text = ""
        Label27.Text = ""
        ComboBox3.Items.Clear()
        cargarcombobox3()
        ComboBox3.SelectedIndex = 0
        ' Resets the lookup key so that a later asterisk search cannot reuse a key left from
        ' before the clear.
        campo_clave_tablas = 0
        TextBox1.Focus()


    End Sub

    ''' <summary>
    ''' Captions are set in code. The product level labels take their names from Principal.PRODUCTO1
    ''' to PRODUCTO3, so they follow whatever those fields hold.
    ''' </summary>
    Sub texto()
        Label1.Text = "Desde Sucursal"
        Label12.Text = "Hasta Sucursal"
        Label2.Text = "Desde Codigo"
        Label13.Text = "Hasta Codigo"
        Label4.Text = "Desde " + Principal.PRODUCTO1
        Label28.Text = "Hasta " + Principal.PRODUCTO1
        Label5.Text = "Desde " + Principal.PRODUCTO2
        Label29.Text = "Hasta " + Principal.PRODUCTO2
        Label26.Text = "Desde " + Principal.PRODUCTO3
        Label30.Text = "Hasta " + Principal.PRODUCTO3
        Label8.Text = "Desde Fecha Mov."
        Label32.Text = "Hasta Fecha Mov."
        CheckBox3.Text = "TODOS"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub
    Private Sub cargarcombobox3()
        Dim sql As String
        Dim fila As DataRow
        Dim IncComboBox As Long
        Dim objabd As New BD.ABD
        Dim cn As SqlClient.SqlConnection
        Dim cm As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        ComboBox3.Items.Add("TODOS")
        ' The connection comes from Abrir and is handed back to Cerrar after the explicit Close in
        ' the inner Finally.
        cn = objabd.Abrir
        sql = ""
        sql = "SELECT CODESTADOPRODUCTO AS CODIGO, DESESTADOPRODUCTO AS ESTADO FROM ESTADOPRODUCTO WHERE CODEMPRESA = @CODEMPRESA "
        Try
            cm = New SqlClient.SqlCommand(sql, cn)
            cm.Parameters.AddWithValue("@CODEMPRESA", Principal.EmpCodigo)
            dr = cm.ExecuteReader
            Try
                IncComboBox = 0
                While dr.Read
                    ComboBox3.Items.Add(dr.Item("ESTADO"))
                    IncComboBox += 1
                End While
            Catch ex As Exception
            Finally
                dr.Close()
                cn.Close()
                objabd.Cerrar(cn)
            End Try
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Order matters. Styling and captions come first, then Limpiar, which queries the database for
    ''' the state combo. Configuraciones runs last, so the saved window state and colours are
    ''' applied to a form that is already filled.
    ''' </summary>
    Private Sub RangoEstadisticoVentas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AsignarEventos(Me)
        texto()
        Limpiar()
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Opens the BuscarCodigo dialog for one table after storing the table and column names in
    ''' shared fields on Principal. campo_clave_tablas is set to 0 first, so after a Cancel the
    ''' caller's follow-up queries run with key 0. The callers blank the label when the description
    ''' comes back as "0".
    ''' </summary>
    Public Sub buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim B As New BuscarCodigo
        Dim clasOperaciones1 As New Funcion.Funcion
        campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla
        B.Text = nombre_tabla
        B.ShowDialog()
        ' Only an OK result copies CodBuscar from ResultadoBusqueda. The dialog is disposed either
        ' way, since a form shown with ShowDialog is not disposed when it closes.
        If B.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim parametros As parametros = B.ResultadoBusqueda
            campo_clave_tablas = parametros.CodBuscar
        End If
        B.Dispose()
    End Sub
    ''' <summary>
    ''' Same flow as buscar but with the Buscar dialog. campo_clave_tablas is not reset here, so a
    ''' Cancel leaves the key of the previous lookup in place.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal where As String = "", Optional ByVal ordenbusqueda As Long = 0)
        Dim Bus As New Buscar
        Dim clasOperaciones1 As New Funcion.Funcion
        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla
        Bus.Text = nombre_tabla
        Bus.ShowDialog()
        If Bus.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim parametros As parametros = Bus.ResultadoBusqueda
            campo_clave_tablas = parametros.CodBuscar
        End If
        Bus.Dispose()
    End Sub
    ''' <summary>
    ''' Enter moves on to Hasta Sucursal. The asterisk opens the branch lookup, binds Text to the
    ''' NUMCODIGO column of the table returned for the chosen key, and shows the branch description
    ''' in Label6. Setting Handled keeps the asterisk out of the box. The other code boxes below
    ''' follow the same steps with their own table, columns and label.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim intkeyAscii As Short = Asc(e.KeyChar)
        Dim Dshijo1 As New DataSet
        If intkeyAscii = 13 Then TextBox2.Focus()
        If intkeyAscii = 42 Then
            buscar("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 1)
            ' Existing bindings are removed first, because adding a second binding to the same
            ' Text property throws.
            TextBox1.DataBindings.Clear()
            Dshijo1.Dispose()
            Dshijo1.Clear()
            Dshijo1 = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            ' The box shows the NUMCODIGO value from the returned table, the visible code the user
            ' types. The internal key stays in campo_clave_tablas.
            TextBox1.DataBindings.Add(New Binding("Text", Dshijo1, "Table.NUMCODIGO"))
            Label6.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            ' A description of "0" is shown as an empty label, as happens when the lookup gave no
            ' usable key.
            If Label6.Text = "0" Then
                Label6.Text = ""
            End If
            e.Handled = True
        End If
        If intkeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Hasta Sucursal: same lookup as Desde Sucursal; the description goes to Label7 and Enter
    ''' moves to the first product box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim intkeyAscii As Short = Asc(e.KeyChar)
        Dim Dshijo1 As New DataSet
        If intkeyAscii = 13 Then TextBox3.Focus()
        If intkeyAscii = 42 Then
            buscar("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 1)
            TextBox2.DataBindings.Clear()
            Dshijo1.Dispose()
            Dshijo1.Clear()
            Dshijo1 = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", Dshijo1, "Table.NUMCODIGO"))
            Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            If Label7.Text = "0" Then
                Label7.Text = ""
            End If
            e.Handled = True
        End If
        If intkeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Products are shown and filtered by CODIGOBARRA, the column ArmarCondicion compares, while
    ''' the lookup key is CODPRODUCTO.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim intkeyAscii As Short = Asc(e.KeyChar)
        Dim Dshijo1 As New DataSet
        If intkeyAscii = 13 Then TextBox4.Focus()
        If intkeyAscii = 42 Then
            buscar("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", 1)
            TextBox3.DataBindings.Clear()
            Dshijo1.Dispose()
            Dshijo1.Clear()
            Dshijo1 = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, Principal.EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", Dshijo1, "Table.NUMCODIGO"))
            Label10.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, Principal.EmpCodigo)
            If Label10.Text = "0" Then
                Label10.Text = ""
            End If
            e.Handled = True
        End If
        If intkeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Hasta product box: same lookup, description in Label11, Enter moves to Desde family.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim intkeyAscii As Short = Asc(e.KeyChar)
        Dim Dshijo1 As New DataSet
        If intkeyAscii = 13 Then TextBox7.Focus()
        If intkeyAscii = 42 Then
            buscar("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", 1)
            TextBox4.DataBindings.Clear()
            Dshijo1.Dispose()
            Dshijo1.Clear()
            Dshijo1 = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, Principal.EmpCodigo)
            TextBox4.DataBindings.Add(New Binding("Text", Dshijo1, "Table.NUMCODIGO"))
            Label11.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, Principal.EmpCodigo)
            If Label11.Text = "0" Then
                Label11.Text = ""
            End If
            e.Handled = True
        End If
        If intkeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Family range start; the lookup and description use the FAMILIA table and Label19.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim intkeyAscii As Short = Asc(e.KeyChar)
        Dim Dshijo1 As New DataSet
        If intkeyAscii = 13 Then TextBox8.Focus()
        If intkeyAscii = 42 Then
            buscar("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 1)
            TextBox7.DataBindings.Clear()
            Dshijo1.Dispose()
            Dshijo1.Clear()
            Dshijo1 = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, Principal.EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", Dshijo1, "Table.NUMCODIGO"))
            Label19.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, Principal.EmpCodigo)
            If Label19.Text = "0" Then
                Label19.Text = ""
            End If
            e.Handled = True
        End If
        If intkeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Family range end; the description goes to Label20 and Enter moves on to the line range.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim intkeyAscii As Short = Asc(e.KeyChar)
        Dim Dshijo1 As New DataSet
        If intkeyAscii = 13 Then TextBox9.Focus()
        If intkeyAscii = 42 Then
            buscar("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 1)
            TextBox8.DataBindings.Clear()
            Dshijo1.Dispose()
            Dshijo1.Clear()
            Dshijo1 = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, Principal.EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", Dshijo1, "Table.NUMCODIGO"))
            Label20.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, Principal.EmpCodigo)
            If Label20.Text = "0" Then
                Label20.Text = ""
            End If
            e.Handled = True
        End If
        If intkeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Line range start; the lookup and description use the LINEA table and Label21.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim intkeyAscii As Short = Asc(e.KeyChar)
        Dim Dshijo1 As New DataSet
        If intkeyAscii = 13 Then TextBox10.Focus()
        If intkeyAscii = 42 Then
            buscar("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 1)
            TextBox9.DataBindings.Clear()
            Dshijo1.Dispose()
            Dshijo1.Clear()
            Dshijo1 = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, Principal.EmpCodigo)
            TextBox9.DataBindings.Add(New Binding("Text", Dshijo1, "Table.NUMCODIGO"))
            Label21.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, Principal.EmpCodigo)
            If Label21.Text = "0" Then
                Label21.Text = ""
            End If
            e.Handled = True
        End If
        If intkeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Line range end; the description goes to Label22.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim intkeyAscii As Short = Asc(e.KeyChar)
        Dim Dshijo1 As New DataSet
        If intkeyAscii = 13 Then TextBox11.Focus()
        If intkeyAscii = 42 Then
            buscar("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 1)
            TextBox10.DataBindings.Clear()
            Dshijo1.Dispose()
            Dshijo1.Clear()
            Dshijo1 = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, Principal.EmpCodigo)
            TextBox10.DataBindings.Add(New Binding("Text", Dshijo1, "Table.NUMCODIGO"))
            Label22.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, Principal.EmpCodigo)
            If Label22.Text = "0" Then
                Label22.Text = ""
            End If
            e.Handled = True
        End If
        If intkeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Rubro range start; the lookup and description use the RUBRO table and Label25.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim intkeyAscii As Short = Asc(e.KeyChar)
        Dim Dshijo1 As New DataSet
        If intkeyAscii = 13 Then TextBox12.Focus()
        If intkeyAscii = 42 Then
            buscar("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 1)
            TextBox11.DataBindings.Clear()
            Dshijo1.Dispose()
            Dshijo1.Clear()
            Dshijo1 = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, Principal.EmpCodigo)
            TextBox11.DataBindings.Add(New Binding("Text", Dshijo1, "Table.NUMCODIGO"))
            Label25.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, Principal.EmpCodigo)
            If Label25.Text = "0" Then
                Label25.Text = ""
            End If
            e.Handled = True
        End If
        If intkeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Rubro range end. Enter jumps to the date boxes, so ComboBox3 is not part of the Enter order.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim intkeyAscii As Short = Asc(e.KeyChar)
        Dim Dshijo1 As New DataSet
        If intkeyAscii = 13 Then TextBox15.Focus()
        If intkeyAscii = 42 Then
            buscar("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 1)
            TextBox12.DataBindings.Clear()
            Dshijo1.Dispose()
            Dshijo1.Clear()
            Dshijo1 = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, Principal.EmpCodigo)
            TextBox12.DataBindings.Add(New Binding("Text", Dshijo1, "Table.NUMCODIGO"))
            Label27.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, Principal.EmpCodigo)
            If Label27.Text = "0" Then
                Label27.Text = ""
            End If
            e.Handled = True
        End If
        If intkeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Accepts only digits, slash, backspace, Enter, space and asterisk; any other key is set to 0
    ''' and dropped. When a digit arrives while the text is 2 or 5 characters long, a slash is
    ''' appended first, so typing 1, 2, 3, 4 gives 12/34. The asterisk replaces the text with
    ''' today's short date and is itself discarded.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim intkeyAscii As Short = Asc(e.KeyChar)
        Dim cadena As Object = "/0123456789" & Chr(8) & Chr(13) & " *"
        ' InStr returns 0 when the character is absent, and 0 compares equal to False.
        If InStr(CStr(cadena), Chr(intkeyAscii)) = False Then
            intkeyAscii = 0
        Else
            If intkeyAscii >= 48 And intkeyAscii <= 57 Then
                If TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5 Then
                    ' AppendText adds the slash at the end of the text wherever the caret is, so
                    ' the automatic slashes line up only when typing from left to right.
                    TextBox15.AppendText("/")
                End If
            End If
            If intkeyAscii = 13 Then TextBox16.Focus()
            If intkeyAscii = 42 Then
                TextBox15.Text = Now.ToShortDateString
                intkeyAscii = 0
            End If
        End If
        If intkeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same key rules as the Desde date box. Here Enter moves to cmdMostrar, so Enter from the last
    ''' field reaches the report button.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim intkeyAscii As Short = Asc(e.KeyChar)
        Dim cadena As Object = "/0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(CStr(cadena), Chr(intkeyAscii)) = False Then
            intkeyAscii = 0
        Else
            If intkeyAscii >= 48 And intkeyAscii <= 57 Then
                If TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5 Then
                    TextBox16.AppendText("/")
                End If
            End If
            If intkeyAscii = 13 Then cmdMostrar.Focus()
            If intkeyAscii = 42 Then
                TextBox16.Text = Now.ToShortDateString
                intkeyAscii = 0
            End If
        End If
        If intkeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Up and Down move between the filter boxes in a ring. Up from TextBox1 goes to TextBox16, and
    ''' the handlers below close the loop with Down from TextBox16 returning to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox16.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus()
            Case Keys.Down : TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox7.Focus()
            Case Keys.Down : TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox8.Focus()
            Case Keys.Down : TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox10.Focus()
            Case Keys.Down : TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox11.Focus()
            Case Keys.Down : TextBox15.Focus()
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox12.Focus()
            Case Keys.Down : TextBox16.Focus()
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox15.Focus()
            Case Keys.Down : TextBox1.Focus()
        End Select
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Order matters. Validaciones rewrites the date boxes in normalized form before ArmarCondicion
    ''' and MesesAfectados read them, and EstadisticoCompras uses the fields those two fill. A
    ''' failed validation shows no report.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            MesesAfectados()
            EstadisticoCompras()
        End If

    End Sub
    Private Sub ArmarCondicion()
        Dim val_codigo As Long
        condiciones = ""
        If CheckBox3.Checked = False Then
            ' The numeric ranges for branch, family, line and rubro go through
            ' armar_condiciones_informe. It receives the running text and returns it extended for
            ' one pair of boxes.
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "S.NUMSUCURSAL", TextBox1, TextBox2, 10, 0)
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "F.NUMFAMILIA", TextBox7, TextBox8, 10, 0)
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "L.NUMLINEA", TextBox9, TextBox10, 10, 0)
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "R.NUMRUBRO", TextBox11, TextBox12, 10, 0)

            ' Barcodes are compared as text, and quotes are doubled so a ' typed in a box stays
            ' inside the SQL literal. An empty side gives an open range; for example, only Hasta =
            ' 500 yields CODIGOBARRA <= '500'.
            If TextBox3.TextLength > 0 And TextBox4.TextLength > 0 Then
                condiciones = condiciones & "  AND P.CODIGOBARRA BETWEEN '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND  '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox3.TextLength = 0 And TextBox4.TextLength > 0 Then
                condiciones = condiciones & "  AND P.CODIGOBARRA <=  '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox3.TextLength > 0 And TextBox4.TextLength = 0 Then
                condiciones = condiciones & "  AND P.CODIGOBARRA >=  '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
            End If

            ' The combo holds descriptions, so Validar_Tabla looks up the CODESTADOPRODUCTO whose
            ' DESESTADOPRODUCTO matches the selected text for the current company.
            If ComboBox3.Text <> "TODOS" Then
                val_codigo = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "ESTADOPRODUCTO", "DESESTADOPRODUCTO", ComboBox3.Text, Principal.EmpCodigo)
                condiciones = condiciones + "AND P.CODESTADOPRODUCTO = " & val_codigo & " "
            End If
            ' The date text is inserted as Validaciones wrote it back and is converted by CAST on
            ' the server. Both bounds, one bound or none may be present.
            If TextBox15.TextLength > 0 And TextBox16.TextLength > 0 Then
                condiciones = condiciones & "  AND V.FECHAVENTA BETWEEN CAST('" & TextBox15.Text.Trim & "'  AS DATETIME) AND  CAST('" & TextBox16.Text.Trim & "' AS DATETIME )"
            End If
            If TextBox15.TextLength = 0 And TextBox16.TextLength > 0 Then
                condiciones = condiciones & "  AND V.FECHAVENTA <=  CAST('" & TextBox16.Text.Trim & "' AS DATETIME )"
            End If
            If TextBox15.TextLength > 0 And TextBox16.TextLength = 0 Then
                condiciones = condiciones & "  AND V.FECHAVENTA >=  CAST('" & TextBox15.Text.Trim & "' AS DATETIME )"
            End If

        End If
    End Sub
    ''' <summary>
    ''' Chooses the report period from the two date boxes. With both empty it is the whole current
    ''' year. With only Desde it runs from Desde to 31/12 of Desde's year; with only Hasta, from
    ''' 01/01 of Hasta's year to Hasta. With both filled they are used as typed. The year comes from
    ''' Cadenas.Derecha of the text with length 4, so the date text must end in a four-digit year.
    ''' </summary>
    Sub MesesAfectados()
        If TextBox15.Text.Trim = "" And TextBox16.Text.Trim = "" Then
            fechadesde = "01/01/" + Funcion.Cadenas.Derecha(Date.Now.ToShortDateString, 4)
            fechahasta = "31/12/" + Funcion.Cadenas.Derecha(Date.Now.ToShortDateString, 4)
        Else
            If TextBox16.Text.Trim = "" Then
                fechadesde = TextBox15.Text
                fechahasta = "31/12/" + Funcion.Cadenas.Derecha(TextBox15.Text, 4)
            Else
                If TextBox15.Text.Trim = "" Then
                    fechadesde = "01/01/" + Funcion.Cadenas.Derecha(TextBox16.Text, 4)
                    fechahasta = TextBox16.Text
                Else
                    fechadesde = TextBox15.Text
                    fechahasta = TextBox16.Text
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks each filled pair in order and stops at the first failure, showing a popup and
    ''' focusing the Hasta box. Code pairs are compared as strings and only when both sides are
    ''' filled. Each date is parsed with CDate and written back; an unparsable date, or a Hasta
    ''' earlier than Desde, returns False.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            If TextBox11.Text > TextBox12.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return False
            End If
        End If
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If TextBox15.Text.Trim <> "" Then
                Try
                    ' Assigning the Date to Text converts it to the current culture's short date
                    ' form, so later steps always see the same layout whatever the user typed.
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return False
                End Try
            End If
            If TextBox16.Text.Trim <> "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Return False
                End Try
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Leaving a code box shows its description in the matching label and rechecks its pair. Each
    ''' helper returns either message text or "0", which Mensaje ignores. The following Validated
    ''' handlers do the same for their own box, table and label.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    ''' <summary>
    ''' Product boxes look up DESPRODUCTO by CODIGOBARRA, the same column the asterisk lookup shows.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label10, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label11, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label21, "NUMLINEA", "LINEA", "DESLINEA", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label22, "NUMLINEA", "LINEA", "DESLINEA", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub
    Private Sub TextBoX11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    Private Sub TextBoX12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", Principal.EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    ''' <summary>
    ''' Normalizes the typed date. If it cannot be parsed, or it falls after Hasta, the box is
    ''' cleared and focus returns to it.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CDate(TextBox15.Text)
                If TextBox16.Text.Trim.Length <> 0 Then
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox15.Text = ""
                        TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Text = ""
                TextBox15.Focus()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Works like the Desde handler, with one more rule: Hasta must be in the same year as Desde.
    ''' The year is compared through the last four characters of both texts, and a Hasta in another
    ''' year is cleared.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    If CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Text = ""
                        TextBox16.Focus()
                    ElseIf Funcion.Cadenas.Derecha(TextBox15.Text, 4) <> Funcion.Cadenas.Derecha(TextBox16.Text, 4) Then
                        Mensaje("La Fecha Hasta debe estar dentro del mismo año")
                        TextBox16.Text = ""
                        TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Text = ""
                TextBox16.Focus()
            End Try
        End If
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub
    ''' <summary>
    ''' Shows the quantities sold of each product in each branch and month from fechadesde to
    ''' fechahasta, for the ranges of condiciones.
    ''' </summary>
    Private Sub EstadisticoCompras()
        ' A new viewer and a new report object are created on every call, so each Mostrar opens
        ' its own window. Show is modeless, so the filter form stays usable while the report is
        ' open.
        Ver = New VerInformes
        reporte = New Reportes.infEstadisticoVentasCantidad
        ' The data source is built from the period and condiciones before the report is handed to
        ' the viewer, so the viewer receives a report that already has its data.
        reporte.SetDataSource(informe.infEstadisticoVentasCantidad(fechadesde, fechahasta, condiciones))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
End Namespace
