' Lets the user choose a client for a sale, either by typing a client number, by searching with
' the asterisk key or by creating one with the plus key. On load it reads two gradient colors from
' ElriVo.xml beside the executable, styles the name label and clears the fields. TextBox2 holds
' the client number and its Tag the client key, while Label19 shows the client name. Leaving
' TextBox2 runs a database lookup that fills the name, and accepting closes the form with OK only
' when a number has been entered.
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports System.IO
Imports System.Xml


Namespace Stock
Partial Public Class FacturaCliente

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Hold the names of the two gradient colors, refreshed by ColorChanged whenever either picker
    ''' changes.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' Passed on to Mensaje and to the ClienteRapido dialog; nothing in this class assigns it.
    ''' </summary>
    Public win As WinPopup.WinPopup

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        ' Refresh repaints the form so OnPaintBackground draws the gradient with the new colors.
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from the top-left color to the
    ''' bottom-right color. Any failure is swallowed, leaving the background unpainted, and the
    ''' brush is disposed in every case.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush

        Try
            brush = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, Me.ClientRectangle)

        Catch
            'just incase the gradient fails
        Finally
            If Not brush Is Nothing Then brush.Dispose()
        End Try

    End Sub
    Public Sub Configuraciones()
        Dim var As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim asd As String = var.Location
        Dim tmp As String = asd
        tmp = Path.GetDirectoryName(asd)
        Dim fi As FileInfo = New FileInfo(tmp & "\ElriVo.xml")
        Dim xmldoc As XmlDocument = New XmlDocument
        xmldoc.Load(fi.FullName)
        Dim node As XmlNode
        ' Reads every add element under configuration/Usuario in ElriVo.xml beside the
        ' executable. A missing file, section or key attribute throws out of the Load handler.
        For Each node In xmldoc.Item("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    ' Each matching element overwrites the color, so if a key appears twice the
                    ' later element wins.
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString())
                End If

                If node.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString())

                End If

            End If
        Next

    End Sub
    ''' <summary>
    ''' Focus set here is overridden at load, because Nuevo moves focus on to TextBox2 right after.
    ''' </summary>
    Private Sub limpiar()

        Me.TextBox2.Text = ""

        Me.Label19.Text = ""


        cmdaceptar.Focus()
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress by texto; the Escape character has code 27, the same value
    ''' as Keys.Escape, so pressing it closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub texto()
        Label19.Font = New Font("Microsoft Sans Serif", 40, FontStyle.Bold)
        Label19.ForeColor = Color.IndianRed
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Colors are applied before the label is styled and the fields are cleared.
    ''' </summary>
    Private Sub FacturaCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Configuraciones()
        texto()
        Call Nuevo()
    End Sub
    Private Sub Nuevo()
        Call limpiar()
        Me.TextBox2.Focus()
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' InStr returns 0 when the typed character is not in the allowed set, so the key is zeroed
        ' and swallowed below.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else

            If KeyAscii = 13 Then
                Me.cmdaceptar.Focus()

            End If


            'Si se presiona tecla (+) menor datos de clientes
            If (KeyAscii = 43) And (Me.TextBox2.ReadOnly = False) Then
                ' Plus (43) opens the quick client dialog pre-filled with the typed text; on OK
                ' the new number and name come back, for example TextBox3 "PEREZ" and TextBox2
                ' "JUAN" give "PEREZ JUAN", and on cancel the key is reset to 0 and the fields are
                ' cleared.
                Call Principal.Mensaje("Ingrese datos del Nuevo Cliente")
                Dim Ventas As New Ventas
                Dim ClienteRapido As New ClienteRapido
                ClienteRapido.codSucursal = SucCodigo
                ClienteRapido.codCobrador = funcion.Validar_Tabla("CODCOBRADOR", "CAJA", "NUMCAJA", NumCaja, EmpCodigo)
                ClienteRapido.TextBox1.Text = Me.TextBox2.Text
                ClienteRapido.win = win
                If ClienteRapido.ShowDialog() = DialogResult.OK Then
                    Me.TextBox2.Text = ClienteRapido.TextBox1.Text
                    Me.Label19.Text = ClienteRapido.TextBox3.Text & " " & ClienteRapido.TextBox2.Text
                Else
                    Me.TextBox2.Tag = 0
                    Me.TextBox2.Text = ""
                    Me.Label19.Text = ""
                End If
                ClienteRapido.Dispose()
                Ventas.Dispose()
                Me.Enabled = True
                Me.TextBox2.Focus()
                ' Focus never left TextBox2, so the lookup is run directly to refresh the name for
                ' the returned number.
                Call TextBox2_Validated(sender, e)
                KeyAscii = 0

            End If

            'Si se presiona tecla (*) para buscar datos de clientes
            If (KeyAscii = 42) And (TextBox2.ReadOnly = False) Then
                ' Results come back through Campo_clave_tablas, Campo_numero_tablas and
                ' Campo_descripcion_tablas; a key of "0" is treated as no selection and leaves the
                ' fields unchanged.
                Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", _
                "Buscar Clientes", , , , "RUC", "Ruc", "NUMCEDULA", "Cédula")
                If Campo_clave_tablas <> "0" Then
                    Me.TextBox2.Tag = Val(Campo_clave_tablas)
                    Me.TextBox2.Text = Campo_numero_tablas
                    Me.Label19.Text = Campo_descripcion_tablas

                End If
                ' Keeps the asterisk from being typed into the box whether or not a client was
                ' chosen.
                e.Handled = True
            End If

        End If
        ' Swallows filtered characters and the plus key so neither reaches the text box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Looks up the typed number in CLIENTES for the current company, fills the name label and
    ''' passes any resulting message to Mensaje.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdaceptar, Me.TextBox2, Me.Label19, "CODCLIENTE", _
        "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo), win)

    End Sub
    Private Sub Aceptar()
        ' Whitespace-only input counts as empty, so the form stays open with focus back on the
        ' client box.
        If Me.TextBox2.Text.Trim = "" Then
            Call Mensaje("Debe ingresar un cliente antes de Aceptar ", win)
            Me.TextBox2.Focus()
            Exit Sub
        End If

        Dim Ventas As New Ventas
        Ventas.TextBox2.Tag = Me.TextBox2.Tag
        Ventas.TextBox2.Text = Me.TextBox2.Text
        Ventas.Label19.Text = Me.Label19.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()


    End Sub
    ''' <summary>
    ''' Closes with Cancel, leaving whatever the fields held untouched.
    ''' </summary>
    Private Sub Cancelar()

        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub cmdaceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdaceptar.Click
        Call Aceptar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

End Class
End Namespace
