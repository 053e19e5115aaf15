' Closes the general stock inventory for one branch as of a given date, and reports the result
' code returned by the Inventario object's CierreInventarioGeneral call. On load the form restores
' its window state and gradient colors from OndaNet.xml in the executable's folder, then fills in
' the current branch and today's date. On closing it writes the window state and the last chosen
' colors back to that file. Key handlers move focus from the branch box to the date and then to
' the close button, '*' opens a branch lookup, and Escape reaching the form's KeyPress closes it.
Imports System.IO
Imports System.Xml


Namespace Stock
Partial Public Class CierreInventarioGeneral
    ''' <summary>
    ''' Used only by Cerrar to run the close operation.
    ''' </summary>
    Dim sentInventario As New QuaneRio.Inventario
    ''' <summary>
    ''' Color1 and Color2 hold Color.Name strings and are set only in ColorChanged; _Closing writes
    ''' whatever they hold into the configuration file.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

#Region "Inicio"
    Public Sub New()
        InitializeComponent()
        ' Runs before Load, so fields start blank and the backup warning is shown; Load then
        ' refills branch and date.
        Limpiar()
    End Sub
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaint so OnPaintBackground redraws with the newly picked colors.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor;
    ''' drawing errors are swallowed and the brush is released in Finally.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush = Nothing
        Try
            Try
                br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(br, Me.ClientRectangle)
            Catch
            End Try
        Finally
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' For each add element under configuration/Usuario, a key equal to the form's Name sets the
    ''' window state ("1" maximized, anything else normal). Keys Name &amp; "Color1" and Name &amp;
    ''' "Color2" set the gradient ends through Color.FromName; for a form named X, key "XColor1"
    ''' with value "Blue" makes TopLeftColor blue.
    ''' </summary>
    Private Sub Configuraciones()
        Dim miEnsamblado As Reflection.Assembly
        Dim rutcompleta$
        Dim rutadelprograma$
        miEnsamblado = Reflection.Assembly.GetExecutingAssembly
        rutcompleta = miEnsamblado.Location
        rutadelprograma = rutcompleta
        rutadelprograma = Path.GetDirectoryName(rutcompleta)
        Dim archXML As New FileInfo(rutadelprograma & "\OndaNet.xml")
        Dim xdocXML As New XmlDocument
        xdocXML.Load(archXML.FullName)
        Dim Hijo As XmlNode
        ' If either element is missing, Item returns Nothing and the loop throws.
        For Each Hijo In xdocXML.Item("configuration").Item("Usuario")
            If Hijo.Name = "add" Then
                If Hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Hijo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(Hijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(Hijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next Hijo
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones on the same file and keys, storing "1" or "0" for maximized and the
    ''' saved color names. Only add entries that already exist are updated, and the document is
    ''' saved once after the loop.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim miEnsamblado As Reflection.Assembly
        Dim rutcompleta$
        Dim rutadelprograma$
        miEnsamblado = Reflection.Assembly.GetExecutingAssembly
        rutcompleta = miEnsamblado.Location
        rutadelprograma = rutcompleta
        rutadelprograma = Path.GetDirectoryName(rutcompleta)
        Dim archXML As New FileInfo(rutadelprograma & "\OndaNet.xml")
        Dim xdocXML As New XmlDocument
        xdocXML.Load(archXML.FullName)
        Dim Hijo As XmlNode

        For Each Hijo In xdocXML.Item("configuration").Item("Usuario")
            If Hijo.Name = "add" Then
                If Hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Hijo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Hijo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Hijo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Hijo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next Hijo
        xdocXML.Save(archXML.FullName)

    End Sub
#End Region

#Region "Inicializacion de componentes"
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Short
        ' Character code 27 is Escape.
        Key = Asc(e.KeyChar)
        If Key = 27 Then
            Me.Close()
        End If
    End Sub
    Private Sub Limpiar()
        TextBox2.Text = ""
        Fecha1.ResetText()
        Label5.Text = ""
        Label1.Text = "Realice backup de los datos antes de correr este proceso. Solo realice este proceso una vez que se hayan grabado y verificado todos los datos referentes al inventario."
    End Sub
    ''' <summary>
    ''' TextBox2.Tag keeps the branch code (SucCodigo) that Cerrar sends. The text shows the branch
    ''' number and Label5 its description, both looked up by code within EmpCodigo.
    ''' </summary>
    Private Sub CierreInventario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Configuraciones()
        TextBox2.Tag = SucCodigo
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label5.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
#End Region

#Region "textbox2"
    ''' <summary>
    ''' Characters absent from StringCadena become Key 0 and are discarded, so Enter and '*' act
    ''' only when StringCadena contains them. Enter (13) moves on to the date; '*' (42) opens the
    ''' SUCURSAL search and is itself swallowed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Key As Short
        Key = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Key)) = 0 Then
            Key = 0
        Else
            If Key = 13 Then
                Fecha1.Focus()
            End If
            If Key = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A returned key of "0" means no branch was chosen, so the current values are
                ' kept.
                If Campo_clave_tablas <> "0" Then
                    TextBox2.Tag = Val(Campo_clave_tablas)
                    TextBox2.Text = Campo_numero_tablas
                    Label5.Text = Campo_descripcion_tablas
                End If

                e.Handled = True
            End If
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the close button; Key is 0 only for a null character.
    ''' </summary>
    Private Sub _KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Key As Short
        Key = Asc(e.KeyChar)
        If Key = 13 Then
            cmdCierre.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down both jump to the date, since the form has only these two input fields.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up and Down both return to the branch box.
    ''' </summary>
    Private Sub _KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Checks the typed branch number against SUCURSAL for the company and shows whatever
        ' message the check returns.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdCierre, TextBox2, Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub _Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Shows the date control's own validation message.
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
#End Region

#Region "CmdPagar"

    Private Sub cmdGenerar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdCierre.ForeColor = System.Drawing.Color.Black
    End Sub
    Private Sub cmdCancelar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdCierre.ForeColor = System.Drawing.Color.LightSeaGreen
    End Sub
    Private Sub cmdSalir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdSalir.ForeColor = System.Drawing.Color.Black
    End Sub
    Private Sub cmdSalir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdSalir.ForeColor = System.Drawing.Color.LightSeaGreen
    End Sub
    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
    Private Sub cmdCierre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCierre.Click
        ' Asks for confirmation before running the irreversible close.
        If MsgBox("¿Desea Cerrar el Inventario?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Cierre de Inventario General") = MsgBoxResult.Yes Then
            Cerrar()
        End If
    End Sub

    ''' <summary>
    ''' Requires a branch and a date, then maps the checkbox to 0 or 1 (ticked gives 1) and passes
    ''' user, company, branch code from Tag, date string, a fixed 1 and that flag. Result -1 means
    ''' the close failed and 2 means no general inventory records were available; any other value is
    ''' reported as success. CInt(TextBox2.Tag) expects Tag to hold a numeric code.
    ''' </summary>
    Public Sub Cerrar()
        Dim rta As Long
        Dim InventarioGeneral As Integer
        If TextBox2.Text = "" Then
            Mensaje("Ingrese la Sucursal", Nothing)
            TextBox2.Focus()
            Exit Sub
        End If
        If Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha", Nothing)
            Fecha1.Focus()
            Exit Sub
        End If
        If Me.FlatCheckBox1.Checked = False Then
            InventarioGeneral = 0
        Else
            InventarioGeneral = 1
        End If
        rta = sentInventario.CierreInventarioGeneral(UsuCodigo, EmpCodigo, CInt(TextBox2.Tag), Fecha1.FechaCadena, 1, InventarioGeneral)
        If rta = -1 Then
            Mensaje("El inventario General no se ha cerrado, vuelva a intentarlo", Nothing)
            ' Skips only the success message.
            GoTo Saltar
        End If
        If rta = 2 Then
            Mensaje("No existen registros de Inventario General disponibles para el cierre", Nothing)
            GoTo Saltar
        End If
        Mensaje("Inventario General cerrado correctamente", Nothing)
Saltar:
    End Sub
#End Region

End Class
End Namespace
