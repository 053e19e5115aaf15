' Collects the filters for the donation load control report, turns them into SQL condition text
' and opens the chosen report in a maximised viewer. On load the form wires its events and resets
' every filter to its defaults: summary mode, today as the end date, and the default currency with
' its decimals and rate. It then sets the captions and applies the window state and colours saved
' in ElriVo.xml, which _Closing writes back. Lookup boxes are filled either by typing a code,
' which each Validated handler checks, or by pressing the asterisk, which opens Buscar_Tabla and
' reads the pick from the Campo_*_tablas values. The show button runs Validaciones, then
' ArmarCondicion, then v, and v depends on the two condition strings and canDecimales being filled
' by the earlier steps.
Imports System.IO
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Reflection


Namespace Stock
''' <summary>
''' Filter screen for the donation load control report. It keeps its window state and gradient
''' colours in ElriVo.xml between sessions.
''' </summary>
Partial Public Class ControlCargaDonacion

    ''' <summary>
    ''' SQL condition text rebuilt by ArmarCondicion on each show; v passes this one to the summary
    ''' report.
    ''' </summary>
    Private condiciones As String = ""
    ''' <summary>
    ''' Holds the same text as condiciones but is kept separately; v passes this one to the detail
    ''' report.
    ''' </summary>
    Private condicionesresumen As String = ""
    ''' <summary>
    ''' Decimal places for amounts in the chosen currency, set by DecimalMoneda and handed by v to
    ''' whichever report source it builds.
    ''' </summary>
    Private canDecimales As Integer

    ''' <summary>
    ''' Colour names of the two gradient corners, set only in ColorChanged and written by _Closing
    ''' under the keys Name + "Color1" and Name + "Color2".
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    ''' <summary>
    ''' Repaints first so the new gradient shows at once. It then records both corner colours by
    ''' Color.Name, the form the configuration file stores and Configuraciones reads back through
    ''' AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()

        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient running from TopLeftColor at the
    ''' top-left corner to BottomRightColor at the bottom-right. LinearGradientBrush throws on a
    ''' rectangle with zero width or height, as when the form is minimised, and the empty Catch then
    ''' skips painting for that pass. The brush is disposed in Finally, so a failed fill does not
    ''' leak the GDI+ object.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            brush = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch ex As Exception
        Finally
            If Not (brush Is Nothing) Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so any size change needs a full repaint;
    ''' otherwise only newly exposed strips would be drawn with the new proportions.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly; the file must exist, or
    ''' XmlDocument.Load throws. Entries are add elements under configuration/Usuario, keyed by the
    ''' form Name. The bare name holds "1" for maximised, and any other value means normal. Name
    ''' plus "Color1" and "Color2" hold the colour names for the two gradient corners. Missing keys
    ''' leave the designer defaults in place.
    ''' </summary>
    Private Sub Configuraciones()

        Dim reportAssembly As Assembly = Assembly.GetExecutingAssembly
        Dim reportAssemblyPath As String = reportAssembly.Location
        Dim executablePath As String = reportAssemblyPath
        Dim reportAssemblyDir As String = System.IO.Path.GetDirectoryName(reportAssemblyPath)
        executablePath = reportAssemblyDir
        Dim ArchivoApp As New FileInfo(executablePath + "\ElriVo.xml")
        Dim document As New XmlDocument
        document.Load(ArchivoApp.FullName)
        Dim node As XmlNode
        ' If either the configuration or the Usuario element is missing, the indexer gives Nothing
        ' and the loop throws. Each add child is tested against all three keys, so one entry can
        ' match at most one of them.
        For Each node In document("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' AColor reads a custom colour's hex ARGB name; another name it does not know
                    ' gives a colour whose ARGB components are all zero.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the form's state back to ElriVo.xml when it closes, using the keys Configuraciones
    ''' reads: "1" when maximised, "0" for normal or minimised, plus the two stored colour names.
    ''' Only add entries that already exist are updated, so a key missing from the file is not
    ''' created and that setting is not saved. The file is loaded again and saved whole, and a
    ''' missing file makes Load throw inside this closing handler.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim reportAssembly As Assembly = Assembly.GetExecutingAssembly
        Dim reportAssemblyPath As String = reportAssembly.Location
        Dim executablePath As String = reportAssemblyPath
        Dim reportAssemblyDir As String = System.IO.Path.GetDirectoryName(reportAssemblyPath)
        executablePath = reportAssemblyDir
        Dim ArchivoApp As New FileInfo(executablePath + "\ElriVo.xml")
        Dim document As New XmlDocument
        document.Load(ArchivoApp.FullName)
        Dim node As XmlNode
        For Each node In document("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        document.Save(ArchivoApp.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form on Escape, character 27. texto attaches this handler to the form's KeyPress
    ''' with AddHandler rather than Handles.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 27 Then  ' ESC
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Resets every filter to its default state. The lookup boxes and their description labels are
    ''' emptied, both dates are cleared, the title-on-every-page box is ticked and the summary
    ''' option is chosen.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Label22.Text = ""
        Label30.Text = ""
        Label32.Text = ""
        Label34.Text = ""

        Fecha1.ResetText()
        Fecha2.ResetText()

        FlatCheckBox1.Checked = True
        FlatRadioButton10.Checked = True
        ' The branch and product bounds are disabled to match the summary option, the same state
        ' FlatRadioButton10_Click sets.
        TextBox1.Enabled = False
        TextBox2.Enabled = False
        TextBox9.Enabled = False
        TextBox10.Enabled = False
        ' The end date must be set before MonedaPredeterminada, because MonedaCotizacion looks up
        ' the rate for Fecha2's date.
        Fecha2.Text = Now.ToShortDateString
        ' 0 is the value the lookup handlers treat as no pick after Buscar_Tabla returns.
        Campo_clave_tablas = 0

        ' Refills TextBox19, its Tag and Label12 with the default currency, then its decimals and
        ' its rate.
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets the Spanish captions and tooltips and attaches Salir. _Load calls it once; each further
    ''' call would attach Salir again.
    ''' </summary>
    Public Sub texto()
        Label3.Text = "Desde Donante"
        Label10.Text = "Hasta Donante"
        Label17.Text = "Desde Número"
        Label14.Text = "Hasta Número"
        Label1.Text = "Desde Sucursal"
        Label4.Text = "Hasta Sucursal"
        Label5.Text = "Desde Servicio"
        Label11.Text = "Hasta Servicio"
        Label8.Text = "Desde Fecha"
        Label13.Text = "Hasta Fecha"
        Label38.Text = "Moneda Informe"
        Label39.Text = "Cotizacion"
        FlatCheckBox1.Text = "Título en Todas las Páginas"


        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters here. Limpiar fills the defaults first and texto sets the captions.
    ''' Configuraciones runs last, so the saved window state and colours replace the designer
    ''' values. Configuraciones throws if ElriVo.xml is missing, which stops the load at that point.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        cmdMostrar.Focus()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        ' Nothing is built or shown unless Validaciones passes. ArmarCondicion must run before v,
        ' because v only reads the condition fields that ArmarCondicion fills.
        If Validaciones() = True Then
            ArmarCondicion()
            v()
        End If
    End Sub

    ''' <summary>
    ''' Lower branch bound. Each key is first looked up in StringCadena, and a character not found
    ''' there becomes 0 and is swallowed. So Enter and the asterisk, character 42, act only when
    ''' StringCadena contains them.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = 13 Then  ' ENTER
            TextBox2.Focus()
        End If

        If Tecla = 42 Then
            ' Opens the branch lookup. A nonzero Campo_clave_tablas afterwards means a row was
            ' picked: its key goes to Tag, its number to the box and its description to the label.
            ' Tecla is then set to 0, so the asterisk itself is never typed into the box.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Upper branch bound, with the same filter and lookup as TextBox1_KeyPress; Enter moves on to
    ''' TextBox9.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = 13 Then  ' ENTER
            TextBox9.Focus()
        End If

        If Tecla = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower donor bound. The lookup lists PROVEEDOR rows and passes the condition text "ESAPOYO =
    ''' 1 AND CODEMPRESA = " to Buscar_Tabla. A pick fills TextBox5, its Tag and Label20.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = 13 Then  ' ENTER
            TextBox6.Focus()
        End If

        If Tecla = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Donante", "ESAPOYO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper donor bound, with the same lookup as TextBox5; Enter moves on to TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = 13 Then  ' ENTER
            TextBox7.Focus()
        End If

        If Tecla = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Donante", "ESAPOYO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower donation-number bound. The lookup joins DONACION to PROVEEDOR and uses each donation's
    ''' emission date, as dd/mm/yyyy text (style 103), as the description. So Label16 receives that
    ''' date, not a name.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = 13 Then  ' ENTER
            TextBox8.Focus()
        End If

        If Tecla = 42 Then
            Buscar_Tabla("DONACION A INNER JOIN PROVEEDOR CL ON A.CODPROVEEDOR = CL.CODPROVEEDOR", " CONVERT(VARCHAR(10), A.FECHAEMISION, 103)", "A.CODDONACION", "A.NUMDONACION", "Donaciones", " A.CODEMPRESA = ", "", "", "CL.NUMPROVEEDOR", "Codigo", " RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Donante", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper donation-number bound, with the same lookup as TextBox7. Enter wraps to TextBox1, so
    ''' the donor and donation boxes lead into the branch box.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = 13 Then  ' ENTER
            TextBox1.Focus()
        End If

        If Tecla = 42 Then
            Buscar_Tabla("DONACION A INNER JOIN PROVEEDOR CL ON A.CODPROVEEDOR = CL.CODPROVEEDOR", " CONVERT(VARCHAR(10), A.FECHAEMISION, 103)", "A.CODDONACION", "A.NUMDONACION", "Donaciones", " A.CODEMPRESA = ", "", "", "CL.NUMPROVEEDOR", "Codigo", " RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Donante", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower product bound by CODIGOBARRA. The lookup passes "CODFAMILIA = 8 AND CODEMPRESA = " as
    ''' its condition and fills TextBox9, its Tag and Label22.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = 13 Then  ' ENTER
            TextBox10.Focus()
        End If

        If Tecla = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Moneda", "CODFAMILIA = 8 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper product bound, with the same lookup as TextBox9; Enter moves on to the start date.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = 13 Then  ' ENTER
            Fecha1.Focus()
        End If

        If Tecla = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Moneda", "CODFAMILIA = 8 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label34.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The date boxes get no StringCadena filter. The asterisk shows the control's own Mensaje text
    ''' but is not marked handled.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then  ' ENTER
            Fecha2.Focus()
        End If
        If Tecla = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then  ' ENTER
            TextBox19.Focus()
        End If
        If Tecla = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Report currency. The asterisk opens the MONEDA lookup and fills Tag, text and Label12. The
    ''' Tag key is what DecimalMoneda, MonedaCotizacion and v read.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = 13 Then  ' ENTER
            TxtMoneda1.Focus()
        End If

        If Tecla = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Rate box, filtered like the others. Enter moves to the show button, the last stop of the
    ''' Enter chain.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = 13 Then  ' ENTER
            cmdMostrar.Focus()
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down step through the fields much as Enter does, and e.Handled stops the arrow from
    ''' also acting inside the box. Up from TextBox1 goes to TextBox8, the end of the donor and
    ''' donation block.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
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
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up from the first donor box goes back to the end date, linking the donor block to the rest
    ''' of the arrow path.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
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
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox9 goes to TextBox8 rather than TextBox2, so this part of the arrow path does
    ''' not retrace the Down path.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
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
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down from the rate box wraps to TextBox1, closing the arrow ring.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' When focus leaves a code box, funcion.descripcion_rango receives the box, its label, the
        ' code column, the table, the description expression and EmpCodigo. The text it returns is
        ' passed to Mensaje.
        Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label20, "NUMPROVEEDOR", "PROVEEDOR", "APELLIDO + ' ' + NOMBRE ", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label32, "NUMPROVEEDOR", "PROVEEDOR", "APELLIDO + ' ' + NOMBRE ", EmpCodigo))
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Donation numbers are described by their emission date as dd/mm/yyyy text, matching the
        ' lookup in TextBox7_KeyPress.
        Mensaje(funcion.descripcion_rango(TextBox7, Label16, "NUMDONACION", "DONACION", "CONVERT(VARCHAR(10),FECHAEMISION,103)", EmpCodigo))
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label15, "NUMDONACION", "DONACION", "CONVERT(VARCHAR(10),FECHAEMISION,103)", EmpCodigo))
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label22, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label34, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    ''' <summary>
    ''' An end date left empty is replaced by today, so the report range and the rate lookup still
    ''' have an end date.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
        If Fecha2.FechaCadena = "" Then
            Fecha2.Text = Now.ToShortDateString
        End If
    End Sub
    ''' <summary>
    ''' Unlike the range boxes, the currency goes through validacion_codigo_tabla_dependiente, which
    ''' also receives cmdMostrar. An empty box falls back to the default currency. Otherwise the
    ''' decimals are read before the rate, and both are keyed by TextBox19.Tag.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    ''' <summary>
    ''' Returns False at the first failing check, after showing a message and focusing the box at
    ''' fault. A code range is checked only when both ends are filled, and the codes compare as
    ''' text, not as numbers: "9" &gt; "10" as strings, so the range 9 to 10 is rejected. The
    ''' donation-number pair gets no order check here.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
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

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If


        ' Reached only when the three code ranges have passed. Currency and rate are required, and
        ' True comes only from the final Else after the date check.
        If TextBox19.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox19.Focus()
            Return False

        ElseIf TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return False

        Else
            If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
                ' Dates compare as DateTime values through FechaDate, unlike the code boxes above,
                ' and only when both dates are filled.
                If Fecha2.FechaDate < Fecha1.FechaDate Then
                    Mensaje("La fecha desde debe ser Menor")
                    Fecha2.Focus()
                    Return False
                End If
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' Doubles each single quote so that a typed value stays inside its SQL quotes; for example,
    ''' a'b becomes a''b.
    ''' </summary>
    Private Function Comillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds both condition strings from scratch on each show. For each range pair, both ends
    ''' give &gt;= and &lt;=, one end gives only that bound, and no ends add nothing. Each fragment
    ''' starts with AND, so the text is meant to follow an existing condition. Example: TextBox1 "3"
    ''' with TextBox2 empty gives "AND S.NUMSUCURSAL &gt;= '3'".
    ''' </summary>
    Private Sub ArmarCondicion()

        condiciones = ""
        condicionesresumen = ""

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + Comillas(TextBox1.Text) + "' AND S.NUMSUCURSAL <= '" + Comillas(TextBox2.Text) + "' "
            condicionesresumen = condicionesresumen + "AND S.NUMSUCURSAL >= '" + Comillas(TextBox1.Text) + "' AND S.NUMSUCURSAL <= '" + Comillas(TextBox2.Text) + "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + Comillas(TextBox1.Text) + "'"
            condicionesresumen = condicionesresumen + "AND S.NUMSUCURSAL >= '" + Comillas(TextBox1.Text) + "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones + "AND S.NUMSUCURSAL <= '" + Comillas(TextBox2.Text) + "' "
            condicionesresumen = condicionesresumen + "AND S.NUMSUCURSAL <= '" + Comillas(TextBox2.Text) + "' "
        End If

        ' Donation numbers filter on alias D, donors on P and products on PR by CODIGOBARRA. These
        ' aliases must match the query the strings are appended to, and the values are compared as
        ' quoted text.
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones + "AND D.NUMDONACION >= '" + Comillas(TextBox7.Text) + "' AND D.NUMDONACION <= '" + Comillas(TextBox8.Text) + "' "
            condicionesresumen = condicionesresumen + "AND D.NUMDONACION >= '" + Comillas(TextBox7.Text) + "' AND D.NUMDONACION <= '" + Comillas(TextBox8.Text) + "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condiciones = condiciones + "AND D.NUMDONACION >= '" + Comillas(TextBox7.Text) + "'"
            condicionesresumen = condicionesresumen + "AND D.NUMDONACION >= '" + Comillas(TextBox7.Text) + "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones + "AND D.NUMDONACION <= '" + Comillas(TextBox8.Text) + "' "
            condicionesresumen = condicionesresumen + "AND D.NUMDONACION <= '" + Comillas(TextBox8.Text) + "' "
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones + "AND P.NUMPROVEEDOR >= '" + Comillas(TextBox5.Text) + "' AND P.NUMPROVEEDOR <= '" + Comillas(TextBox6.Text) + "' "
            condicionesresumen = condicionesresumen + "AND P.NUMPROVEEDOR >= '" + Comillas(TextBox5.Text) + "' AND P.NUMPROVEEDOR <= '" + Comillas(TextBox6.Text) + "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condiciones = condiciones + "AND P.NUMPROVEEDOR >= '" + Comillas(TextBox5.Text) + "'"
            condicionesresumen = condicionesresumen + "AND P.NUMPROVEEDOR >= '" + Comillas(TextBox5.Text) + "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones + "AND P.NUMPROVEEDOR <= '" + Comillas(TextBox6.Text) + "' "
            condicionesresumen = condicionesresumen + "AND P.NUMPROVEEDOR <= '" + Comillas(TextBox6.Text) + "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones + "AND PR.CODIGOBARRA >= '" + Comillas(TextBox9.Text) + "' AND PR.CODIGOBARRA <= '" + Comillas(TextBox10.Text) + "' "
            condicionesresumen = condicionesresumen + "AND PR.CODIGOBARRA >= '" + Comillas(TextBox9.Text) + "' AND PR.CODIGOBARRA <= '" + Comillas(TextBox10.Text) + "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condiciones = condiciones + "AND PR.CODIGOBARRA >= '" + Comillas(TextBox9.Text) + "'"
            condicionesresumen = condicionesresumen + "AND PR.CODIGOBARRA >= '" + Comillas(TextBox9.Text) + "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones + "AND PR.CODIGOBARRA <= '" + Comillas(TextBox10.Text) + "' "
            condicionesresumen = condicionesresumen + "AND PR.CODIGOBARRA <= '" + Comillas(TextBox10.Text) + "' "
        End If

        ' Dates go into CAST as FechaCadena text without Comillas. BETWEEN includes both end
        ' dates.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones + " AND D.FECHAEMISION BETWEEN CAST('" + Fecha1.FechaCadena + "' AS DATETIME ) AND CAST('" + Fecha2.FechaCadena + "' AS DATETIME ) "
            condicionesresumen = condicionesresumen + " AND D.FECHAEMISION BETWEEN CAST('" + Fecha1.FechaCadena + "' AS DATETIME ) AND CAST('" + Fecha2.FechaCadena + "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones + " AND  D.FECHAEMISION  >= CAST('" + Fecha1.FechaCadena + "' AS DATETIME ) "
            condicionesresumen = condicionesresumen + " AND  D.FECHAEMISION  >= CAST('" + Fecha1.FechaCadena + "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones + " AND D.FECHAEMISION   <= CAST('" + Fecha2.FechaCadena + "' AS DATETIME ) "
            condicionesresumen = condicionesresumen + " AND D.FECHAEMISION   <= CAST('" + Fecha2.FechaCadena + "' AS DATETIME ) "
        End If

    End Sub

    ''' <summary>
    ''' Builds and shows the report. Reportado is 1 when the title-on-every-page box is ticked.
    ''' FlatRadioButton10 selects the summary report with condiciones. Otherwise the detail report
    ''' gets condicionesresumen, and that includes the case where neither option is checked and
    ''' tipoReporte stays 0. Both sources receive the currency key, name and rate, canDecimales, and
    ''' every filter's code and label text.
    ''' </summary>
    Public Sub v()

        Dim Reportado As Byte
        If FlatCheckBox1.Checked = True Then
            Reportado = 1
        Else
            Reportado = 0
        End If

        Dim Opcion As Byte
        Dim tipoReporte As Integer
        If FlatRadioButton10.Checked = True Then
            tipoReporte = 1
        ElseIf FlatRadioButton11.Checked = True Then
            tipoReporte = 0
        End If

        ' A new viewer is created on each show and opened non-modally with Show, so several
        ' reports can be open at the same time.
        Ver = New VerInformes

        If tipoReporte = 1 Then
            reporte = New Reportes.infControlCargaDonacion
            reporte.SetDataSource(informe.infControlCargaDonacion(TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, TextBox5.Text, Label20.Text, TextBox6.Text, Label32.Text, TextBox7.Text, TextBox8.Text, TextBox9.Text, Label22.Text, TextBox10.Text, Label34.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, Reportado, Opcion))
        Else
            reporte = New Reportes.infControlCargaDonacionDetalle
            reporte.SetDataSource(informe.infControlCargaDonacionDetalle(TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, TextBox5.Text, Label20.Text, TextBox6.Text, Label32.Text, TextBox7.Text, TextBox8.Text, TextBox9.Text, Label22.Text, TextBox10.Text, Label34.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicionesresumen, Reportado, Opcion))
        End If

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Takes the first row of funcion.Predeterminado for MONEDA as the default currency. With no
    ''' row, Rows(0) throws and the empty Catch skips decimals and rate. Finally warns only if
    ''' TextBox19 is still empty, because on failure any currency already in the box stays in place.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim _dt As DataTable = New DataTable
            _dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = _dt.Rows(0)("CODMONEDA")
            TextBox19.Text = _dt.Rows(0)("NUMMONEDA")
            Label12.Text = _dt.Rows(0)("DESMONEDA")

            ' Tag must be set before these calls, because both of them read TextBox19.Tag.
            DecimalMoneda()
            MonedaCotizacion()

        Catch ex As Exception
        Finally
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If

        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim _dt As DataTable = New DataTable
            ' Reads COTIZACION1VENTA from the first row that funcion.Moneda_Cotizacion returns for
            ' the company, the currency key and Fecha2's date, and hands it to
            ' TxtMoneda1.TextoSQL.
            _dt = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(_dt.Rows(0)("COTIZACION1VENTA"))
        Catch ex As Exception
            TxtMoneda1.Text = ""
        Finally
            ' A failure above empties the rate. An empty or zero rate then only produces a warning,
            ' and Validaciones still rejects an empty rate.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + Fecha2.FechaCadena + " , por favor ingrese una")
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Sets two separate decimal counts. TxtMoneda1.TxtMonedaDecimales follows the company flag
    ''' from DecimalPrincipal: 0 when it is False, else CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()

        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        ' canDecimales follows the selected currency's DECIMALES column: "0" gives 0, and any
        ' other value gives CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If


    End Sub


    Private Sub TextBox7_TextChanged(sender As Object, e As EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub FlatRadioButton10_CheckedChanged(sender As Object, e As EventArgs) Handles FlatRadioButton10.CheckedChanged

    End Sub

    ''' <summary>
    ''' Summary mode disables the branch and product bounds. Their text is not cleared, so values
    ''' typed earlier still reach ArmarCondicion and the report call.
    ''' </summary>
    Private Sub FlatRadioButton10_Click(sender As Object, e As EventArgs) Handles FlatRadioButton10.Click
        TextBox1.Enabled = False
        TextBox2.Enabled = False
        TextBox9.Enabled = False
        TextBox10.Enabled = False
    End Sub

    ''' <summary>
    ''' Detail mode enables the branch and product bounds again, so they can be edited and looked
    ''' up.
    ''' </summary>
    Private Sub FlatRadioButton11_Click(sender As Object, e As EventArgs) Handles FlatRadioButton11.Click
        TextBox1.Enabled = True
        TextBox2.Enabled = True
        TextBox9.Enabled = True
        TextBox10.Enabled = True
    End Sub
End Class
End Namespace
