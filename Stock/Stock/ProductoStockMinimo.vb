' Collects range filters for branch, the PRODUCTO3 level, brand and product barcode, plus a cutoff
' date, grouping ticks and an order choice, and opens the StockMinimo report in a new VerInformes
' window. On load, Texto, Limpiar and Configuraciones set the captions, the defaults, and the
' saved window state and colours; _Closing writes that state back. Each range box accepts only
' characters in StringCadena, opens a lookup on '*', moves on with Enter or the arrow keys, and
' fills its description label when validated. Mostrar runs Validaciones, then ArmarCondicion, then
' infReposicionStock, which builds the sort through ArmarOrden. The condicion, orden and flag
' fields are shared by these steps and rebuilt on each click.
Imports System.IO

Namespace Stock
''' <summary>
''' Report filter form for products at or below minimum stock. It turns the range boxes into an SQL
''' condition and a sort order, and keeps its window state and gradient colours in ElriVo.xml
''' beside the executable.
''' </summary>
Partial Public Class ProductoStockMinimo
    Dim i As Integer
    ''' <summary>
    ''' SQL fragment rebuilt from scratch by ArmarCondicion on every Mostrar click and then passed
    ''' to informe.InfStockMinimo. It is either empty or a chain of clauses that each begin with
    ''' AND.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Sort clause. infReposicionStock starts it with the branch column, and ArmarOrden appends one
    ''' column per ticked grouping and then the product key.
    ''' </summary>
    Dim orden As String
    ''' <summary>
    ''' Names of the two gradient colours. Only ColorChanged assigns them, and _Closing writes
    ''' whatever they hold into the XML file.
    ''' </summary>
    Dim Color1, Color2 As String
    Dim canDecimales As Integer
    ''' <summary>
    ''' Flags set in infReposicionStock: titulo is 1 when the title should repeat on every page, and
    ''' tipo is 0 for alphabetical order or 1 for numeric order. ArmarOrden reads tipo, so tipo must
    ''' be set before it runs.
    ''' </summary>
    Dim titulo, tipo As Byte
    ''' <summary>
    ''' Each flag is 1 when its grouping checkbox is ticked and 0 otherwise, and ArmarOrden assigns
    ''' all six. Only rubro and marca are passed on to the report data.
    ''' </summary>
    Dim familia, linea, rubro, categoria, subcategoria, marca As Byte

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints first so the background gradient shows the new colour right away, then records
        ' both colour names for saving on close.
        Me.Refresh()
        ' Color.Name gives the known-colour name, which Configuraciones turns back into a colour
        ' with Color.FromName on the next load.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bColorBack As System.Drawing.Brush = Nothing
        Try
            ' The ForwardDiagonal mode runs the gradient from TopLeftColor at the top-left corner
            ' to BottomRightColor at the bottom-right corner.
            bColorBack = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' The empty Catch keeps painting from failing, for example when the client area has
            ' zero width or height (as when minimised) and LinearGradientBrush rejects the
            ' rectangle.
            e.Graphics.FillRectangle(bColorBack, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed on every path, including after a failed paint, so each repaint
            ' does not leave a GDI+ brush behind.
            If Not bColorBack Is Nothing Then bColorBack.Dispose()
        End Try

    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Forces a full repaint because the gradient is stretched over ClientRectangle, so a size
        ' change alters every pixel and not just the newly exposed area.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Applies the saved settings. ElriVo.xml must exist next to the executing assembly and
    ''' contain configuration/Usuario, or Load or the loop throws, and _Load does not catch it.
    ''' Every "add" child needs both a key and a value attribute.
    ''' </summary>
    Private Sub Configuraciones()
        Dim fileconfig As FileInfo
        Dim Posicion As String
        Dim myNodo As Xml.XmlNode
        Dim a1 As System.Reflection.Assembly
        a1 = System.Reflection.Assembly.GetExecutingAssembly
        Posicion = a1.Location()
        Dim Ruta1 As String
        Ruta1 = Posicion
        ' The first assignment to Ruta1 is overwritten here. Only the folder of the executing
        ' assembly is kept, and the settings file is always looked up there.
        Ruta1 = System.IO.Path.GetDirectoryName(Posicion)
        fileconfig = New FileInfo(Ruta1 & "\ElriVo.xml")
        Dim xmldoc As New Xml.XmlDocument
        xmldoc.Load(fileconfig.FullName)

        ' Every child of Usuario is checked against all three keys. Nodes that are not "add", or
        ' whose key matches none of the three, are ignored.
        For Each myNodo In xmldoc("configuration")("Usuario")
            If myNodo.Name = "add" Then
                ' The key equal to the form's Name holds the window state: "1" maximises the form
                ' and any other value restores it to normal. If the form has no entry, the state
                ' stays as designed.
                If myNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If myNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' The colour keys are the form name with "Color1" or "Color2" appended. For a form
                ' named X, the keys are "XColor1" and "XColor2".
                If myNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(myNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If myNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(myNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones over the same file and keys, but only rewrites entries that already
    ''' exist. It adds no new nodes, so a form with no entries in the file never has its settings
    ''' saved. Errors while loading or saving the file are not caught here.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim fileconfig As FileInfo
        Dim Posicion As String
        Dim myNodo As Xml.XmlNode
        Dim a1 As System.Reflection.Assembly
        a1 = System.Reflection.Assembly.GetExecutingAssembly
        Posicion = a1.Location()
        Dim Ruta1 As String
        Ruta1 = Posicion
        Ruta1 = System.IO.Path.GetDirectoryName(Posicion)
        fileconfig = New FileInfo(Ruta1 & "\ElriVo.xml")
        Dim xmldoc As New Xml.XmlDocument
        xmldoc.Load(fileconfig.FullName)

        For Each myNodo In xmldoc("configuration")("Usuario")
            If myNodo.Name = "add" Then
                If myNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stores "1" for a maximised window and "0" otherwise; any state other than
                    ' maximised, minimised included, is saved as "0". Configuraciones reads these
                    ' values back.
                    If Me.WindowState = FormWindowState.Maximized Then
                        myNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        myNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If myNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    myNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If myNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    myNodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' Saving rewrites the whole file in place, so the other forms' entries under Usuario are
        ' kept as they were loaded.
        xmldoc.Save(fileconfig.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto rather than with Handles. Character code 27 (Esc)
    ''' closes the form, which triggers _Closing and the settings save.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets every range box and its description label, sets the date to today, turns on the
    ''' repeat-title option, clears all grouping ticks and selects alphabetical order. It ends with
    ''' focus on TextBox1. The Tag values left by earlier lookups are not cleared.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox16.Text = ""
        TextBox17.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label35.Text = ""
        Label36.Text = ""
        ' cargarcombobox already selects index 0, so the second assignment only repeats it. Any
        ' exception here is swallowed so the remaining resets still run.
        Try
            cargarcombobox()
            FlatComboBox3.SelectedIndex = 0
        Catch ex As Exception
        End Try

        Fecha1.ResetText()
        Fecha1.Text = Now.ToShortDateString
        FlatCheckBox1.Checked = True
        FlatCheckBox2.Checked = False
        FlatCheckBox3.Checked = False
        FlatCheckBox4.Checked = False
        FlatCheckBox5.Checked = False
        FlatCheckBox6.Checked = False
        FlatCheckBox7.Checked = False
        RadioButton1.Checked = True
        TextBox1.Focus()

    End Sub
    ''' <summary>
    ''' Sets the captions, using PRODUCTO1, PRODUCTO2 and PRODUCTO3 as the names of the three
    ''' product levels, fills cbxReposicion and attaches the Esc and F9 key handlers. It must run
    ''' only once per form instance, because a second call would attach Salir and Opciones again and
    ''' add the combo items a second time.
    ''' </summary>
    Sub Texto()
        Label1.Text = "Desde Sucursal"
        Label2.Text = "Hasta Sucursal"
        Label7.Text = "Desde " & PRODUCTO3 & ""
        Label8.Text = "Hasta " & PRODUCTO3 & ""
        Label29.Text = "Desde Marca"
        Label30.Text = "Hasta Marca"
        Label9.Text = "Desde Producto"
        Label10.Text = "Hasta Producto"
        Label24.Text = "Hasta Fecha"
        Label45.Text = "Orden"
        FlatCheckBox2.Text = PRODUCTO1
        FlatCheckBox3.Text = PRODUCTO2
        FlatCheckBox4.Text = PRODUCTO3
        FlatCheckBox5.Text = "Categoria"
        FlatCheckBox6.Text = "Sub Categoria"
        FlatCheckBox7.Text = "Marca"
        cargarcombobox2()
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")

        ' Attached with AddHandler instead of Handles, so each call to Texto adds another
        ' subscription.
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones

    End Sub
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters here. Captions and combo items come first. Limpiar then sets the defaults
        ' and takes focus to TextBox1, which overrides the cmdMostrar focus just before it.
        ' Configuraciones runs last so the saved window state and colours replace the designer
        ' values, and any exception it raises ends the Load handler.
        Texto()
        Me.cmdMostrar.Focus()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion must run before infReposicionStock because that method reads condicion.
        ' Nothing runs when validation fails.
        If Validaciones() Then
            ArmarCondicion()
            infReposicionStock()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Each range box uses the same filter: a character not in StringCadena is turned into 0,
        ' which marks the key as handled and drops it. Enter (13) moves focus along the chain
        ' TextBox1, 2, 7, 8, 16, 17, 9, 10, Fecha1, cmdMostrar.
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then TextBox2.Focus()
            ' The '*' key (42) opens the branch lookup. When the picked key is not "0", the box
            ' stores it: Tag gets the record key, Text the visible number and the label the
            ' description. The '*' itself is always swallowed.
            If tecla = 42 Then
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "",
                                "", "", "", "", "", "", "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = "0" Then
                    TextBox1.Tag = MdBuscador.Campo_clave_tablas
                    TextBox1.Text = MdBuscador.Campo_numero_tablas
                    Label13.Text = MdBuscador.Campo_descripcion_tablas
                End If
                tecla = 0
            End If
        End If
        If tecla = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then TextBox7.Focus()
            If tecla = 42 Then
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "",
                                "", "", "", "", "", "", "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = "0" Then
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Label14.Text = MdBuscador.Campo_descripcion_tablas
                End If
                tecla = 0
            End If
        End If
        If tecla = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then TextBox8.Focus()
        End If
        ' This check sits outside the Else, but tecla has already been set to 0 when '*' is
        ' missing from StringCadena. So the lookup opens only if StringCadena accepts '*', the
        ' same as for TextBox1 and TextBox2.
        If tecla = 42 Then
            ' Looks up the RUBRO table, whose caption uses the PRODUCTO3 label, and fills
            ' TextBox7, its Tag and Label19 with the selection.
            MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "",
                      "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label19.Text = MdBuscador.Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then TextBox16.Focus()
        End If
        If tecla = 42 Then
            MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "",
                      "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox8.Tag = MdBuscador.Campo_clave_tablas
                TextBox8.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then TextBox17.Focus()
        End If
        If tecla = 42 Then
            ' Brand lookup. TextBox16 and TextBox17 hold the lower and upper brand bounds, and
            ' their descriptions go to Label35 and Label36.
            MdBuscador.Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca", "",
                      "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox16.Tag = MdBuscador.Campo_clave_tablas
                TextBox16.Text = MdBuscador.Campo_numero_tablas
                Label35.Text = MdBuscador.Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then TextBox9.Focus()
        End If
        If tecla = 42 Then
            MdBuscador.Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca", "",
                      "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox17.Tag = MdBuscador.Campo_clave_tablas
                TextBox17.Text = MdBuscador.Campo_numero_tablas
                Label36.Text = MdBuscador.Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then TextBox10.Focus()
        End If
        If tecla = 42 Then
            ' The product lookup joins LINEA and MARCA, so the description is shown as the trimmed
            ' product name followed by the brand name. It filters on PRODUCTOACTIVO = 1 and the
            ' company, and adds columns for the original code, the entry date (SQL style 103,
            ' dd/mm/yyyy), the brand and the line.
            MdBuscador.Buscar_Tabla("PRODUCTOS P LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN MARCA M ON M.CODMARCA = P.CODMARCA", "RTRIM(DESPRODUCTO) +' '+ DESMARCA", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ",
                "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "DESMARCA", "MARCA", "DESLINEA", "LINEA", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox9.Tag = MdBuscador.Campo_clave_tablas
                TextBox9.Text = MdBuscador.Campo_numero_tablas
                Label21.Text = MdBuscador.Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then Me.Fecha1.Focus()
        End If
        If tecla = 42 Then
            MdBuscador.Buscar_Tabla("PRODUCTOS P LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN MARCA M ON M.CODMARCA = P.CODMARCA", "RTRIM(DESPRODUCTO) +' '+ DESMARCA", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ",
                "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "DESMARCA", "MARCA", "DESLINEA", "LINEA", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox10.Tag = MdBuscador.Campo_clave_tablas
                TextBox10.Text = MdBuscador.Campo_numero_tablas
                Label22.Text = MdBuscador.Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Enter moves focus to Mostrar. '*' shows the date control's own message. Neither key is
    ''' marked handled, so both characters still reach the control.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then cmdMostrar.Focus()

        If tecla = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If

    End Sub
    ''' <summary>
    ''' Up and Down move through the same chain as Enter, and the ends wrap around: Up from TextBox1
    ''' goes to Fecha1, and Down from Fecha1 goes back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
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
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox17.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' On leaving the box, descripcion_rango receives the box, its label, the number column,
        ' the table, the description column and EmpCodigo. Whatever string it returns is shown
        ' through Mensaje.
        Mensaje(funcion.descripcion_rango(TextBox1, Label13, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label14, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label19, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label20, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.descripcion_rango(TextBox16, Label35, "NUMMARCA", "MARCA", "DESMARCA", EmpCodigo))
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.descripcion_rango(TextBox17, Label36, "NUMMARCA", "MARCA", "DESMARCA", EmpCodigo))
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Products are matched on CODIGOBARRA, the same column that ArmarCondicion filters on.
        Mensaje(funcion.descripcion_rango(TextBox9, Label21, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label22, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    ''' <summary>
    ''' Checks each From/To pair only when both boxes are filled, comparing their text. At the first
    ''' pair where To sorts before From, it shows a message, moves focus and returns False. After
    ''' that, a blank date fails. Otherwise the function returns True.
    ''' </summary>
    Private Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox16.Text.Length <> 0 And TextBox17.Text.Length <> 0 Then
            If TextBox17.Text < TextBox16.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox17.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If
        If Fecha1.Text = "" Then
            Mensaje("Ingrese una Fecha")
            Me.Fecha1.Focus()

            Validaciones = False
            Exit Function
        Else
            Validaciones = True
        End If

    End Function

    ''' <summary>
    ''' Doubles single quotes so the value stays inside one SQL string literal. For example, O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' For each range, at most one of three branches applies: both bounds, From only (&gt;=) or To
    ''' only (&lt;=). A range with both boxes blank adds nothing. The values are trimmed,
    ''' quote-escaped and compared as SQL strings. For example, From "3" with To blank gives "AND
    ''' S.NUMSUCURSAL &gt;= '3' ". Because every clause starts with AND, the result can only be
    ''' appended after a condition that already holds a predicate.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicion = condicion & " AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & TextoSql(TextBox7.Text.Trim) & "' AND R.NUMRUBRO <= '" & TextoSql(TextBox8.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & TextoSql(TextBox7.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & TextoSql(TextBox8.Text.Trim) & "' "
        End If
        If TextBox16.Text.Trim.Length <> 0 And TextBox17.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND MC.NUMMARCA >= '" & TextoSql(TextBox16.Text.Trim) & "' AND MC.NUMMARCA  <= '" & TextoSql(TextBox17.Text.Trim) & "' "
        End If
        If TextBox16.Text.Trim.Length <> 0 And TextBox17.Text.Trim.Length = 0 Then
            condicion = condicion & "AND MC.NUMMARCA  >= '" & TextoSql(TextBox16.Text.Trim) & "' "
        End If
        If TextBox16.Text.Trim.Length = 0 And TextBox17.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND MC.NUMMARCA  <= '" & TextoSql(TextBox17.Text.Trim) & "' "
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & TextoSql(TextBox9.Text.Trim) & "' AND P.CODIGOBARRA <= '" & TextoSql(TextBox10.Text.Trim) & "' "
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & TextoSql(TextBox9.Text.Trim) & "' "
        End If
        If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & TextoSql(TextBox10.Text.Trim) & "' "
        End If

    End Sub
    Public Sub infReposicionStock()

        ' The flags are rebuilt on each click from the current controls, so nothing carries over
        ' from an earlier report.
        If FlatCheckBox1.Checked = True Then
            titulo = 1
        Else
            titulo = 0
        End If
        ' The base sort is set here, before ArmarOrden appends to it. For example, alphabetical
        ' order, with only FlatCheckBox4 ticked and CODIGO chosen, gives " ORDER BY NUMSUCURSAL ,
        ' NUMRUBRO , CODIGOBARRA".
        If RadioButton1.Checked = True Then
            tipo = 0
            orden = " ORDER BY NUMSUCURSAL "
        Else
            tipo = 1
            orden = " ORDER BY SUCURSALORDEN "
        End If
        ArmarOrden()

        ' Each click builds a new viewer window and a new report, so earlier report windows stay
        ' open alongside it.
        Ver = New VerInformes
        reporte = New Reportes.StockMinimo
        ' The date is passed as Fecha1.FechaCadena. The range box texts are passed untrimmed and
        ' the description labels as displayed, alongside the already-escaped condicion, the rubro
        ' and marca flags, and the text of cbxReposicion.
        reporte.SetDataSource(informe.InfStockMinimo(Fecha1.FechaCadena, TextBox1.Text, TextBox2.Text, TextBox7.Text, TextBox8.Text, TextBox9.Text, TextBox10.Text, Label13.Text, Label14.Text,
                                                     Label19.Text, Label20.Text, Label35.Text, Label36.Text, Label21.Text, Label22.Text, PRODUCTO1, PRODUCTO2, PRODUCTO3, condicion,
                                                     rubro, marca, cbxReposicion.Text))
        ' The group tree is hidden and the viewer is maximised before Show, so it opens
        ' full-screen without the side panel.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub
    ''' <summary>
    ''' Clears the list before adding, so repeated calls from Limpiar always leave exactly the two
    ''' items, with CODIGO selected.
    ''' </summary>
    Private Sub cargarcombobox()
        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CODIGO")
        FlatComboBox3.Items.Add("DESCRIPCION")
        FlatComboBox3.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' The columns are appended in a fixed order: family, line, PRODUCTO3 level, category,
    ''' subcategory, brand, then the product key. Each grouping uses its NUM column when tipo is 0
    ''' and its ORDEN column when tipo is 1.
    ''' </summary>
    Private Sub ArmarOrden()
        If FlatCheckBox2.Checked = True Then
            familia = 1
            If tipo = 0 Then
                orden = orden & ", NUMFAMILIA "
            Else
                orden = orden & ", FAMILIAORDEN "
            End If
        Else
            familia = 0
        End If
        If FlatCheckBox3.Checked = True Then
            linea = 1
            If tipo = 0 Then
                orden = orden & ", NUMLINEA "
            Else
                orden = orden & ", LINEAORDEN "
            End If
        Else
            linea = 0
        End If

        If FlatCheckBox4.Checked = True Then
            rubro = 1
            If tipo = 0 Then
                orden = orden & ", NUMRUBRO "
            Else
                orden = orden & ", RUBROORDEN "
            End If
        Else
            rubro = 0
        End If

        If FlatCheckBox5.Checked = True Then
            categoria = 1
            If tipo = 0 Then
                orden = orden & ", NUMCATEGORIA "
            Else
                orden = orden & ", CATEGORIAORDEN "
            End If
        Else
            categoria = 0
        End If

        If FlatCheckBox6.Checked = True Then
            subcategoria = 1
            If tipo = 0 Then
                orden = orden & ", NUMSUBCATEGORIA "
            Else
                orden = orden & ", SUBCATEGORIAORDEN "
            End If
        Else
            subcategoria = 0
        End If

        If FlatCheckBox7.Checked = True Then
            marca = 1
            If tipo = 0 Then
                orden = orden & ", NUMMARCA"
            Else
                orden = orden & ", MARCAORDEN "
            End If
        Else
            marca = 0
        End If

        ' The final key comes from FlatComboBox3. CODIGO maps to CODIGOBARRA or CODIGOBARRAORDEN,
        ' depending on tipo. DESCRIPCION maps to DESPRODUCTO for both types. If the selected item
        ' matches neither case, no product column is added.
        If tipo = 0 Then
            Select Case FlatComboBox3.SelectedItem
                Case "CODIGO"
                    orden = orden & ", CODIGOBARRA"
                Case "DESCRIPCION"
                    orden = orden & ", DESPRODUCTO"
            End Select
        Else
            Select Case FlatComboBox3.SelectedItem
                Case "CODIGO"
                    orden = orden & ", CODIGOBARRAORDEN"
                Case "DESCRIPCION"
                    orden = orden & ", DESPRODUCTO"
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyDown in Texto. F9 opens a product search in which ISNULL turns an
    ''' empty original code or entry date into '', and this handler does not read the result.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            MdBuscador.Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "",
                "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
        End If
    End Sub

    Private Sub TextBox10_TextChanged(sender As Object, e As EventArgs) Handles TextBox10.TextChanged

    End Sub
    ''' <summary>
    ''' Adds the items without clearing, so a second call would list each item twice. Texto calls it
    ''' once during load, no item is selected here, and Limpiar does not reset this combo.
    ''' </summary>
    Private Sub cargarcombobox2()
        cbxReposicion.Items.Add("Todos")
        cbxReposicion.Items.Add("Faltante")
    End Sub
End Class
End Namespace
