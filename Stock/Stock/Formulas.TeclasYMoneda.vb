' Handles keyboard, mouse and validation events for the production-formula form: a finished
' product and date in the header, and ingredient lines kept in the detFormula table and shown in
' dgDetalle. Enter and the arrow keys move focus through TextBox2, TextBox5, TextBox9, TxtMoneda1
' and TxtMoneda3, and '*' opens a search where one exists. Line actions pass a keyword through
' txtFocus.Text and move focus there, so the field being left validates first. Linea (1-based
' selected line) and EstadoDetalle are shared by selection, duplicate checking and deletion, and
' search dialogs return their choice through MdBuscador.Campo_clave_tablas. A link toggles a cost
' panel that loads currency, decimals and exchange rates before building a report, and closing
' writes window state and colours to an XML file beside the executable.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports MetroFramework
Namespace stock
Partial Public Class formulas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the selected ingredient line after confirmation, then renumbers and refreshes the
    ''' grid and totals. Linea is 1-based, so Linea = 3 deletes row index 2; Linea = 0 means no line
    ''' is selected and nothing happens.
    ''' </summary>
    Private Sub EliminarDetalle()

        Dim i As Integer

        If Not (Me.Linea = 0) Then
            Dim presp As New frmMensaje
            presp.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            presp.ShowDialog()

            If presp.DialogResult = DialogResult.Yes Then
                Dim ds As DataSet = New DataSet
                Dim numrow As Integer
                ' Converts the 1-based line number shown in the grid to the 0-based row index of
                ' detFormula.
                numrow = Me.Linea - 1
                Me.detFormula.Rows(numrow).Delete()
                For i = 0 To Me.detFormula.Rows.Count - 1
                    detFormula.Rows(i)("Lin") = i + 1
                Next
                ' Rebuilds the grid style and rebinds before clearing the entry fields, so the
                ' grid shows the renumbered rows.
                MakeDataStyle()
                dgDetalle.DataSource = myDataSet.tables("detFormula")
                limpiarDetalle()
                ' Resets the detail state so the next TextBox9 validation checks every row for
                ' duplicate codes.
                Me.EstadoDetalle = 0
                Totales()
            End If
            presp.Dispose()
        End If
    End Sub

#Region "MosaicOver" '************************************************************************************************

    ''' <summary>
    ''' Hover swap: each button has a normal image (1) and a highlighted image (2). Moving over 1
    ''' hides it and shows 2, and leaving 2 restores 1. Because the Click handlers are attached to
    ''' the 2 controls, a button acts only while it is highlighted.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
#End Region

    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        ' TextBox9, TextBox10 and TxtMoneda3 each call MoverLinea with True when they get focus
        ' and with False when they lose it.
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Nuevo2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        ' Hands the request over as text in txtFocus and moves focus there; moving focus also
        ' makes the field being left run its Validated handler first.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' Same mechanism as Nuevo2 but with the keyword "linea", which is also what Enter in
        ' TxtMoneda3 sends.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        Me.EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Opens the generic code search for any table. The table and column names are passed through
    ''' shared Principal fields rather than through arguments to BuscarCodigo. On OK the chosen code
    ''' is written both to TextBox1 and to MdBuscador.Campo_clave_tablas, whichever control called
    ''' this. On cancel Campo_clave_tablas keeps its previous value.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim buscador As New BuscarCodigo
        Dim funciones As New Funcion.Funcion

        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NombretablaBus = nombre_tabla
        buscador.Text = nombre_tabla
        buscador.ShowDialog()

        If buscador.DialogResult = DialogResult.OK Then
            Dim Interbusqueda As parametros = buscador.ResultadoBusqueda
            Me.TextBox1.Text = Interbusqueda.CodBuscar
            MdBuscador.Campo_clave_tablas = Interbusqueda.CodBuscar
        End If

        buscador.Dispose()
    End Sub

    ''' <summary>
    ''' '*' (ASCII 42) opens the product search, but only while cmdGrabar is enabled. The '*' is
    ''' always swallowed so it never appears in the barcode. Enter moves focus to TxtMoneda1.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 42 Then
            If cmdGrabar.Enabled Then
                BuscarProductosMP()
                e.Handled = True
            End If
            e.Handled = True
        End If
        If key = 13 Then
            TxtMoneda1.Focus()
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' fills in today's date as a short date string while cmdGrabar is enabled, and Enter moves
    ''' focus to TextBox9.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 42 Then
            If cmdGrabar.Enabled Then
                TextBox5.Text = Now().ToShortDateString
                e.Handled = True
            End If
            e.Handled = True
        End If

        If key = 13 Then
            TextBox9.Focus()
        End If

        If key = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up and Down arrows move through the header and line fields. Down goes TextBox2, TextBox5,
    ''' TextBox9, TxtMoneda3 and then back to TextBox9. Up from TextBox2 wraps to TxtMoneda3.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            'up arrow
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            'up arrow
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub


    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            'up arrow
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub


    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 13 Then
            TxtMoneda3.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            'up arrow
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Enter moves on to TxtMoneda3, which is the last field of the ingredient line.
    ''' </summary>
    Private Sub txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 13 Then
            TxtMoneda3.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress

        Dim key As Short = Asc(e.KeyChar)

        ' Enter on the last line field asks for the line to be recorded, through the same txtFocus
        ' keyword as the Volcar button.
        If key = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            'up arrow
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            'up arrow
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        ' After confirmation this only shows a message; rows are actually removed through
        ' EliminarDetalle via the Borrar2 button.
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects the clicked grid row, reads its line number from column 0 into Linea and loads that
    ''' line into the entry fields with CargarLinea. Any exception, such as from a click that does
    ''' not land on a data row, is ignored, and Linea keeps its previous value.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim grid As DataGrid
        Dim hti As DataGrid.HitTestInfo
        Try
            grid = CType(sender, DataGrid)
            'verify that the user has clicked on a cell 
            hti = grid.HitTest(e.X, e.Y)
            Me.Linea = dgDetalle.Item(hti.Row, 0)

            dgDetalle.Select(hti.Row)
            CargarLinea()

        Catch
            'Do Nothing
        Finally
            'Do Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Checks the ingredient barcode and fills in the line. Validar_Tabla returns the product's
    ''' CODPRODUCTO, and 0 is treated as "not found". Empty text means entry is finished, so focus
    ''' jumps to cmdGrabar.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim x As Integer
        Dim codigo As Long
        Dim dscargaTemp As DataSet
        If TextBox9.Text <> "" Then
            codigo = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            'controlo que si estoy modificando no vuelva a poner el mismo codigo
            If codigo <> 0 Then
                For x = 1 To Me.detFormula.Rows.Count
                    If Me.EstadoDetalle = 2 And x <> Me.Linea Then
                        If Me.detFormula.Rows(x - 1)("codigo") = Me.TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!")
                            Me.TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        If Me.EstadoDetalle = 0 Then
                            If Me.detFormula.Rows(x - 1)("codigo") = Me.TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!")
                                Me.TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                Next
                Me.TextBox10.Text = ""
                dscargaTemp = New DataSet
                ' Keeps the internal product code in the Tag while the Text keeps the barcode.
                Me.TextBox9.Tag = codigo
                Me.TextBox10.DataBindings.Clear()
                Me.TextBox3.DataBindings.Clear()
                Me.TxtMoneda1.DataBindings.Clear()
                dscargaTemp.Dispose()
                dscargaTemp.Clear()
                dscargaTemp = sentFormula.DsIngredienteNuevo(codigo, Principal.EmpCodigo)
                ' Adding a binding copies the first row's description, unit and average cost into
                ' the controls. The bindings are cleared right after, which leaves those values as
                ' plain text, detached from the temporary dataset.
                TextBox10.DataBindings.Add(New Binding("Text", dscargaTemp, "Table.DESPRODUCTO"))
                TextBox3.DataBindings.Add(New Binding("TAG", dscargaTemp, "Table.CODMEDIDA"))
                TextBox3.DataBindings.Add(New Binding("Text", dscargaTemp, "Table.NUMMEDIDA"))
                TxtMoneda1.DataBindings.Add(New Binding("Text", dscargaTemp, "Table.COSTOPP"))
                TextBox10.DataBindings.Clear()
                TextBox3.DataBindings.Clear()
                TxtMoneda1.DataBindings.Clear()
                ' Passes the loaded cost into TxtMoneda1 through TextoSQL, as the inline comment
                ' notes.
                TxtMoneda1.TextoSQL(TxtMoneda1.Text)  'COLOCO EN EL SQL EL CODIGO VIEJO QUE TRAJO LA BUSQUEDA
            Else
                Mensaje("Producto no existe")
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            Me.cmdGrabar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Saves window preferences to ElriVo.xml in the executable's folder. XmlDocument.Load throws
    ''' if the file is missing, so the file must exist before the form closes.
    ''' </summary>
    Private Sub Inventario_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Ensamblado As System.Reflection.Assembly
        Ensamblado = System.Reflection.Assembly.GetExecutingAssembly
        'La ubicación del exe
        Dim Reflexiones As String
        Reflexiones = Ensamblado.Location 'obtiene la ubicación de donde se ejecuta el aplicativo 
        Dim RutaArchivoXml As String 'envio solo el directorio

        RutaArchivoXml = Reflexiones
        RutaArchivoXml = System.IO.Path.GetDirectoryName(Reflexiones) 'toma solo la ruta de la ubicación del ejecutable 

        Dim fichero As New System.IO.FileInfo(RutaArchivoXml & "\ElriVo.xml")
        Dim res As New System.Xml.XmlDocument
        res.Load(fichero.FullName)

        Dim xmlelementos As Xml.XmlNode
        ' Only "add" children of configuration/Usuario are inspected, matched by their key
        ' attribute. "Formula" stores "1" if the form is maximized and "0" otherwise.
        ' FormulaColor1 and FormulaColor2 store the current Color1 and Color2.
        For Each xmlelementos In res("configuration")("Usuario")
            '"configuration" nombre del nodo raiz, Usuario nombre del nodo principal 
            Select Case xmlelementos.Name
                Case "add"
                    If xmlelementos.Attributes.GetNamedItem("key").Value = "Formula" Then
                        If WindowState = FormWindowState.Maximized Then
                            xmlelementos.Attributes.GetNamedItem("value").Value = "1" 'guardo el estado de la ventana
                        Else
                            xmlelementos.Attributes.GetNamedItem("value").Value = "0"
                        End If
                    End If

                    If xmlelementos.Attributes.GetNamedItem("key").Value = "FormulaColor1" Then
                        xmlelementos.Attributes.GetNamedItem("value").Value = Color1
                    End If

                    If xmlelementos.Attributes.GetNamedItem("key").Value = "FormulaColor2" Then
                        xmlelementos.Attributes.GetNamedItem("value").Value = Color2
                    End If

            End Select
        Next
        res.Save(fichero.FullName)
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click

        BuscarXNumero()

    End Sub

    ''' <summary>
    ''' Lets the user pick a formula by product description or barcode, with PRODUCCIONFORMULA
    ''' joined to PRODUCTOS on the finished product. The WHERE fragment ends in "CODEMPRESA =" for
    ''' the company value to follow. A chosen code of 0 or a non-numeric code leaves the form
    ''' unchanged.
    ''' </summary>
    Public Sub BuscarXNumero()
        Dim i As Long

        Call Buscar_Tabla_Ultimo _
        ("PRODUCCIONFORMULA PF, PRODUCTOS P", "P.DESPRODUCTO", "PF.CODFORMULA", "P.CODIGOBARRA", "Fórmulas", "PF.CODPRODUCTOTERMINADO = P.CODPRODUCTO and PF.CODEMPRESA =  ", "", _
        "", "", "", "", "", "", "", "", "")

        If Not Val(MdBuscador.Campo_clave_tablas) = 0 Then
            Me.TextBox1.Text = Val(Campo_clave_tablas)

            ' Loads the header by formula code and then its ingredient lines, so the detail always
            ' matches the header shown.
            AsignarDataBindsBuscar(CLng(Val(Campo_clave_tablas)))
            Me.CargarDetalle()

            ' Finds the chosen formula's 1-based position in dtcodigo. Example: if it is the third
            ' row, i = 3 and the navigation position becomes 2. This relies on dtcodigo and
            ' dsRecorrer's "Table" having the same row order.
            For i = 1 To Me.dtcodigo.Rows.Count
                If Me.dtcodigo.Rows(i - 1)("codformula") = Val(Campo_clave_tablas) Then
                    Exit For
                End If
            Next
            BindingContext(Me.dsRecorrer, "Table").Position = i - 1
        End If
    End Sub
    '*-----------------verificar moneda 1 y 2---------------------------
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        Dim CostoUnitario As Decimal
        ' Only while editing: empty input is replaced by 0 before the text is converted to
        ' Decimal, so an empty field does not fail the conversion.
        If Me.cmdGrabar.Enabled Then

            If TxtMoneda3.Text.Length = 0 Then
                TxtMoneda3.Text = 0
            End If

            CostoUnitario = TxtMoneda3.Text

        End If

    End Sub

    ''' <summary>
    ''' A valid date is round-tripped through CDate, which rewrites it in the current culture's date
    ''' format. Invalid text is cleared and focus is kept in the field.
    ''' </summary>
    Private Sub Textbox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Not Me.TextBox5.Text = "" Then
            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha no es correcta")
                TextBox5.Text = ""
                TextBox5.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        ' '*' opens the product search only when the field is editable and cmdGrabar is enabled.
        ' Enter moves to the date field.
        If key = 42 And Not (TextBox2.ReadOnly) Then
            If cmdGrabar.Enabled Then
                BuscarProductos()
                e.Handled = True
            End If
            e.Handled = True
        End If

        If key = 13 Then
            TextBox5.Focus()
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Looks up the finished product. validacion_codigo_tabla_dependiente returns a message for
    ''' Mensaje and leaves the product code in TextBox2.Tag and the description in Label2. In
    ''' new-record mode (caption "&amp;Grabar"), a product that already has a formula is rejected
    ''' and the fields are cleared. Otherwise CheckBox1 is checked to mark a new formula.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim codigo As Long
        If TextBox2.Text <> "" Then
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label2, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", Principal.EmpCodigo))
            If TextBox2.Text <> "" Then
                If Me.cmdGrabar.Enabled And Me.cmdGrabar.Text = "&Grabar" Then
                    codigo = sentFuncion.Validar_Tabla("CODFORMULA", "PRODUCCIONFORMULA", "CODPRODUCTOTERMINADO", TextBox2.Tag, Principal.EmpCodigo)

                    'Valido si ya existe formula para el producto seleccionado 
                    CodGen = sentFuncion.Descripcion_Tabla("CODIGOORIGINAL", "PRODUCTOS", "CODPRODUCTO", TextBox2.Tag, Principal.EmpCodigo)
                    If sentFuncion.Validar_Tabla("CODFORMULA", "PRODUCCIONFORMULA", "CODPRODUCTOTERMINADO", TextBox2.Tag, Principal.EmpCodigo) = 0 Then
                        Mensaje("Fórmula Nueva!!!")
                        CheckBox1.Checked = True
                    Else
                        Mensaje("Producto ya tiene Fórmula!")
                        TextBox2.Text = ""
                        TextBox2.Tag = 0
                        Label2.Text = ""
                        TextBox2.Focus()

                    End If

                End If
            End If
        Else
            ' Empty input clears the product code, the description and the Tag, with the Tag set
            ' to 0 for "no product".
            TextBox2.Text = ""
            TextBox2.Tag = 0
            Label2.Text = ""
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        ' '*' opens the unit-of-measure search while editing, and Enter moves to TxtMoneda3.
        If key = 42 Then
            If cmdGrabar.Enabled Then
                buscarm()
                e.Handled = True
            End If
            e.Handled = True
        End If

        If key = 13 Then
            TxtMoneda3.Focus()
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Replaces the typed unit number with its internal CODMEDIDA in the Tag. 0 means the unit is
    ''' not defined, so focus is kept in the field.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        TextBox3.Tag = sentFuncion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", TextBox3.Text, Principal.EmpCodigo)
        If TextBox3.Tag = 0 Then
            Mensaje("Unidad de Medida no definida..verifique!!!")
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Filters quantity input against the allowed characters in Principal.StringCadena. A character
    ''' not found there sets key to 0 and is swallowed. Enter clears the sale price field TxtMoneda9
    ''' and moves focus there.
    ''' </summary>
    Private Sub TxtMoneda4_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim num As Object

        num = "0123456789/" & Chr(8) & Chr(13) & "*"

        'este bloque determina que solo se puedan ingresar valores en el cuadro de
        'texto que esten dentro de la cadena de comparacion "num" la cual contiene numeros mas
        'el valor de la tecla retroceso es decir permite ingresar numeros y borrar los que
        'se hayan introducido
        num = Principal.StringCadena

        If InStr(num, Chr(key)) = 0 Then
            key = 0

        Else
            If key = 13 Then
                Me.TxtMoneda9.Text = ""
                Me.TxtMoneda9.Focus()
            End If
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The quantity to produce is required, so an empty field keeps the focus.
    ''' </summary>
    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If Me.TxtMoneda4.Text = "" Then
            Mensaje("Debes ingresar una cantidad a Producir..!!")
            Me.TxtMoneda4.Focus()
        End If
    End Sub

    ''' <summary>
    ''' '*' runs the MONEDA search through buscar_tabla, which also overwrites TextBox1. It then
    ''' loads the chosen currency's number and binds it to TextBox6, and Trim removes padding from
    ''' the bound value. Enter moves to TxtMoneda12.
    ''' </summary>
    Private Sub TextBox6_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim key As Short = Asc(e.KeyChar)


        If key = 42 Then
            Dim ds As New DataSet
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
            TextBox6.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(Campo_clave_tablas), Principal.EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox6.Text = TextBox6.Text.Trim
            e.Handled = True
        End If

        If key = 13 Then
            Me.TxtMoneda12.Focus()
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    '************************************** MONEDA *****************************************************
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
    End Sub

    ''' <summary>
    ''' Decides the decimal places for amount fields from the currency in TextBox7. A DECIMALES
    ''' value of 0 gives whole numbers. Any other value uses the company-wide
    ''' Principal.CANDECIMALESIMPORTE rather than the stored count.
    ''' </summary>
    Public Sub decimalmoneda()

        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox7.Text, Principal.EmpCodigo)

        If decimales = 0 Then
            candecimales = 0
        Else
            candecimales = Principal.CANDECIMALESIMPORTE
        End If


        TxtMoneda6.TxtMonedaDecimales = candecimales
        TxtMoneda8.TxtMonedaDecimales = candecimales
        TxtMoneda9.TxtMonedaDecimales = candecimales
        TxtMoneda10.TxtMonedaDecimales = candecimales
    End Sub


    ''' <summary>
    ''' Loads the top-priority currency into TextBox7 and Label21, with the code kept in the Tag.
    ''' The order of steps matters: decimalmoneda reads TextBox7.Text, and MonedaCotizacion reads
    ''' TextBox7.Tag and the date in TextBox5. Any failure is caught and the fields are blanked.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            Dim dsMoneda As New DataSet
            dsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox7.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", dsMoneda, "Table.DESMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Text", dsMoneda, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.CODMONEDA"))

            codmoneda = CLng(TextBox7.Tag)

            DecimalCotizacion()
            decimalmoneda()
            MonedaCotizacion()


        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Exchange-rate fields use the company's amount decimals when DecimalPrincipal is true, and
    ''' whole numbers otherwise.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) = True Then
            TxtMoneda12.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda11.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE

        Else
            TxtMoneda12.TxtMonedaDecimales = 0
            TxtMoneda11.TxtMonedaDecimales = 0
        End If
    End Sub

    ''' <summary>
    ''' Fetches the buy and sell rates of both quoted currencies for the company, the currency and
    ''' the date in TextBox5, and keeps all four in the radio buttons' Tags. The sell rates are then
    ''' copied into TxtMoneda12 and TxtMoneda11 and passed to TextoSQL.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim dsCotizacion As New DataSet
            dsCotizacion = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox7.Tag, TextBox5.Text)

            TxtMoneda12.DataBindings.Clear()
            TxtMoneda11.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.Cotizacion2Compra"))


            rbCotizacion1Venta.Checked = True
            TxtMoneda12.Text = rbCotizacion1Venta.Tag
            TxtMoneda12.TextoSQL(TxtMoneda12.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda11.Text = rbCotizacion2Venta.Tag
            TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        Catch
        Finally
            ' Runs even after an exception, so a missing rate for the date is always reported.
            If TxtMoneda12.Text.Length = 0 Or TxtMoneda11.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Two-step toggle. The first click opens the cost panel, clears quantity and price, loads the
    ''' default currency and shows its code in brackets. The next click requires both a quantity and
    ''' a sale price, then hides the panel and builds report type 1.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If Panel1.Visible = False Then
            Panel1.Visible = True
            Label6.Visible = True
            Label15.Visible = True
            Label11.Visible = True
            Label7.Visible = True
            TxtMoneda4.Visible = True
            TxtMoneda9.Visible = True
            TxtMoneda4.Text = ""
            TxtMoneda9.Text = ""

            LinkLabel1.Text = "Ver informes de Costos Productos!!!"
            MonedaPredeterminada()

            Label11.Text = "(" & TextBox7.Text & ")"

            TextBox7.Focus()
        Else
            If TxtMoneda4.Text = "" Then
                Mensaje("Debe ingresar una cantidad a producir")
                TxtMoneda4.Focus()
            Else
                If TxtMoneda9.Text = "" Then
                    Mensaje("Debe ingresar un precio de venta")
                    TxtMoneda9.Focus()
                Else
                    LinkLabel1.Text = "Crear Informes!!!"
                    Panel1.Visible = False
                    'LLAMO AL PROCEDIMIENTO QUE ACTUALIZA LA PRESENTACION CON LOS VALORES INGRESADOS
                    InformesFormulas(1) 'Por ahora solo se crea el informe de Costos Promedio general
                End If
            End If

        End If
    End Sub

    Private Sub TxtMoneda12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda12.KeyPress

        Dim key As Short = Asc(e.KeyChar)

        ' Enter moves from the first exchange rate to the second.
        If key = 13 Then
            TxtMoneda11.Focus()
        End If

        If key = 0 Then
            e.Handled = True
        End If

    End Sub
End Class
End Namespace
