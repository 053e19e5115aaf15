' Updates every product whose barcode starts with a six-character parent code, optionally limited
' to a colour-number range. The parent code goes in TextBox9, the line in TextBox10 and the range
' in TextBox2/TextBox3; pressing `*` in the line or colour boxes opens a lookup. The update button
' runs Validaciones, then ArmarCondicion, which leaves an SQL fragment in the shared field
' condiciones, then ActualizarMarca, which counts the affected rows, asks for confirmation and
' hands the same fragment to sentMantenimientoPrecio. The form's diagonal gradient colours are
' loaded from ElriVo.xml at load and written back to it on closing.
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Imports LaMarvin.Windows.Forms
Imports sentMantenimientoPrecio
Namespace stock
Partial Public Class ActualizaciondeMArcaPorMadre
    ''' <summary>
    ''' The Funcion instance is used for the raw count queries and sentFuncion for lookups and
    ''' validation; AsignarEventos and Buscar_Producto declare their own local sentFuncion, which
    ''' hides this field inside them.
    ''' </summary>
    Dim sentMantenimientoPrecio As New sentMantenimientoPrecio.sentMantenimientoPrecio
    Dim Funcion As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim condicion As String
    ''' <summary>
    ''' Holds the result of the last count query; TextBox9_Validated shows it in TextBox1 and
    ''' ActualizarMarca puts it in the confirmation text.
    ''' </summary>
    Dim cantidad As Integer
    ''' <summary>
    ''' Color1 and Color2 are set only by ColorChanged and are what _Closing writes back as the two
    ''' saved gradient colours.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' SQL fragment that starts with "AND ", or is empty when no colour limit is given; it is
    ''' appended after the WHERE clause of the count and passed on to the update.
    ''' </summary>
    Dim condiciones As String = ""


  
    ''' <summary>
    ''' Refresh repaints the gradient at once. The colour names are kept because Configuraciones
    ''' restores them with Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the plain background with a diagonal gradient from the top-left colour to the
    ''' bottom-right colour. The empty Catch swallows the exception that LinearGradientBrush raises
    ''' for a zero-width or zero-height rectangle, for example when the form is minimised. In that
    ''' case backBrush stays Nothing, which is why Finally checks for it.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim backBrush As Brush
        Try
            backBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' This draws the gradient that we created across 
            ' the entire client area of the form.
            e.Graphics.FillRectangle(backBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not (backBrush Is Nothing) Then
                backBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A full repaint is needed because the brush is sized to the client rectangle. Without it,
    ''' only newly exposed areas would be painted, using the old gradient geometry.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and applies the two saved gradient
    ''' colours. There is no Catch, so a missing file, or a missing configuration or Usuario
    ''' element, raises an exception out of the Load event.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim fullname As String = ensamblado.Location
        Dim nombre As String = fullname
        ' The file is looked up beside the running assembly, not in the current working directory.
        nombre = Path.GetDirectoryName(fullname)
        Dim a As FileInfo = New FileInfo(nombre + "\ElriVo.xml")
        Dim config As New System.Xml.XmlDocument
        Dim nodito As XmlNode
        config.Load(a.FullName)
        ' Only "add" children of Usuario are examined. An "add" element without a key attribute
        ' makes GetNamedItem return Nothing and throws here.
        For Each nodito In config.Item("configuration").Item("Usuario")
            If nodito.Name = "add" Then
                If nodito.Attributes.GetNamedItem("key").Value = "ActualizarPrecioVentaColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(nodito.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodito.Attributes.GetNamedItem("key").Value = "ActualizarPrecioVentaColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodito.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Only "add" entries that already carry the two keys are updated; no new entries are created.
    ''' The whole document is saved on every close, even if the colours did not change.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim xmlNodito2 As XmlNode
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim fullname As String = ensamblado.Location
        Dim nombre As String = fullname
        nombre = Path.GetDirectoryName(fullname)
        Dim a As FileInfo = New FileInfo(nombre + "\ElriVo.xml")
        Dim config As New System.Xml.XmlDocument
        config.Load(a.FullName)
        For Each xmlNodito2 In config.Item("configuration").Item("Usuario")
            If xmlNodito2.Name = "add" Then
                If xmlNodito2.Attributes.GetNamedItem("key").Value = "ActualizarPrecioVentaColor1" Then
                    xmlNodito2.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmlNodito2.Attributes.GetNamedItem("key").Value = "ActualizarPrecioVentaColor2" Then
                    xmlNodito2.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        config.Save(a.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress by Texto rather than through Handles. Character 27 equals
    ''' the numeric value of Keys.Escape, so Escape closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Keys.Escape Then
            Close()
        End If
    End Sub
    ''' <summary>
    ''' condiciones is not reset here; ArmarCondicion rebuilds it from scratch before each use.
    ''' Focus returns to the parent code, where data entry starts.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        Label3.Text = ""
        Label34.Text = ""
        Label22.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' The string "0" means there is nothing to show. This lets helper results go straight in, as
    ''' TextBox10_Validated does.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            With WinPopup1
                .WinPopupTitulo = "ElriVo"
                .WinPopupMensaje = mensaje_desplegar
                .WinPopupAutoHide = True
                .WinPopupGosthSpeed = 25
                .WinPopupAutoShow = True
                .WinPopupGosth = True
            End With
        End If
    End Sub
    Private Sub Texto()
        ' The ampersand makes Alt+A and Alt+L access keys for the two buttons.
        cmdActualizar.Text = "&Actualizar"
        cmdLimpiar.Text = "&Limpiar"
        ' The handler is attached each time Texto runs, so Texto must be called only once, as
        ' _Load does; a second call would run Salir twice per key.
        AddHandler KeyPress, AddressOf Me.Salir
    End Sub
    ''' <summary>
    ''' Controls are styled before the colours are read. If ElriVo.xml is missing or malformed, the
    ''' exception leaves _Load after the fonts are already applied.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Controls are matched by their exact runtime type name, so a derived type with another name
    ''' is not styled. Only the direct children of elControl are visited; controls inside a GroupBox
    ''' or Panel keep their designer font. Each size is the configured TAMANO value plus 0.25
    ''' points.
    ''' </summary>
    Public Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim TamTexto1 As Single = TAMANO1 + 0.25
        Dim TamTexto2 As Single = TAMANO2 + 0.25
        Dim TamTexto3 As Single = TAMANO3 + 0.25
        Dim TamTexto4 As Single = TAMANO4 + 0.25
        Dim TamTexto5 As Single = TAMANO5 + 0.25
        Dim Ctr As Control
        For Each Ctr In elControl.Controls
            If Ctr.GetType.Name = "TextBox" Or Ctr.GetType.Name = "Fecha" Or _
                Ctr.GetType.Name = "TxtConta" Or Ctr.GetType.Name = "TxtMoneda" Or _
                Ctr.GetType.Name = "ComboBox" Or Ctr.GetType.Name = "FlatComboBox" Then

                Ctr.Font = New System.Drawing.Font("Microsoft Sans Serif", TamTexto1, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The configured colour is split by the Funcion helpers into the red, green and
                ' blue values that FromArgb expects.
                Ctr.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))

            End If
            If Ctr.GetType.Name = "Label" Or Ctr.GetType.Name = "GroupBox" Or _
            Ctr.GetType.Name = "RadioButton" Or Ctr.GetType.Name = "Panel" Or _
            Ctr.GetType.Name = "FlatCheckBox" Then

                Ctr.Font = New System.Drawing.Font("Microsoft Sans Serif", TamTexto2, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Ctr.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            If Ctr.GetType.Name = "CheckBox" Then
                Ctr.Font = New System.Drawing.Font("Microsoft Sans Serif", TamTexto1, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Ctr.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If
            If Ctr.GetType.Name = "Button" Then
                Ctr.Font = New System.Drawing.Font("Microsoft Sans Serif", TamTexto3, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Ctr.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))

            End If
            ' A Fecha control also matches the first block, so it receives both the text font and
            ' this separator. The separator is the third character of FORMATOFECHA, for example
            ' "/" from "dd/MM/yyyy", so the format must be at least three characters long.
            If Ctr.GetType.Name = "Fecha" Then
                CType(Ctr, Fecha.Fecha).Separador = FORMATOFECHA.Substring(2, 1)
                Ctr.Refresh()
            End If
            If Ctr.GetType.Name = "DataGrid" Then
                Ctr.Font = New System.Drawing.Font("Microsoft Sans Serif", TamTexto5, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Ctr.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
        Next Ctr
    End Sub
  

    Private Sub cmdActualizar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdActualizar.Click
        ' The order is required: ActualizarMarca reads condiciones, which ArmarCondicion must have
        ' rebuilt from the current range boxes.
        If Validaciones() Then
            ArmarCondicion()
            ActualizarMarca()
            
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Exit Function returns the Boolean default False, so every failed check blocks the update.
    ''' The parent code is checked for length only, not for digits.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox9.Text.Length <> 6 Then
            Mensaje("El codigo Madre debe tener 6 digitos. Favor Verifique....")
            Return False
        End If
        ' The range is checked only when both ends are filled. If both are numeric they are
        ' compared as numbers; otherwise they are compared as strings. For example, "9" and "10"
        ' pass as numbers, although "9" > "10" as strings.
        If TextBox2.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(TextBox2.Text) And IsNumeric(TextBox3.Text)) Then
                If TextBox2.Text > TextBox3.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox3.Focus()
                    Exit Function
                End If
            Else
                If Val(TextBox2.Text) > Val(TextBox3.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox3.Focus()
                    Exit Function
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Three cases produce three fragments; with both boxes empty, condiciones stays empty and all
    ''' colours qualify. For example, "5" with an empty upper bound gives "AND CO.NUMCOLOR &gt;= '5'
    ''' ". Quotes are doubled so the text stays inside the SQL literal.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If TextBox2.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length <> 0 Then
            condiciones += "AND CO.NUMCOLOR >= '" + TextBox2.Text.Trim.Replace("'", "''") + "' AND CO.NUMCOLOR <= '" + TextBox3.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox2.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length = 0 Then
            condiciones += "AND CO.NUMCOLOR >= '" + TextBox2.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox2.Text.Trim.Length = 0 And TextBox3.Text.Trim.Length <> 0 Then
            condiciones += "AND CO.NUMCOLOR <= '" + TextBox3.Text.Trim.Replace("'", "''") + "' "
        End If
    End Sub
    Private Sub ActualizarMarca()
        Dim Frm As New frmMensaje
        ' Counts every product whose barcode begins with the parent code, of the colours of
        ' condiciones. Single quotes are doubled so that a quote typed in the code stays inside
        ' the string literal.
        cantidad = Funcion.ExecuteScalar("select count(*) FROM PRODUCTOS P LEFT JOIN COLOR CO ON CO.NUMCOLOR = P.NUMCOLOR AND CO.CODEMPRESA = P.CODEMPRESA WHERE CODIGOBARRA like  '" + Me.TextBox9.Text.Replace("'", "''") + "%' " + condiciones)
        ' Because COLOR is LEFT JOINed, a product with no matching colour row has a NULL
        ' CO.NUMCOLOR. Such a product is counted when condiciones is empty but is excluded once a
        ' range is given.
        Frm.lblMensaje.Text = "Desea actualizar la marca ? se estaran modificando " & cantidad & " Productos "
        Frm.ShowDialog()
        ' Only a Yes answer continues; any other result closes the dialog without changes.
        If Frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' The line is passed as TextBox10.Tag, not its text, together with the user, company,
            ' parent code and the same fragment used in the count. A True result clears the form
            ' for the next parent code.
            If sentMantenimientoPrecio.ActualizarMarca(UsuCodigo, EmpCodigo, Me.TextBox9.Text, Me.TextBox10.Tag, condiciones) Then
                Mensaje("Actualizaciones realizadas correctamente")
                Limpiar()
            Else
                Mensaje("Ha ocurrido un error al realizar las actualizaciones")
            End If
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        Frm.Dispose()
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
    ''' Runs when focus leaves the parent code. The count here ignores colours, so it can be larger
    ''' than the one ActualizarMarca shows. On zero or a wrong length, TextBox1 keeps its previous
    ''' value.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Length < 6 Or TextBox9.Text.Length > 6 Then
            Mensaje("El codigo Madre debe tener 6 digitos Favor Verifique....") : Exit Sub
        End If
        cantidad = Funcion.ExecuteScalar("select count(*) from productos where CODIGOBARRA like  '" + Me.TextBox9.Text.Replace("'", "''") + "%'")
        If cantidad = 0 Then
            Mensaje("No se encuentra ningun producto con ese codigo Madre  Verifique") : Exit Sub
        End If
        Me.TextBox1.Text = cantidad
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        ' Enter jumps to the update button. Asterisk (42) opens the LINEA lookup, whose chosen key
        ' is read from Campo_clave_tablas.
        If Tecla = 13 Then cmdActualizar.Focus()
        If Tecla = 42 Then
            Dim dsAMostrar As New DataSet
            Buscar_Tabla("LINEA", "NUMLINEA", "CODLINEA", "DESLINEA", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Existing bindings are cleared first, because adding a second Text binding to the
            ' same control raises an ArgumentException.
            Me.TextBox10.DataBindings.Clear()
            dsAMostrar.Dispose()
            dsAMostrar.Clear()
            dsAMostrar = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)
            Me.TextBox10.DataBindings.Add(New Binding("Text", dsAMostrar, "Table.NUMCODIGO"))

            Me.TextBox10.Text = Me.TextBox10.Text.Trim
            ' Marking the key handled keeps the asterisk from being typed into the box.
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The helper's result string goes straight to Mensaje, so a "0" result shows nothing.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        'Validacion de los campos dependientes
        Me.Mensaje(Me.sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdActualizar, Me.TextBox10, Me.Label3, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo))
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        ' Enter moves from the parent code to the line, the next field in the entry order.
        If Tecla = 13 Then TextBox10.Focus()
    End Sub

    ''' <summary>
    ''' Descripcion_Tabla gives "0" for a colour it cannot describe, which is shown as a blank
    ''' label. On a bad range, focus returns to this box, the upper bound.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim.Length > 0 Then
            Me.Label34.Text = Me.sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox3.Text, EmpCodigo)
            If Me.Label34.Text = "0" Then Me.Label34.Text = ""
            cantidad = Funcion.ExecuteScalar("select count(*) from productos where CODIGOBARRA like  '" + Me.TextBox9.Text.Replace("'", "''") + "%'")
        Else
            Label34.Text = ""
        End If
        'Verifica si las condiciones entre uno y otro son correctos
        If TextBox2.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(Me.TextBox2.Text) And IsNumeric(Me.TextBox3.Text)) Then
                If Me.TextBox2.Text > Me.TextBox3.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....") : Me.TextBox3.Focus() : Exit Sub
                End If
            Else
                If Val(Me.TextBox2.Text) > Val(Me.TextBox3.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....") : Me.TextBox3.Focus() : Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter goes to the update button. Asterisk opens the colour lookup; if it is cancelled,
    ''' Campo_clave_tablas stays 0 and that key is used for the binding and the description.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then Me.cmdActualizar.Focus()
        If Tecla = 42 Then
            Dim dsAMostrar As New DataSet
            Buscar_Producto("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR")
            Me.TextBox3.DataBindings.Clear()
            dsAMostrar.Dispose()
            dsAMostrar.Clear()
            dsAMostrar = sentFuncion.DsRecorrerTabla("NUMCOLOR", "COLOR", "NUMCOLOR", Campo_clave_tablas, EmpCodigo)
            Me.TextBox3.DataBindings.Add(New Binding("Text", dsAMostrar, "Table.NUMCODIGO"))
            Me.Label34.Text = Me.sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Campo_clave_tablas, EmpCodigo)
            If Me.Label34.Text = "0" Then Me.Label34.Text = ""

            e.Handled = True
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Publishes the table and field names in the shared CodigoBus, DescripcionBus, NumCodigoBus
    ''' and NombretablaBus variables before the dialog is shown. Campo_clave_tablas is reset to 0
    ''' first, so a cancelled search never leaves the key of an earlier one. A where clause is
    ''' passed only when it is non-empty.
    ''' </summary>
    Public Sub Buscar_Producto(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal sentencia_where As String = "", Optional ByVal orden As Long = 0)
        Dim Buscar As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        If sentencia_where <> "" Then
            Buscar.sentencia_where = sentencia_where
        End If
        Buscar.Text = nombre_tabla
        Buscar.ShowDialog()
        If Buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim ResultadoBusqueda As parametros
            ResultadoBusqueda = Buscar.ResultadoBusqueda
            Campo_clave_tablas = ResultadoBusqueda.CodBuscar
        End If
        Buscar.Dispose()
    End Sub
    ''' <summary>
    ''' Mirrors TextBox3_Validated for the lower bound, but a bad range sends focus back to this box
    ''' and the description goes to Label22.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length > 0 Then
            Me.Label22.Text = Me.sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Me.TextBox2.Text, EmpCodigo)
            If Me.Label22.Text = "0" Then Me.Label22.Text = ""
        Else
            Label22.Text = ""
        End If
        'Verifica si las condiciones entre uno y otro son correctos
        If TextBox2.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(Me.TextBox2.Text) And IsNumeric(Me.TextBox3.Text)) Then
                If Me.TextBox2.Text > Me.TextBox3.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....") : Me.TextBox2.Focus() : Exit Sub
                End If
            Else
                If Val(Me.TextBox2.Text) > Val(Me.TextBox3.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....") : Me.TextBox2.Focus() : Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        ' Enter chains the lower bound to the upper bound, which in turn chains to the update
        ' button.
        If Tecla = 13 Then Me.TextBox3.Focus()
        If Tecla = 42 Then
            Dim dsAMostrar As New DataSet
            Buscar_Producto("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR")
            Me.TextBox2.DataBindings.Clear()
            dsAMostrar.Dispose()
            dsAMostrar.Clear()
            dsAMostrar = sentFuncion.DsRecorrerTabla("NUMCOLOR", "COLOR", "NUMCOLOR", Campo_clave_tablas, EmpCodigo)
            Me.TextBox2.DataBindings.Add(New Binding("Text", dsAMostrar, "Table.NUMCODIGO"))
            ' The description is looked up with the key the dialog returned, not with the box's
            ' text, which the binding has only just filled.
            Me.Label22.Text = Me.sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", Campo_clave_tablas, EmpCodigo)
            If Me.Label22.Text = "0" Then Me.Label22.Text = ""

            e.Handled = True
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

   
End Class
End Namespace
