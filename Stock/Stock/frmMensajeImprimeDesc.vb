' Asks the user to confirm by typing SI or NO, and closes only once one of those answers is
' entered. On load, the direct child controls take their fonts and colours from the Principal
' settings. The answer box is then cleared and focused, and the window state and two gradient
' colours are read from the Usuario section of ElriVo.xml. On closing, the same three keys are
' written back to that file, so the file and the keys must already exist for both steps. The
' background is a diagonal gradient between the two colour pickers and is repainted whenever
' either colour or the form size changes.
Imports Funcion
Imports BD
Imports System.IO

Namespace Stock
Partial Public Class frmMensajeImprimeDesc
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim ds2 As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Hold the names of the current gradient colours; they are refreshed each time either picker
    ''' raises ColorChanged.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    Dim da As SqlClient.SqlDataAdapter
    Dim ser As New ABD
    Dim sql As String
    Dim activo As Integer
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    Dim ControlLimite As Integer
    Dim ModificaPrecio As Integer
    Dim StockNegativo As Integer
    Dim dr As SqlClient.SqlDataReader

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly; a missing file, or an add element without
    ''' key or value, throws here.
    ''' </summary>
    Public Sub Configuraciones()

        Dim archivo As String
        Dim miAssembly As System.Reflection.Assembly = _
            System.Reflection.Assembly.GetExecutingAssembly
        archivo = miAssembly.Location
        Dim directorio As String = archivo
        directorio = Path.GetDirectoryName(archivo)
        Dim elArchivo As FileInfo = _
           New FileInfo(directorio & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(elArchivo.FullName)
        Dim ele As Xml.XmlNode
        ' If configuration or Usuario is absent, the indexer yields Nothing and the loop throws. A
        ' key matching none of the three names is ignored, and any window value other than 1 gives
        ' a Normal window.
        For Each ele In doc("configuration")("Usuario")
            If ele.Name = "add" Then
                If ele.Attributes.GetNamedItem("key").Value = "frmMensajeImprimeDesc" Then
                    If ele.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If ele.Attributes.GetNamedItem("key").Value = "frmMensajeImprimeDescColor1" Then
                    ' Color.FromName does not throw on an unrecognised name; it returns a colour
                    ' whose ARGB value is zero.
                    TopLeftColor.Color = System.Drawing.Color.FromName _
                                (ele.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If ele.Attributes.GetNamedItem("key").Value = "frmMensajeImprimeDescColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName _
                                (ele.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If

        Next
    End Sub

#Region "DISEÑO"
    ''' <summary>
    ''' Walks only the direct children of elControl, so controls nested inside a GroupBox are
    ''' neither restyled nor given the Escape handler. Matching is by exact runtime type name, so a
    ''' derived control with another type name is skipped.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Fun As New Funcion.Funcion
        Dim LetraDescripcion As Single
        Dim LetraDato As Single
        Dim LetraTitulo As Single
        Dim LetraBoton As Single

        ' Each size is the configured base plus a quarter point; for example, a TAMANO1 of 8 gives
        ' an 8.25 point font.
        LetraDescripcion = CDbl(Principal.TAMANO1) + 0.25
        LetraDato = CDbl(Principal.TAMANO2) + 0.25
        LetraTitulo = CDbl(Principal.TAMANO3) + 0.25
        LetraBoton = CDbl(Principal.TAMANO4) + 0.25


        For Each cntrl As Control In elControl.Controls
            ' Every direct child closes the form on Escape, so TextBox19 runs both this handler
            ' and its own KeyPress handler.
            AddHandler cntrl.KeyPress, AddressOf Salir

            If cntrl.GetType.Name = "TextBox" Or cntrl.GetType.Name = "RadioButton" Or cntrl.GetType.Name = "TxtConta" Or cntrl.GetType.Name = "ComboBox" Or cntrl.GetType.Name = "TxtMoneda" Then
                cntrl.Font = New Font("Microsoft Sans Serif", LetraDescripcion, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(Fun.ColorRed(Principal.CONCOLOR1), Byte), Integer), CType(CType(Fun.ColorGreen(CONCOLOR1), Byte), Integer), CType(CType(Fun.ColorBlue(CONCOLOR1), Byte), Integer))
            End If
            If cntrl.GetType.Name = "Label" Or cntrl.GetType.Name = "GroupBox" Then

                cntrl.Font = New Font("Microsoft Sans Serif", LetraDato, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(Fun.ColorRed(Principal.CONCOLOR2), Byte), Integer), CType(CType(Fun.ColorGreen(CONCOLOR2), Byte), Integer), CType(CType(Fun.ColorBlue(CONCOLOR2), Byte), Integer))
            End If
            If cntrl.GetType.Name = "CheckBox" Then
                cntrl.Font = New Font("Microsoft Sans Serif", LetraDescripcion, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(Fun.ColorRed(Principal.CONCOLOR4), Byte), Integer), CType(CType(Fun.ColorGreen(CONCOLOR4), Byte), Integer), CType(CType(Fun.ColorBlue(CONCOLOR4), Byte), Integer))
            End If
            If cntrl.GetType.Name = "Button" Then
                cntrl.Font = New Font("Microsoft Sans Serif", LetraTitulo, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(Fun.ColorRed(Principal.CONCOLOR3), Byte), Integer), CType(CType(Fun.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(Fun.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
            ' TxtConta controls match two branches: they get the TextBox-group font and colour
            ' first, then the account mask, and Refresh redraws them with the new mask.
            If cntrl.GetType.Name = "TxtConta" Then
                CType(cntrl, TxtConta.TxtConta).Mask = Principal.FORMATOCUENTA
                cntrl.Refresh()
            End If

        Next


    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            ' Keys.Escape equals 27, the character code of the Esc key, so comparing it with the
            ' Asc value works.
            Case Keys.Escape
                Me.Close()
        End Select

    End Sub
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh triggers OnPaintBackground, which redraws the gradient with the new colour.
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' A LinearGradientBrush cannot be built for a zero-sized rectangle, as happens when the form
    ''' is minimised. The empty Catch then skips painting, and Finally still disposes any brush that
    ''' was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Brush As Brush = Nothing
        Try
            Brush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Brush, ClientRectangle)
        Catch
        Finally
            If Brush IsNot Nothing Then Brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Leaves the answer box empty and focused, ready for SI or NO.
    ''' </summary>
    Sub Limpiar()

        TextBox19.Text = ""
        TextBox19.Focus()

    End Sub
    ''' <summary>
    ''' Runs whenever the form closes, whether through Escape or a valid answer. It reloads the file
    ''' so that only these three values change, then overwrites it.
    ''' </summary>
    Private Sub frmMensajeImprimeDesc_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim archivo As String
        Dim miAssembly As System.Reflection.Assembly = _
            System.Reflection.Assembly.GetExecutingAssembly
        archivo = miAssembly.Location
        Dim directorio As String = archivo
        directorio = Path.GetDirectoryName(archivo)
        Dim elArchivo As FileInfo = _
           New FileInfo(directorio & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(elArchivo.FullName)
        Dim ele As Xml.XmlNode
        For Each ele In doc("configuration")("Usuario")
            If ele.Name = "add" Then
                If ele.Attributes.GetNamedItem("key").Value = "frmMensajeImprimeDesc" Then
                    ' A minimised window is stored as 0, so the next load opens it Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        ele.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        ele.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                ' The current gradient colours are written, whether or not ColorChanged has run
                ' since the form opened.
                If ele.Attributes.GetNamedItem("key").Value = "frmMensajeImprimeDescColor1" Then
                    ele.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If

                If ele.Attributes.GetNamedItem("key").Value = "frmMensajeImprimeDescColor2" Then
                    ele.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If

            End If

        Next
        doc.Save(elArchivo.FullName)
    End Sub
#End Region

#Region "DEFINICION DE FUNCIONES"
    Private Sub frmMensajeImprimeDesc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Styling and clearing happen before Configuraciones. Setting the loaded colours then
        ' raises ColorChanged, which repaints with them.
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()

    End Sub
#End Region

    Private Sub frmMensajeImprimeDesc_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is sized to ClientRectangle, so it must be redrawn whenever the form
        ' changes size.
        Me.Refresh()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged

    End Sub

    ''' <summary>
    ''' Any character not found in StringCadena is discarded through e.Handled. This includes Enter
    ''' and Backspace unless StringCadena contains them. An allowed Enter moves focus to the accept
    ''' button instead of being typed.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then btAceptarVe.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub btAceptarVe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAceptarVe.Click

        ' The answer is trimmed and upper-cased, so " si " is accepted. Any other text shows the
        ' popup and keeps the form open.
        If TextBox19.Text = "" Or (TextBox19.Text.Trim.ToUpper <> "SI" And TextBox19.Text.Trim.ToUpper <> "NO") Then
            Mensaje("Debe ingresar SI o NO !!")
            TextBox19.Focus()
            Exit Sub
        End If

        Me.Close()


    End Sub

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The literal "0" shows nothing. Any other text is shown through WinPopup1 with the form's
        ' fixed title, appearing and hiding on its own.
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
End Class
End Namespace
