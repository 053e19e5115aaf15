' Lets the user set ranges of sucursal, técnico, extramuro number, médico and date, then shows the
' ExtraMuro load-control report for them in a maximized viewer. Each range box accepts only
' characters found in StringCadena and moves focus on Enter or the arrow keys. On '*' it opens a
' Buscar_Tabla lookup and copies the chosen key, number and description into the box's Tag, Text
' and paired label. When Mostrar is clicked, Validaciones checks the ranges, ArmarCondicion turns
' them into the SQL fragment kept in condiciones, and w builds the report from that fragment and
' the raw field values. Window state and the two gradient colours are read from ElriVo.xml on load
' and written back on closing.
Imports System.Xml
Namespace Stock
Partial Public Class ControlCargaExtraMuro
    ''' <summary>
    ''' ArmarCondicion rebuilds this from scratch on every Mostrar click, and w passes it to the
    ''' report query; an empty string means no range was entered.
    ''' </summary>
    Dim condiciones As String = ""
    Private canDecimales As Integer
    ''' <summary>
    ''' Color1 and Color2 are assigned only in ColorChanged, and _Closing writes them into
    ''' ElriVo.xml exactly as they stand at that moment.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' The refresh repaints the gradient from the controls' own colours, so the painting does not
    ''' depend on the order of these three lines; the captured names are used only when the form
    ''' closes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient instead of the usual flat background,
    ''' so every resize or colour change needs a full repaint.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Brush As Drawing.Brush = Nothing
        Try
            ' A zero-width or zero-height ClientRectangle, as when the form is minimized, makes
            ' the brush constructor throw; the empty Catch then skips painting, and Finally
            ' disposes any brush that was created.
            Brush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Brush, Me.ClientRectangle)
        Catch
        Finally
            If Brush IsNot Nothing Then Brush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient spans the whole ClientRectangle, so any size change alters every pixel, and a
    ''' partial invalidation would leave stale bands.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder. Entries under configuration/Usuario are
    ''' matched by this form's Name. The bare name holds "1" for maximized, and Name &amp; "Color1"
    ''' and Name &amp; "Color2" hold colour names, a custom colour's as its hex ARGB value, for
    ''' AColor. Keys that are absent leave the designer defaults in place.
    ''' </summary>
    Private Sub Configuraciones()
        Dim FilePath As String
        Dim Archivo As IO.FileInfo
        ' The settings file is located next to the running assembly, not in the current working
        ' directory.
        Dim Ruta As String = System.Reflection.Assembly.GetExecutingAssembly().Location()
        FilePath = Ruta
        FilePath = System.IO.Path.GetDirectoryName(Ruta)
        Archivo = New IO.FileInfo(FilePath & "\ElriVo.xml")

        Dim Xdoc As New XmlDocument
        Dim Xnodo As XmlNode

        ' XmlDocument.Load throws when ElriVo.xml is absent or malformed, and nothing in this
        ' method catches it, so the exception reaches _Load.
        Xdoc.Load(Archivo.FullName)

        ' se cargan en el nodo los valores
        For Each Xnodo In Xdoc("configuration")("Usuario")
            ' Child nodes other than add elements, such as XML comments under Usuario, are skipped
            ' by this name test.
            If Xnodo.Name = "add" Then
                If Xnodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than "1", including "0" or an empty value, restores the
                    ' Normal window state.
                    If Xnodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else : Me.WindowState = FormWindowState.Normal

                    End If
                End If
                ' Three keys are derived from the form's Name; for a form named X they are X,
                ' XColor1 and XColor2, and each is tested separately on every add entry.
                If Xnodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' AColor receives the stored colour name, and its result replaces the colour
                    ' the designer set.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor((Xnodo.Attributes.GetNamedItem("value").Value.ToString))
                End If
                If Xnodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor((Xnodo.Attributes.GetNamedItem("value").Value.ToString))
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the window state and colours back into the same entries. Only existing "add" entries
    ''' are updated, never created, so the keys must already be in ElriVo.xml for the settings to
    ''' persist.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim FilePath As String
        Dim Archivo As IO.FileInfo
        ' The same path derivation as in Configuraciones, so the file that was read is the one
        ' that gets overwritten.
        Dim Ruta As String = System.Reflection.Assembly.GetExecutingAssembly().Location()
        FilePath = Ruta
        FilePath = System.IO.Path.GetDirectoryName(Ruta)
        Archivo = New IO.FileInfo(FilePath & "\ElriVo.xml")

        Dim Xdoc As New XmlDocument
        Dim Xnodo As XmlNode

        Xdoc.Load(Archivo.FullName)

        ' se cargan en el nodo los valores
        For Each Xnodo In Xdoc("configuration")("Usuario")
            If Xnodo.Name = "add" Then
                If Xnodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' The window state is stored as "1" for Maximized and "0" for any other state,
                    ' and Configuraciones reads it back using the same values.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Xnodo.Attributes.GetNamedItem("value").Value = "1"
                    Else : Xnodo.Attributes.GetNamedItem("value").Value = "0"

                    End If
                End If
                If Xnodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' If ColorChanged never fired during this session, Color1 still holds whatever
                    ' value it had when the form was created.
                    Xnodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Xnodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Xnodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next

        ' Save rewrites the whole document to the same path, so entries belonging to other forms
        ' are kept as they were loaded.
        Xdoc.Save(Archivo.FullName)

    End Sub

    ''' <summary>
    ''' Closes the form on Escape; texto attaches this handler to the form's KeyPress event.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short
        ' Asc turns the typed character into its code, so it can be compared with Keys.Escape,
        ' which is 27.
        tecla = Asc(e.KeyChar)
        If tecla = Windows.Forms.Keys.Escape Then Me.Close()
    End Sub
    ''' <summary>
    ''' Clears every range box and its description label, resets both dates, and leaves the detail
    ''' checkbox checked.
    ''' </summary>
    Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox8.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""

        Me.Label15.Text = ""
        Me.Label16.Text = ""
        Me.Label18.Text = ""
        Me.Label20.Text = ""
        Me.Label22.Text = ""
        Me.Label30.Text = ""
        Me.Label32.Text = ""
        Me.Label34.Text = ""
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()

        ' A checked box makes w pass detalle = 1 to the report.
        Me.FlatCheckBox1.Checked = True
        ' Zero is the value the lookup handlers treat as no selection, so clearing it here stops
        ' an earlier lookup's key from being read as a new pick.
        Campo_clave_tablas = 0
        Me.TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips at run time. It is called only from _Load, so Salir is attached
    ''' to KeyPress exactly once.
    ''' </summary>
    Sub texto()
        Me.Label1.Text = "Desde Sucursal"
        Me.Label4.Text = "Hasta Sucursal"
        Me.Label3.Text = "Desde Técnico"
        Me.Label10.Text = "Hasta Técnico"

        Me.Label17.Text = "Desde Número"
        Me.Label14.Text = "Hasta Número"
        Me.Label5.Text = "Desde Médico"
        Me.Label11.Text = "Hasta Médico"
        Me.Label8.Text = "Desde Fecha"
        Me.Label13.Text = "Hasta Fecha"
        Me.FlatCheckBox1.Text = "Título en Todas las Páginas"
        Me.cmdMostrar.Text = "&Mostrar"
        Me.Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Limpiar runs before Configuraciones, and Configuraciones only touches window state and
    ''' colours, so the stored settings are not undone by the reset.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        ' Limpiar put focus on TextBox1; focus is moved here so that Enter runs the report
        ' straight away.
        Me.cmdMostrar.Focus()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' The report is built only when Validaciones passes, and ArmarCondicion must run before w,
    ''' because w reads the condiciones string it fills.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            w()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The same pattern is used in every range box: filter the key, move focus on Enter, and open a
    ''' lookup on '*'.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        ' Characters missing from StringCadena are zeroed out and therefore swallowed. Enter and
        ' '*' also have to be in StringCadena, or the focus move and the lookup below never run.
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = Windows.Forms.Keys.Enter Then
                Me.TextBox2.Focus()
            Else
            End If
        End If
        If tecla = Asc("*") Then
            ' Sucursal lookup with no extra filter; its description goes to Label18, the same
            ' label that TextBox1_Validated fills.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' After Buscar_Tabla returns, the pick is read from the shared Campo_* values; a key
            ' of 0 leaves the box unchanged.
            If Campo_clave_tablas <> 0 Then
                Me.TextBox1.Tag = Campo_clave_tablas
                Me.TextBox1.Text = Campo_numero_tablas
                Me.Label18.Text = Campo_descripcion_tablas
            End If
            ' Zeroing the key means the '*' itself is not typed into the box.
            tecla = 0
        End If
        ' Setting Handled suppresses the character, so rejected keys and '*' never reach the text.
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = Windows.Forms.Keys.Enter Then
                Me.TextBox5.Focus()
            Else
            End If
        End If
        If tecla = Asc("*") Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox2.Tag = Campo_clave_tablas
                Me.TextBox2.Text = Campo_numero_tablas
                Me.Label30.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = Windows.Forms.Keys.Enter Then
                Me.TextBox6.Focus()
            Else
            End If
        End If
        If tecla = Asc("*") Then
            ' This filter restricts the lookup to MEDICO rows with MEDICOTECNICO = 1, which are
            ' the técnicos that TextBox5_Validated accepts.
            Buscar_Tabla("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Buscar Técnico", "MEDICOTECNICO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox5.Tag = Campo_clave_tablas
                Me.TextBox5.Text = Campo_numero_tablas
                Me.Label20.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = Windows.Forms.Keys.Enter Then
                Me.TextBox7.Focus()
            Else
            End If
        End If
        If tecla = Asc("*") Then
            Buscar_Tabla("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Buscar Técnico", "MEDICOTECNICO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox6.Tag = Campo_clave_tablas
                Me.TextBox6.Text = Campo_numero_tablas
                Me.Label32.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = Windows.Forms.Keys.Enter Then
                Me.TextBox8.Focus()
            Else
            End If
        End If
        If tecla = Asc("*") Then
            ' The lookup lists extramuros with the técnico's trimmed name as description, plus a
            ' Fecha column formatted by SQL Server style 103, for example 05/03/2024 as
            ' dd/mm/yyyy.
            Buscar_Tabla("EXTRAMURO A INNER JOIN MEDICO TC ON A.CODTECNICO = TC.CODMEDICO  INNER JOIN MEDICO C ON A.CODMEDICO = C.CODMEDICO", "RTRIM(TC.DESMEDICO)", "CODEXTRAMURO", "RTRIM(A.NUMEXTRAMURO)", "Buscar ExtraMuro", "A.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECHAEXTRAMURO,103)", "Fecha", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox7.Tag = Campo_clave_tablas
                Me.TextBox7.Text = Campo_numero_tablas
                Me.Label16.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = Windows.Forms.Keys.Enter Then
                Me.TextBox9.Focus()
            Else
            End If
        End If
        If tecla = Asc("*") Then
            Buscar_Tabla("EXTRAMURO A INNER JOIN MEDICO TC ON A.CODTECNICO = TC.CODMEDICO  INNER JOIN MEDICO C ON A.CODMEDICO = C.CODMEDICO", "RTRIM(TC.DESMEDICO)", "CODEXTRAMURO", "RTRIM(A.NUMEXTRAMURO)", "Buscar ExtraMuro", "A.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECHAEXTRAMURO,103)", "Fecha", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox8.Tag = Campo_clave_tablas
                Me.TextBox8.Text = Campo_numero_tablas
                Me.Label15.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = Windows.Forms.Keys.Enter Then
                Me.TextBox10.Focus()
            Else
            End If
        End If
        If tecla = Asc("*") Then
            ' ISNULL counts a NULL MEDICOTECNICO as 0, so rows with no flag at all are offered
            ' here alongside those set to 0.
            Buscar_Tabla("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Buscar Moneda", "ISNULL(MEDICOTECNICO, 0) = 0 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox9.Tag = Campo_clave_tablas
                Me.TextBox9.Text = Campo_numero_tablas
                Me.Label22.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = Windows.Forms.Keys.Enter Then
                Me.Fecha1.Focus()
            Else
            End If
        End If
        If tecla = Asc("*") Then
            Buscar_Tabla("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Buscar Moneda", "ISNULL(MEDICOTECNICO, 0) = 0 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox10.Tag = Campo_clave_tablas
                Me.TextBox10.Text = Campo_numero_tablas
                Me.Label34.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The date boxes have no character filter; '*' here shows the control's own Mensaje text
    ''' instead of opening a lookup.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = Windows.Forms.Keys.Enter Then
            Me.Fecha2.Focus()

        End If
        If tecla = Asc("*") Then
            Mensaje(Me.Fecha1.Mensaje, Nothing)
        End If
    End Sub

    Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = Windows.Forms.Keys.Enter Then
            Me.cmdMostrar.Focus()

        End If
        If tecla = Asc("*") Then
            Mensaje(Me.Fecha2.Mensaje, Nothing)
        End If
    End Sub


    ''' <summary>
    ''' Up and Down walk a fixed chain: TextBox1, 2, 5, 6, 7, 8, 9, 10, Fecha1, Fecha2. Up on
    ''' TextBox1 keeps focus where it is.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox1.Focus()
                ' Marking the key handled stops the text box from processing the arrow itself.
                e.Handled = True
                Return
            Case Windows.Forms.Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
                Return
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
                Return
            Case Windows.Forms.Keys.Down
                Me.TextBox5.Focus()
                e.Handled = True
                Return
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
                Return
            Case Windows.Forms.Keys.Down
                Me.TextBox6.Focus()
                e.Handled = True
                Return
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox5.Focus()
                e.Handled = True
                Return
            Case Windows.Forms.Keys.Down
                Me.TextBox7.Focus()
                e.Handled = True
                Return
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox6.Focus()
                e.Handled = True
                Return
            Case Windows.Forms.Keys.Down
                Me.TextBox8.Focus()
                e.Handled = True
                Return
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox7.Focus()
                e.Handled = True
                Return
            Case Windows.Forms.Keys.Down
                Me.TextBox9.Focus()
                e.Handled = True
                Return
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox8.Focus()
                e.Handled = True
                Return
            Case Windows.Forms.Keys.Down
                Me.TextBox10.Focus()
                e.Handled = True
                Return
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox9.Focus()
                e.Handled = True
                Return
            Case Windows.Forms.Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
                Return
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
                Return
            Case Windows.Forms.Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
                Return
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
                Return
            Case Windows.Forms.Keys.Down
                ' Down on the last field wraps round to the first one.
                Me.TextBox1.Focus()
                e.Handled = True
                Return
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
                Return
            Case Windows.Forms.Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
                Return
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' descripcion_rango looks up the typed number for this empresa and returns a message,
        ' which Mensaje shows as its first argument.
        Mensaje(funcion.descripcion_rango(Me.TextBox1, Me.Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox2, Me.Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' This call is handed cmdMostrar, and the técnico test below runs only while the button is
        ' still enabled after it.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.TextBox5, Me.Label20, "CODMEDICO", "MEDICO", "DESMEDICO", "NUMMEDICO", EmpCodigo), Nothing)
        If Me.cmdMostrar.Enabled Then
            If Not TextBox5.Tag = 0 Then
                ' The lookup is by the key held in Tag; a MEDICOTECNICO of 0 marks a plain médico,
                ' so the user is warned and focus is sent back.
                If funcion.Validar_Tabla("MEDICOTECNICO", "MEDICO", "CODMEDICO", TextBox5.Tag, EmpCodigo) = 0 Then
                    Mensaje("El codigo " & Me.TextBox5.Text.Trim & " corresponde a un médico.", Nothing)
                    TextBox5.Focus()
                    Exit Sub
                Else
                End If
            Else
            End If
        Else
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.TextBox6, Me.Label32, "CODMEDICO", "MEDICO", "DESMEDICO", "NUMMEDICO", EmpCodigo), Nothing)

        If Me.cmdMostrar.Enabled Then
            If Not TextBox6.Tag = 0 Then
                If funcion.Validar_Tabla("MEDICOTECNICO", "MEDICO", "CODMEDICO", TextBox6.Tag, EmpCodigo) = 0 Then
                    Mensaje("El codigo " & Me.TextBox6.Text.Trim & " corresponde a un médico.", Nothing)
                    TextBox6.Focus()
                    Exit Sub
                Else
                End If
            Else
            End If
        Else
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.TextBox7, Me.Label16, "CODEXTRAMURO", "EXTRAMURO", "CONVERT(VARCHAR(10),FECHAEXTRAMURO,103)", "NUMEXTRAMURO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.TextBox8, Me.Label15, "CODEXTRAMURO", "EXTRAMURO", "CONVERT(VARCHAR(10),FECHAEXTRAMURO,103)", "NUMEXTRAMURO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.TextBox9, Me.Label22, "CODMEDICO", "MEDICO", "DESMEDICO", "NUMMEDICO", EmpCodigo), Nothing)
        If Me.cmdMostrar.Enabled Then
            If Not TextBox9.Tag = 0 Then
                ' Unlike the técnico boxes, this test looks the row up by NUMMEDICO using the
                ' typed Text, and any MEDICOTECNICO above 0 triggers the warning.
                If funcion.Validar_Tabla("MEDICOTECNICO", "MEDICO", "NUMMEDICO", TextBox9.Text, EmpCodigo) > 0 Then
                    Mensaje("El código " & Me.TextBox9.Text.Trim & " pertenece  a un Promotor ", Nothing)
                    TextBox9.Focus()
                    Exit Sub
                Else
                End If
            Else
            End If
        Else
        End If
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.TextBox10, Me.Label34, "CODMEDICO", "MEDICO", "DESMEDICO", "NUMMEDICO", EmpCodigo), Nothing)
        If Me.cmdMostrar.Enabled Then
            If Not TextBox10.Tag = 0 Then
                If funcion.Validar_Tabla("MEDICOTECNICO", "MEDICO", "NUMMEDICO", TextBox10.Text, EmpCodigo) > 0 Then
                    Mensaje("El código " & Me.TextBox10.Text.Trim & " pertenece  a un Promotor ", Nothing)
                    TextBox10.Focus()
                    Exit Sub
                Else
                End If
            Else
            End If
        Else
        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Me.Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Me.Fecha2.Mensaje, Nothing)
        ' An empty upper date is filled with today's short date, so leaving Fecha2 blank still
        ' gives a closed range ending today.
        If Fecha2.FechaCadena = "" Then
            Me.Fecha2.Text = System.DateTime.Now.ToShortDateString
        End If

    End Sub

    ''' <summary>
    ''' Checks only three ranges: sucursal, técnico and date. The extramuro and médico bounds go
    ''' through unchecked, and each test runs only when both of its ends are filled.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            ' The numbers are compared as strings, not as numbers, so "10" counts as less than "9"
            ' and a range from "9" to "10" is rejected.
            If Me.TextBox1.Text > Me.TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.TextBox2.Focus()
                Return False
            End If
        End If

        If Me.TextBox5.Text.Trim.Length <> 0 And Me.TextBox6.Text.Trim.Length <> 0 Then
            If Me.TextBox5.Text > Me.TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.TextBox6.Focus()
                Return False
            End If
        End If

        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then

            ' A negative Compare means Fecha2 is earlier than Fecha1; equal dates pass and give a
            ' one-day range.
            If Date.Compare(Me.Fecha2.FechaDate, Me.Fecha1.FechaDate) < 0 Then
                Mensaje("La fecha desde debe ser Menor", Nothing)
                Me.Fecha2.Focus()
                Return False
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Doubles every single quote, so that O'Brien becomes O''Brien and the value stays inside its
    ''' SQL literal.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Each filled bound adds a fragment that starts with AND, so condiciones can only be appended
    ''' after an existing condition. It refers to the aliases S, A, T and M, which the receiving
    ''' query must define.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        ' Length is tested without Trim, so a box holding only spaces counts as filled here, even
        ' though Validaciones treats it as empty.
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then

            ' With TextBox1 = "3" and TextBox2 = "7" this adds AND S.NUMSUCURSAL >= '3' AND
            ' S.NUMSUCURSAL <= '7'; with only TextBox1 filled, the next If adds just the lower
            ' bound.
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & SinComillas(Me.TextBox1.Text) &
           "' AND S.NUMSUCURSAL <= '" & SinComillas(Me.TextBox2.Text) & "' "
        End If
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & SinComillas(Me.TextBox1.Text) & "'"
        End If
        If Me.TextBox1.Text.Length = 0 And Me.TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & SinComillas(Me.TextBox2.Text) & "' "
        End If
        If Me.TextBox7.Text.Length <> 0 And Me.TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND A.NUMEXTRAMURO >= '" & SinComillas(Me.TextBox7.Text) &
           "' AND A.NUMEXTRAMURO <= '" & SinComillas(Me.TextBox8.Text) & "' "
        End If
        If Me.TextBox7.Text.Length <> 0 And Me.TextBox8.Text.Length = 0 Then
            condiciones = condiciones & "AND A.NUMEXTRAMURO >= '" & SinComillas(Me.TextBox7.Text) & "'"
        End If
        If Me.TextBox7.Text.Length = 0 And Me.TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND A.NUMEXTRAMURO <= '" & SinComillas(Me.TextBox8.Text) & "' "
        End If

        ' The técnico bounds apply to alias T and the médico bounds to alias M, both on the
        ' NUMMEDICO column.
        If Me.TextBox5.Text.Length <> 0 And Me.TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMMEDICO >= '" & SinComillas(Me.TextBox5.Text) &
           "' AND T.NUMMEDICO <= '" & SinComillas(Me.TextBox6.Text) & "' "
        End If
        If Me.TextBox5.Text.Length <> 0 And Me.TextBox6.Text.Length = 0 Then
            condiciones = condiciones & "AND T.NUMMEDICO >= '" & SinComillas(Me.TextBox5.Text) & "'"
        End If
        If Me.TextBox5.Text.Length = 0 And Me.TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMMEDICO <= '" & SinComillas(Me.TextBox6.Text) & "' "
        End If
        If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND M.NUMMEDICO >= '" & SinComillas(Me.TextBox9.Text) &
           "' AND M.NUMMEDICO <= '" & SinComillas(Me.TextBox10.Text) & "' "
        End If
        If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length = 0 Then
            condiciones = condiciones & "AND M.NUMMEDICO >= '" & SinComillas(Me.TextBox9.Text) & "'"
        End If
        If Me.TextBox9.Text.Length = 0 And Me.TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND M.NUMMEDICO <= '" & SinComillas(Me.TextBox10.Text) & "' "
        End If


        ' BETWEEN includes both ends. The FechaCadena text is cast by the server, so it must be in
        ' a form the server's date settings can read.
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND A.FECHAEXTRAMURO BETWEEN CAST('" & SinComillas(Me.Fecha1.FechaCadena) & "' AS DATETIME ) AND CAST('" & SinComillas(Me.Fecha2.FechaCadena) & "' AS DATETIME ) "
        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND  A.FECHAEXTRAMURO  >= CAST('" & SinComillas(Me.Fecha1.FechaCadena) & "' AS DATETIME ) "
        End If
        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND A.FECHAEXTRAMURO <= CAST('" & SinComillas(Me.Fecha2.FechaCadena) & "' AS DATETIME ) "
        End If
    End Sub

    ''' <summary>
    ''' Reads the checkbox into detalle, creates a new viewer, and binds a freshly built report to
    ''' it. A second click opens a second viewer window rather than reusing the first.
    ''' </summary>
    Sub w()
        Dim detalle As Byte
        Dim resumido As Byte

        If Me.FlatCheckBox1.Checked = True Then
            detalle = 1
        Else
            detalle = 0
        End If

        Ver = New VerInformes

        reporte = New Reportes.infControlCargaExtraMuro
        ' The query receives both the raw range texts with their description labels and the
        ' prebuilt condiciones string, so ArmarCondicion must have run first.
        reporte.SetDataSource(informe.infControlCargaExtraMuro(Me.TextBox1.Text, Me.Label18.Text, _
                                                        Me.TextBox2.Text, Me.Label30.Text,
                                                        Me.TextBox5.Text, Me.Label20.Text,
                                                        Me.TextBox6.Text, Me.Label32.Text,
                                                        Me.TextBox7.Text, Me.TextBox8.Text,
                                                        Me.Label22.Text, Me.Label34.Text,
                                                        Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, detalle, resumido))

        ' Hides the viewer's group tree and opens the report maximized.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

End Class
End Namespace
