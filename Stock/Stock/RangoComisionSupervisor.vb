' Builds a supervisor commission report from a branch code range, a seller code range, a date
' range and a per-unit amount, shown either in a Crystal Reports viewer or saved as an Excel
' workbook. Both outputs follow the same path: Validaciones checks the ranges, ArmarCondicion
' turns the inputs into two SQL condition strings held in form fields, and
' informe.infComisionSupervisor receives those strings plus the raw inputs and returns the data.
' The form reads its window state and two gradient colors from OndaNet.xml beside the executing
' assembly on load, and writes them back on close. Key handlers move focus through the fields in a
' fixed order and open lookup searches on '*'.
Imports System.Reflection
Imports System.IO
Imports System.Drawing
Imports Funcion.Funcion
Imports Fecha.Fecha
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports LanvaLin.TypeDataSet
Imports LaMarvin.Windows.Forms
Imports Reportes
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports BD.BD
Namespace Stock
Partial Public Class RangoComisionSupervisor
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Sale-side filter text, rebuilt by ArmarCondicion before every report or export; it bounds
    ''' dates on VE.FECHAVENTA.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Holds the same seller and branch bounds as condicion, but bounds dates on VE.FECHADEVOLUCION
    ''' instead of VE.FECHAVENTA.
    ''' </summary>
    Dim condicionDevolucion As String
    ''' <summary>
    ''' Color names that _Closing writes back to OndaNet.xml; ColorChanged fills them from the two
    ''' color pickers.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim tipo As Long
    ''' <summary>
    ''' Keeps the dataset from the last Excel export; the viewer path passes its data straight to
    ''' the report and does not use it.
    ''' </summary>
    Dim ds As New DataSet
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Repaints so OnPaintBackground draws the new gradient, then stores the picker colors by name
    ''' so _Closing can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor;
    ''' the brush is disposed in Finally, so it is released even if painting fails.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim linear As Brush

        Try
            linear = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linear, Me.ClientRectangle)

        Catch
        Finally
            If Not (linear Is Nothing) Then linear.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so any size change needs a full repaint to
    ''' redraw it at the new proportions.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Loads OndaNet.xml from the folder of the executing assembly and applies this form's saved
    ''' settings: the entry keyed by the form Name sets the window state, and the keys Name &amp;
    ''' "Color1" and Name &amp; "Color2" set the gradient colors by color name.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ensamblado As [Assembly] = Assembly.GetExecutingAssembly()
        Dim RutaAccesoComp As String = Ensamblado.Location
        Dim Directorio As String = RutaAccesoComp
        Directorio = Path.GetDirectoryName(RutaAccesoComp)
        Dim arch As New FileInfo(Directorio & "\OndaNet.xml")
        Dim docxml As New XmlDocument()
        Dim listanodosdeclientes As Xml.XmlNode
        Dim nodocliente As Xml.XmlNode
        docxml.Load(arch.FullName)
        ' Walks the children of configuration/Usuario; only "add" elements are read, and each must
        ' carry both key and value attributes.
        For Each nodocliente In docxml("configuration")("Usuario")
            If nodocliente.Name = "add" Then
                If nodocliente.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' "1" means maximized; any other value restores a normal window.
                    If nodocliente.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodocliente.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then Me.TopLeftColor.Color = Color.FromName(nodocliente.Attributes.GetNamedItem("value").Value.ToString)
                If nodocliente.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then Me.BottomRightColor.Color = Color.FromName(nodocliente.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones in reverse: it finds the same keys under configuration/Usuario and
    ''' overwrites their values with the current window state ("1" maximized, "0" otherwise) and the
    ''' stored color names. Only keys already in the file are updated; none are added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As [Assembly] = Assembly.GetExecutingAssembly()
        Dim RutaAccesoComp As String = Ensamblado.Location
        Dim Directorio As String = RutaAccesoComp
        Directorio = Path.GetDirectoryName(RutaAccesoComp)
        Dim arch As New FileInfo(Directorio & "\OndaNet.xml")
        Dim docxml As New XmlDocument()
        Dim listanodosdeclientes As Xml.XmlNode
        Dim nodocliente As Xml.XmlNode
        docxml.Load(arch.FullName)
        For Each nodocliente In docxml("configuration")("Usuario")
            If nodocliente.Name = "add" Then
                If nodocliente.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodocliente.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodocliente.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodocliente.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then nodocliente.Attributes.GetNamedItem("value").Value = Color1
                If nodocliente.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then nodocliente.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        ' Writes the edited document back over the same file that was read.
        docxml.Save(arch.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form when Esc (character code 27) is pressed; Texto attaches it to the form's
    ''' KeyPress event.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every range box, description label, date and the amount, then sets the "Hasta" date
    ''' to today so the default range ends on the current day.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.Label2.Text = ""
        Me.Label4.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.Label18.Text = ""
        Me.Label20.Text = ""
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        Me.TxtMoneda1.Text = ""
        Me.Fecha2.Text = Now.ToShortDateString()
        ' Resets the shared lookup key so a pick from an earlier search is not taken as a new one
        ' by the '*' handlers.
        Campo_clave_tablas = 0
        ' The first field in the Enter/arrow navigation chain is the "Desde Sucursal" box.
        Me.TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Sets captions, tooltips and the amount field's decimal places, and hooks Esc-to-close.
    ''' </summary>
    Private Sub Texto()
        Me.Label17.Text = "Desde Sucursal"
        Me.Label19.Text = "Hasta Sucursal"
        Me.Label1.Text = "Desde Vendedor"
        Me.Label3.Text = "Hasta Vendedor"
        Me.Label41.Text = "Desde Fecha"
        Me.Label43.Text = "Hasta Fecha"
        Me.Label5.Text = "Importe por unidad"
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "Li&mpiar"
        Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Me.Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Me.Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub


    ''' <summary>
    ''' Captions and decimals are set first, then the fields are cleared, events are assigned, and
    ''' finally the saved window state and colors from OndaNet.xml are applied.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' ArmarCondicion must run after a successful Validaciones and before the report, because the
    ''' report reads the condicion fields it fills.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infRangoComisionSupervisor()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Keys not found in StringCadena are turned into 0 and swallowed, so Enter and '*' work only
    ''' if StringCadena contains them. Enter moves to the "Hasta Vendedor" box; '*' (42) opens the
    ''' seller search.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            Me.TextBox2.Focus()
        End If
        If keyascii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The box text, tag and description label change only when the search leaves a nonzero
            ' key; the '*' itself is then discarded.
            If Campo_clave_tablas <> 0 Then
                Me.TextBox1.Tag = Campo_clave_tablas
                Me.TextBox1.Text = Campo_numero_tablas
                Me.Label2.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filtering and seller search as TextBox1, but fills the "Hasta Vendedor" box and Label4,
    ''' and Enter moves on to the first date.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            Me.Fecha1.Focus()
        End If

        If keyascii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox2.Tag = Campo_clave_tablas
                Me.TextBox2.Text = Campo_numero_tablas
                Me.Label4.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            Me.cmdMostrar.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Branch version of the seller handler: '*' searches SUCURSAL and fills TextBox9, its tag and
    ''' Label18; Enter moves to "Hasta Sucursal".
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            Me.TextBox10.Focus()
        End If
        If keyascii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox9.Tag = Campo_clave_tablas
                Me.TextBox9.Text = Campo_numero_tablas
                Me.Label18.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Enter and '*' are checked only inside the Else branch, that is, only for characters found in
    ''' StringCadena. '*' fills TextBox10 and Label20 from a branch search; Enter moves to the
    ''' "Desde Vendedor" box.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Me.TextBox1.Focus()
            End If
            If keyascii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    Me.TextBox10.Tag = Campo_clave_tablas
                    Me.TextBox10.Text = Campo_numero_tablas
                    Me.Label20.Text = Campo_descripcion_tablas
                End If
                keyascii = 0
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the "Hasta" date; '*' shows the date control's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            Me.Fecha2.Focus()
        End If
        If keyascii = 42 Then
            Mensaje(Me.Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            Me.TxtMoneda1.Focus()
        End If
        If keyascii = 42 Then
            Mensaje(Me.Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Enter on the amount sends focus to the Mostrar button, ending the input chain.
    ''' </summary>
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            Me.cmdMostrar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows walk the same ring as Enter: TextBox9, TextBox10, TextBox1, TextBox2,
    ''' Fecha1, Fecha2, TxtMoneda1, and back to TextBox9. Each handled arrow sets e.Handled so the
    ''' box does not act on it as well.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' After the seller code is accepted, funcion.descripcion_rango is given the box, its label and
    ''' the seller table and column names, and whatever text it returns is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Me.Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Me.Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Checks the three ranges in order (branch, seller, date) and stops at the first failure,
    ''' focusing its "Hasta" field and returning False. A range is checked only when both ends are
    ''' filled, so one open end always passes.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length <> 0 Then
            ' Codes are compared as text, character by character, so "10" counts as less than "9".
            If Me.TextBox10.Text < Me.TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox10.Focus()
                Validaciones = False
                Exit Function
            End If
        End If
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
            If Me.TextBox2.Text < Me.TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox2.Focus()
                Validaciones = False
                Exit Function
            End If
        End If
        ' Dates are compared by their FechaDate values, not by the FechaCadena strings used to
        ' test whether they are empty.
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Me.Fecha2.Focus()
                Validaciones = False
                Exit Function
            End If
        End If
        Validaciones = True
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value stays inside its SQL string literal; for example
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Function Comillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Each fragment starts with "AND ", so the result is a chain of extra conditions, or empty
    ''' when no bound is set. Both ends filled gives a closed range; one end gives a one-sided
    ''' bound; for example "Desde Vendedor" 5 with an empty "Hasta" yields AND V.NUMVENDEDOR &gt;=
    ''' '5'.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        condicionDevolucion = ""

        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR >= '" + Comillas(Me.TextBox1.Text) + "' AND V.NUMVENDEDOR <= '" + Comillas(Me.TextBox2.Text) + "' "
        End If
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR >= '" + Comillas(Me.TextBox1.Text) + "'"
        End If
        If Me.TextBox1.Text.Length = 0 And Me.TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR <= '" & Comillas(Me.TextBox2.Text) + "' "
        End If

        If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" + Comillas(Me.TextBox9.Text) + "' AND S.NUMSUCURSAL <= '" + Comillas(Me.TextBox10.Text) + "' "
        End If
        If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" + Comillas(Me.TextBox9.Text) + "'"
        End If
        If Me.TextBox9.Text.Length = 0 And Me.TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & Comillas(Me.TextBox10.Text) + "' "
        End If

        ' The copy is taken before any date clause is added, so both strings share the seller and
        ' branch bounds and differ only in which date column they filter.
        condicionDevolucion = condicion

        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' The lower date gets 00:00:00 and the upper 23:59:59, so every time on both end days
            ' falls inside the range.
            condicion = condicion & "AND VE.FECHAVENTA  >= CAST('" + Comillas(Me.Fecha1.FechaCadena) + " 00:00:00 ' AS DATETIME) AND VE.FECHAVENTA <= CAST('" + Comillas(Me.Fecha2.FechaCadena) + " 23:59:59 ' AS DATETIME) "
        End If
        If (Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "") Then
            condicion = condicion & "AND VE.FECHAVENTA >= CAST('" + Comillas(Me.Fecha1.FechaCadena) + " 00:00:00 ' AS DATETIME) "
        End If
        If (Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "") Then
            condicion = condicion & "AND VE.FECHAVENTA <= CAST('" + Comillas(Me.Fecha2.FechaCadena) + " 23:59:59 ' AS DATETIME) "
        End If

        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            condicionDevolucion = condicionDevolucion & "AND VE.FECHADEVOLUCION  >= CAST('" + Comillas(Me.Fecha1.FechaCadena) + " 00:00:00 ' AS DATETIME) AND VE.FECHADEVOLUCION <= CAST('" + Comillas(Me.Fecha2.FechaCadena) + " 23:59:59 ' AS DATETIME) "
        End If
        If (Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "") Then
            condicionDevolucion = condicionDevolucion & "AND VE.FECHADEVOLUCION >= CAST('" + Comillas(Me.Fecha1.FechaCadena) + " 00:00:00 ' AS DATETIME) "
        End If
        If (Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "") Then
            condicionDevolucion = condicionDevolucion & "AND VE.FECHADEVOLUCION <= CAST('" + Comillas(Me.Fecha2.FechaCadena) + " 23:59:59 ' AS DATETIME) "
        End If

    End Sub

    ''' <summary>
    ''' Opens a new maximized report viewer on each call, bound to a new infComisionSupervisor
    ''' report with the group tree hidden.
    ''' </summary>
    Private Sub infRangoComisionSupervisor()
        Ver = New VerInformes
        reporte = New Reportes.infComisionSupervisor
        ' The data call receives the raw range codes, their description labels, both date strings,
        ' the amount's base value and the two condition strings that ArmarCondicion built.
        reporte.SetDataSource(informe.infComisionSupervisor(Me.TextBox9.Text, Me.TextBox10.Text, Me.Label18.Text, Me.Label20.Text, Me.TextBox1.Text, Me.TextBox2.Text, Me.Label2.Text, Me.Label4.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TxtMoneda1.TxtMonedaBase, condicion, condicionDevolucion))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        ' Show is non-modal, so this form stays usable while the report is open.
        Ver.Show()
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    ''' <summary>
    ''' Same Validaciones then ArmarCondicion order as Mostrar, ending in a workbook instead of a
    ''' viewer.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        If Validaciones() Then
            ArmarCondicion()
            InformeExcel()
        End If
    End Sub

    ''' <summary>
    ''' Asks for a target file through dlExportar; a cancelled dialog leaves fileName empty, so a
    ''' message is shown and nothing is queried.
    ''' </summary>
    Private Sub InformeExcel()
        Dim fileName As String = ""
        If dlExportar.ShowDialog = DialogResult.OK Then
            fileName = dlExportar.FileName
        End If
        If fileName = "" Then
            Mensaje("No ha Seleccionado directorio para exportar")
            Exit Sub
        End If

        ' Uses the same data call and arguments as the report viewer, so the sheet and the report
        ' draw on the same rows.
        ds = informe.infComisionSupervisor(Me.TextBox9.Text, Me.TextBox10.Text, Me.Label18.Text, Me.Label20.Text, Me.TextBox1.Text, Me.TextBox2.Text, Me.Label2.Text, Me.Label4.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TxtMoneda1.TxtMonedaBase, condicion, condicionDevolucion)
        CreaObjetoExcel(ds, fileName)
    End Sub

    ''' <summary>
    ''' Starts Excel through late binding, writes an eight-column header in row 1, then one row per
    ''' "Detalle" record from row 2 on, and saves the workbook as fileName. If the table has no
    ''' rows, only the header is saved.
    ''' </summary>
    Public Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim strCampo As String
        Dim dtcmd As New DataTable
        Dim row3 As Long
        Dim col3 As Long
        Dim objApp As Microsoft.Office.Interop.Excel.Application
        Dim objLibro As Microsoft.Office.Interop.Excel.Workbook
        Dim objHoja1 As Microsoft.Office.Interop.Excel.Worksheet
        Dim objCelda As Microsoft.Office.Interop.Excel.Range
        Dim strLinea As String
        Dim rw As Long
        Dim FileRemoto As String
        objApp = CreateObject("Excel.Application")
        objLibro = objApp.Workbooks.Add
        objHoja1 = objLibro.Worksheets.Item(1)

        rw = 1
        objHoja1.Cells(rw, 1) = "Codigo Supervisor"
        objHoja1.Cells(rw, 2) = "Nombre Supervisor"
        objHoja1.Cells(rw, 3) = "Codigo Vendedor"
        objHoja1.Cells(rw, 4) = "Nombre Vendedor"
        objHoja1.Cells(rw, 5) = "Articulo"
        objHoja1.Cells(rw, 6) = "Descripcion"
        objHoja1.Cells(rw, 7) = "Cantidad"
        objHoja1.Cells(rw, 8) = "Comisión"

        ' The sort must be set before the loop, because DefaultView(i) returns rows in sorted
        ' order: by supervisor code, then seller code, then article, matching the Campo9, Campo3
        ' and Campo7 columns below.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo9,campo3,campo7"
        Dim i As Long
        Dim total As Double
        Dim strMensaje As String
        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1

            rw = rw + 1
            ' Column map: Campo9 and Campo10 are the supervisor, Campo3 and Campo4 the seller,
            ' Campo7 and Campo8 the article, Numero1 the quantity and Numero2 the commission.
            objHoja1.Cells(rw, 1) = dsEx.Tables("detalle").DefaultView(i).Item("Campo9")
            objHoja1.Cells(rw, 2) = dsEx.Tables("detalle").DefaultView(i).Item("Campo10")
            objHoja1.Cells(rw, 3) = dsEx.Tables("detalle").DefaultView(i).Item("Campo3")
            objHoja1.Cells(rw, 4) = dsEx.Tables("detalle").DefaultView(i).Item("Campo4")
            objHoja1.Cells(rw, 5) = dsEx.Tables("detalle").DefaultView(i).Item("Campo7")
            objHoja1.Cells(rw, 6) = dsEx.Tables("detalle").DefaultView(i).Item("Campo8")
            objHoja1.Cells(rw, 7) = dsEx.Tables("detalle").DefaultView(i).Item("Numero1")
            objHoja1.Cells(rw, 8) = dsEx.Tables("detalle").DefaultView(i).Item("Numero2")
        Next
        ' Excel is made visible before saving, so it stays open showing the workbook.
        objHoja1.Application.Visible = True
        objHoja1.SaveAs(fileName)

    End Sub


End Class
End Namespace
