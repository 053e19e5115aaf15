' Looks up one stock equipment record by the ESN typed in TextBox1 and shows its client, provider,
' branch, and its purchase, sale, transfer, adjustment and conformity dates and numbers. Pressing
' Enter, clicking cmdConsultar or leaving TextBox1 runs consultardatos, which turns the ESN into
' an equipment code kept in TextBox1.Tag, opens a reader into the shared dr field and passes it to
' llenardatos to fill the controls. cmdMostrar sends the same Tag code to a report shown in a
' separate viewer window. Window state and the two gradient colours are read from an XML settings
' file on Load and written back to it on Closing. The many KeyPress and KeyDown handlers filter
' typed characters and move focus between fields with Enter and the arrow keys.
Imports sentconsultatpy
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Namespace Stock
Partial Public Class ConsultaESN
    ''' <summary>
    ''' Query object whose drequipos returns the reader for one equipment code, used only by
    ''' consultardatos.
    ''' </summary>
    Private sentconsultar As New sentconsultatpy.ConsultaTPY
    ''' <summary>
    ''' Holds the open reader between consultardatos and llenardatos, so llenardatos must only run
    ''' while consultardatos has it open and before its first Read.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader
    Private dtconsultar As DataTable

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Color1 dnd Color2 Management "

    ' my BackColor Form Management (outlook +)

    Private color1 As String, color2 As String

    ''' <summary>
    ''' Repaints so the new gradient shows at once, and keeps each colour's Name string. _Closing
    ''' writes color1 and color2 back, so they hold what the last ColorChanged stored when the form
    ''' closes. Color.Name gives the known colour name, or the hex ARGB text for a custom colour.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' The base method is never called, so the gradient fully replaces the default background.
    ''' Painting errors are swallowed, for example when LinearGradientBrush rejects a client
    ''' rectangle with zero width or height, such as a minimized form. The Finally still disposes
    ''' the brush if the fill fails.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' paint a linear gradient as background
        Dim br As Brush = Nothing
        Try
            Try
                br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(br, Me.ClientRectangle)
            Catch
            End Try
        Finally
            ' The brush stays Nothing when its constructor throws, so it is only disposed if it
            ' was created.
            If br IsNot Nothing Then br.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A gradient brush is sized to the client rectangle, so a full refresh after each resize
    ''' redraws it stretched over the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the XML settings file that sits in the same folder as the running assembly and applies
    ''' this form's saved window state and gradient colours. It scans the children of
    ''' configuration/Usuario, and only add elements are checked. For a form whose Name is
    ''' ConsultaESN, the keys are ConsultaESN for the window state, and ConsultaESNColor1 and
    ''' ConsultaESNColor2 for the colours. The file, its configuration/Usuario element, and a key
    ''' attribute on every add element must exist, or Load, the loop or GetNamedItem throws.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim direccion As String = ensamblado.Location
        Dim Ruta As String
        Ruta = direccion
        Ruta = System.IO.Path.GetDirectoryName(direccion)

        Dim objArchivo As New FileInfo(Ruta & "\ElriVo.xml")
        Dim objDocuXml As New XmlDocument
        objDocuXml.Load(objArchivo.FullName)

        Dim Nodo As XmlNode
        For Each Nodo In objDocuXml("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact text 1 maximizes the form. Any other value, including an
                    ' empty one, gives a normal window.
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes this form's current settings into the same add elements that Configuraciones reads,
    ''' then saves the whole document. Keys that belong to other forms are kept unchanged. A
    ''' maximized window is saved as 1, and both normal and minimized are saved as 0. Only existing
    ''' keys are updated. A key missing from the file is not added, so that setting is never stored.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim direccion As String = ensamblado.Location
        Dim Ruta As String
        Ruta = direccion
        Ruta = System.IO.Path.GetDirectoryName(direccion)
        Dim objArchivo As New FileInfo(Ruta & "\ElriVo.xml")
        Dim objDocuXml As New XmlDocument
        objDocuXml.Load(objArchivo.FullName)

        Dim Nodo As XmlNode
        For Each Nodo In objDocuXml("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next

        ' Saving overwrites the settings file in place. A folder without write access makes
        ' closing throw at this point.
        objDocuXml.Save(objArchivo.FullName)
    End Sub

#End Region
    ''' <summary>
    ''' Attached to the form's own KeyPress in texto, not through Handles. Character code 27 is
    ''' Escape, which closes the form and so goes through _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Clears every field that llenardatos fills, plus the search results shown in TextBox6 and
    ''' Label3. It unchecks both adjustment buttons and resets all six date controls. TextBox1.Tag
    ''' is left as is, so the last resolved equipment code survives a clear and is still what
    ''' cmdMostrar reports on.
    ''' </summary>
    Private Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label2.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha3.ResetText()
        Fecha4.ResetText()
        FlatRadioButton1.Checked = False
        FlatRadioButton2.Checked = False
        ' Focus goes back to the ESN box. This runs before the last resets, which only touch
        ' controls that do not take focus.
        TextBox1.Focus()
        Fecha5.ResetText()
        TextBox11.Text = ""
        Fecha6.ResetText()
        TextBox12.Text = ""
        Label3.Text = ""
        TextBox6.Text = ""
    End Sub
    ''' <summary>
    ''' Sets the Spanish captions and tooltips in code. It also hooks Salir, so calling texto more
    ''' than once would attach Salir again and run it twice per key.
    ''' </summary>
    Private Sub texto()
        Label1.Text = "Nº de ENS"
        Label4.Text = "Sucursal"
        Label5.Text = "Fecha de Compra"
        Label6.Text = "Nº de Compra"
        Label7.Text = "Fecha de Venta"
        Label8.Text = "Nº de Venta"
        Label9.Text = "Fecha de Transferencia"
        Label10.Text = "Nº de Transferencia"
        Label11.Text = "Fecha de Ajuste"
        Label12.Text = "Nº de Ajuste"
        GroupBox1.Text = "Tipo de Ajuste"
        FlatRadioButton1.Text = "En Más"
        FlatRadioButton2.Text = "En Menos"
        Tool1.SetToolTip(cmdConsultar, "Muestra los datos en pantalla")
        Tool1.SetToolTip(cmdMostrar, "Muestra los datos en formato de impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia los datos de la pantalla")
        Label16.Text = "Fecha de Conformidad"
        Label17.Text = "Nº de Conformidad"
        Label18.Text = "Fecha de Conformidad" & vbNewLine & "Equipos Retirados"
        Label19.Text = "Nro. de Conformidad" & vbNewLine & "Equipos Retirados"
        Label15.Text = "Código de serie"
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' The order matters. Captions and a clean state come first, then AsignarEventos(Me), and
    ''' Configuraciones runs last so the saved window state and colours apply after everything else
    ''' is set up.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        texto()
        limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    Private Sub cmdConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConsultar.Click
        ' A blank or whitespace-only ESN is ignored and nothing is queried.
        If TextBox1.Text.Trim.Length > 0 Then
            Call consultardatos()
        End If
    End Sub
    Private Sub consultardatos()
        ' Single quotes in the ESN are doubled before it goes into Validar_Tabla, so an ESN typed
        ' as AB'1 is passed as AB''1. The result is stored in Tag and read as an equipment code,
        ' and a value greater than zero is treated as a match.
        TextBox1.Tag = funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN", TextBox1.Text.Replace("'", "''") & "'--", CStr(EmpCodigo))
        If TextBox1.Tag > 0 Then
            dr = sentconsultar.drequipos(TextBox1.Tag)
            ' A code with no rows leaves the fields as they were, and nothing is cleared here.
            If dr.HasRows Then
                Call llenardatos()
            End If
            ' Runs after llenardatos has already closed the reader too, and on the no-rows path it
            ' is the only close.
            dr.Close()
        End If
    End Sub
    ''' <summary>
    ''' Reads only the first row and copies each column straight into its control. Each column must
    ''' hold a value that converts to text, because a database null cannot be assigned to a Text
    ''' property. Two TIPOAJUSTE values select a button: ENMAS checks the first button and ENMENOS
    ''' checks the second. Any other value leaves both buttons as they were, because only limpiar
    ''' unchecks them.
    ''' </summary>
    Private Sub llenardatos()
        dr.Read()
        TextBox2.Text = dr("NUMCLIENTE")
        Label13.Text = dr("DESCLIENTE")
        TextBox4.Text = dr("NUMPROVEEDOR")
        Label2.Text = dr("DESPROVEEDOR")
        TextBox5.Text = dr("NUMSUCURSAL")
        Label14.Text = dr("DESSUCURSAL")
        Fecha1.Text = dr("FECHACOMPRA")
        TextBox7.Text = dr("NUMCOMPRA")
        Fecha2.Text = dr("FECHAVENTA")
        TextBox8.Text = dr("NUMVENTA")
        Fecha3.Text = dr("FECHATRANSFERECIA")
        TextBox9.Text = dr("NUMTRANSFERENCIA")
        Fecha4.Text = dr("FECHAAJUSTE")
        TextBox10.Text = dr("NUMAJUSTE")
        Fecha5.Text = dr("FECHACONFORMIDAD")
        TextBox11.Text = dr("NUMSERVICIO")
        Fecha6.Text = dr("FECHACONFORMIDADRETIRADO")
        TextBox12.Text = dr("NROCONFORMIDADRETIRADO")
        If dr("TIPOAJUSTE") = "ENMAS" Then
            FlatRadioButton1.Checked = True
        ElseIf dr("TIPOAJUSTE") = "ENMENOS" Then
            FlatRadioButton2.Checked = True
        End If
        dr.Close()
    End Sub

    ''' <summary>
    ''' Any character missing from StringCadena is swallowed by setting Handled. Enter and * are
    ''' only acted on if they are in StringCadena themselves. Enter (13) runs the lookup and moves
    ''' focus to cmdLimpiar. The asterisk (42) opens the equipment search instead of being typed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Call consultardatos()
                cmdLimpiar.Focus()
            End If
            If KeyAscii = 42 Then
                ' Searches EQUIPOSSTOCK joined to PRODUCTOS, showing product descriptions with the
                ' equipment code as key and the ESN as number. The chosen row comes back through
                ' the shared Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas
                ' values.
                Buscar_Tabla("EQUIPOSSTOCK E INNER JOIN PRODUCTOS P ON E.CODPRODUCTO = P.CODPRODUCTO", "P.DESPRODUCTO", "E.CODEQUIPO", "E.ESN", "Buscar Equipos", "P.CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of 0 means no row was chosen, so the fields are left unchanged. On a
                ' selection, the code goes to both Tag and TextBox6, the ESN to TextBox1, and the
                ' description to Label3.
                If Campo_clave_tablas <> "0" Then
                    TextBox1.Tag = Val(Campo_clave_tablas)
                    TextBox1.Text = Campo_numero_tablas
                    TextBox6.Text = Val(Campo_clave_tablas)
                    Label3.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as TextBox1. Enter moves focus down a fixed chain: TextBox2, TextBox4, TextBox5,
    ''' Fecha1, TextBox7, Fecha2, TextBox8, Fecha3, TextBox9, Fecha4, TextBox10, Fecha5, TextBox11
    ''' and finally cmdMostrar. Each handler below makes one link of that chain.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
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
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' From the branch number, Enter moves on to the first date, which is the purchase date.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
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
                Fecha2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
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
                Fecha3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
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
                Fecha4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The adjustment date passes focus to the adjustment number. The radio buttons are not part of
    ''' the Enter chain.
    ''' </summary>
    Private Sub Fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The adjustment number leads to the conformity date. Fecha6 and TextBox12 are not part of the
    ''' chain.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha5.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The arrow keys follow a separate cycle from Enter. From TextBox1, Up goes to Fecha4 and Down
    ''' goes to TextBox2. Setting Handled keeps the control from also acting on the arrow key.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha4.Focus()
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
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down skips TextBox5 and goes straight to Fecha1. Up and Down are not always reverses of each
    ''' other.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down matches the Down move from TextBox4, so both fields lead to Fecha1.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Both number boxes between two dates send Up to the earlier date and Down to the later one.
    ''' TextBox8 and TextBox9 do the same below.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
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
                Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha4.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Fecha4 is where the cycle turns. Down leaves the adjustment fields for the conformity date,
    ''' Fecha5.
    ''' </summary>
    Private Sub Fecha4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha4.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha5.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' This check builds its condition as ESN = '...' with quotes doubled, unlike consultardatos. A
    ''' result of 0 shows a message and pulls focus back to TextBox1. Pressing Enter in TextBox1
    ''' already runs consultardatos and then moves focus to cmdLimpiar, which raises this handler,
    ''' so the lookup runs again for the same text.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox1.Text.Replace("'", "''") & "'----", "", CStr(EmpCodigo)) = 0 Then
                Mensaje("Número de ESN no existe...", Nothing)
                TextBox1.Focus()
            Else : Call consultardatos()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing the fields does not reset TextBox1.Tag.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        infconsultaesn()
    End Sub
    ''' <summary>
    ''' Opens a separate maximized, non-modal viewer window, so this form stays usable while the
    ''' report is open. The data comes from informe.infConsultaESN, using the equipment code in
    ''' TextBox1.Tag and a fixed option of 1. The group tree panel is hidden. Each click creates a
    ''' new viewer and report in the shared Ver and reporte variables.
    ''' </summary>
    Private Sub infconsultaesn()
        Dim opcion As Integer = 1
        Ver = New VerInformes
        reporte = New Reportes.infConsultaESN
        reporte.SetDataSource(informe.infConsultaESN(TextBox1.Tag, opcion))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Down from the conformity date wraps back to TextBox1, which closes the arrow cycle that
    ''' starts at TextBox1 with Up going to Fecha4.
    ''' </summary>
    Private Sub Fecha5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves on to the service number field, TextBox11.
    ''' </summary>
    Private Sub Fecha5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox11.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down both return to Fecha5, so the arrow cycle never leaves TextBox11 except back to
    ''' the date.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha5.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha5.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter here ends the Enter chain by moving focus to the print button rather than back to
    ''' TextBox1.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha6.TextChanged

    End Sub
End Class
End Namespace
