' A form that assigns a discount code to every product whose barcode starts with a six-character
' madre code, optionally only for colours with NUMCOLOR between a from and a to value. On load it
' sets captions, clears the inputs, styles the child controls from the Principal settings and
' reads the two gradient colours from ElriVo.xml next to the assembly. The user enters the madre
' code (TextBox9), the discount code (TextBox10) and the colour range (TextBox2 to TextBox3); an
' asterisk in a code box opens a search dialog. Actualizar validates the inputs, builds the SQL
' range fragment in condiciones, counts the matching products and asks for confirmation before
' ActualizarPorcentajeDescuento2 applies the discount. Color1 and Color2 are shared between
' ColorChanged and _Closing, which writes them back to the same XML file.
Imports System.Xml
Imports System.IO
Imports System.IO.Directory
Imports System.Reflection
Imports Funcion
Imports FuncionBD
Imports DATA
Namespace stock
Partial Public Class ActualizaciondeDescuentoPorMadre
    ''' <summary>
    ''' Performs the bulk discount update at the end of ActualizarMarca.
    ''' </summary>
    Private sentMantenimientoPrecio As New sentMantenimientoPrecio.sentMantenimientoPrecio
    ''' <summary>
    ''' Funcion runs the count queries through ExecuteScalar; sentFuncion does the lookups for
    ''' descriptions, validation and record loading. Both are separate instances of the same class.
    ''' </summary>
    Private Funcion As New Funcion.Funcion
    Private sentFuncion As New Funcion.Funcion
    Private condicion As String
    ''' <summary>
    ''' Product count from the last ExecuteScalar call; set by TextBox9_Validated,
    ''' TextBox3_Validated and ActualizarMarca.
    ''' </summary>
    Private cantidad As Integer
    ''' <summary>
    ''' Colour names set only by ColorChanged; _Closing writes whatever they hold into ElriVo.xml.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
#Region "INICIO"
    Public Sub New()
        InitializeComponent()
    End Sub
    '''''''''''''para el manejo de color''''''''''''''''''''''
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints the gradient with the new colour. The colour names are kept so _Closing can
        ' write them back, and Funcion.AColor reads them again on load.
        Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from the top-left colour to the
    ''' bottom-right colour instead of a flat background. Drawing errors are ignored, and the brush
    ''' is disposed in Finally whether or not the fill succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim bg As Brush

        Try
            bg = New Drawing2D.LinearGradientBrush(ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bg, ClientRectangle)
        Catch
        Finally
            If Not bg Is Nothing Then bg.Dispose()
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so without a full repaint a resized form would
    ''' show a stretched or partial gradient.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'para ke vuelva a dibujar los colores
        Refresh()
    End Sub
    '*************************************
    Private Sub Configuraciones()
        Dim MiEnsamblado As Assembly
        Dim DirInfo As FileInfo
        MiEnsamblado = System.Reflection.Assembly.GetExecutingAssembly
        DirInfo = New FileInfo(System.IO.Path.GetDirectoryName(MiEnsamblado.Location) & "\ElriVo.xml")

        Dim xDoc As New XmlDocument
        xDoc.Load(DirInfo.FullName)

        Dim x As XmlNode
        For Each x In xDoc.Item("configuration").Item("Usuario")
            If x.Name = "add" Then
                If x.Attributes.GetNamedItem("key").Value = "ActualizarPrecioVentaColor1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(x.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If x.Attributes.GetNamedItem("key").Value = "ActualizarPrecioVentaColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(x.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Runs on every close. It reloads the same file, overwrites the value attribute of the two
    ''' colour entries and saves it. Only add entries that already exist are updated; a missing key
    ''' is not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim MiEnsamblado As Assembly
        Dim DirInfo As FileInfo
        MiEnsamblado = System.Reflection.Assembly.GetExecutingAssembly
        DirInfo = New FileInfo(System.IO.Path.GetDirectoryName(MiEnsamblado.Location) & "\ElriVo.xml")

        Dim xDoc As New XmlDocument
        xDoc.Load(DirInfo.FullName)
        Dim x As XmlNode
        '------compruebo si existe el key
        For Each x In xDoc.Item("configuration").Item("Usuario")
            If x.Name = "add" Then
                If x.Attributes.GetNamedItem("key").Value = "ActualizarPrecioVentaColor1" Then
                    x.Attributes.GetNamedItem("value").Value = Color1
                End If
                If x.Attributes.GetNamedItem("key").Value = "ActualizarPrecioVentaColor2" Then
                    x.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        xDoc.Save(DirInfo.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character code 27 (Escape) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short
        key = Asc(e.KeyChar)
        If key = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets the form for a new entry: the count box, the three description labels, the madre
    ''' code, the discount code and the colour range. Focus returns to the madre code so entry
    ''' starts over.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.Label3.Text = ""
        Me.Label34.Text = ""
        Me.Label22.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' A text of "0" means nothing to report and shows nothing. TextBox10_Validated passes a lookup
    ''' result straight in and relies on this. Any other text appears as an auto-showing popup that
    ''' hides itself and fades at speed 25.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar = "0" Then
            Exit Sub
        End If
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub
    Private Sub Texto()
        ' The ampersands make Alt+A and Alt+L access keys for the two buttons.
        Me.cmdActualizar.Text = "&Actualizar"
        Me.cmdLimpiar.Text = "&Limpiar"
        AddHandler Me.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Salir)
    End Sub
    ''' <summary>
    ''' Limpiar runs before the styling pass, and Configuraciones runs last so the colours saved in
    ''' the file replace the designer colours.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Me.Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Asigna un el tipo de letra y color a las etiquetas y textbox
    ''' </summary>
    ''' <param name="elControl">El control Padre</param>
    ''' <remarks></remarks>
    Public Sub AsignarEventos(ByVal elControl As Control)
        Dim func_Principal As New Funcion.Funcion
        Dim obj As Control
        Dim Tamano1, Tamano2, Tamano3, Tamano4, Tamano5 As Single
        Tamano1 = Principal.TAMANO1 + 0.25
        Tamano2 = Principal.TAMANO2 + 0.25
        Tamano3 = Principal.TAMANO3 + 0.25
        Tamano4 = Principal.TAMANO4 + 0.25
        Tamano5 = Principal.TAMANO5 + 0.25
        With Me
            For Each obj In elControl.Controls
                '-------textos
                If obj.GetType().Name = "TextBox" Or obj.GetType().Name = "Fecha" Or obj.GetType().Name = "TxtConta" Or obj.GetType().Name = "TxtMoneda" Or obj.GetType().Name = "ComboBox" Or obj.GetType().Name = "FlatComboBox" Then
                    obj.Font = New Font("Microsoft Sans Serif", Tamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    ' Each channel comes from the stored colour value and is cast to Byte, so a
                    ' channel outside 0-255 makes CType throw.
                    obj.ForeColor = Color.FromArgb(CType(func_Principal.ColorRed(Principal.CONCOLOR1), Byte), CType(func_Principal.ColorGreen(Principal.CONCOLOR1), Byte), CType(func_Principal.ColorBlue(Principal.CONCOLOR1), Byte))
                End If

                '-----Labels
                If obj.GetType().Name = "Label" Or obj.GetType().Name = "GroupBox" Or obj.GetType().Name = "RadioButton" Or obj.GetType().Name = "Panel" Or obj.GetType().Name = "FlatCheckBox" Then
                    obj.Font = New Font("Microsoft Sans Serif", Tamano2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    obj.ForeColor = Color.FromArgb(CType(func_Principal.ColorRed(Principal.CONCOLOR2), Byte), CType(func_Principal.ColorGreen(Principal.CONCOLOR2), Byte), CType(func_Principal.ColorBlue(Principal.CONCOLOR2), Byte))
                End If

                '------Los checks pero los asigno del mismo color que los botones
                If obj.GetType().Name = "CheckBox" Then
                    obj.Font = New Font("Microsoft Sans Serif", Tamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    obj.ForeColor = Color.FromArgb(CType(func_Principal.ColorRed(Principal.CONCOLOR4), Byte), CType(func_Principal.ColorGreen(Principal.CONCOLOR4), Byte), CType(func_Principal.ColorBlue(Principal.CONCOLOR4), Byte))
                End If

                '-----los botones-----------
                If obj.GetType().Name = "Button" Then
                    obj.Font = New Font("Microsoft Sans Serif", Tamano3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    obj.ForeColor = Color.FromArgb(CType(func_Principal.ColorRed(Principal.CONCOLOR3), Byte), CType(func_Principal.ColorGreen(Principal.CONCOLOR3), Byte), CType(func_Principal.ColorBlue(Principal.CONCOLOR3), Byte))
                End If
                If obj.GetType().Name = "Fecha" Then
                    ' The separator is the third character of the date format; for "dd/MM/yyyy"
                    ' that is "/". A format shorter than three characters makes Substring throw.
                    CType(obj, Fecha.Fecha).Separador = Principal.FORMATOFECHA.Substring(2, 1)
                    obj.Refresh()
                End If
                If obj.GetType().Name = "DataGrid" Then
                    obj.Font = New Font("Microsoft Sans Serif", Tamano5, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    obj.ForeColor = Color.FromArgb(CType(func_Principal.ColorRed(Principal.CONCOLOR3), Byte), CType(func_Principal.ColorGreen(Principal.CONCOLOR3), Byte), CType(func_Principal.ColorBlue(Principal.CONCOLOR3), Byte))
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' condiciones is rebuilt before ActualizarMarca because both the confirmation count and the
    ''' update use it.
    ''' </summary>
    Private Sub cmdActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActualizar.Click
        If Validaciones() Then
            Call ArmarCondicion()
            Call ActualizarMarca()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' The madre code must be exactly six characters long; only its length is checked, and it is
    ''' not trimmed. The range is checked only when both ends are filled in. If both are numeric
    ''' they are compared by value, so 9 to 10 passes. Otherwise they are compared as strings, where
    ''' "9" is greater than "10".
    ''' </summary>
    Function Validaciones() As Boolean
        If Me.TextBox9.Text.Length <> 6 Then
            Mensaje("El codigo Madre debe tener 6 digitos. Favor Verifique....")
            Return False
        End If
        If Me.TextBox2.Text.Trim.Length <> 0 And Me.TextBox3.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(Me.TextBox2.Text) And IsNumeric(Me.TextBox3.Text)) Then
                If Me.TextBox2.Text > Me.TextBox3.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox3.Focus()
                    Return False
                End If
            Else
                If Val(Me.TextBox2.Text) > Val(Me.TextBox3.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox3.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' SQL fragment that begins with AND and is appended after the barcode filter; it stays empty
    ''' when neither range box has text.
    ''' </summary>
    Private condiciones As String = ""
    ''' <summary>
    ''' Exactly one of three cases applies, depending on which ends are filled. For from "05" and an
    ''' empty to, the fragment is "AND CO.NUMCOLOR &gt;= '05' ". Values are quoted as text, and
    ''' single quotes are doubled so they stay inside the literal.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If Me.TextBox2.Text.Trim.Length <> 0 And Me.TextBox3.Text.Trim.Length <> 0 Then
            condiciones &= "AND CO.NUMCOLOR >= '" & Me.TextBox2.Text.Trim.Replace("'", "''") & "' AND CO.NUMCOLOR <= '" & Me.TextBox3.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox2.Text.Trim.Length <> 0 And Me.TextBox3.Text.Trim.Length = 0 Then
            condiciones &= "AND CO.NUMCOLOR >= '" & Me.TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox2.Text.Trim.Length = 0 And Me.TextBox3.Text.Trim.Length <> 0 Then
            condiciones &= "AND CO.NUMCOLOR <= '" & Me.TextBox3.Text.Trim.Replace("'", "''") & "' "
        End If
    End Sub
    ''' <summary>
    ''' Counts the products joined to Color with the same barcode prefix and range fragment that the
    ''' update receives, so the confirmation shows how many rows will change. Only a Yes answer runs
    ''' the update. The discount is passed as TextBox10.Tag, not its text, so whatever has been
    ''' stored in Tag is what gets applied. On success the form is cleared; on failure the entries
    ''' are kept so the user can retry.
    ''' </summary>
    Private Sub ActualizarMarca()
        Dim MsgBox As New frmMensaje
        cantidad = Funcion.ExecuteScalar("select count(*) FROM PRODUCTOS P join Color CO on CO.NUMCOLOR = P.NUMCOLOR WHERE CODIGOBARRA like  '" & Me.TextBox9.Text.Replace("'", "''") & "%' " & condiciones & " ")
        MsgBox.lblMensaje.Text = "Desea actualizar el porcentaje descuento ? se estaran modificando " & cantidad & " Productos "
        MsgBox.ShowDialog()
        If MsgBox.DialogResult() = DialogResult.Yes Then
            If sentMantenimientoPrecio.ActualizarPorcentajeDescuento2(Principal.UsuCodigo, Principal.EmpCodigo, Me.TextBox9.Text, Me.TextBox10.Tag, condiciones) Then
                Mensaje("Actualizaciones realizadas correctamente")
                Me.Limpiar()
            Else
                Mensaje("Ha ocurrido un error al realizar las actualizaciones")
            End If
        End If
        MsgBox.Dispose()
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    ''' <summary>
    ''' Repeats the six-character rule when leaving the madre code box. If the length is right, it
    ''' counts products whose barcode starts with the code, with no colour filter, and shows the
    ''' count in TextBox1. A zero count only shows a message and leaves TextBox1 as it was.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If Me.TextBox9.Text.Length < 6 Or Me.TextBox9.Text.Length > 6 Then
            Mensaje("El codigo Madre debe tener 6 digitos Favor Verifique....")
        Else
            cantidad = Funcion.ExecuteScalar("select count(*) from productos where CODIGOBARRA like  '" & Me.TextBox9.Text.Replace("'", "''") & "%'")
            If cantidad = 0 Then
                Mensaje("No se encuentra ningun producto con ese codigo Madre  Verifique")
            Else
                Me.TextBox1.Text = cantidad
            End If
        End If
    End Sub


    ''' <summary>
    ''' Enter (13) moves to the colour-from box. An asterisk (42) opens the DESCUENTOPRODUCTO
    ''' search, which leaves the chosen key in MdBuscador.Campo_clave_tablas. That record is then
    ''' loaded and bound so its NUMCODIGO fills the box, and setting Handled keeps the asterisk out
    ''' of the text.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            Me.TextBox2.Focus()
        End If
        If key = 42 Then
            Dim Ds As New DataSet
            MdBuscador.Buscar_Tabla("DESCUENTOPRODUCTO", "PORCENTAJEDESCUENTO", "CODDESCUENTO", "NUMDESCUENTO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            Me.TextBox10.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = sentFuncion.DsRecorrerTabla("NUMDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", Ds, "Table.NUMCODIGO"))
            Me.TextBox10.Text = Me.TextBox10.Text.Trim
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks the typed code against DESCUENTOPRODUCTO and shows the percentage in Label3,
    ''' formatted with STR at width 5 and CANDECIMALESCANTIDAD decimals; 15 with 2 decimals gives
    ''' "15.00". The returned text goes to Mensaje, where "0" shows nothing.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdActualizar, Me.TextBox10, Me.Label3, "CODDESCUENTO", "DESCUENTOPRODUCTO", "STR(PORCENTAJEDESCUENTO, 5, " & Principal.CANDECIMALESCANTIDAD & ")", "NUMDESCUENTO", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        ' Enter moves from the madre code to the discount code.
        If key = 13 Then
            Me.TextBox10.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shows the colour description for the to value in Label34 and blanks it when the lookup
    ''' returns "0". It then repeats the range check from Validaciones, but here it only warns and
    ''' returns focus without blocking. Validaciones makes the final check when Actualizar is
    ''' pressed.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If Me.TextBox3.Text.Trim.Length > 0 Then
            Me.Label34.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox3.Text, Principal.EmpCodigo)
            If Me.Label34.Text = "0" Then
                Me.Label34.Text = ""
            End If
            cantidad = Funcion.ExecuteScalar("select count(*) from productos where CODIGOBARRA like  '" & Me.TextBox9.Text.Replace("'", "''") & "%'")
        Else
            Me.Label34.Text = ""
        End If
        If Me.TextBox2.Text.Trim.Length <> 0 And Me.TextBox3.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(Me.TextBox2.Text) And IsNumeric(Me.TextBox3.Text)) Then
                If Me.TextBox2.Text > Me.TextBox3.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox3.Focus()
                End If
            Else
                If Val(Me.TextBox2.Text) > Val(Me.TextBox3.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox3.Focus()
                End If
            End If
        End If
    End Sub


    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        ' Enter jumps to the Actualizar button, since this is the last input.
        If key = 13 Then
            Me.cmdActualizar.Focus()
        End If
        ' An asterisk opens the colour search; the chosen colour's NUMCODIGO is bound into the box
        ' and its description is put in Label34.
        If key = 42 Then
            Dim Ds As New DataSet
            Me.Buscar_Producto("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR")
            Me.TextBox3.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = sentFuncion.DsRecorrerTabla("NUMCOLOR", "COLOR", "NUMCOLOR", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Ds, "Table.NUMCODIGO"))
            Me.Label34.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            If Me.Label34.Text = "0" Then
                Me.Label34.Text = ""
            End If
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''''''BUSCADOR DE CODIGO
    Sub Buscar_Producto(ByVal nombre_tabla As String, _
                    ByVal nombre_campo_descripcion As String, _
                    ByVal nombre_campo_codigo As String, _
                    ByVal nombre_campo_numcodigo As String, _
                    Optional ByVal sentencia_where As String = "", _
                    Optional ByVal orden As Int64 = 0)
        ' Sets Campo_clave_tablas to 0 first, so a cancelled search leaves 0 rather than an
        ' earlier choice. The table and field names are stored in Principal's ...Bus fields before
        ' the BuscarCodigo dialog is shown. Only an OK result copies CodBuscar into
        ' Campo_clave_tablas, where the key-press handlers read it.
        Dim ventana_busqueda As New BuscarCodigo
        Dim func_principal As New Funcion.Funcion
        MdBuscador.Campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla
        If sentencia_where <> "" Then
            ventana_busqueda.sentencia_where = sentencia_where
        End If
        ventana_busqueda.Text = nombre_tabla
        ventana_busqueda.ShowDialog()
        If ventana_busqueda.DialogResult = DialogResult.OK Then
            Dim res_busq As parametros
            res_busq = ventana_busqueda.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = res_busq.CodBuscar
        End If
        ventana_busqueda.Dispose()
    End Sub

    ''' <summary>
    ''' Mirrors TextBox3_Validated for the from value: it fills Label22 and, when the range is
    ''' reversed, warns and returns focus to TextBox2. Unlike the to box, it does not recount
    ''' products.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If Me.TextBox2.Text.Trim.Length > 0 Then
            Me.Label22.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox2.Text, Principal.EmpCodigo)
            If Me.Label22.Text = "0" Then
                Me.Label22.Text = ""
            End If
        Else
            Me.Label22.Text = ""
        End If
        If Me.TextBox2.Text.Trim.Length <> 0 And Me.TextBox3.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(Me.TextBox2.Text) And IsNumeric(Me.TextBox3.Text)) Then
                If Me.TextBox2.Text > Me.TextBox3.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox2.Focus()
                End If
            Else
                If Val(Me.TextBox2.Text) > Val(Me.TextBox3.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox2.Focus()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Enter moves to the to box. An asterisk runs the same colour search as the to box, but fills
    ''' TextBox2 and Label22.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            Me.TextBox3.Focus()
        End If
        If key = 42 Then
            Dim Ds As New DataSet
            Me.Buscar_Producto("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR")
            Me.TextBox2.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = sentFuncion.DsRecorrerTabla("NUMCOLOR", "COLOR", "NUMCOLOR", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Ds, "Table.NUMCODIGO"))
            Me.Label22.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            If Me.Label22.Text = "0" Then
                Me.Label22.Text = ""
            End If
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
