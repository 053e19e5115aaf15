' Lets the user set filters for a card report: branch range, date range, card-type range and
' client range, plus a toggle that picks the date column and a checkbox that excludes one client.
' On load the form styles its direct child controls, clears the inputs, sets its captions and
' restores window state and gradient colours from ElriVo.xml; on close it writes them back.
' Pressing '*' in a code box opens the BuscarCodigo lookup through buscar_tabla, which leaves the
' chosen key in the shared Campo_clave_tablas. cmdMostrar first runs Validaciones, then
' ArmarCondicion1 rebuilds the shared Condiciones string, then infControlTarjeta runs.
Namespace stock
Partial Public Class ControlTarjetas
    '************************* Variables Globales **************************
    Dim SentInformes As New Global.SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion()
    ''' <summary>
    ''' The three per-context condition strings and Condiciones are all reset to empty and rebuilt
    ''' on every ArmarCondicion or ArmarCondicion1 call, so they never carry filters over from an
    ''' earlier run.
    ''' </summary>
    Dim condicionesCobranza As String
    Dim condicionesPendiente As String
    Dim condicionesContado As String
    Dim Condiciones As String
    ''' <summary>
    ''' Colour names recorded by ColorChanged. _Closing writes these into ElriVo.xml, so they hold
    ''' only what ColorChanged last recorded.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim canDecimales As Integer
    ''' <summary>
    ''' Reset to 0 by Limpiar.
    ''' </summary>
    Dim TInforme As Integer


    '************************* Colores Formulario **************************
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints first so OnPaintBackground redraws the gradient with the new colour, then
        ' records both colour names for _Closing to save.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' br is declared outside the Try so Finally can dispose it. It stays Nothing if the brush
        ' constructor throws, and the Nothing check covers that case.
        Dim br As System.Drawing.Brush
        Try
            ' LinearGradientBrush throws for a rectangle of zero width or height, for example
            ' while the form is minimized. The empty Catch lets the paint go ahead without a
            ' background in that case.
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The gradient is computed from ClientRectangle, so a full repaint after each resize
        ' stretches it across the new size instead of leaving old bands.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. The file, its
    ''' configuration/Usuario element, and a key and value on every add entry must exist, or this
    ''' throws.
    ''' </summary>
    Sub Configuraciones()
        ' Keys are matched against the form's Name. For a form named F, the entry "F" gives the
        ' window state ("1" means maximized, any other value means normal), and "FColor1" and
        ' "FColor2" give the two gradient colours by colour name.
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Path As String = Asm.Location
        Dim PathDirectory As String = Path
        PathDirectory = System.IO.Path.GetDirectoryName(Path)
        Dim vFile As New System.IO.FileInfo(PathDirectory & "\ElriVo.xml")
        Dim vDoc As New System.Xml.XmlDocument
        vDoc.Load(vFile.FullName)
        Dim Node As System.Xml.XmlNode
        ' Only "add" children are inspected; other node names under Usuario are skipped. A form
        ' with no matching entries keeps its designer state and colours.
        For Each Node In vDoc.Item("configuration").Item("Usuario")
            If Node.Name = "add" Then
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "" & "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(Node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "" & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(Node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Mirrors Configuraciones: it loads the same file, updates only entries whose key matches
        ' this form, and saves. It never adds entries, so a key missing from the file is not
        ' created.
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Path As String = Asm.Location
        Dim PathDirectory As String = Path
        PathDirectory = System.IO.Path.GetDirectoryName(Path)
        Dim vFile As New System.IO.FileInfo(PathDirectory & "\ElriVo.xml")
        Dim vDoc As New System.Xml.XmlDocument
        vDoc.Load(vFile.FullName)
        Dim Node As System.Xml.XmlNode
        For Each Node In vDoc.Item("configuration").Item("Usuario")
            If Node.Name = "add" Then
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Written as "1" for maximized and "0" otherwise, the same values
                    ' Configuraciones reads back.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "" & "Color1" Then
                    Node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "" & "Color2" Then
                    Node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving overwrites ElriVo.xml in the executable's folder. A failure here, for example a
        ' read-only folder, raises from the Closing handler.
        vDoc.Save(vFile.FullName)
    End Sub
    ''' <summary>
    ''' Walks only the direct children of elControl, not nested ones, so controls inside a GroupBox
    ''' or panel keep their designer font and colour. Each visited control also gets the Escape
    ''' handler Salir.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion()
        ' Each font size is the configured TAMANO value plus 0.25 points. For example, a TAMANO1
        ' of 8 gives 8.25-point text, the usual default size.
        Dim TLetra1 As Single = TAMANO1 + 0.25
        Dim TLetra2 As Single = TAMANO2 + 0.25
        Dim TLetra3 As Single = TAMANO3 + 0.25
        Dim TLetra4 As Single = TAMANO4 + 0.25

        AddHandler elControl.KeyPress, AddressOf Salir

        For Each ctl As Control In elControl.Controls
            AddHandler ctl.KeyPress, AddressOf Salir
            ' Type names are compared as exact, case-sensitive strings. A standard ComboBox
            ' matches "ComboBox" here and takes TLetra1 with CONCOLOR1; the "Combobox" branch
            ' below matches only a type whose name has exactly that spelling.
            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", TLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The red, green and blue parts are each taken from the same CONCOLOR value
                ' through the three sentFuncion calls and combined with FromArgb into a fully
                ' opaque colour.
                ctl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If
            If ctl.GetType.Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", TLetra2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            If ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", TLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If
            If ctl.GetType.Name = "Button" Then
                ctl.Font = New Font("Microsoft Sans Serif", TLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
            If ctl.GetType.Name = "TxtMoneda" Then
                ctl.Font = New Font("Microsoft Sans Serif", TLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
            If ctl.GetType.Name = "Combobox" Then
                ctl.Font = New Font("Microsoft Sans Serif", TLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    '************************* Pop y Buscar **************************
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Asc gives the character code of the key. Escape is code 27, matching Keys.Escape, so
        ' Escape closes the form from any control wired by AsignarEventos.
        Dim iAsc As Short
        iAsc = Asc(e.KeyChar)
        If iAsc = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' "0" is the sentinel for no message. The Validated handlers pass the helper's return
        ' value straight in, and only other strings show the popup.
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            ' The popup title is fixed, and it shows and hides itself. The speed and "Gosth" flags
            ' are settings of the WinPopup control.
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label9.Text = ""
        Label10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Label30.Text = ""
        Label32.Text = ""
        ' ResetText is called before both date controls are set to today's short date, so after
        ' clearing both ends of the date range default to today.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' RadioButton1 is the default, which makes ArmarCondicion1 filter on PCT.FECHAPAGO until
        ' the other option is chosen.
        RadioButton1.Checked = True
        TInforme = 0
        ' Focus goes back to the first field in the keyboard order (TextBox1, TextBox2, Fecha1,
        ' Fecha2, TextBox5, TextBox6, TextBox3, TextBox4).
        TextBox1.Focus()
    End Sub
    Public Sub texto()
        CheckBox3.Text = "Excluir ObvoRix"
        Label1.Text = "Desde Sucursal"
        Label2.Text = "Hasta Sucursal"
        Label3.Text = "Desde Fecha"
        Label4.Text = "Hasta Fecha"
        Label5.Text = "Desde Tarjeta"
        Label6.Text = "Hasta Tarjeta"
        Label8.Text = "Desde Procesadora"
        Label7.Text = "Hasta Procesadora"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        '------------------------------------------------------------------------------
        '   Texto para los tips (ayuda que sale por encima de los botones)
        '------------------------------------------------------------------------------

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: controls are styled and cleared before captions are set, and
        ' Configuraciones runs last so the saved window state and colours override the defaults.
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Sets the shared lookup fields, then shows BuscarCodigo modally. Campo_clave_tablas is reset
    ''' to 0 first, so a cancelled dialog leaves 0, which the callers read as "nothing chosen".
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim laBusqueda As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        laBusqueda.Text = nombre_tabla
        laBusqueda.ShowDialog()
        ' Only an OK result copies the chosen key out of ResultadoBusqueda. The dialog is disposed
        ' afterwards in every case.
        If laBusqueda.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim ResultadoCB As parametros
            ResultadoCB = laBusqueda.ResultadoBusqueda
            Campo_clave_tablas = ResultadoCB.CodBuscar
        End If
        laBusqueda.Dispose()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim iAsc As Short
        iAsc = Asc(e.KeyChar)
        ' Enter (code 13) moves focus to the next field in the chain. Code 42 is '*', the key that
        ' opens the lookup.
        If iAsc = Keys.Enter Then
            TextBox2.Focus()
        End If
        If iAsc = 42 Then
            Dim DsRecord1 As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            ' Any old binding is cleared before a new one is added. Binding Text twice would
            ' throw, and the old binding would still point to the earlier DataSet.
            TextBox1.DataBindings.Clear()
            DsRecord1.Dispose()
            DsRecord1.Clear()
            ' The DataSet created above is replaced by the one returned for the chosen key. Its
            ' "Table" table must have a NUMCODIGO column for the binding on the next line to
            ' resolve.
            DsRecord1 = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo)
            TextBox1.DataBindings.Add(New Binding("Text", DsRecord1, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo)
            ' Descripcion_Tabla returns "0" when no description is found, for example when the
            ' lookup was cancelled and the key is 0. The label is blanked then.
            If Label18.Text = "0" Then Label18.Text = ""
            ' Handled stops the '*' from being typed into the box after the lookup filled it.
            e.Handled = True
        End If
        ' A code of 0 is swallowed. In this handler that is only a NUL character; the client boxes
        ' below also force the code to 0 for disallowed characters.
        If iAsc = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim iAsc As Short
        iAsc = Asc(e.KeyChar)
        If iAsc = Keys.Enter Then
            Fecha1.Focus()
        End If
        If iAsc = 42 Then
            Dim DsRecord1 As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            TextBox2.DataBindings.Clear()
            DsRecord1.Dispose()
            DsRecord1.Clear()
            DsRecord1 = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", DsRecord1, "Table.NUMCODIGO"))
            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo)
            If Label30.Text = "0" Then Label30.Text = ""
            e.Handled = True
        End If
        If iAsc = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim iAsc As Short
        iAsc = Asc(e.KeyChar)
        If iAsc = Keys.Enter Then
            Fecha2.Focus()
        End If
        If iAsc = 42 Then
            ' '*' in a date box shows whatever message the date control exposes. Mensaje ignores
            ' it when it is "0".
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim iAsc As Short
        iAsc = Asc(e.KeyChar)
        If iAsc = Keys.Enter Then
            TextBox5.Focus()
        End If
        If iAsc = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim iAsc As Short
        iAsc = Asc(e.KeyChar)
        If iAsc = Keys.Enter Then
            TextBox6.Focus()
        End If
        If iAsc = 42 Then
            Dim DsRecord1 As New DataSet
            ' TextBox5 and TextBox6 form the card-type range. The same lookup, binding and
            ' description steps as the branch boxes are used, with the card-type table and the
            ' labels Label20 and Label32.
            buscar_tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", 2)
            TextBox5.DataBindings.Clear()
            DsRecord1.Dispose()
            DsRecord1.Clear()
            DsRecord1 = sentFuncion.DsRecorrerTabla("NUMTIPOTARJE", "TIPOTARJETA", "CODTARJETA", MdBuscador.Campo_clave_tablas, EmpCodigo)
            TextBox5.DataBindings.Add(New Binding("Text", DsRecord1, "Table.NUMCODIGO"))
            Label20.Text = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", MdBuscador.Campo_clave_tablas, EmpCodigo)
            If Label20.Text = "0" Then Label20.Text = ""
            e.Handled = True
        End If
        If iAsc = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim iAsc As Short
        iAsc = Asc(e.KeyChar)
        If iAsc = Keys.Enter Then
            TextBox3.Focus()
        End If
        If iAsc = 42 Then
            Dim DsRecord1 As New DataSet
            buscar_tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", 2)
            TextBox6.DataBindings.Clear()
            DsRecord1.Dispose()
            DsRecord1.Clear()
            DsRecord1 = sentFuncion.DsRecorrerTabla("NUMTIPOTARJE", "TIPOTARJETA", "CODTARJETA", MdBuscador.Campo_clave_tablas, EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", DsRecord1, "Table.NUMCODIGO"))
            Label32.Text = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", MdBuscador.Campo_clave_tablas, EmpCodigo)
            If Label32.Text = "0" Then Label32.Text = ""
            e.Handled = True
        End If
        If iAsc = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down cycle through the same ring as Enter, and TextBox1's Up wraps around to
        ' TextBox4, the last client box.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' descripcion_rango fills the paired label for the typed code and returns a message, or
        ' "0" for none, which Mensaje then shows or ignores.
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub
    Private Sub TextBoX5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox5, Label20, "NUMTIPOTARJE", "TIPOTARJETA", "DESTARJETA", EmpCodigo))
    End Sub
    Private Sub TextBoX6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox6, Label32, "NUMTIPOTARJE", "TIPOTARJETA", "DESTARJETA", EmpCodigo))
    End Sub
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Nothing is built or shown if any range check fails. The condition string is reset and
        ' rebuilt before infControlTarjeta is called, so it always reflects the current inputs.
        If Validaciones() Then
            ArmarCondicion1()
            infControlTarjeta()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    Private Function TextoSql(ByVal valor As String) As String
        ' Trims the value and doubles single quotes so it fits inside a quoted SQL literal. For
        ' example, " O'Hara " becomes O''Hara.
        Return valor.Trim.Replace("'", "''")
    End Function
    Private Sub ArmarCondicion()
        condicionesCobranza = ""
        condicionesPendiente = ""
        condicionesContado = ""
        Condiciones = ""
        '*****************Filtro por sucursales
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            Condiciones &= "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condicionesCobranza &= "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' "
            condicionesPendiente &= "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' "
            condicionesContado &= "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicionesCobranza &= "AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "
            condicionesPendiente &= "AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "
            condicionesContado &= "AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "
        End If


        '*****************Filtro por vendedores
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            condicionesCobranza &= "AND VE.NUMVENDEDOR >= '" & TextoSql(TextBox5.Text) & "' AND VE.NUMVENDEDOR <= '" & TextoSql(TextBox6.Text) & "' "
            condicionesPendiente &= "AND VE.NUMVENDEDOR >= '" & TextoSql(TextBox5.Text) & "' AND VE.NUMVENDEDOR <= '" & TextoSql(TextBox6.Text) & "' "
            condicionesContado &= "AND VE.NUMVENDEDOR >= '" & TextoSql(TextBox5.Text) & "' AND VE.NUMVENDEDOR <= '" & TextoSql(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            condicionesCobranza &= "AND VE.NUMVENDEDOR >= '" & TextoSql(TextBox5.Text) & "' "
            condicionesPendiente &= "AND VE.NUMVENDEDOR >= '" & TextoSql(TextBox5.Text) & "' "
            condicionesContado &= "AND VE.NUMVENDEDOR >= '" & TextoSql(TextBox5.Text) & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            condicionesCobranza &= "AND VE.NUMVENDEDOR <= '" & TextoSql(TextBox6.Text) & "' "
            condicionesPendiente &= "AND VE.NUMVENDEDOR <= '" & TextoSql(TextBox6.Text) & "' "
            condicionesContado &= "AND VE.NUMVENDEDOR <= '" & TextoSql(TextBox6.Text) & "' "
        End If
        ' Dates go only into the cobranza string (C.FECHACOBRO) and the contado string
        ' (V.FECHAVENTA); condicionesPendiente gets no date filter.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicionesCobranza &= "AND C.FECHACOBRO BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionesContado &= "AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicionesCobranza &= "AND C.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
            condicionesContado &= "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicionesCobranza &= "AND C.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionesContado &= "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
    End Sub
    ''' <summary>
    ''' Builds only Condiciones. Every fragment starts with "AND " and ends with a space, so it must
    ''' follow an existing WHERE condition. Each filter pair has three cases (both ends, lower only,
    ''' upper only), and a pair with both ends blank adds nothing.
    ''' </summary>
    Private Sub ArmarCondicion1()
        condicionesCobranza = ""
        condicionesPendiente = ""
        condicionesContado = ""
        Condiciones = ""
        '*****************Filtro por sucursales
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Codes are compared as quoted strings, so ordering is textual. Both ends are
            ' inclusive.
            Condiciones &= "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            Condiciones &= "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            Condiciones &= "AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "
        End If

        '*****************Filtro por tipotarjetas
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            ' Card-type range from TextBox5 and TextBox6 on T.NUMTIPOTARJE, following the same
            ' three-case pattern as the branches.
            Condiciones &= "AND T.NUMTIPOTARJE >= '" & TextoSql(TextBox5.Text) & "' AND T.NUMTIPOTARJE <= '" & TextoSql(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            Condiciones &= "AND T.NUMTIPOTARJE >= '" & TextoSql(TextBox5.Text) & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            Condiciones &= "AND T.NUMTIPOTARJE <= '" & TextoSql(TextBox6.Text) & "' "
        End If
        '*****************Filtro por clientes
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            ' Client range on C.NUMCLIENTE, using the number text that the lookup or the user put
            ' in TextBox3 and TextBox4.
            Condiciones &= "AND C.NUMCLIENTE >= '" & TextoSql(TextBox3.Text) & "' AND C.NUMCLIENTE <= '" & TextoSql(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            Condiciones &= "AND C.NUMCLIENTE >= '" & TextoSql(TextBox3.Text) & "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            Condiciones &= "AND C.NUMCLIENTE <= '" & TextoSql(TextBox4.Text) & "' "
        End If
        ' The radio button picks which date the range applies to: RadioButton1 filters on
        ' PCT.FECHAPAGO, otherwise on V.FECHAVENTA. For example, only Fecha1 filled with
        ' RadioButton1 checked gives "AND PCT.FECHAPAGO >= CAST('<Fecha1>'AS DATETIME) ".
        If RadioButton1.Checked = True Then
            ' An empty FechaCadena means that end of the range is blank. BETWEEN includes both
            ' dates.
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
                Condiciones &= "AND PCT.FECHAPAGO BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            End If
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
                Condiciones &= "AND PCT.FECHAPAGO >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
            End If
            If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
                Condiciones &= "AND PCT.FECHAPAGO <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            End If
        Else
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
                Condiciones &= "AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            End If
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
                Condiciones &= "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
            End If
            If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
                Condiciones &= "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            End If
        End If
        If CheckBox3.Checked = True Then
            ' When the checkbox is ticked, this fragment is added last and excludes the one client
            ' number.
            Condiciones &= "AND C.NUMCLIENTE <> '999994'"    'OBVORIX
        End If
    End Sub
    Public Function Validaciones() As Boolean
        ' Codes are compared as text, the same way the SQL compares the quoted values. For
        ' example, "9" against "10" fails because "9" sorts after "1". Focus moves to the "Hasta"
        ' box that needs changing.
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The check runs only when both dates are present. It parses each control's Text with
            ' CDate, so text that cannot be parsed raises an error here.
            If CDate(Fecha1.Text) > CDate(Fecha2.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Fecha2.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        ' The client range in TextBox3 and TextBox4 is not checked here, so a reversed client
        ' range reaches the SQL as given.
        Return True
    End Function
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim iAsc As Short
        iAsc = Asc(e.KeyChar)
        ' Only characters found in StringCadena are accepted. Any other character has its code set
        ' to 0 and is swallowed below, so Enter and '*' work only if StringCadena contains them.
        If Not InStr(StringCadena, Chr(iAsc)) <> 0 Then
            iAsc = 0
        Else
            If iAsc = Keys.Enter Then
                TextBox4.Focus()
            End If
            If iAsc = 42 Then
                ' The client description expression concatenates the trimmed surname and first
                ' name. No ordenbusqueda value is passed, so the default of 0 is used.
                buscar_tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE")
                ' A key of 0 means no client was chosen, so the box, its Tag and the name label
                ' are all cleared.
                If Campo_clave_tablas = 0 Then
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label9.Text = ""
                Else
                    ' Tag keeps the internal CODCLIENTE, while Text shows the NUMCLIENTE that
                    ' ArmarCondicion1 filters on and the label shows the full name.
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                    Label9.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If

        If iAsc = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim iAsc As Short
        iAsc = Asc(e.KeyChar)
        If Not InStr(StringCadena, Chr(iAsc)) <> 0 Then
            iAsc = 0
        Else
            If iAsc = Keys.Enter Then
                ' Enter in the last client box moves focus to cmdMostrar rather than wrapping
                ' around the way the Down arrow does.
                cmdMostrar.Focus()
            End If
            If iAsc = 42 Then
                buscar_tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE")
                If Campo_clave_tablas = 0 Then
                    TextBox4.Tag = 0
                    TextBox4.Text = ""
                    Label10.Text = ""
                Else
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                    Label10.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If

        If iAsc = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' Checks the typed client number against CLIENTES, fills Label9, and returns a message or
        ' "0". cmdMostrar is passed in as well, for the helper's own use.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox3, Label9, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox4, Label10, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo))
    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged

    End Sub
End Class
End Namespace
