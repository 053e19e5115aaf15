' Form that runs an inventory-processing step. Grabar checks that the machine IP is "099" and that
' a voucher range exists for it, asks for confirmation, and passes data from
' SentProcesarInventario.RecuperarDatos back into SentProcesarInventario.ProcesarInventario. It
' reports the outcome through the WinPopup1 toast and Label1. Configuraciones reads the window
' state and two gradient colours from ElriVo.xml beside the assembly, and Pais_Closing writes them
' back. The colours live in TopLeftColor and BottomRightColor, which OnPaintBackground paints as a
' diagonal gradient, and AsignarEventos restyles child controls by type and hooks Escape to close
' the form.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Xml
Imports Funcion
Imports System.Reflection
Imports System.ComponentModel

Namespace stock
Partial Public Class ProcesarInventario
    Inherits System.Windows.Forms.Form

    Dim sentFuncion As New Funcion.Funcion
    Dim estado As Integer = 0
    ''' <summary>
    ''' Captured once, when the form is created.
    ''' </summary>
    Dim Cod_Empresa As Int64 = EmpCodigo
    Dim SentProcesarInventario As SentProcesarInventario.ProcesarInventario = New SentProcesarInventario.ProcesarInventario
    Dim ann As New Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet()
    Dim DsMover As New DataSet()
    ''' <summary>
    ''' Colour names are filled only by ColorChanged and are written to ElriVo.xml by Pais_Closing.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' Filled by Grabar and passed whole to ProcesarInventario.
    ''' </summary>
    Private dtRecuperarDatos As DataTable

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Walks only the direct children of elControl, not nested ones. It hooks Salir to every
    ''' child's KeyPress and sets font and fore colour by exact runtime type name, so a subclass
    ''' keeps its own look unless its name is listed. Sizes are the shared TAMANO values plus a
    ''' quarter point; for example, a TAMANO1 of 8 gives 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim la_funcion As New Funcion.Funcion
        Dim la_fuente1 As Single = TAMANO1 + 0.25
        Dim la_fuente2 As Single = TAMANO2 + 0.25
        Dim la_fuente3 As Single = TAMANO3 + 0.25
        Dim la_fuente4 As Single = TAMANO4 + 0.25

        Dim ctl As Control
        For Each ctl In elControl.Controls
            AddHandler ctl.KeyPress, AddressOf Salir
            If ctl.GetType().Name = "TextBox" Or ctl.GetType().Name = "RadioButton" Or ctl.GetType().Name = ("TxtConta") Or ctl.GetType().Name = ("ComboBox") Then
                ctl.Font = New Font("Microsoft Sans Serif", la_fuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The three channel helpers split one CONCOLOR setting into red, green and blue,
                ' and CByte throws if any channel falls outside 0 to 255.
                ctl.ForeColor = Color.FromArgb(CByte(la_funcion.ColorRed(CONCOLOR1)), CByte(la_funcion.ColorGreen(CONCOLOR1)), CByte(la_funcion.ColorBlue(CONCOLOR1)))
            End If
            If ctl.GetType().Name = "Label" Or ctl.GetType().Name = "GroupBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", la_fuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(CByte(la_funcion.ColorRed(CONCOLOR2)), CByte(la_funcion.ColorGreen(CONCOLOR2)), CByte(la_funcion.ColorBlue(CONCOLOR2)))
            End If
            If ctl.GetType().Name = "CheckBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", la_fuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(CByte(la_funcion.ColorRed(CONCOLOR4)), CByte(la_funcion.ColorGreen(CONCOLOR4)), CByte(la_funcion.ColorBlue(CONCOLOR4)))
            End If
            If ctl.GetType().Name = "Button" Then
                ctl.Font = New Font("Microsoft Sans Serif", la_fuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(CByte(la_funcion.ColorRed(CONCOLOR3)), CByte(la_funcion.ColorGreen(CONCOLOR3)), CByte(la_funcion.ColorBlue(CONCOLOR3)))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Character code 27 is Escape, so Escape in any hooked child closes the form; other keys pass
    ''' through untouched.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyCode As Short = Asc(e.KeyChar)
        If KeyCode = 27 Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Closed follows Closing, so by this point Pais_Closing has already written the settings file.
    ''' </summary>
    Private Sub Pais_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        Dispose(True)

    End Sub

    ''' <summary>
    ''' Sets the title, the message and the auto-show, auto-hide and WinPopupGosth options on
    ''' WinPopup1; every result shown to the user by Grabar goes through here.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)

        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True

    End Sub

    Public Sub texto()

        cmdGrabar.Text = "&PROCESAR INVENTARIO"

    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click

        Call Grabar()
    End Sub

    Public Sub Modificar()

    End Sub

    Public Sub Grabar()
        ' Fixed codes are passed to ProcesarInventario, and the SQL check below hard-codes the
        ' same comprobante value of 20.
        Dim CodigoComprobante As Integer = 20
        Dim CodigoProveedor As Integer = 16
        Dim CodigoSubdiario As Integer = 0
        Dim nroSeccion As Integer = 1
        Dim codigoConcepto As Integer = 1
        dtRecuperarDatos = New DataTable
        ' The data is fetched before the IP and range checks, so it is read even when those checks
        ' stop the process.
        dtRecuperarDatos = SentProcesarInventario.RecuperarDatos()

        ' IpMaquina must be exactly the string "099"; any other value stops here with a message.
        If Not IpMaquina = "099" Then
            Call Mensaje("Debe crear IP Maquina 099 y configurar su rango para inventario")
        Else

            ' COUNT(*) comes back as an object and is converted with CDbl. A count of zero for
            ' comprobante 20, IP 099 and the current company means no range is set up.
            If CDbl(sentFuncion.ExecuteScalar("SELECT COUNT(*) FROM DETPC WHERE CODCOMPROBANTE = 20 AND IP= '099' AND CODEMPRESA = " & EmpCodigo & "")) = 0 Then
                Call Mensaje("Configura el rango de comprobante para la IP MAQUINA 099")
            Else

                Dim frm As New stock.frmMensaje
                ' resultado keeps its default of 0 when the answer is not Yes, so declining falls
                ' through to the failure message below.
                Dim resultado As Integer
                frm.lblMensaje.Text = "Desea Procesar el Inventario?"
                frm.ShowDialog()
                If frm.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                    Label1.Text = "Procesando Inventario.."
                    ' CInt narrows the session codes and throws if any of them exceeds the Integer
                    ' range.
                    resultado = SentProcesarInventario.ProcesarInventario(CInt(SucCodigo), CInt(UsuCodigo), CInt(EmpCodigo), CodigoComprobante, CodigoSubdiario, nroSeccion, dtRecuperarDatos, codigoConcepto)
                End If

                ' The dialog is disposed whatever the answer, before the result is reported.
                frm.Dispose()
                ' Any value above zero counts as success; zero or below shows the failure message.
                If resultado > 0 Then
                    Call Mensaje("Inventario Generado Correctamente!!")
                    Label1.Text = "Inventario Procesado!!"
                Else
                    Call Mensaje("El inventario no se ha guardado")
                    Label1.Text = "Falló!!"
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Refresh repaints the gradient with the new colour, and the colour names are kept so
    ''' Pais_Closing can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        color1 = TopLeftColor.Color.Name.ToString()
        color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient in place of the plain background. If
    ''' the brush or fill throws, for example when a minimised form has a zero-size client
    ''' rectangle, that paint is skipped. The brush is disposed in every case.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim elBrush As Brush = Nothing
        Try
            elBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(elBrush, Me.ClientRectangle)
        Catch
        Finally
            If elBrush IsNot Nothing Then
                elBrush.Dispose()
            End If
        End Try
    End Sub

    Private Sub Si_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyCode As Short = Asc(e.KeyChar)
        ' Code 13 is Enter, which moves focus to the process button; the same logic repeats in
        ' No_KeyPress and GroupBox1_KeyPress.
        If KeyCode = 13 Then
            cmdGrabar.Focus()
        End If
        ' A NUL character is marked handled, so the control never receives it.
        If KeyCode = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub No_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyCode As Short = Asc(e.KeyChar)
        If KeyCode = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyCode = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from beside the executing assembly. A missing file, or an add node without
    ''' a key or value attribute, throws. "Pais" = "1" maximises the window, and any other value
    ''' gives a normal window.
    ''' </summary>
    Public Sub Configuraciones()

        Dim RUTAAPP As Assembly = Assembly.GetExecutingAssembly
        Dim ProgramLocation As String = RUTAAPP.Location
        Dim RUTA As String = ProgramLocation
        RUTA = System.IO.Path.GetDirectoryName(ProgramLocation)
        Dim IniFile As New FileInfo(RUTA & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(IniFile.FullName)

        Dim nodo As XmlNode
        ' Only the add children of configuration/Usuario are read, and keys other than Pais,
        ' PaisColor1 and PaisColor2 are ignored. If either element is missing, Item returns
        ' Nothing and the loop throws.
        For Each nodo In xmlDoc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = "Pais" Then

                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If

                If nodo.Attributes.GetNamedItem("key").Value = "PaisColor1" Then
                    ' FromName maps a known colour name, such as Red, to its colour.
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "PaisColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones on the same file. It writes 1 for a maximised window and 0
    ''' otherwise, and stores color1 and color2 under the colour keys. Those fields hold only what
    ''' ColorChanged last captured.
    ''' </summary>
    Private Sub Pais_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim RUTAAPP As Assembly = Assembly.GetExecutingAssembly
        Dim ProgramLocation As String = RUTAAPP.Location
        Dim RUTA As String = ProgramLocation
        RUTA = System.IO.Path.GetDirectoryName(ProgramLocation)
        Dim IniFile As New FileInfo(RUTA & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(IniFile.FullName)

        Dim nodo As XmlNode
        For Each nodo In xmlDoc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = "Pais" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If

                If nodo.Attributes.GetNamedItem("key").Value = "PaisColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = color1
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "PaisColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = color2
                End If

            End If
        Next

        ' Overwrites the file in place, and every other node keeps its loaded contents.
        xmlDoc.Save(IniFile.FullName)

    End Sub

    ''' <summary>
    ''' Repaints on every resize because the gradient is stretched across the whole client
    ''' rectangle.
    ''' </summary>
    Private Sub Pais_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    Private Sub GroupBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyCode As Short = Asc(e.KeyChar)
        If KeyCode = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyCode = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
