' Shows a filter form that opens the infControlCargaFaltante report in a separate viewer window.
' The user enters from/to ranges for clients, tax zones, cities, client types, price lists,
' collection branches, collectors and client categories, plus a date range. Each range text box
' accepts only characters found in StringCadena and moves focus with Enter or the arrow keys. In
' each box '*' opens a lookup, and on Validated the box fills its description label through
' funcion.descripcion_rango. Mostrar runs Validaciones, then ArmarCondicion, which leaves a SQL
' fragment in the condicion field, then infRangoCargaMensual, which reads that field, the sort
' radio buttons and the description labels. Window state and the two gradient colours are loaded
' from ElriVo.xml on Load and written back to the same file on Closing.
Imports System
Imports Microsoft.VisualBasic
Imports WinPopup
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Xml
Imports System.IO
Namespace Stock
Partial Public Class RangoCargaFaltante
    Private SentSucursal As New SentSucursal.Sucursal
    Private SentCliente As New SentClientes.Clientes


    ''' <summary>
    ''' Both tables are replaced by new, empty tables named "ZONA" each time Texto runs, which
    ''' happens once per Load.
    ''' </summary>
    Dim dtZona As DataTable
    Dim DtZona2 As DataTable
    Dim newRow1 As DataRow

    Dim i As Integer
    ''' <summary>
    ''' Grouping code set from the radio buttons in infRangoCargaMensual (0 to 5) and passed to the
    ''' report data call. Being a field, it keeps its last value when none of those buttons is
    ''' checked, and it starts at 0.
    ''' </summary>
    Dim tipo As Integer
    ''' <summary>
    ''' SQL filter text rebuilt from empty by ArmarCondicion on every Mostrar click. Every fragment
    ''' begins with "AND ", so the string is either empty or starts with AND and can only follow an
    ''' existing predicate.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Sort list built by infRangoCargaMensual: an optional grouping column plus ", ", then one
    ''' client column, e.g. "NUMZONA, NOMBRE".
    ''' </summary>
    Dim orden As String

    ''' <summary>
    ''' Colour names that _Closing writes back to ElriVo.xml. Only ColorChanged fills them, so at
    ''' close they hold whatever that handler last stored.
    ''' </summary>
    Dim Color1, Color2 As String


    ' Add Code for Colorpicker control
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
       ' Repaint first so OnPaintBackground redraws the whole gradient with the newly picked
       ' colours.
       Me.Refresh()
       ' Colours are stored by name so that Configuraciones can rebuild them with Funcion.AColor.
       Color1 = TopLeftColor.Color.Name.ToString
       Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the client area. The base implementation is never called, so nothing
    ''' else paints the background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim br As Brush
        ' A zero-width or zero-height client rectangle, as when the window is minimised, makes the
        ' LinearGradientBrush constructor throw. The empty Catch swallows that, and the background
        ' is simply left unpainted for that pass.
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush( _
               Me.ClientRectangle, TopLeftColor.Color, _
             BottomRightColor.Color, _
             System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)

        Catch
        Finally
            ' br stays Nothing when the constructor threw, so it is checked before Dispose. The
            ' brush is created on every paint, and disposing it each time keeps GDI handles from
            ' piling up.
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try
        ' Add Code for Colorpicker control
    End Sub

    ''' <summary>
    ''' The gradient depends on the size of the whole client rectangle. Without a full Refresh, only
    ''' the newly exposed strips would be repainted with a stretched gradient, leaving visible
    ''' bands.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. The file must exist and contain
    ''' configuration/Usuario, or the exception leaves Load.
    ''' </summary>
    Private Sub Configuraciones()
        ' Location is the full path of the running assembly file, and GetDirectoryName strips it
        ' down to its folder, so ElriVo.xml is always looked up beside the executable, not in the
        ' current directory.
        Dim mydocumentsfolder As String = _
   System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim fil As New FileInfo(System.IO.Path.GetDirectoryName(mydocumentsfolder) + _
                   "\ElriVo.xml")

        Dim doc As New XmlDocument
        ' Each add element under configuration/Usuario must carry both key and value attributes.
        ' GetNamedItem returns Nothing for a missing attribute, and reading .Value on it throws.
        doc.Load(fil.FullName)
        'Aqui busco la seccion "configuration"
        'Despues busco "Usuario"
        For Each xNode As XmlNode In doc("configuration")("Usuario")
            'Si es un elemento y es interesante para nosotros
            If xNode.Name = "add" Then
                'Obtengo el atributo de la key
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Value "1" means maximised. Any other value, including "0", gives Normal, so
                    ' a saved minimised state is never restored.
                    If xNode.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                ' Colour keys are the form's Name with a suffix, e.g. a form named X reads keys X,
                ' XColor1 and XColor2. Entries for other forms in the same file are skipped.
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes window state and colours back into ElriVo.xml on close. Only entries already in the
    ''' file are updated. A missing key is not created, so that setting is not kept.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim mydocumentsfolder As String = _
           System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim fil As New FileInfo(System.IO.Path.GetDirectoryName(mydocumentsfolder) + _
                   "\ElriVo.xml")

        Dim doc As New XmlDocument
        ' The file is loaded again rather than reusing what Configuraciones read, so entries
        ' changed on disk by other forms since Load are preserved. Only this form's three keys are
        ' overwritten.
        doc.Load(fil.FullName)
        'Aqui busco la seccion "configuration"
        'Despues busco "Usuario"
        For Each xNode As XmlNode In doc("configuration")("Usuario")
            'Si es un elemento y es interesante para nosotros
            If xNode.Name = "add" Then
                'Obtengo el atributo de la key
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Uses the same encoding that Configuraciones reads: "1" for maximised, "0"
                    ' for both Normal and Minimized.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites ElriVo.xml in place. An exception here, such as a read-only file, escapes the
        ' Closing handler.
        doc.Save(fil.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Esc (character 27) closes the form, which in turn
    ''' triggers _Closing and its settings save.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Empties every range box and description label and resets both dates to today. Tag values
    ''' left by earlier lookups are not touched.
    ''' </summary>
    Private Sub Limpiar()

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


        Fecha1.ResetText()
        Fecha2.ResetText()
        ' ToShortDateString follows the current culture's short date pattern. Fecha_TextChanged's
        ' jumps to positions 3 and 6 expect separators at indexes 2 and 5, as in a two-digit day,
        ' two-digit month, four-digit year layout.
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' During Load the form is not visible yet, so _Load calls Fecha1.Focus again after
        ' Configuraciones.
        Fecha1.Focus()

    End Sub

    ''' <summary>
    ''' Sets captions and tooltips, and creates the two ZONA tables. It also attaches Salir with
    ''' AddHandler, so calling Texto a second time would attach Salir twice and run it twice per
    ''' key.
    ''' </summary>
    Private Sub Texto()
        dtZona = New DataTable("ZONA")

        DtZona2 = New DataTable("ZONA")

        Label11.Text = "Desde Rendidor"

        Label9.Text = "Hasta Rendidor"


        Label5.Text = " Desde Fecha"
        Label23.Text = "Hasta Fecha"

        Label34.Text = "Desde Zona Impositiva"
        Label33.Text = "Hasta Zona Impositiva"


        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"


        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")

        ' Wired here by code rather than with Handles, because Salir's signature carries no
        ' Handles clause.
        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' The order matters: Texto must precede Limpiar, and Configuraciones runs after both so the
    ''' saved window state and colours override the designer defaults. AsignarEventos receives the
    ''' form itself.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Texto()
        Call Limpiar()

        Call AsignarEventos(Me)
        Call Configuraciones()
        Fecha1.Focus()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion must run before infRangoCargaMensual, because the report call reads the
        ' condicion field that ArmarCondicion leaves behind. A failed check stops both.
        If Validaciones() = True Then
            ArmarCondicion()
            infRangoCargaMensual()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' Shared pattern for every range box: a character that InStr does not find in StringCadena
    ''' becomes 0 and is swallowed. Enter (13) and '*' (42) only act if they themselves appear in
    ''' StringCadena, since both tests come after that filter.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves to the "hasta" client box. The Enter chains are TextBox1 to TextBox2 to
            ' Mostrar, TextBox13 to 14 to 15 to 16 to Mostrar, and TextBox4 to 3 to 11 to 12 to 6
            ' to 5 to 15.
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If


        If KeyAscii = 42 Then
            ' Opens the client lookup. Its results come back through the shared
            ' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas values, and a
            ' zero key is treated as "nothing picked".
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")

            If Campo_clave_tablas <> 0 Then
                ' The key is kept in Tag, while the box shows the client number that
                ' ArmarCondicion-style range text and the Validated lookup work with.
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                ' For clients the description is queried again as trimmed surname, a space and the
                ' trimmed first name, instead of using Campo_descripcion_tablas as the other
                ' lookups do.
                Label6.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            ' Zeroed so the '*' itself is not typed into the box once the lookup has filled it.
            KeyAscii = 0
        End If

        ' KeyAscii is only a local copy. Setting e.Handled is what actually stops the character
        ' from reaching the TextBox.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
        End If

        ' Same client lookup as TextBox1, filling the "hasta" side and Label10.
        If KeyAscii = 42 Then
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")

            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label10.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox14.Focus()
            End If
        End If

        ' Zone lookup filling the "desde" zone box and Label29 with the picked description.
        If KeyAscii = 42 Then
            Call Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox15.Focus()
            End If
        End If

        ' Zone lookup for the "hasta" zone box and Label30.
        If KeyAscii = 42 Then
            Call Buscar_Tabla("ZONA", "DESZONA", "CODZONA", "NUMZONA", "Buscar Zonas", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
        End If

        ' City lookup. TextBox15 and TextBox16 are the only boxes whose values ArmarCondicion
        ' turns into CU.NUMCIUDAD filters.
        If KeyAscii = 42 Then
            Call Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
        End If

        ' City lookup for the "hasta" city box, and the last stop before Mostrar in every Enter
        ' chain that reaches it.
        If KeyAscii = 42 Then
            Call Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Ciudad", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If

        ' Client-type lookup. This range reaches the report only through the Label8 and Label7
        ' descriptions, not through condicion.
        If KeyAscii = 42 Then
            Call Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")


            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox11.Focus()
            End If
        End If

        ' Client-type lookup for the "hasta" side, filling Label7.
        If KeyAscii = 42 Then
            Call Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            ' Price-list lookup, passed to the report as the Label27 and Label28 descriptions.
            Call Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            ' Price-list lookup for the "hasta" side, filling Label28.
            Call Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Buscar Lista de Precios", "", "", "", "", "", "", "", "", "", "", "", "")


            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label28.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            ' Branch lookup. TextBox6 is the "desde" branch and TextBox5 the "hasta" branch,
            ' matching their order in ArmarCondicion.
            Call Buscar_Tabla("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")


            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter from the "hasta" branch jumps to the city range, skipping the collector
                ' and category boxes.
                TextBox15.Focus()

            End If
        End If

        If KeyAscii = 42 Then
            Call Buscar_Tabla("SUCURSAL_COB", "DESSUCURSALCOB", "CODSUCURSALCOB", "NUMSUCURSALCOB", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")


            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            ' Collector lookup, passed to the report as the Label19 and Label18 descriptions.
            Call Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")


            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter from the "hasta" collector box also continues at the city range.
                TextBox15.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call Buscar_Tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "Buscar Cobrador", "", "", "", "", "", "", "", "", "", "", "", "")


            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If

        ' '*' on a date shows that control's own Mensaje text through Mensaje. No character filter
        ' is applied to the date controls.
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
            KeyAscii = 0
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' Enter after the end date goes to the "desde" branch box.
            TextBox6.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
            KeyAscii = 0
        End If
    End Sub
    ''' <summary>
    ''' Arrow navigation for every range box: Up and Down move focus and set Handled so the
    ''' control's default arrow behaviour is skipped. The arrow order is its own loop and does not
    ''' always mirror the Enter order; TextBox2's Down, for example, goes to TextBox13.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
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
                TextBox13.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox14.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up from the "desde" city box returns to the "hasta" branch box rather than to
                ' TextBox14.
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub


    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from the last city box wraps round to the start date, closing the arrow
                ' loop with Fecha1's Up.
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up from the "desde" client-type box goes to the last city box.
                TextBox16.Focus()

                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()

                e.Handled = True
        End Select
    End Sub


    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from the "hasta" price list continues at the branch range.
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()

                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up from the "desde" collector box wraps to the start date.
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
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
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs once focus has left the box, so a number typed by hand (without '*') still gets its
    ''' description label filled. descripcion_rango's return value is handed straight to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Filling the label matters because infRangoCargaMensual passes label texts, not box
        ' texts, for this range to the report.
        Mensaje(funcion.descripcion_rango(TextBox1, Label6, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label10, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", EmpCodigo))

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label27, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo))

    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label28, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label13, "NUMSUCURSALCOB", "SUCURSAL_COB", "DESSUCURSALCOB", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label12, "NUMSUCURSALCOB", "SUCURSAL_COB", "DESSUCURSALCOB", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label19, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label18, "NUMCOBRADOR", "COBRADOR", "DESCOBRADOR", EmpCodigo))
    End Sub

    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(funcion.descripcion_rango(TextBox13, Label29, "NUMZONA", "ZONA", "DESZONA", EmpCodigo))
    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.descripcion_rango(TextBox14, Label30, "NUMZONA", "ZONA", "DESZONA", EmpCodigo))
    End Sub
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Mensaje(funcion.descripcion_rango(TextBox15, Label31, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo))
    End Sub


    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.descripcion_rango(TextBox16, Label32, "NUMCIUDAD", "CIUDAD", "DESCIUDAD", EmpCodigo))
    End Sub


    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Shows whatever message the date control exposes after editing.
        Mensaje(Fecha1.Mensaje)

    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)

    End Sub
    ''' <summary>
    ''' Only the client pair is checked. The comparison is between strings, so "10" sorts before "9"
    ''' and a range of 9 to 10 is rejected; any other range passes unchecked.
    ''' </summary>
    Function Validaciones() As Boolean

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' Turns the city, date and branch ranges into SQL text. For each pair, both bounds produce
    ''' "&gt;= and &lt;=", one bound produces a single comparison, and two empty boxes add nothing.
    ''' </summary>
    Private Sub ArmarCondicion()

        condicion = ""


        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            ' Quotes are doubled before embedding so a value containing ' stays inside its SQL
            ' literal. Example: boxes "3" and "7" give "AND CU.NUMCIUDAD >= '3' AND CU.NUMCIUDAD
            ' <= '7' ", compared as text.
            condicion = condicion + "AND CU.NUMCIUDAD >= '" & Replace(TextBox15.Text, "'", "''") & "' AND CU.NUMCIUDAD <= '" & Replace(TextBox16.Text, "'", "''") & "' "
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length = 0 Then
            condicion = condicion + "AND CU.NUMCIUDAD >= '" & Replace(TextBox15.Text, "'", "''") & "'"
        End If
        If TextBox15.Text.Length = 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion + "AND CU.NUMCIUDAD <= '" & Replace(TextBox16.Text, "'", "''") & "' "
        End If


        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The start date is padded to 00:00:00 and the end date to 23:59:59, so both whole
            ' days are included. How CAST reads the date string depends on the SQL Server
            ' session's date format settings.
            condicion = condicion + "AND V.FECHAVENTA  >= CAST('" & Replace(Fecha1.FechaCadena, "'", "''") & " 00:00:00 ' AS DATETIME) AND CAST(V.FECHAVENTA AS DATETIME) <= CAST('" & Replace(Fecha2.FechaCadena, "'", "''") & " 23:59:59 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND V.FECHAVENTA >= CAST('" & Replace(Fecha1.FechaCadena, "'", "''") & " 00:00:00 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND V.FECHAVENTA <= CAST('" & Replace(Fecha2.FechaCadena, "'", "''") & " 23:59:59 ' AS DATETIME) "
        End If


        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length <> 0 Then
            ' The "desde" branch is TextBox6 and the "hasta" branch is TextBox5, the reverse of
            ' their numbering.
            condicion = condicion + "AND SCO.NUMSUCURSALCOB >= '" & Replace(TextBox6.Text, "'", "''") & "' AND SCO.NUMSUCURSALCOB <= '" & Replace(TextBox5.Text, "'", "''") & "' "
        End If

        If TextBox6.Text.Length <> 0 And TextBox5.Text.Length = 0 Then
            condicion = condicion + "AND SCO.NUMSUCURSALCOB >= '" & Replace(TextBox6.Text, "'", "''") & "'"
        End If

        If TextBox6.Text.Length = 0 And TextBox5.Text.Length <> 0 Then
            condicion = condicion + "AND SCO.NUMSUCURSALCOB <= '" & Replace(TextBox5.Text, "'", "''") & "' "
        End If

    End Sub


    ''' <summary>
    ''' Assigns a new viewer and a new report object on every call, so each Mostrar click opens
    ''' another non-modal window.
    ''' </summary>
    Private Sub infRangoCargaMensual()

        Ver = New VerInformes


        reporte = New Reportes.infControlCargaFaltante

        orden = ""

        ' Each checked grouping button overwrites orden and tipo in turn. If several were checked
        ' the last test wins, and if none is checked orden stays empty while tipo keeps its
        ' previous value.
        If FlatRadioButton1.Checked = True Then
            tipo = 0
        End If
        If FlatRadioButton2.Checked = True Then
            orden = "NUMVENDEDOR"
            tipo = 1
        End If
        If FlatRadioButton3.Checked = True Then
            orden = "NUMZONA"
            tipo = 2
        End If
        If FlatRadioButton7.Checked = True Then
            orden = "NUMRUBROCLIENTE"
            tipo = 3
        End If
        If FlatRadioButton8.Checked = True Then
            orden = "NUMTIPOCLIENTE"
            tipo = 4
        End If
        If FlatRadioButton9.Checked = True Then
            orden = "NUMCIUDAD"
            tipo = 5
        End If

        ' The separator is added only when a grouping column exists, so the list never starts with
        ' a comma.
        If orden <> "" Then
            orden = orden & ", "
        End If

        ' Client order defaults to DESCLIENTE. Example: FlatRadioButton3 with FlatRadioButton5
        ' gives orden "NUMZONA, NOMBRE" and tipo 2.
        If FlatRadioButton4.Checked = True Then
            orden = orden & "ORDENCLIENTE"
        ElseIf FlatRadioButton5.Checked = True Then
            orden = orden & "NOMBRE"
        Else
            orden = orden & "DESCLIENTE"
        End If

        ' Ranges go in as description label texts and the two date strings, alongside condicion,
        ' orden and tipo. The city, date and branch filters act through condicion, since the SQL
        ' fragment covers only those three ranges.
        reporte.SetDataSource(informe.infControlCargaFaltante(Label6.Text, Label10.Text, Label13.Text, Label12.Text, Label19.Text, Label18.Text, Label8.Text, Label7.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label29.Text, Label30.Text, Label24.Text, Label21.Text, Label27.Text, Label28.Text, 0, condicion, orden, 0, tipo, " "))

        ' Hides the group tree pane, and the viewer opens maximised.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        ' Client-category range. Like the collector and type ranges, it reaches the report only as
        ' the Label24 and Label21 text.
        Mensaje(funcion.descripcion_rango(TextBox10, Label24, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label21, "NUMRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", EmpCodigo))
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            ' Client-category lookup filling the "desde" box and Label24.
            Call Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")


            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter from the "hasta" category goes back to the start date.
                Fecha1.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            ' Client-category lookup for the "hasta" side, filling Label21.
            Call Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Rubro de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")


            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()

                e.Handled = True
            Case Keys.Down
                ' Down from the "hasta" category wraps to the start date, just as Enter does.
                Fecha1.Focus()

                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up from the "desde" category returns to the "hasta" collector box.
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Selects the existing text on focus so typing replaces a previous bound instead of appending
    ''' to it, for the branch and city boxes. An empty box is left alone.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.GotFocus, TextBox6.GotFocus, TextBox15.GotFocus, TextBox16.GotFocus
        ' Assigning the Object sender straight to a TextBox compiles only under Option Strict Off.
        Dim objeto As TextBox = sender
        If objeto.Text.Length > 0 Then
            objeto.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Late-bound on sender. When the caret reaches index 2 (day typed) it selects the two month
    ''' characters at 3–4, and at index 5 it selects the four year characters at 6–9, so typing
    ''' overwrites one date part at a time.
    ''' </summary>
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged, Fecha1.TextChanged
        Select Case CStr(sender.SelectionStart)
            Case 2
                sender.Select(3, 2)
            Case 5
                sender.Select(6, 4)
        End Select
    End Sub

    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.GotFocus, Fecha1.GotFocus
        ' Selects the first two characters, the day part in the expected layout, so entry starts
        ' by overwriting it.
        sender.Select(0, 2)

    End Sub


End Class
End Namespace
