' Closes the inventory of the current branch, either general or partial, as of a date typed in
' TextBox4. On load the form fills the branch and today's date, selects general mode and works out
' the decimal count. The radio buttons store the mode in the hidden TextBox13 as 1 (general) or 0
' (partial). The close button asks for confirmation through frmMensaje, then Cerrar checks the
' date and calls the matching objInventario method, turning its numeric result into a popup
' message.
Imports System
Imports System.Drawing.Drawing2D
Imports System.Timers
Imports Microsoft.VisualBasic
Imports system.Runtime.Remoting
Imports System.Data.SqlClient
Imports LaMarvin.Windows.Forms
Imports vb = Microsoft.VisualBasic
Imports Funcion
Imports SentInventario

Namespace stock
Partial Public Class CierreInventario
    Inherits System.Windows.Forms.Form

    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Performs the actual general or partial close in Cerrar; it is created once with the form and
    ''' reused for every close.
    ''' </summary>
    Dim objInventario As New SentInventario.Inventario

    Dim campo_clave_tablas As String
    Private DesdeDiario As Long
    Private HastaDiario As Long
    Dim Color1 As String
    Dim Color2 As String

    Dim decimales As Integer
    ''' <summary>
    ''' Decimal places passed to both close calls; set by DecimalCosto during Load, so it is zero
    ''' until Load has run.
    ''' </summary>
    Dim candecimales As Integer

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Every status message of the form goes through WinPopup1; the title, speed and hide settings
    ''' are set again on each call, together with the text.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_a_desplegar
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupGosth = True
        WinPopup1.WinPopupAutoHide = True
    End Sub

    ''' <summary>
    ''' Refresh repaints the gradient background with the newly picked colours; Color1 and Color2
    ''' keep only the colour names.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the plain background. The empty Catch swallows brush errors, such as those from a
    ''' zero-size client area when the form is minimized. If the constructor throws, pincel stays
    ''' Nothing, hence the check before Dispose.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim pincel As Brush

        Try

            pincel = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(pincel, ClientRectangle)

        Catch
        Finally
            If Not pincel Is Nothing Then pincel.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Visits only the direct children of elControl, not nested containers. Each child gets Salir
    ''' on KeyPress, then a font and colour chosen by its exact class name, so a subclass with
    ''' another name keeps its defaults. Sizes are the TAMANO values plus 0.25 points, so a TAMANO1
    ''' of 8 gives 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim sFuncion As New Funcion.Funcion
        Dim TAM1 As Single = TAMANO1 + 0.25
        Dim TAM2 As Single = TAMANO2 + 0.25
        Dim TAM3 As Single = TAMANO3 + 0.25
        Dim TAM4 As Single = TAMANO4 + 0.25

        Dim Control As System.Windows.Forms.Control
        For Each Control In elControl.Controls
            AddHandler Control.KeyPress, _
            AddressOf Me.Salir
            'si el control es Ciertos
            If Control.GetType.Name = "TextBox" Or Control.GetType.Name = "RadioButton" Or Control.GetType.Name = "TxtConta" _
                 Or Control.GetType.Name = "ComboBox" Or Control.GetType.Name = "TxtMoneda" Then
                Control.Font = New Font("Microsoft Sans Serif", TAM1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = Color.FromArgb(sFuncion.ColorRed(CONCOLOR1), sFuncion.ColorGreen(CONCOLOR1), sFuncion.ColorBlue(CONCOLOR1))
            End If
            If Control.GetType.Name = "Label" Or Control.GetType.Name = "GroupBox" Then
                Control.Font = New Font("Microsoft Sans Serif", TAM2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = Color.FromArgb(sFuncion.ColorRed(CONCOLOR2), sFuncion.ColorGreen(CONCOLOR2), sFuncion.ColorBlue(CONCOLOR2))
            End If
            If Control.GetType.Name = "CheckBox" Then
                Control.Font = New Font("Microsoft Sans Serif", TAM1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = Color.FromArgb(sFuncion.ColorRed(CONCOLOR4), sFuncion.ColorGreen(CONCOLOR4), sFuncion.ColorBlue(CONCOLOR4))
            End If
            If Control.GetType.Name = "Button" Then
                Control.Font = New Font("Microsoft Sans Serif", TAM3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = Color.FromArgb(sFuncion.ColorRed(CONCOLOR3), sFuncion.ColorGreen(CONCOLOR3), sFuncion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character code 27 is Esc, which closes the form from any control wired to this handler.
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 27 Then 'si el usuario presiono esc 
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds a day/month/year string with two-digit day and month and a four-digit year, read from
    ''' the clock on each call.
    ''' </summary>
    Private Function funFecha() As String
        Dim sFecha As String
        sFecha = Format(Now, "dd")
        sFecha = sFecha & "/" & Format(Now, "MM")
        sFecha = sFecha & "/" & Format(Now, "yyyy")
        Return sFecha
    End Function

    ''' <summary>
    ''' Resets the date and branch fields and keeps the mode flag TextBox13 hidden. The labels carry
    ''' the backup and verification warnings shown before closing.
    ''' </summary>
    Private Sub Limpiar()
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox13.Visible = False
        Label1.Text = "REALICE BACKUP DE LOS DATOS ANTES DE CORRER ESTE PROCESO"
        Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE SE HAYAN GRABADO Y" & ControlChars.CrLf
        Label2.Text = Label2.Text & " VERIFICADO TODOS LOS DATOS REFERENTES AL INVENTARIO "
    End Sub

    ''' <summary>
    ''' Limpiar must run first, because it blanks TextBox2 and TextBox4 before they are filled here.
    ''' TextBox2 shows the branch number found through Validar_Tabla, while its Tag keeps the branch
    ''' code. Setting TextBox13 to 1 starts the form in general mode.
    ''' </summary>
    Private Sub CierreInventario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        TextBox2.Text = sentFuncion.Validar_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, "") 'Sucursal
        TextBox2.Tag = SucCodigo
        Label5.Text = SucDescripcion
        TextBox4.Text = funFecha()
        TextBox13.Text = 1
        DecimalCosto()
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Whitelist of accepted characters; anything outside it sets tecla to 0 and is swallowed
        ' at the end.
        Dim validchar As Object = ",.-;:_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>" & _
        "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@0123456789" & vbBack & vbCr & " " & "*"
        If InStr(validchar, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            ' Enter moves focus to the close button, and '*' (42) loads today's date. Handled
            ' stops the '*' itself from being typed into the box.
            If tecla = 13 Then '  the ENTER key is pressed
                cmdCierre.Focus()
            End If
            If tecla = 42 Then
                TextBox4.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha del Asiento")
                e.Handled = True
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        ' Arrow keys move between the date, the branch field and the close button.
        If e.KeyCode = Keys.Down Then cmdCierre.Focus()
        If e.KeyCode = Keys.Up Then TextBox2.Focus()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' An empty box passes this check, so Cerrar repeats the IsDate test to block closing with
        ' no date.
        If TextBox4.Text.Trim <> "" Then
            If Not IsDate(TextBox4.Text) Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox4.Focus()
            End If
        End If
    End Sub

    Private Sub cmdGenerar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdCierre.ForeColor = Color.Black
    End Sub
    Private Sub cmdCancelar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdCierre.ForeColor = Color.LightSeaGreen
    End Sub
    Private Sub cmdSalir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdSalir.ForeColor = Color.Black
    End Sub

    Private Sub cmdSalir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdSalir.ForeColor = Color.LightSeaGreen
    End Sub
    ''' <summary>
    ''' Same confirm-then-close flow as cmdCierre_Click; Cerrar runs only when the dialog returns
    ''' Yes.
    ''' </summary>
    Private Sub cmdGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frmMen As New frmMensaje
        frmMen.lblMensaje.Text = "Desea Cerrar el Inventario?"
        frmMen.ShowDialog()
        If frmMen.DialogResult = DialogResult.Yes Then
            Cerrar()
        End If
        frmMen.Dispose()
    End Sub

    Sub Cerrar()

        ' Catches an empty or invalid date, which TextBox4_Validated lets through when the box is
        ' blank.
        If Not IsDate(TextBox4.Text) Then
            Mensaje("No ha ingresado una fecha correcta")
            TextBox4.Focus()
            Exit Sub
        End If

        ' Compares the flag text with 1 by numeric conversion: "1" takes the general close, any
        ' other value takes the partial one.
        If TextBox13.Text = 1 Then
            Dim Res As Long
            Res = objInventario.CierreInventarioGeneral(UsuCodigo, EmpCodigo, SucCodigo, TextBox4.Text, candecimales)
            ' Result codes: 0 means closed, 1 means the close failed, and 2 means no records were
            ' available to close. Any other value shows no message.
            Select Case Res
                Case 0
                    Mensaje("Inventario General cerrado correctamente")
                Case 1
                    Mensaje("El inventario General no se ha cerrado, vuelva a intentarlo")
                Case 2
                    Mensaje("No existen registros de Inventario General disponibles para el cierre")
            End Select
        Else
            Dim Res As Long
            Res = objInventario.CierreInventarioParcial(UsuCodigo, EmpCodigo, SucCodigo, TextBox4.Text, candecimales)
            Select Case Res
                Case 0
                    Mensaje("Inventario Parcial cerrado correctamente")
                Case 1
                    Mensaje("El inventario Parcial no se ha cerrado, vuelva a intentarlo")
                Case 2
                    Mensaje("No existen registros de Inventario Parcial disponibles para el cierre")
            End Select
        End If

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' Both radio handlers write the flag and fire on each change; when one button is checked
        ' they agree, 1 for RadioButton1 and 0 for RadioButton2.
        If RadioButton1.Checked = True Then
            TextBox13.Text = 1
        Else : TextBox13.Text = 0
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then TextBox13.Text = 0 Else TextBox13.Text = 1
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Confirms through a modal frmMensaje and disposes it afterwards, whatever the answer.
    ''' </summary>
    Private Sub cmdCierre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCierre.Click
        Dim frmMen As New frmMensaje
        frmMen.lblMensaje.Text = "Desea Cerrar el Inventario?"
        frmMen.ShowDialog()
        If frmMen.DialogResult = DialogResult.Yes Then
            Cerrar()
        End If
        frmMen.Dispose()

    End Sub

    Sub DecimalCosto()
        ' When DecimalPrimaria is True for the company, the close uses CANDECIMALESIMPORTE decimal
        ' places; otherwise it uses whole numbers (0).
        If sentFuncion.DecimalPrimaria(EmpCodigo) = True Then
            candecimales = CANDECIMALESIMPORTE
        Else : candecimales = 0
        End If
    End Sub
End Class
End Namespace
