' Edits the credit-sale interest percentage for the company in EmpCodigo through SentVentasConfig,
' on a form painted with a diagonal two-colour gradient. On load the form resets its fields, loads
' its window state and gradient colours from ElriVo.xml beside the assembly, then reads the first
' configuration code and its row to fill the text box. Accepting checks the entry and sends it
' back through ActualizarPorcInteres with that code, which is kept in Me.Tag. Closing writes the
' window state and colours back into the same XML entries.
Imports Funcion
Imports WinPopup
Imports SentVentasConfig
Imports System.Windows.Forms
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports System.Drawing.Drawing2D

Namespace Stock
Partial Public Class PorcInteresCuota
    Dim VentasConfig As New SentVentasConfig.SentVentasConfig
    Dim sentFuncion As New Funcion.Funcion
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Runs whenever either colour control changes, so the gradient is repainted with the new
    ''' colour at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Redraw the form
        Me.Refresh()
        ' These names follow the colours picked; _Closing reads the colours from the controls.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' The brush spans ClientRectangle, so the gradient has to be redrawn when the size changes,
    ''' which _Resize forces with Refresh. ForwardDiagonal places TopLeftColor at the top-left
    ''' corner and BottomRightColor at the bottom-right. Any painting exception is swallowed, and
    ''' Finally disposes the brush whether or not the fill succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' Draw a linear gradient across the entire form
        Dim brush As Brush
        Try
            brush = New LinearGradientBrush(Me.ClientRectangle, _
                                            TopLeftColor.Color, _
                                            BottomRightColor.Color, _
                                            LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' Clean up
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Redraw the form
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly; Load throws if the file is missing. Under
    ''' configuration/Usuario, the key equal to the form name holds the window state ("1" maximised,
    ''' anything else normal), and the form name plus Color1 or Color2 holds a gradient colour name.
    ''' </summary>
    Private Sub Configuraciones()

        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly

        Dim Ubicacion As String = asm.Location
        Dim UbicacionArchivo1 As String = Ubicacion
        UbicacionArchivo1 = Path.GetDirectoryName(Ubicacion)
        Dim File As New FileInfo(UbicacionArchivo1 & "\" & "ElriVo.xml")

        Dim ObjXML As New XmlDocument
        ObjXML.Load(File.FullName)
        Dim Nodo As XmlNode
        For Each Nodo In ObjXML.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                ' Keys are compared exactly with Me.Name, so each form reads only its own entries
                ' and renaming the form leaves its saved entries unmatched.
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones. Only add entries that already exist under configuration/Usuario are
    ''' updated and none are created, so a missing key leaves that setting unsaved. The window state
    ''' is stored as "1" for maximised and "0" otherwise. Colours are stored by Color.Name, which
    ''' Configuraciones turns back into a colour with Color.FromName.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly

        Dim Ubicacion As String = asm.Location
        Dim UbicacionArchivo1 As String = Ubicacion
        UbicacionArchivo1 = Path.GetDirectoryName(Ubicacion)
        Dim File As New FileInfo(UbicacionArchivo1 & "\" & "ElriVo.xml")

        Dim ObjXML As New XmlDocument
        ObjXML.Load(File.FullName)
        Dim Nodo As XmlNode
        For Each Nodo In ObjXML.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
        ' The whole document is saved back to the same path, so entries belonging to other forms
        ' are written out as they were loaded.
        ObjXML.Save(File.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form when the pressed key's character code is 27, which is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Order matters here. Nuevo creates the DataTables that VerificarDatos clears before replacing
    ''' them. Configuraciones then sets the colours and window state on controls that already exist.
    ''' </summary>
    Private Sub PorcInteresCuota_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Nuevo()
        AsignarEventos(Me)
        Configuraciones()
        VerificarDatos()

    End Sub

    ''' <summary>
    ''' The entry is checked before saving. Text that is not numeric, or whose Val is zero or less,
    ''' shows a message and returns focus to the box. For example, "0" fails the second check and
    ''' "1.5" passes both.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click

        Dim Rtdo As Boolean
        Dim Mensaje As String

        ' Ventas Credito

        If Not IsNumeric(txtPorcInteres.Text) Then
            Mensaje = "Ingrese el porcentaje de interés"
            Call Principal.Mensaje(Mensaje, Nothing)
            txtPorcInteres.Focus()
        ElseIf Val(txtPorcInteres.Text) <= 0 Then
            Mensaje = "el porcentaje de interés debe ser mayor a cero"
            Call Principal.Mensaje(Mensaje, Nothing)
            txtPorcInteres.Focus()
        Else
            ' Me.Tag holds the CODCONFIG chosen by VerificarDatos. The text is sent as typed,
            ' together with the company, branch and user codes and the configuration row that was
            ' loaded.
            Rtdo = VentasConfig.ActualizarPorcInteres(Me.Tag, txtPorcInteres.Text, EmpCodigo, SucCodigo, _
                                                      UsuCodigo, dtDescripcion)
            If Rtdo Then
                Mensaje = "Porcentaje de interés actualizado"
                Call Principal.Mensaje(Mensaje, Nothing)
            Else
                Mensaje = "Porcentaje de interés no actualizado"
                Call Principal.Mensaje(Mensaje, Nothing)
            End If
        End If

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs once at load. It sets the box to two decimals and resets it to "0".
    ''' </summary>
    Private Sub Nuevo()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        txtPorcInteres.TxtMonedaDecimales = 2
        Limpiar()
    End Sub

    Private Sub Limpiar()
        txtPorcInteres.Text = "0"
    End Sub

    ''' <summary>
    ''' Takes the first configuration code for the company, keeps it in Me.Tag and shows that
    ''' configuration's PORCINTERESCRED. When there are no configuration rows the accept button is
    ''' disabled, so no update can be sent without a CODCONFIG.
    ''' </summary>
    Private Sub VerificarDatos()

        dtCodigo.Rows.Clear()
        dtCodigo = VentasConfig.DsRecorrerCodigo(EmpCodigo)
        If dtCodigo.Rows.Count > 0 Then
            Me.Tag = dtCodigo.Rows(0).Item("CODCONFIG")
            dtDescripcion.Rows.Clear()
            dtDescripcion = VentasConfig.DsRecorrerDescripcion(Val(Me.Tag), EmpCodigo)
            txtPorcInteres.TextoSQL(dtDescripcion.Rows(0).Item("PORCINTERESCRED"))
        Else
            Dim Mensaje As String = "No se han definido datos de configuración"
            Call Principal.Mensaje(Mensaje, Nothing)
            cmdAceptar.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Enter moves focus to the accept button instead of saving directly.
    ''' </summary>
    Private Sub txtPorcInteres_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPorcInteres.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            cmdAceptar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Every activation, including a return from another window, puts the cursor back in the
    ''' percentage box.
    ''' </summary>
    Private Sub PorcInteresCuota_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        txtPorcInteres.Focus()
    End Sub

End Class
End Namespace
