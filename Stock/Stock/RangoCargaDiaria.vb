' Sets the filters for a daily sales-load report and opens it in a Crystal Reports viewer. It also
' keeps the form's window state and its two background gradient colours in ElriVo.xml:
' Configuraciones reads them when the form loads, and _Closing writes them back when it closes.
' Each pair of boxes holds a from and to code. Enter and the arrow keys move between the boxes,
' '*' opens a lookup, and Validated fills the description label next to each box. Clicking
' cmdMostrar runs Validaciones, then ArmarCondicion, then infRangoCargaDiaria, and these pass
' their results through the form fields condicion, orden and tipo. ArmarCondicion must therefore
' run before infRangoCargaDiaria.
Imports WinPopup
Imports System.Drawing.Drawing2D
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Xml

Namespace Stock
Partial Public Class RangoCargaDiaria
    Inherits System.Windows.Forms.Form

    Dim SentSucursal As New SentSucursal.Sucursal
    Dim SentCliente As New SentClientes.Clientes

    ' Declaraciones de variables
    Dim dtZona, DtZona2 As DataTable
    Dim newRow1 As DataRow
    ''' <summary>
    ''' tipo is set in infRangoCargaDiaria to 0 to 5, depending on which grouping radio button is
    ''' checked. Because it is a form field, it keeps the value from the previous run when none of
    ''' those buttons is checked, and it is 0 before the first run.
    ''' </summary>
    Dim i, tipo As Integer
    ''' <summary>
    ''' condicion is built by ArmarCondicion and is either empty or a run of SQL clauses that each
    ''' begin with "AND ". orden is a comma-separated column list built by infRangoCargaDiaria. Both
    ''' are only read when the report data is requested.
    ''' </summary>
    Dim condicion, orden As String
    ''' <summary>
    ''' Names of the two gradient colours. _Closing writes them to the settings file, and they are
    ''' assigned in ColorChanged and again in _Closing just before writing.
    ''' </summary>
    Dim Color1, Color2 As String

    '************************************************************************
    '*       Este proceso gradua de color el fondo del formulario           *
    '************************************************************************
    '-----------------------------------------------------------------------------------------------------------------------------
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the whole form at once, so OnPaintBackground draws the new gradient
        ' from the pickers' current colours instead of waiting for the next invalidation.
        Me.Refresh()

        ' Color.Name gives a known name such as "Control" for system and named colours, and a hex
        ' ARGB string for other colours. Configuraciones reads the value back by name or as hex ARGB.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the normal background painting with a diagonal gradient across the whole client
    ''' area. The base method is not called, so nothing else is drawn underneath. Any exception
    ''' while the brush is built or used is caught and ignored, which leaves the background
    ''' unpainted for that pass. An example is the one the LinearGradientBrush constructor raises
    ''' for a client rectangle with zero width or height, as when the form is minimised.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim elipseBrush As Brush

        Try
            ' ForwardDiagonal runs the blend from the top-left corner, in TopLeftColor, to the
            ' bottom-right corner, in BottomRightColor. Because the brush is sized from
            ' ClientRectangle, it has to be rebuilt whenever the form's size changes.
            elipseBrush = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(elipseBrush, ClientRectangle)
        Catch ex As System.Exception
        Finally
            ' The brush holds a GDI+ resource, so it is disposed on every paint. The Nothing check
            ' covers the case where the constructor threw before the variable was assigned.
            If elipseBrush IsNot Nothing Then elipseBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' By default a form only invalidates the newly exposed strip when it is resized. Since the
    ''' gradient stretches over the full client area, the whole form is refreshed so the blend is
    ''' redrawn across the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    '************************************************************************
    '*       Este proceso permite adecuar las configuraciones del siste-    *
    '*              ma guardadas en el archivo ElriVo.xml                  *
    '************************************************************************
    '-----------------------------------------------------------------------------------------------------------------------------
    Private Sub Configuraciones()
        ' Applies the saved settings for this form from ElriVo.xml. This file sits in the same
        ' folder as the executing assembly. Keys are matched exactly against the form's Name, so a
        ' form whose Name is RangoCargaDiaria reads the keys RangoCargaDiaria,
        ' RangoCargaDiariaColor1 and RangoCargaDiariaColor2. Keys that are absent leave the
        ' designer defaults in place.
        Dim assPrincipal As Reflection.Assembly
        Dim dirpathLocal As String
        Dim dirPathExe As String
        Dim ConfigFileInf As System.IO.FileInfo
        Dim myXmlDoc As XmlDocument
        Dim n As XmlNode

        assPrincipal = System.Reflection.Assembly.GetExecutingAssembly
        dirpathLocal = CStr(assPrincipal.Location)
        dirPathExe = dirpathLocal

        ' GetDirectoryName drops the file name from the assembly's full path, leaving its folder.
        ' The settings file name is then appended to that folder.
        dirPathExe = System.IO.Path.GetDirectoryName(dirpathLocal)

        ConfigFileInf = New System.IO.FileInfo(dirPathExe & "\ElriVo.xml")

        myXmlDoc = New XmlDocument
        ' XmlDocument.Load raises an exception if the file is missing or is not well-formed XML.
        ' There is no handler here, so the exception propagates out of _Load.
        myXmlDoc.Load(ConfigFileInf.FullName)

        ' The XmlNode string indexer returns the first child element with that name. The loop then
        ' walks every child of the Usuario element, and children that are not add elements, such
        ' as comments, are skipped by the Name test.
        For Each n In myXmlDoc("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A stored value of "1" means the form was maximised when it was last closed.
                    ' Any other value, including "0", restores the normal state.
                    If n.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Funcion.AColor turns the stored text back into a Color. Setting the picker's
                    ' Color here raises ColorChanged, which repaints the form and refreshes Color1
                    ' or Color2.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(n.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the current window state and gradient colours back into ElriVo.xml, using the same
    ''' key names that Configuraciones reads. The file is loaded again here rather than kept from
    ''' startup, so any other entries changed in the meantime are preserved in the save.
    ''' </summary>
    Private Sub _Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assPrincipal As Reflection.Assembly
        Dim dirpathLocal As String
        Dim dirPathExe As String
        Dim ConfigFileInf As System.IO.FileInfo
        Dim myXmlDoc As XmlDocument
        Dim n As XmlNode

        assPrincipal = System.Reflection.Assembly.GetExecutingAssembly
        dirpathLocal = CStr(assPrincipal.Location)
        dirPathExe = dirpathLocal

        dirPathExe = System.IO.Path.GetDirectoryName(dirpathLocal)

        ConfigFileInf = New System.IO.FileInfo(dirPathExe & "\ElriVo.xml")

        myXmlDoc = New XmlDocument
        myXmlDoc.Load(ConfigFileInf.FullName)

        ' These names are read from the pickers again so the saved values match the colours shown
        ' at closing time, even if ColorChanged never fired in this session.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

        ' Only add entries that already exist are updated. If a key for this form is missing from
        ' the file, no node is created for it, and that setting is not stored.
        For Each n In myXmlDoc("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' Maximised is saved as "1" and every other state, including minimised, is
                        ' saved as "0". This matches the two-way test in Configuraciones.
                        n.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        n.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    n.Attributes.GetNamedItem("value").Value = Color1
                End If

                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    n.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' Save overwrites ElriVo.xml at the same path it was loaded from.
        myXmlDoc.Save(ConfigFileInf.FullName)
    End Sub

    '************************************************************************
    '*       Este proceso permite salir del mantenimiento pulsando	        *
    '*                      la tecla ESC o esc                              *
    '************************************************************************
    '-----------------------------------------------------------------------------------------------------------------------------
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Asc of the Esc character is 27, which equals the numeric value of Keys.Escape, so the
        ' comparison below matches only that key. This handler is attached to the form's KeyPress
        ' event in Texto.
        Dim dKeyAscii As Short = Asc(e.KeyChar)
        ' codigo de tecla de escape
        If dKeyAscii = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    '************************************************************************
    '*                  Este proceso permite limpiar los                    *
    '*                  objetos que se encuentran en pantalla               *
    '************************************************************************
    '-----------------------------------------------------------------------------------------------------------------------------
    Private Sub Limpiar()
        ' Empties every code box and its description label. Tag values set by earlier lookups are
        ' not cleared here.
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label6.Text = ""
        Label10.Text = ""
        TextBox4.Text = ""
        TextBox3.Text = ""
        Label8.Text = ""
        Label7.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        Label13.Text = ""
        Label12.Text = ""
        TextBox8.Text = ""
        TextBox7.Text = ""
        Label19.Text = ""
        Label18.Text = ""
        TextBox10.Text = ""
        TextBox9.Text = ""
        Label21.Text = ""
        Label24.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Label27.Text = ""
        Label28.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        Label29.Text = ""
        Label30.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label31.Text = ""
        Label32.Text = ""
        RadioButton1.Checked = True
        Fecha1.ResetText()
        Fecha2.ResetText()
        ' ResetText is followed by today's short date, formatted with the current culture, so both
        ' date boxes start on the current day.
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' Calling Focus during Load has no visible effect. _Load sets ActiveControl afterwards so
        ' that Fecha1 still gets the caret once the form is shown.
        Fecha1.Focus()

    End Sub

    '************************************************************************
    '*                  Este proceso permite asignar                        *
    '*                  los mensajes y Labels de la form                    *
    '************************************************************************
    '-----------------------------------------------------------------------------------------------------------------------------
    Private Sub Texto()
        ' Instanciaciones de datatables
        dtZona = New DataTable("ZONA")
        DtZona2 = New DataTable("ZONA")

        ' Asignacion de Titulos a los controles
        Label11.Text = "Desde Rendidor"
        Label9.Text = "Hasta Rendidor"
        Label5.Text = " Fecha"
        Label34.Text = "Desde Zona Impositiva"
        Label33.Text = "Hasta Zona Impositiva"
        RadioButton1.Text = "Todos"
        RadioButton2.Text = "Contado"
        RadioButton3.Text = "Crédito"


        ' Botones --------------------------------------------------------------------------------------------------
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        ' ToolTips -------------------------------------------------------------------------------------------------
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        ' Each call to Texto adds another subscription, which would make Salir run more than once
        ' per key. Texto is called only from _Load.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' The order matters. Texto sets captions and the Escape handler, and Limpiar fills the default
    ''' dates. Configuraciones runs last so the saved window state and colours override the designer
    ''' values. Finally Fecha1 becomes the active control.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        Me.ActiveControl = Fecha1
    End Sub

    ''' <summary>
    ''' ArmarCondicion has to run before infRangoCargaDiaria, because the report reads the condicion
    ''' field that ArmarCondicion rebuilds. If Validaciones returns False, neither of them runs.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            infRangoCargaDiaria()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' This is the pattern shared by every code box. A key that is not in StringCadena is
    ''' discarded. Enter moves to the next box. '*' (42) opens Buscar_Tabla for the box's table and
    ''' copies the chosen key into Tag, the code into Text and a description into the label.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        ' InStr returns 0 when the typed character is not in StringCadena. Setting dKeyAscii to 0
        ' then marks the key to be swallowed at the end of the handler.
        If InStr(StringCadena, Chr(dKeyAscii)) = 0 Then
            dKeyAscii = 0
        ElseIf dKeyAscii = 13 Then
            TextBox2.Focus()
        End If

        ' The lookup only opens when '*' is one of the characters in StringCadena. Otherwise the
        ' first test has already set dKeyAscii to 0, and this branch is never reached.
        If dKeyAscii = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            ' Buscar_Tabla returns its choice through Campo_clave_tablas, Campo_numero_tablas and
            ' Campo_descripcion_tablas. A key of 0 is treated as nothing chosen, and the box is
            ' left unchanged.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                ' For customers, the label is built from a fresh query that joins the trimmed
                ' surname and first name. The lookup's own description is not used.
                Label6.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            ' The '*' itself is always swallowed so it never ends up in the code text.
            dKeyAscii = 0
        End If

        If dKeyAscii = 0 Then
            ' Setting Handled stops the TextBox from inserting the character.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox1_KeyPress, for the customer "to" box. Enter here goes straight to
    ''' cmdMostrar.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(dKeyAscii)) = 0 Then
            dKeyAscii = 0
        ElseIf dKeyAscii = 13 Then
            cmdMostrar.Focus()
        End If

        If dKeyAscii = 42 Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label10.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            dKeyAscii = 0
        End If

        If dKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the "from" tax zone. The label takes the description that the ZONA lookup
    ''' returns.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(dKeyAscii)) = 0 Then
            dKeyAscii = 0
        ElseIf dKeyAscii = 13 Then
            TextBox14.Focus()
        End If

        If dKeyAscii = 42 Then
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            dKeyAscii = 0
        End If

        If dKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the "to" tax zone. Enter continues to the "from" city box.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(dKeyAscii)) = 0 Then
            dKeyAscii = 0
        ElseIf dKeyAscii = 13 Then
            TextBox15.Focus()
        End If

        If dKeyAscii = 42 Then
            Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            dKeyAscii = 0
        End If

        If dKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub



    ''' <summary>
    ''' Same pattern for the "from" city. Its value becomes the lower bound on CU.NUMCIUDAD in
    ''' ArmarCondicion.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(dKeyAscii)) = 0 Then
            dKeyAscii = 0
        ElseIf dKeyAscii = 13 Then
            TextBox16.Focus()
        End If

        If dKeyAscii = 42 Then
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            dKeyAscii = 0
        End If

        If dKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the "to" city. Enter here goes to cmdMostrar, which makes this box the last
    ''' one on the branch and collector paths.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(dKeyAscii)) = 0 Then
            dKeyAscii = 0
        ElseIf dKeyAscii = 13 Then
            cmdMostrar.Focus()
        End If

        If dKeyAscii = 42 Then
            Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            dKeyAscii = 0
        End If

        If dKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the "from" customer type, using the TIPOCLIENTE table.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(dKeyAscii)) = 0 Then
            dKeyAscii = 0
        ElseIf dKeyAscii = 13 Then
            TextBox3.Focus()
        End If

        If dKeyAscii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            dKeyAscii = 0
        End If

        If dKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the "to" customer type. Enter continues to the price-list pair.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(dKeyAscii)) = 0 Then
            dKeyAscii = 0
        ElseIf dKeyAscii = 13 Then
            TextBox11.Focus()
        End If

        If dKeyAscii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            dKeyAscii = 0
        End If

        If dKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the "from" price list, using the TIPOLISTA table.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(dKeyAscii)) = 0 Then
            dKeyAscii = 0
        ElseIf dKeyAscii = 13 Then
            TextBox12.Focus()
        End If

        If dKeyAscii = 42 Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If
            dKeyAscii = 0
        End If

        If dKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the "to" price list. Enter continues to the "from" branch box.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(dKeyAscii)) = 0 Then
            dKeyAscii = 0
        ElseIf dKeyAscii = 13 Then
            TextBox6.Focus()
        End If

        If dKeyAscii = 42 Then
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label28.Text = Campo_descripcion_tablas
            End If
            dKeyAscii = 0
        End If

        If dKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the "from" branch. Its value becomes the lower bound on SCO.NUMSUCURSALCOB
    ''' in ArmarCondicion.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(dKeyAscii)) = 0 Then
            dKeyAscii = 0
        ElseIf dKeyAscii = 13 Then
            TextBox5.Focus()
        End If

        If dKeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            dKeyAscii = 0
        End If

        If dKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the "to" branch. Enter skips ahead to the "from" city box.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(dKeyAscii)) = 0 Then
            dKeyAscii = 0
        ElseIf dKeyAscii = 13 Then
            TextBox15.Focus()
        End If

        If dKeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            dKeyAscii = 0
        End If

        If dKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the "from" collector, using the COBRADOR table.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(dKeyAscii)) = 0 Then
            dKeyAscii = 0
        ElseIf dKeyAscii = 13 Then
            TextBox7.Focus()
        End If

        If dKeyAscii = 42 Then
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            dKeyAscii = 0
        End If

        If dKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the "to" collector. Enter also skips ahead to the "from" city box.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(dKeyAscii)) = 0 Then
            dKeyAscii = 0
        ElseIf dKeyAscii = 13 Then
            TextBox15.Focus()
        End If

        If dKeyAscii = 42 Then
            Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            dKeyAscii = 0
        End If

        If dKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Date boxes are not filtered through StringCadena. Enter jumps to the "from" branch box. '*'
    ''' shows whatever message Fecha1.Mensaje holds, but the key is not marked as handled, so the
    ''' control still receives it.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If dKeyAscii = 13 Then
            TextBox6.Focus()
        End If

        If dKeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Same as Fecha1_KeyPress, for the second date box. Enter also lands on the "from" branch box.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If dKeyAscii = 13 Then
            TextBox6.Focus()
        End If

        If dKeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move between fields in a fixed order. Setting Handled keeps the arrow
    ''' from also moving the caret or changing a value. From TextBox1, Up goes to Fecha2 and Down
    ''' goes to TextBox2.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down continues from the customer pair into the tax-zone pair.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Tax zone "from": Up returns to the customer "to" box, and Down goes to the zone "to" box.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down leaves the zone pair for the "from" city box.
    ''' </summary>
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up goes back to the "to" branch box rather than to the zone pair. Following Down from Fecha1
    ''' gives the loop Fecha1, TextBox6, TextBox5, TextBox15, TextBox16, and then back to Fecha1.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down wraps around to Fecha1, which closes the main arrow-key loop.
    ''' </summary>
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from the "from" customer type goes to the "to" city box.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Customer type "to": Up returns to its "from" box, and Down goes to the first price-list box.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Price list "from": Up goes to the "to" customer type box, and Down goes to the "to" price
    ''' list box.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down leaves the price-list pair for the "from" branch box.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from the "from" branch box returns to Fecha1.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the "to" branch box goes to the "from" city box, matching where Enter goes.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from the "from" collector box goes to Fecha1.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the "to" collector box goes to the "from" city box, as Enter does.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from Fecha1 wraps around to the "to" city box, and Down goes to the "from" branch box.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Both arrows lead away from the second date box: Up to Fecha1 and Down to the "from" branch
    ''' box.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' When focus leaves the box, funcion.descripcion_rango is given the box, its label, the code
    ''' column, the table, the description expression and EmpCodigo. Whatever text it returns is
    ''' passed to Mensaje. The same call is repeated below for every code pair, each with its own
    ''' table.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label6, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label10, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label27, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label28, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label13, "NUMSUCURSALCOB", "SUCURSAL_COB", "DESSUCURSALCOB", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label12, "NUMSUCURSALCOB", "SUCURSAL_COB", "DESSUCURSALCOB", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label19, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label18, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(funcion.descripcion_rango(TextBox13, Label29, "NUMZONA", "ZONA", "DESZONA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.descripcion_rango(TextBox14, Label30, "NUMZONA", "ZONA", "DESZONA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Mensaje(funcion.descripcion_rango(TextBox15, Label31, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.descripcion_rango(TextBox16, Label32, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Passes the date control's own Mensaje text on once the date has been validated.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    '************************************************************************
    '*                  Este proceso realiza las validaciones de            *
    '*                  los objetos de texto en pantalla                    *
    '************************************************************************
    '-----------------------------------------------------------------------------------------------------------------------------
    Function Validaciones() As Boolean
        ' Only the customer pair is checked, and only when both boxes have text. If either is
        ' empty, the range is open on that side and passes.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' The codes are compared as strings, not as numbers. The "to" box gets focus back so
            ' the user can correct it.
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    '************************************************************************
    '*                  Este proceso permite agrupar todos los              *
    '*                  parametros para MOSTRAR por la impresora            *
    '************************************************************************
    '-----------------------------------------------------------------------------------------------------------------------------
    Private Sub ArmarCondicion()

        ' Rebuilds condicion from nothing on each run. For example, city from 05 with no "to"
        ' value, plus Contado, gives "AND CU.NUMCIUDAD >= '05'AND V.MODALIDADPAGO = 0 ". Only the
        ' city, date, branch and payment choices become SQL here. The other pairs reach the report
        ' only as label texts.
        condicion = ""

        'si el usuario selecciono desde y hasta o solo desde en ciudad
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            ' Replace doubles every single quote, so a typed ' stays inside the SQL string
            ' literal. The codes are compared as quoted text.
            condicion = condicion + "AND CU.NUMCIUDAD >= '" + Replace(TextBox15.Text, "'", "''") + "' " + _
                                    "AND CU.NUMCIUDAD <= '" + Replace(TextBox16.Text, "'", "''") + "' "
        End If

        ' With only a "from" value, the range is open at the top. The three cases are mutually
        ' exclusive, so each pair adds at most one lower and one upper bound.
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length = 0 Then
            condicion = condicion + "AND CU.NUMCIUDAD >= '" + Replace(TextBox15.Text, "'", "''") + "'"
        End If

        'si el usuario selecciono solo hasta en ciudad
        If TextBox15.Text.Length = 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion + "AND CU.NUMCIUDAD <= '" + Replace(TextBox16.Text, "'", "''") + "' "
        End If

        ' Only Fecha1 bounds the sale date, from 00:00:00 to 23:59:59 of that one day. When
        ' FechaCadena is empty, no date clause is added.
        If Fecha1.FechaCadena <> "" Then
            condicion = condicion + "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND " & _
                                    "V.FECHAVENTA <= CAST('" & Fecha1.FechaCadena & " 23:59:59 ' AS DATETIME)  "
        End If

        'si el usuario selecciono desde y hasta o solo desde en Sucursal
        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length <> 0 Then
            ' Same from/to logic for the branch pair, applied to SCO.NUMSUCURSALCOB.
            condicion = condicion + "AND SCO.NUMSUCURSALCOB >= '" + Replace(TextBox6.Text, "'", "''") + "' " + _
                                    "AND SCO.NUMSUCURSALCOB <= '" + Replace(TextBox5.Text, "'", "''") + "' "
        End If

        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length = 0 Then
            condicion = condicion + "AND SCO.NUMSUCURSALCOB >= '" + Replace(TextBox6.Text, "'", "''") + "'"
        End If

        'si el usuario selecciono solo hasta en Sucursal
        If TextBox6.Text.Length = 0 And TextBox5.Text.Length <> 0 Then
            condicion = condicion + "AND SCO.NUMSUCURSALCOB <= '" + Replace(TextBox5.Text, "'", "''") + "' "
        End If

        If RadioButton2.Checked Then
            condicion += "AND V.MODALIDADPAGO = 0 "
        ElseIf RadioButton3.Checked Then
            condicion += "AND V.MODALIDADPAGO = 1 "
        End If

    End Sub
    '************************************************************************
    '*                  Este proceso imprime los                            *
    '*                  rangos de la informacion                            *
    '************************************************************************
    '-----------------------------------------------------------------------------------------------------------------------------
    Private Sub infRangoCargaDiaria()
        ' Variables locales
        Ver = New VerInformes
        ' A new viewer and report object are created on each click, so every run opens its own
        ' window.
        reporte = New Reportes.infControlCargaMens
        orden = ""

        ' Tipo de Informe
        If FlatRadioButton1.Checked = True Then ' Nada
            ' Each checked grouping button overwrites orden and tipo. If more than one were
            ' checked, the last one tested would win.
            tipo = 0
        End If

        If FlatRadioButton2.Checked Then ' Vendedor
            orden = "NUMVENDEDOR"
            tipo = 1
        End If

        If FlatRadioButton3.Checked Then ' Zona
            orden = "NUMZONA"
            tipo = 2
        End If
        If FlatRadioButton7.Checked Then ' Rubro
            orden = "NUMRUBROCLIENTE"
            tipo = 3
        End If
        If FlatRadioButton8.Checked Then ' Tipo
            orden = "NUMTIPOCLIENTE"
            tipo = 4
        End If

        If FlatRadioButton9.Checked Then ' Ciudad
            orden = "NUMCIUDAD"
            tipo = 5
        End If

        'Ordenar por
        If orden <> "" Then orden += ", "
        ' The sort column is appended after any grouping column. For example, Zona with the second
        ' sort option gives "NUMZONA, NOMBRE", and no grouping with neither sort option checked
        ' gives "DESCLIENTE".
        If FlatRadioButton4.Checked Then ' Codigo
            orden += "ORDENCLIENTE"
        ElseIf FlatRadioButton5.Checked Then ' RUC
            orden += "NOMBRE"
        Else ' Razon Social
            orden += "DESCLIENTE"
        End If

        ' Parte para imprimir
        reporte.SetDataSource(informe.infControlCargaMensual(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, Label18.Text, Label8.Text, Label7.Text, Fecha1.FechaCadena, Fecha1.FechaCadena, Label29.Text, Label30.Text, Label24.Text, Label21.Text, Label27.Text, Label28.Text, 0, condicion, orden, 0, tipo, "DIARIA"))

        ' The data source set just above comes from informe.infControlCargaMensual. It is given
        ' the description labels rather than the codes, Fecha1 as both ends of the date range,
        ' condicion, orden, tipo and the literal "DIARIA". The viewer's group tree is hidden.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        ' Show is modeless, so this form stays usable and can open further viewers.
        Ver.Show()


    End Sub
    ''' <summary>
    ''' Same Validated lookup for the customer category pair, using the RUBROCLIENTE table.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label24, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label21, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Same KeyPress pattern for the "from" customer category. Enter moves to its "to" box.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(dKeyAscii)) = 0 Then
            dKeyAscii = 0
        ElseIf dKeyAscii = 13 Then
            TextBox9.Focus()
        End If

        If dKeyAscii = 42 Then
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            dKeyAscii = 0
        End If

        If dKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the "to" customer category. Enter returns to Fecha1.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim dKeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(dKeyAscii)) = 0 Then
            dKeyAscii = 0
        ElseIf dKeyAscii = 13 Then
            Fecha1.Focus()
        End If

        If dKeyAscii = 42 Then
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas

                Label21.Text = Campo_descripcion_tablas
            End If
            dKeyAscii = 0
        End If

        If dKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Down from the "to" customer category box returns to Fecha1.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from the "from" customer category box goes to the "to" collector box.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub


#Region "Textbox"
    ''' <summary>
    ''' For the branch and city boxes, all existing text is selected on entry, so the next typed
    ''' code replaces it instead of being appended.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.GotFocus, TextBox6.GotFocus, TextBox15.GotFocus, TextBox16.GotFocus
        Dim text As TextBox
        text = CType(sender, TextBox)

        If text.Text.Length > 0 Then
            text.SelectAll()
        End If
    End Sub

    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged, Fecha2.TextChanged
        ' sender is Object, so SelectionStart and Select are late-bound calls. Pos holds the caret
        ' index as text, which the numeric Case values below are still compared against.
        Dim Pos As String = sender.SelectionStart
        ' This assumes a dd/mm/yyyy layout. Once two day digits are typed, the caret is at 2 and
        ' the month (positions 3 and 4) is selected. After the month, the caret is at 5 and the
        ' four-digit year from position 6 is selected.
        Select Case Pos
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub

    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.GotFocus, Fecha2.GotFocus
        ' Selects the first two characters, the day, on entry, so typing overwrites it and
        ' Fecha_TextChanged can then step on to the month and year.
        sender.Select(0, 2)
    End Sub
#End Region


End Class
End Namespace
