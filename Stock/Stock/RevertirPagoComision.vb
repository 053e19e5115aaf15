' Lets the user pick a commission generation code and, after a Yes confirmation, asks sentVentas
' to revert the payment of that generation, showing its from/to dates first. TextBox7.Tag holds
' the chosen code, and "0" or 0 means none is selected. The Validated handler fills the Tag from
' typed text, and Buscar fills it from the '*' lookup through the shared Campo_clave_tablas,
' Campo1_clave and Campo2_clave values. Window state and gradient colours are read from ElriVo.xml
' on Load and written back on Closing. Option Compare Text makes the string comparisons here
' case-insensitive.
Option Compare Text
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Xml
Imports System.IO

Namespace stock
Partial Public Class RevertirPagoComision
    Inherits System.Windows.Forms.Form

    Dim SentInformes As New SentInformes.Informes
    Dim sentVentas As New SentVentas.Ventas
    Dim sentFuncion As New Funcion.Funcion
    Dim condiciones As String = "", condicionVendedor As String = ""
    Dim recalcostopromedio As Boolean
    Dim decimales, canDecimales As Integer
    Private ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet, DsMover As New DataSet
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Colour names captured by ColorChanged and written to ElriVo.xml on closing, so
    ''' Configuraciones can restore them with Color.FromName.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim mostrar As Boolean = True
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

#End Region


#Region " Procedimientos "

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours, then the names are kept for the Closing
    ''' handler.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString()
        Color2 = Me.BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor; the base method is not called. Any exception is swallowed, such as
    ''' LinearGradientBrush rejecting an empty rectangle when the form is minimized, and Finally
    ''' disposes the brush when one was created.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim Brush As Brush
        Try
            Brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Brush, Me.ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then Brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A full refresh redraws the gradient across the whole new client area, so the diagonal is not
    ''' left stretched from the old size.
    ''' </summary>
    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and scans the "add" children of
    ''' configuration/Usuario. Value "1" for the window key maximizes the form, and any other value
    ''' gives Normal. Every "add" node needs both key and value attributes, or the .Value access on
    ''' Nothing throws.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Direccion As System.Reflection.Assembly
        Dim path, UrlDestino As String
        Dim FicheroInfo As FileInfo
        Dim Docxml As New XmlDocument
        Dim Nodo As XmlNode

        Direccion = Reflection.Assembly.GetExecutingAssembly()
        path = Direccion.Location
        UrlDestino = path
        ' Only the directory part is kept; the file is always looked up next to the executable.
        UrlDestino = System.IO.Path.GetDirectoryName(path)
        FicheroInfo = New FileInfo(UrlDestino & "\ElriVo.xml")
        Docxml.Load(FicheroInfo.FullName)
        For Each Nodo In Docxml("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoCobranzasVendedorVenta" Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoCobranzasVendedorVentaColor1" Then
                    TopLeftColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoCobranzasVendedorVentaColor2" Then
                    BottomRightColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones: it updates only the keys that already exist in the file, adds
    ''' none, and saves the whole document. Maximized is stored as "1" and any other state as "0".
    ''' </summary>
    Private Sub RangoCobranzasVendedorVenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Direccion As System.Reflection.Assembly
        Dim path, UrlDestino As String
        Dim FicheroInfo As FileInfo
        Dim Docxml As New XmlDocument
        Dim Nodo As XmlNode

        Direccion = Reflection.Assembly.GetExecutingAssembly()
        path = Direccion.Location
        UrlDestino = path
        UrlDestino = System.IO.Path.GetDirectoryName(path)
        FicheroInfo = New FileInfo(UrlDestino & "\ElriVo.xml")
        Docxml.Load(FicheroInfo.FullName)
        For Each Nodo In Docxml("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoCobranzasVendedorVenta" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoCobranzasVendedorVentaColor1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoCobranzasVendedorVentaColor2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        Docxml.Save(FicheroInfo.FullName)
    End Sub
    ''' <summary>
    ''' Styles direct children of elControl by their exact runtime type name, with font sizes
    ''' TAMANOn plus 0.25 points and colours built from the CONCOLORn settings. It does not recurse,
    ''' so controls nested inside a GroupBox or panel keep their designer style and get no Escape
    ''' handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim ctl As Control
        Dim sentFn As New Funcion.Funcion
        Dim tamanio1, tamanio2, tamanio3, tamanio4 As Single
        tamanio1 = TAMANO1 + 0.25
        tamanio2 = TAMANO2 + 0.25
        tamanio3 = TAMANO3 + 0.25
        tamanio4 = TAMANO4 + 0.25
        For Each ctl In elControl.Controls
            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", tamanio1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(sentFn.ColorRed(CONCOLOR1), sentFn.ColorGreen(CONCOLOR1), sentFn.ColorBlue(CONCOLOR1))
            End If
            If ctl.GetType.Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", tamanio2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(sentFn.ColorRed(CONCOLOR2), sentFn.ColorGreen(CONCOLOR2), sentFn.ColorBlue(CONCOLOR2))
            End If
            If ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", tamanio1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(sentFn.ColorRed(CONCOLOR4), sentFn.ColorGreen(CONCOLOR4), sentFn.ColorBlue(CONCOLOR4))

            End If
            If ctl.GetType.Name = "Button" Then
                ctl.Font = New Font("Microsoft Sans Serif", tamanio3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(sentFn.ColorRed(CONCOLOR3), sentFn.ColorGreen(CONCOLOR3), sentFn.ColorBlue(CONCOLOR3))

            End If
            ' Every direct child gets Salir, so Escape closes the form whichever of them has
            ' focus.
            AddHandler ctl.KeyPress, AddressOf Salir
        Next
    End Sub
    ''' <summary>
    ''' ASCII 27 is the Escape key.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' The text "0" suppresses the popup entirely; any other text is shown in WinPopup1 with
    ''' auto-hide and fading.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Resets the selection to the "0" sentinel that cmdRevertir_Click tests and clears the shared
    ''' lookup result, so a stale code from an earlier search cannot be reused.
    ''' </summary>
    Public Sub Limpiar()
        TextBox7.Tag = "0"
        TextBox7.Text = ""
        Label3.Text = ""
        Label6.Text = ""
        Campo_clave_tablas = 0
    End Sub
    Public Sub texto()
        Label21.Text = "Codigo"
        cmdRevertir.Text = "&Revertir"
        Tool.SetToolTip(cmdRevertir, "Revertir pago de comision")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' Builds the current date as two-digit day, two-digit month and four-digit year joined with
    ''' literal slashes, so the separator does not depend on the culture.
    ''' </summary>
    Private Function funFecha() As String
        Dim Fecha As String
        Fecha = Format(Now, "dd")
        Fecha = Fecha + "/" + Format(Now, "MM")
        Fecha = Fecha + "/" + Format(Now, "yyyy")

        Return Fecha
    End Function
    ''' <summary>
    ''' Configuraciones runs last so the saved window state and colours override the designer
    ''' defaults. Focus then goes to the code box.
    ''' </summary>
    Private Sub RangoCobranzasVendedorVenta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        Me.TextBox7.Focus()
    End Sub
    ''' <summary>
    ''' Stores the table and column names in shared search variables before showing BuscarCodigo
    ''' modally. Campo_clave_tablas is zeroed first, so a cancelled dialog leaves 0 and only an OK
    ''' result carries the chosen code.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, _
    ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Int64 = 0)
        Dim F As New BuscarCodigo, sentfn As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        F.Text = nombre_tabla
        F.ShowDialog()
        If F.DialogResult = DialogResult.OK Then
            Dim res As parametros = F.ResultadoBusqueda
            Campo_clave_tablas = res.CodBuscar
        End If
        F.Dispose()
    End Sub
#End Region

#Region" Buscar "


    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

#End Region

#Region "Procedimiento Revertir"

    ''' <summary>
    ''' Hands the code, company, user and both label texts (including their "Desde Fecha:"/"Hasta
    ''' Fecha:" prefixes) to sentVentas. The button is re-enabled on both outcomes because
    ''' cmdRevertir_Click disabled it. On success Limpiar clears the selection, so the same
    ''' generation must be chosen again before another run.
    ''' </summary>
    Sub Revertir(ByVal CodGeneracion As Object)

        If sentVentas.RevertirPagoComision(CodGeneracion, EmpCodigo, UsuCodigo, Label3.Text, Label6.Text) = True Then
            Mensaje("Se revirtio correctamente")
            cmdRevertir.Enabled = True
            Limpiar()

        Else
            Mensaje("No se pudo revertir")
            cmdRevertir.Enabled = True
        End If
    End Sub

#End Region

#Region "Buscar Generacion de Comision Ultima"

    Sub Buscar()
        ' Passes SQL fragments for the lookup. CONVERT style 103 yields dd/mm/yyyy text for the
        ' from and to dates, and "CODEMPRESA = " is the company filter prefix.
        Buscar_Tabla_Ultimo("COMISIONVENTA", "DateName(month,MAX(FECHAPROCESO))", "CODGENERACION", "CODGENERACION", "Buscar Generacion de Comisiones", "CODEMPRESA = ", "CODGENERACION", "", "MAX(ISNULL(CONVERT(VARCHAR(10),FECHAPROCESO,103),''))", "Fecha Desde", "MAX(ISNULL(CONVERT(VARCHAR(10),FECHAPROCESOFIN,103),''))", "Fecha Hasta", "", "", "", "", "", "")

        ' The lookup result is read from shared variables; when it is still "0" the text box and
        ' labels are left as they were.
        If Campo_clave_tablas <> "0" Then
            TextBox7.Text = Campo_clave_tablas
            TextBox7.Tag = Campo_clave_tablas
            Label3.Text = "Desde Fecha: " + Campo1_clave
            Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            Label3.ForeColor = Color.IndianRed
            Label3.TextAlign = ContentAlignment.MiddleLeft
            Label3.Visible = True
            Label6.Text = "Hasta Fecha: " + Campo2_clave
            Label6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            Label6.ForeColor = Color.IndianRed
            Label6.TextAlign = ContentAlignment.MiddleLeft
            Label6.Visible = True

        End If
    End Sub
#End Region

    ''' <summary>
    ''' Down arrow moves focus straight to the revert button; Up is deliberately left without an
    ''' action.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down
                Me.cmdRevertir.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' The Tag may be the string "0" or a number, and late binding compares both numerically with
    ''' 0. The button is disabled before the confirmation dialog so a second click cannot start
    ''' another reversion. Only a Yes answer proceeds, and every other path re-enables the button.
    ''' </summary>
    Private Sub cmdRevertir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevertir.Click
        If TextBox7.Tag <> 0 Then
            cmdRevertir.Enabled = False
            Dim mdlMensaje As New frmMensaje
            mdlMensaje.lblMensaje.Text = "Desea realizar el proceso de reversion de pago de comisión?"
            mdlMensaje.ShowDialog()
            If mdlMensaje.DialogResult = DialogResult.Yes Then
                ' Rechecks the Tag after the dialog has closed, before reverting.
                If TextBox7.Tag <> 0 Then
                    Revertir(TextBox7.Tag)

                Else
                    Mensaje("No existen datos en el periodo indicado")
                    cmdRevertir.Enabled = True
                    mdlMensaje.Dispose()
                    Exit Sub
                End If
            Else
                cmdRevertir.Enabled = True
            End If
            mdlMensaje.Dispose()
        End If
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged


    End Sub

    ''' <summary>
    ''' Filters keystrokes against a whitelist of letters (including ñ and accented vowels), digits,
    ''' / &amp; # @, space, Backspace (8), Enter (13) and '*'. A rejected key is set to 0 and marked
    ''' Handled, so typing "-" leaves the text unchanged.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim acceptedChars As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(CStr(acceptedChars), CStr(Chr(KeyAscii)), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Moving focus to the button fires TextBox7's Validated event, which resolves the
                ' typed code before the button can be used.
                cmdRevertir.Focus()
            End If
            ' '*' (42) opens the lookup and is swallowed, so it never appears in the text.
            If KeyAscii = 42 Then
                Buscar()
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Val reads only the leading number, so "12abc" is checked as 12. A non-zero result from
    ''' Validar_Tabla becomes the selected code, and both dates are then fetched as dd/mm/yyyy
    ''' strings and shown in the labels with the same style Buscar uses.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Trim <> "" Then
            TextBox7.Tag = sentFuncion.Validar_Tabla("CODGENERACION", "COMISIONVENTA", "CODGENERACION", Val(TextBox7.Text), EmpCodigo & " /*and CODGENERACION = " & Val(TextBox7.Text) & "*/ ", True)
            If TextBox7.Tag <> 0 Then
                Campo1_clave = sentFuncion.Descripcion_Tabla("MAX(CONVERT(VARCHAR(10),FECHAPROCESO,103))", "COMISIONVENTA", "CODGENERACION", Val(TextBox7.Tag), EmpCodigo, True)
                Campo2_clave = sentFuncion.Descripcion_Tabla("MAX(CONVERT(VARCHAR(10),FECHAPROCESOFIN,103))", "COMISIONVENTA", "CODGENERACION", Val(TextBox7.Tag), EmpCodigo, True)
                Label3.Text = "Desde Fecha: " + Campo1_clave
                Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
                Label3.ForeColor = Color.IndianRed
                Label3.TextAlign = ContentAlignment.MiddleLeft
                Label3.Visible = True
                Label6.Text = "Hasta Fecha: " + Campo2_clave
                Label6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
                Label6.ForeColor = Color.IndianRed
                Label6.TextAlign = ContentAlignment.MiddleLeft
                Label6.Visible = True
            Else
                ' An unknown code clears the text and labels and returns focus, but the Tag keeps
                ' the 0 that was just assigned, so reverting stays blocked.
                Mensaje("No existen datos")
                Label3.Text = ""
                Label6.Text = ""
                TextBox7.Text = ""
                TextBox7.Focus()
            End If
        Else
            ' Blank text means no selection, so the sentinel is restored.
            TextBox7.Tag = "0"
        End If
    End Sub


End Class
End Namespace
