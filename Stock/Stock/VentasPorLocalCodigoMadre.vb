' Windows Forms filter screen that collects from/to ranges for branch, product barcode, family,
' line, rubro, sale date, colour and, when CheckBox4 is ticked, talle, and turns them into SQL
' condition text for StockPorLocal. Pressing '*' in a range box opens the BuscarCodigo lookup
' dialog, which leaves the chosen key in campo_clave_tablas; the key handler then rebinds the box
' to the number read for that key and fills the paired description label. Each box's Validated
' handler refreshes its label and re-checks its pair through the Funcion helper. The Mostrar
' button runs Validaciones, then ArmarCondicion and ArmarOrden, which rebuild the shared
' condiciones and orden fields, and only then calls StockPorLocal. Window state and the two
' gradient colours are read from ElriVo.xml on Load and written back on Closing, with ColorChanged
' keeping Color1 and Color2 current in between.
Imports SentInformes
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine

Namespace stock
Partial Public Class VentasPorLocalCodigoMadre
    ''' <summary>
    ''' The Global qualifier makes the type resolve to the imported SentInformes namespace rather
    ''' than to this field, which has the same name.
    ''' </summary>
    Dim SentInformes As New Global.SentInformes.Informes
    ''' <summary>
    ''' Shared helper behind every lookup in this form: DsRecorrerTabla and Descripcion_Tabla after
    ''' a '*' search, and descripcion_rango and validacion_rango_informe on Validated.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim condiciones As String = ""
    ''' <summary>
    ''' Reset to empty by ArmarOrden on every Mostrar click.
    ''' </summary>
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    ''' <summary>
    ''' Holds the key returned by the last lookup dialog. It is a String, so the numeric 0 assigned
    ''' in Limpiar, buscar_tabla and buscar_producto is stored as "0", and that value reaches the
    ''' lookup helpers when the dialog is cancelled.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim moneda_informe As Long = 0
    Dim ann As New Funcion.Sistema
    Private CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Colour names captured by ColorChanged and written to ElriVo.xml in Linea_Closing.
    ''' </summary>
    Private Color1, Color2 As String

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours. Each colour is stored by its Name, the
    ''' same text Configuraciones later turns back into a colour with Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Replaces the plain background with a diagonal gradient that runs from TopLeftColor to
    ''' BottomRightColor across the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        ' LinearGradientBrush throws for an empty rectangle, as when the form is minimised; the
        ' empty Catch lets painting be skipped in that case.
        Try
            b = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' b stays Nothing when the brush constructor throws, so the check keeps Dispose from
            ' being called on nothing.
            If b IsNot Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub

    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' The gradient is sized to the client rectangle, so a full repaint is forced whenever the
        ' form changes size.
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Reads the window state and gradient colours from ElriVo.xml in the folder of the executing
    ''' assembly. Load throws if the file is missing, and the loop needs a configuration/Usuario
    ''' element.
    ''' </summary>
    Public Sub Configuraciones()
        ' The file is found next to the executing assembly, not in the current working directory,
        ' so the result does not depend on where the program was started from.
        Dim assem As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim StrPathActual As String

        StrPathActual = assem.Location
        StrPathActual = System.IO.Path.GetDirectoryName(StrPathActual)
        Dim t As New System.IO.FileInfo(StrPathActual & "\ElriVo.xml")

        ' create new XmlDocument
        Dim d As New Xml.XmlDocument

        ' load from file
        d.Load(t.FullName)

        Dim xn As Xml.XmlNode
        ' The element indexer returns the first child with that name; only "add" children are
        ' read, so comments and other nodes under Usuario are skipped.
        For Each xn In d("configuration")("Usuario")
            If xn.Name = "add" Then
                ' Only the text "1" maximises the form; any other value, including a blank one,
                ' gives the Normal state.
                If xn.Attributes.GetNamedItem("key").Value = "MovimientoCompras" Then
                    If xn.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                ' Both colour keys feed the gradient controls; setting them here also changes what
                ' OnPaintBackground draws on the next repaint.
                If xn.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor1" Then
                    TopLeftColor.Color = Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xn.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor2" Then
                    BottomRightColor.Color = Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones in reverse: it loads the same file, overwrites the value of each
    ''' matching "add" entry and saves it. Keys missing from the file are not added, so only
    ''' settings that already exist there are persisted.
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        Dim assem As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim StrPathActual As String

        StrPathActual = assem.Location
        StrPathActual = System.IO.Path.GetDirectoryName(StrPathActual)
        Dim t As New System.IO.FileInfo(StrPathActual & "\ElriVo.xml")

        ' create new XmlDocument
        Dim d As New Xml.XmlDocument

        ' load from file
        d.Load(t.FullName)

        Dim xn As Xml.XmlNode
        For Each xn In d("configuration")("Usuario")
            If xn.Name = "add" Then
                If xn.Attributes.GetNamedItem("key").Value = "MovimientoCompras" Then
                    ' Maximized is saved as "1"; both Normal and Minimized are saved as "0", so a
                    ' form closed while minimised reopens in the Normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xn.Attributes.GetNamedItem("value").Value = "1"

                    Else
                        xn.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If xn.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor1" Then
                    ' Color1 and Color2 hold whatever ColorChanged last captured, written as the
                    ' colour name Configuraciones reads back.
                    xn.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xn.Attributes.GetNamedItem("key").Value = "MovimientoComprasColor2" Then
                    xn.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Writes the whole document back over the same file, keeping every entry that was not
        ' touched.
        d.Save(t.FullName)
    End Sub

    ''' <summary>
    ''' Styles and wires only the direct children of elControl; the loop does not recurse, so
    ''' controls nested inside a GroupBox or panel get neither the font and colour nor the Esc
    ''' handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim funcionColor As New Funcion.Funcion

        ' Each size adds a quarter point to its setting; for example, a TAMANO1 of 8 gives 8.25 pt
        ' for text boxes, radio buttons, combo boxes and check boxes.
        Dim Tam1 As Single = TAMANO1 + 0.25
        Dim Tam2 As Single = TAMANO2 + 0.25
        Dim Tam3 As Single = TAMANO3 + 0.25
        Dim Tam4 As Single = TAMANO4 + 0.25
        Dim miControl As Control

        For Each miControl In elControl.Controls
            ' Attaching Salir to every child means Esc closes the form whichever of these controls
            ' has focus.
            AddHandler miControl.KeyPress, AddressOf Salir


            ' Controls are matched by the exact name of their runtime class, so a subclass with
            ' another class name falls through every branch and keeps its designer font and
            ' colour.
            If miControl.GetType().Name = "TextBox" Or miControl.GetType().Name = "RadioButton" Or miControl.GetType().Name = "TxtConta" Or miControl.GetType().Name = "ComboBox" Then
                miControl.Font = New System.Drawing.Font("Microsoft Sans Serif", CSng(Tam1), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The colour setting is split into red, green and blue by the Funcion helper;
                ' CByte throws if any part falls outside 0 to 255.
                miControl.ForeColor = Color.FromArgb(CByte(funcionColor.ColorRed(CONCOLOR1)), CByte(funcionColor.ColorGreen(CONCOLOR1)), CByte(funcionColor.ColorBlue(CONCOLOR1)))

            End If

            ' Labels and group boxes use the second size and the second colour setting.
            If miControl.GetType().Name = "Label" Or miControl.GetType().Name = "GroupBox" Then
                miControl.Font = New System.Drawing.Font("Microsoft Sans Serif", CSng(Tam2), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                miControl.ForeColor = Color.FromArgb(CByte(funcionColor.ColorRed(CONCOLOR2)), CByte(funcionColor.ColorGreen(CONCOLOR2)), CByte(funcionColor.ColorBlue(CONCOLOR2)))

            End If

            ' Check boxes share the first size with text boxes but take their colour from the
            ' fourth setting.
            If miControl.GetType().Name = "CheckBox" Then
                miControl.Font = New System.Drawing.Font("Microsoft Sans Serif", CSng(Tam1), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                miControl.ForeColor = Color.FromArgb(CByte(funcionColor.ColorRed(CONCOLOR4)), CByte(funcionColor.ColorGreen(CONCOLOR4)), CByte(funcionColor.ColorBlue(CONCOLOR4)))

            End If

            ' Buttons use the third size and the third colour setting.
            If miControl.GetType().Name = "Button" Then
                miControl.Font = New System.Drawing.Font("Microsoft Sans Serif", CSng(Tam3), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                miControl.ForeColor = Color.FromArgb(CByte(funcionColor.ColorRed(CONCOLOR3)), CByte(funcionColor.ColorGreen(CONCOLOR3)), CByte(funcionColor.ColorBlue(CONCOLOR3)))

            End If
        Next
    End Sub

    ''' <summary>
    ''' Character code 27 is Escape in ASCII. Closing the form raises Closing, so pressing Esc also
    ''' saves the window settings through Linea_Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 27 Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' "0" is the no-message value returned by the helper functions, so passing their result
    ''' straight in shows a popup only when there is real text to show.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            ' The popup shows itself and then fades away without the user having to dismiss it.
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True

        End If
    End Sub

    ''' <summary>
    ''' Empties every range box and description label so the next Mostrar click starts with no
    ''' filters, then puts the caret in the first branch box.
    ''' </summary>
    Public Sub Limpiar()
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
        TextBox5.Text = ""
        TextBox13.Text = ""
        TextBox6.Text = ""
        TextBox16.Text = ""
        TextBox14.Text = ""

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
        Label17.Text = ""
        Label23.Text = ""
        Label28.Text = ""
        Label30.Text = ""

        ' Assigning the number 0 stores the text "0", the same value a cancelled lookup leaves
        ' behind.
        campo_clave_tablas = 0
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Fills the captions at run time; the three product grouping labels take their wording from
    ''' PRODUCTO1, PRODUCTO2 and PRODUCTO3.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Desde Sucursal"
        Label3.Text = "Hasta Sucursal"
        Label2.Text = "Desde Codigo Producto"
        Label9.Text = "Hasta Codigo Producto"
        Label4.Text = "Desde " & PRODUCTO1
        Label12.Text = "Hasta " & PRODUCTO1
        Label5.Text = "Desde " & PRODUCTO2
        Label13.Text = "Hasta " & PRODUCTO2
        Label26.Text = "Desde " & PRODUCTO3
        Label14.Text = "Hasta " & PRODUCTO3
        Label8.Text = "Desde Fecha"
        Label15.Text = "Hasta Fecha"
        CheckBox3.Text = "TODOS"

        ' The ampersand marks the access key, so Alt+M presses Mostrar and Alt+L presses Limpiar.
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    Private Sub FichaArticulo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Styling runs first so the later steps act on controls that already have their final
        ' fonts and colours; Configuraciones then restores the saved window state and gradient
        ' colours.
        AsignarEventos(Me)
        Limpiar()
        texto()

        Configuraciones()
        ' Shows or hides the talle boxes according to CheckBox4's starting state, since
        ' CheckedChanged does not fire for the value set in the designer.
        If CheckBox4.Checked = True Then
            TextBox16.Visible = True
            TextBox14.Visible = True
            Label28.Visible = True
            Label30.Visible = True
        Else
            TextBox16.Visible = False
            TextBox14.Visible = False
            Label29.Visible = False
            Label24.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' BuscarCodigo takes its table and column names from the shared CodigoBus, NumCodigoBus,
    ''' DescripcionBus and NombretablaBus variables, so they must be set before ShowDialog. The key
    ''' is reset first, so a cancelled dialog leaves "0" in campo_clave_tablas instead of an older
    ''' choice.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim f As New BuscarCodigo
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        f.Text = nombre_tabla
        f.ShowDialog()
        ' The selected key is read only on OK, and before Dispose, since the result is taken from
        ' the form itself.
        If f.DialogResult = DialogResult.OK Then
            Dim parametro As parametros
            parametro = f.ResultadoBusqueda
            campo_clave_tablas = parametro.CodBuscar
        End If
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves on to the "to" box. '*' (character code 42) opens the branch lookup, rebinds
    ''' this box to the number found for the chosen key and writes the branch description into
    ''' Label6. The same pattern repeats for every range box below.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Enter arrives in KeyPress as a carriage return, whose code 13 equals the value of
        ' Keys.Enter, so the enum can be compared with the character code directly.
        If tecla = Keys.Enter Then
            TextBox2.Focus()

        End If

        If tecla = 42 Then
            Dim ds As New DataSet

            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            ' Earlier bindings are cleared first because adding a second binding for the same Text
            ' property throws.
            TextBox1.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' The binding expects the returned set to hold a table named Table with a NUMCODIGO
            ' column; the box then shows that column's value.
            TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label6.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' A description of "0" means nothing was found for the key, as after a cancelled
            ' dialog, so the label is left empty.
            If Label6.Text = "0" Then
                Label6.Text = ""
            End If
            ' Marking the key handled keeps the '*' itself from being typed into the box.
            e.Handled = True
        End If
        ' A null character is dropped without being typed.
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' "To" side of the branch range: same lookup as TextBox1, with the description in Label7;
    ''' Enter moves to the first product box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox3.Focus()

        End If

        If tecla = 42 Then
            Dim ds As New DataSet

            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            TextBox2.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label7.Text = "0" Then
                Label7.Text = ""
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Product boxes use buscar_producto's joined search and then read the barcode for the chosen
    ''' product code, so the box holds CODIGOBARRA rather than the internal code.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox4.Focus()

        End If

        If tecla = 42 Then
            Dim ds As New DataSet

            buscar_producto()
            TextBox3.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label10.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label10.Text = "0" Then
                Label10.Text = ""
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' "To" side of the product range; the description goes to Label11 and Enter moves to the first
    ''' family box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox7.Focus()

        End If

        If tecla = 42 Then
            Dim ds As New DataSet

            buscar_producto()
            TextBox4.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label11.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label11.Text = "0" Then
                Label11.Text = ""
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Family lookups pass 2 as the search order; the chosen family's number fills the box and its
    ''' description fills Label19.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox8.Focus()

        End If

        If tecla = 42 Then
            Dim ds As New DataSet

            buscar_tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 2)
            TextBox7.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label19.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            If Label19.Text = "0" Then
                Label19.Text = ""
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' "To" side of the family range, with the description in Label20.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox9.Focus()

        End If

        If tecla = 42 Then
            Dim ds As New DataSet

            buscar_tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 2)
            TextBox8.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label20.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            If Label20.Text = "0" Then
                Label20.Text = ""
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Line lookups follow the family pattern against the LINEA table, with the description in
    ''' Label21.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox10.Focus()

        End If

        If tecla = 42 Then
            Dim ds As New DataSet

            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 2)
            TextBox9.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            TextBox9.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label21.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            If Label21.Text = "0" Then
                Label21.Text = ""
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' "To" side of the line range, with the description in Label22.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox11.Focus()

        End If

        If tecla = 42 Then
            Dim ds As New DataSet

            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 2)
            TextBox10.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            TextBox10.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label22.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            If Label22.Text = "0" Then
                Label22.Text = ""
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Rubro lookups follow the same pattern against the RUBRO table, with the description in
    ''' Label25.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox12.Focus()

        End If

        If tecla = 42 Then
            Dim ds As New DataSet

            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 2)
            TextBox11.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            TextBox11.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label25.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            If Label25.Text = "0" Then
                Label25.Text = ""
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' "To" side of the rubro range; Enter moves on to the first date box.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox15.Focus()

        End If

        If tecla = 42 Then
            Dim ds As New DataSet

            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 2)
            TextBox12.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label27.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            If Label27.Text = "0" Then
                Label27.Text = ""
            End If
            e.Handled = True
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Up and Down arrows walk the range boxes in on-screen order; Up from this first box wraps to
    ''' the last talle box, and TextBox14's Down wraps back here, closing the cycle.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub


    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select

    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub


    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select

    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select

    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select

    End Sub


    ''' <summary>
    ''' Down leaves the rubro pair for the first date box, following the same order as the Enter
    ''' key.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select

    End Sub


    ''' <summary>
    ''' Does the same reset as the Limpiar step run on Load.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' The steps must run in this order: a failed check returns before condiciones or orden are
    ''' touched, and both fields are rebuilt before StockPorLocal is called.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() = True Then
            ArmarCondicion()
            ArmarOrden()
            StockPorLocal()
        End If

    End Sub

    ''' <summary>
    ''' Trims the value and doubles each single quote so it can sit inside a quoted SQL literal; for
    ''' example, O'Neil becomes O''Neil.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return valor.Trim.Replace("'", "''")
    End Function

    ''' <summary>
    ''' For each from/to pair: both filled gives a two-sided range, only "from" gives &gt;=, only
    ''' "to" gives &lt;=, and two empty boxes add nothing. Every fragment begins with AND, so the
    ''' result only forms valid SQL when placed after an existing condition.
    ''' </summary>
    Private Sub ArmarCondicion()

        condiciones = ""

        If CheckBox3.Checked = False Then
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
                ' When both branch boxes are filled they are compared as unquoted numbers through
                ' Val, which reads leading digits only; "3" and "7" give "AND S.NUMSUCURSAL >= 3
                ' AND S.NUMSUCURSAL <= 7 ", and text with no leading digits becomes 0.
                condiciones = condiciones & "AND S.NUMSUCURSAL >= " & Val(TextBox1.Text.Trim) & " AND S.NUMSUCURSAL <= " & Val(TextBox2.Text.Trim) & " "
            End If
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
                ' With only one branch box filled, the value is quoted text from TextoSql rather
                ' than the number used when both are filled.
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' "
            End If

            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                ' Barcodes are compared as quoted text, so ordering follows the server's string
                ' collation rather than numeric size.
                condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextoSql(TextBox3.Text) & "' AND P.CODIGOBARRA <= '" & TextoSql(TextBox4.Text) & "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextoSql(TextBox3.Text) & "' "
            End If

            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA <= '" & TextoSql(TextBox4.Text) & "' "
            End If

            ' Family, line, rubro, colour and talle numbers are all compared as quoted text, in
            ' the same three-case pattern.
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND F.NUMFAMILIA >= '" & TextoSql(TextBox7.Text) & "' AND F.NUMFAMILIA <= '" & TextoSql(TextBox8.Text) & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND F.NUMFAMILIA >= '" & TextoSql(TextBox7.Text) & "' "
            End If

            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND F.NUMFAMILIA <= '" & TextoSql(TextBox8.Text) & "' "
            End If
            If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND L.NUMLINEA >= '" & TextoSql(TextBox9.Text) & "' AND L.NUMLINEA <= '" & TextoSql(TextBox10.Text) & "' "
            End If
            If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND L.NUMLINEA >= '" & TextoSql(TextBox9.Text) & "' "
            End If

            If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND L.NUMLINEA <= '" & TextoSql(TextBox10.Text) & "' "
            End If
            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextoSql(TextBox11.Text) & "' AND R.NUMRUBRO <= '" & TextoSql(TextBox12.Text) & "' "
            End If
            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextoSql(TextBox11.Text) & "' "
            End If

            If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO <= '" & TextoSql(TextBox12.Text) & "' "
            End If
            ' BETWEEN includes both ends. The text is cast to DATETIME on the server, so a
            ' day/month order typed by the user is read according to the server's date settings.
            If TextBox15.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND V.FECHAVENTA BETWEEN CAST('" & TextoSql(TextBox15.Text) & "' AS DATETIME) AND CAST('" & TextoSql(TextBox5.Text) & "' AS DATETIME) "
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length = 0 Then
                ' Only the "from" date given: sales on or after it.
                condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & TextoSql(TextBox15.Text) & "'AS DATETIME) "
            End If

            If TextBox15.Text.Trim.Length = 0 And TextBox5.Text.Trim.Length <> 0 Then
                ' Only the "to" date given: sales on or before it.
                condiciones = condiciones & "AND V.FECHAVENTA <= CAST('" & TextoSql(TextBox5.Text) & "' AS DATETIME) "
            End If
            ' Colour range on C.NUMCOLOR, the same column the colour lookup fills into TextBox13
            ' and TextBox6.
            If TextBox13.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND C.NUMCOLOR >= '" & TextoSql(TextBox13.Text) & "' AND C.NUMCOLOR <= '" & TextoSql(TextBox6.Text) & "' "
            End If
            If TextBox13.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND C.NUMCOLOR >= '" & TextoSql(TextBox13.Text) & "' "
            End If

            If TextBox13.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND C.NUMCOLOR <= '" & TextoSql(TextBox6.Text) & "' "
            End If
            ' The talle range counts only while CheckBox4 is ticked, so text left in the hidden
            ' boxes never filters.
            If CheckBox4.Checked = True Then
                If TextBox16.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length <> 0 Then
                    condiciones = condiciones & "AND T.NUMTALLE >= '" & TextoSql(TextBox16.Text) & "' AND T.NUMTALLE <= '" & TextoSql(TextBox14.Text) & "' "
                End If
                If TextBox16.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length = 0 Then
                    condiciones = condiciones & "AND T.NUMTALLE >= '" & TextoSql(TextBox16.Text) & "' "
                End If

                If TextBox16.Text.Trim.Length = 0 And TextBox14.Text.Trim.Length <> 0 Then
                    condiciones = condiciones & "AND T.NUMTALLE <= '" & TextoSql(TextBox14.Text) & "' "
                End If
            End If
        End If
    End Sub

    Public Sub ArmarOrden()
        ' Gives StockPorLocal an empty order string on every run.
        orden = ""
    End Sub

    ''' <summary>
    ''' Compares the branch pair as numbers, as the query does, and the other pairs as text, where
    ''' "9" &gt; "10" because "9" sorts after "1". Only the branch, family, line and product pairs
    ''' are checked here. The first failing pair shows the message, focuses its "to" box and stops.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Val compares the branch numbers numerically, so "12" against "3" is rejected because
            ' 12 > 3.
            If Val(TextBox1.Text.Trim) > Val(TextBox2.Text.Trim) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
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
        ' The product pair is checked last, so a bad family or line pair is reported first.
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each Validated handler hands its box and description label to descripcion_rango, then
    ''' re-checks the whole pair with validacion_rango_informe. Both results go through Mensaje, so
    ''' a returned "0" shows nothing.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    ''' <summary>
    ''' Leaving either box of a pair re-checks the same pair, so the range is tested whichever side
    ''' was edited last.
    ''' </summary>
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The field argument puts PRODUCTOACTIVO = 1 AND in front of CODIGOBARRA, the same
        ' active-product condition buscar_producto uses.
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label10, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' Same check for the "to" barcode, with the description going to Label11.
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label11, "PRODUCTOACTIVO= 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Family boxes are described from DESFAMILIA, matched on NUMFAMILIA.
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub

    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Line boxes are described from DESLINEA, matched on NUMLINEA.
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label21, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label22, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub

    Private Sub TextBoX11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        ' Rubro boxes are described from DESRUBRO, matched on NUMRUBRO.
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub
    Private Sub TextBoX12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    ''' <summary>
    ''' Points the shared search variables at a joined product query instead of a single table, so
    ''' the dialog lists active products with their rubro, colour and talle in one description; the
    ''' chosen CODPRODUCTO ends up in campo_clave_tablas.
    ''' </summary>
    Public Sub buscar_producto()
        Dim f As New BuscarCodigo
        Dim funcionBusqueda As New Funcion.Funcion
        campo_clave_tablas = 0

        CodigoBus = "P.CODPRODUCTO"
        ' RTRIM drops trailing padding. ISNULL turns a missing rubro, colour or talle name into
        ' empty text, since adding NULL to a string would otherwise blank the whole description.
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"

        NumCodigoBus = "P.CODIGOBARRA"
        ' RUBRO is an inner join, so products with no matching rubro never appear in the list;
        ' colour and talle are outer joins matched on number and company, so products without them
        ' still appear.
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        ' The condition ends at the equals sign, leaving the company value to follow it.
        f.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        f.Text = "PRODUCTOS"
        f.ShowDialog()
        If f.DialogResult = DialogResult.OK Then
            Dim parametro As parametros
            parametro = f.ResultadoBusqueda
            campo_clave_tablas = parametro.CodBuscar
        End If
        f.Dispose()
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    ''' <summary>
    ''' Accepts only digits, '/', '*', space, Backspace and Enter in the "from" date box. Typing a
    ''' digit when the text is 2 or 5 characters long first appends '/', so "15" followed by "0"
    ''' becomes "15/0". '*' fills in today's date.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        Dim ValidKeys = "/0123456789*" & Chr(Keys.Back) & Chr(Keys.Enter) & " "
        ' InStr returns 0 when the character is not in the allowed list; tecla is then set to 0,
        ' so the key is swallowed at the end.
        If InStr(ValidKeys, Chr(tecla)) = 0 Then
            tecla = 0
        ElseIf tecla >= 48 And tecla <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then
            TextBox15.AppendText("/")
        End If
        If tecla = Keys.Enter Then
            TextBox5.Focus()


        End If

        If tecla = 42 Then
            ' ToShortDateString follows the current culture's format; tecla is then zeroed so the
            ' '*' itself is not typed.
            TextBox15.Text = Now.ToShortDateString()
            Mensaje("Fecha de hoy cargada como fecha hasta")
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True

        End If
    End Sub


    ''' <summary>
    ''' Up returns to the last rubro box and Down goes to the "to" date.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The date pair sits between rubro and colour in the arrow-key order.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub
    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged


    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub


    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged


    End Sub

    ''' <summary>
    ''' Same character filter, auto slashes and '*' for today as TextBox15, applied to the "to"
    ''' date; Enter moves on to the first colour box.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        Dim ValidKeys = "/0123456789*" & Chr(Keys.Back) & Chr(Keys.Enter) & " "
        If InStr(ValidKeys, Chr(tecla)) = 0 Then
            tecla = 0
        ElseIf tecla >= 48 And tecla <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
            TextBox5.AppendText("/")
        End If
        If tecla = Keys.Enter Then
            TextBox13.Focus()


        End If

        If tecla = 42 Then
            TextBox5.Text = Now.ToShortDateString()
            Mensaje("Fecha de hoy cargada como fecha hasta")
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True

        End If
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' An empty box is accepted. Otherwise CDate parses the text with the current culture, and
    ''' assigning the result back rewrites the box in short-date form. When a "to" date exists and
    ''' is earlier, a message is shown and focus returns here.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length = 0 Then

        Else


            ' Any parse failure, including an unreadable "to" date in TextBox5, lands in the Catch
            ' and shows the badly-written-date message.
            Try
                TextBox15.Text = CDate(TextBox15.Text)
                If TextBox5.Text.Trim.Length = 0 Then
                Else
                    If CDate(TextBox15.Text) > CDate(TextBox5.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox15.Focus()
                    Else

                    End If
                End If

            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Colour lookups use NUMCOLOR as both key and number column, so the box shows the chosen
    ''' colour number and Label17 its description; Enter moves to the "to" colour box.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox6.Focus()

        End If

        If tecla = 42 Then
            Dim ds As New DataSet

            buscar_tabla("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR", 2)
            TextBox13.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMCOLOR", "COLOR", "NUMCOLOR", campo_clave_tablas, EmpCodigo)
            TextBox13.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label17.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", campo_clave_tablas, EmpCodigo)
            If Label17.Text = "0" Then
                Label17.Text = ""
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' "To" side of the colour range; Enter moves on to the first talle box.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox16.Focus()

        End If

        If tecla = 42 Then
            Dim ds As New DataSet

            buscar_tabla("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR", 2)
            TextBox6.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMCOLOR", "COLOR", "NUMCOLOR", campo_clave_tablas, EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label23.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", campo_clave_tablas, EmpCodigo)
            If Label23.Text = "0" Then
                Label23.Text = ""
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub


    ''' <summary>
    ''' Colour boxes are described from DESCOLOR, matched on NUMCOLOR.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox13, Label17, "NUMCOLOR", "COLOR", "DESCOLOR", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox13, TextBox6))
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub


    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox6, Label23, "NUMCOLOR", "COLOR", "DESCOLOR", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox13, TextBox6))
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Talle lookups use NUMTALLE as both key and number column, with the description in Label28.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox14.Focus()

        End If

        If tecla = 42 Then
            Dim ds As New DataSet

            buscar_tabla("TALLE", "DESTALLE", "NUMTALLE", "NUMTALLE", 2)
            TextBox16.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMTALLE", "TALLE", "NUMTALLE", campo_clave_tablas, EmpCodigo)
            TextBox16.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label28.Text = sentFuncion.Descripcion_Tabla("DESTALLE", "TALLE", "NUMTALLE", campo_clave_tablas, EmpCodigo)
            If Label28.Text = "0" Then
                Label28.Text = ""
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the Mostrar button, where a further Enter clicks it.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            cmdMostrar.Focus()

        End If

        If tecla = 42 Then
            Dim ds As New DataSet

            buscar_tabla("TALLE", "DESTALLE", "NUMTALLE", "NUMTALLE", 2)
            TextBox14.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMTALLE", "TALLE", "NUMTALLE", campo_clave_tablas, EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label30.Text = sentFuncion.Descripcion_Tabla("DESTALLE", "TALLE", "NUMTALLE", campo_clave_tablas, EmpCodigo)
            If Label30.Text = "0" Then
                Label30.Text = ""
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The talle pair closes the arrow-key cycle; TextBox14's Down jumps back to the first branch
    ''' box.
    ''' </summary>
    Private Sub TextBox16_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox14.Focus()
        End Select
    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Talle boxes are described from DESTALLE, matched on NUMTALLE.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox16, Label28, "NUMTALLE", "TALLE", "DESTALLE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox16, TextBox14))
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox14, Label30, "NUMTALLE", "TALLE", "DESTALLE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox16, TextBox14))
    End Sub

    Private Sub TextBox13_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox13.Validating

    End Sub

    ''' <summary>
    ''' Shows or hides the two talle boxes and their four labels together; ArmarCondicion reads the
    ''' same check box to decide whether the talle range applies.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked = True Then
            TextBox16.Visible = True
            TextBox14.Visible = True
            Label28.Visible = True
            Label30.Visible = True
            Label29.Visible = True
            Label24.Visible = True
        Else
            TextBox16.Visible = False
            TextBox14.Visible = False
            Label29.Visible = False
            Label24.Visible = False
            Label28.Visible = False
            Label30.Visible = False
        End If
    End Sub

    Private Sub Label19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label19.Click

    End Sub

    ''' <summary>
    ''' Up returns to the "to" date and Down goes to the "to" colour box.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down continues into the talle pair, matching the Enter order.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub
End Class
End Namespace
