' Reverts a stock closing period: the user types or looks up a closing number, confirms, and the
' number is checked against STOCKCIERRE for the current company before objCierreStock.revertir
' runs. On load the form reads its window state and two gradient colors from ElriVo.xml beside the
' executing assembly, and on closing it writes them back. OnPaintBackground draws a diagonal
' gradient from the two color pickers, and ColorChanged repaints when either picker changes. Load
' runs AsignarEventos, Configuraciones and ConfiguracionProduccion in that order, then attaches
' the Escape handler.
Option Strict Off
Option Explicit On
Imports QuaneRio
Imports SentCierreStock
Imports System.IO
Imports System.Reflection
Imports System.Xml


Namespace Stock
Partial Public Class StockCierreReversion
    Inherits System.Windows.Forms.Form
    Private sentInventario As New Inventario
    ''' <summary>
    ''' One instance is created with the form and reused for every reversion made while the form is
    ''' open.
    ''' </summary>
    Private objCierreStock As New CierreStock
    Private Color1, Color2 As String
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Limpiar()
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        ' Refresh forces a repaint, so OnPaintBackground redraws the gradient with the new picker
        ' colors.
        Me.Refresh()
        ' These names are written to the settings file on closing and read back with
        ' Color.FromName. They are set here and again from the pickers on closing.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a ForwardDiagonal gradient from TopLeftColor to
    ''' BottomRightColor instead of the default background. The brush constructor throws on a
    ''' zero-width or zero-height rectangle, for example when the form is minimized; the empty Catch
    ''' then skips painting.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim GradBrush As Brush = Nothing
        Try

            GradBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(GradBrush, ClientRectangle)
        Catch
        Finally
            ' The Nothing check covers a constructor failure, and Finally disposes the brush even
            ' when FillRectangle throws.
            If Not (GradBrush Is Nothing) Then
                GradBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Applies saved layout. The file and its configuration/Usuario element must exist, because
    ''' nothing here handles a failed Load or a missing element. Keys are matched against the form's
    ''' Name.
    ''' </summary>
    Private Sub Configuraciones()
        Dim miAssem As [Assembly]
        Dim Ruta2 As String
        miAssem = [Assembly].GetExecutingAssembly()
        Ruta2 = miAssem.Location
        Dim Archivo2, StringLectura2 As String
        Archivo2 = Ruta2
        'Esta funcion quita todos los nombres del string, qdejando solo la direccion
        Archivo2 = Path.GetDirectoryName(Ruta2)
        Dim fi2 As FileInfo
        fi2 = New FileInfo(Archivo2 + "\ElriVo.xml")
        Dim doc2 As New XmlDocument
        doc2.Load(fi2.FullName)

        'Control para setear color de fondo
        Dim element2 As XmlNode
        ' Example: if Name is "StockCierreReversion", an add element with key
        ' "StockCierreReversionColor1" and value "SteelBlue" sets TopLeftColor to SteelBlue.
        For Each element2 In doc2("configuration")("Usuario")
            If element2.Name = "add" Then
                ' The indentation is misleading: this If closes before the color checks, so all
                ' three key tests run for each "add" element. For the state key, "1" maximizes and
                ' any other value restores the normal state.
                If element2.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If element2.Attributes.GetNamedItem("value").Value = "1" Then
                    WindowState = FormWindowState.Maximized
                Else
                    WindowState = FormWindowState.Normal
                End If
            End If
            If element2.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                TopLeftColor.Color = Color.FromName(element2.Attributes.GetNamedItem("value").Value.ToString)
            End If
            If element2.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                BottomRightColor.Color = Color.FromName(element2.Attributes.GetNamedItem("value").Value.ToString)
            End If
        End If
        Next
    End Sub

    ''' <summary>
    ''' Reopens the same settings file and overwrites the value attributes of matching keys. A key
    ''' that is not already in the file is not added, so only existing entries are saved.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim miAssem As [Assembly]
        Dim Ruta2 As String
        miAssem = [Assembly].GetExecutingAssembly()
        Ruta2 = miAssem.Location
        Dim Archivo2, StringLectura2 As String
        Archivo2 = Ruta2
        'Esta funcion quita todos los nombres del string, qdejando solo la direccion
        Archivo2 = Path.GetDirectoryName(Ruta2)
        Dim fi2 As FileInfo
        fi2 = New FileInfo(Archivo2 + "\ElriVo.xml")
        Dim doc2 As New XmlDocument
        doc2.Load(fi2.FullName)

        'Control para setear color de fondo
        Dim element2 As XmlNode

        ' Read from the pickers again so the saved names are current even if ColorChanged never
        ' fired.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        For Each element2 In doc2("configuration")("Usuario")
            If element2.Name = "add" Then
                If element2.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If WindowState = FormWindowState.Maximized Then
                        element2.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        element2.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If element2.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    element2.Attributes.GetNamedItem("value").Value = Color1
                End If
                If element2.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    element2.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file in place. An exception here propagates out of the Closing
        ' handler.
        doc2.Save(fi2.FullName)
    End Sub
    ''' <summary>
    ''' Attached in Load with AddHandler. Escape (ASCII 27) closes the form, which runs _Closing and
    ''' saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Called from the constructor and after a failed reversion. It clears the closing number and
    ''' its description and resets the warning banner.
    ''' </summary>
    Private Sub Limpiar()
        TextBox14.Text = ""
        Label32.Text = ""
        Label1.Text = " ATENCIÓN - Este Eliminará un Cierre del Sistema Stock "
    End Sub
    Private Sub CierreInventario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Configuraciones()
        ConfiguracionProduccion()
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Despite its name, this resets cmdRevertir to black when the pointer leaves, pairing with the
    ''' handler below.
    ''' </summary>
    Private Sub cmdGenerar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdRevertir.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Highlights cmdRevertir while the pointer moves over it.
    ''' </summary>
    Private Sub cmdCancelar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdRevertir.ForeColor = Color.LightSeaGreen
    End Sub

    Private Sub cmdSalir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdSalir.ForeColor = Color.Black
    End Sub

    Private Sub cmdSalir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdSalir.ForeColor = Color.LightSeaGreen
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only a Yes answer proceeds. The prompt shows the trimmed number.
    ''' </summary>
    Private Sub cmdCierre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevertir.Click
        If MsgBox("¿Esta Seguro que desea revertir el cierre del Stock para el periodo " & TextBox14.Text.Trim & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, " Revertir Cierre de Stock") = MsgBoxResult.Yes Then
            Revertir()
        End If
    End Sub

    ''' <summary>
    ''' An empty number refocuses the box. Otherwise Validar_Tabla must return a nonzero code for
    ''' this company before revertir runs with the number, its description, the user, the company,
    ''' CODPOLLITO and CODPOLLO.
    ''' </summary>
    Sub Revertir()
        If TextBox14.Text = "" Then
            Mensaje("Ingrese Código de Cierre")
            TextBox14.Focus()
        Else
            If funcion.Validar_Tabla("CODCIERRE", "STOCKCIERRE", " NUMCIERRE", TextBox14.Text.Trim, CStr(EmpCodigo)) = 0 Then
                MsgBox("NO EXISTE UN CIERRE PARA EL PERIDO INDICADO " & TextBox14.Text.Trim & ". NO PUEDE CONTINUAR...", MsgBoxStyle.Information, "Revertir Cierre de Stock")
                TextBox14.Focus()
                Exit Sub
            Else
                Dim Reg As Long
                ' Results -1 and 2 are treated as failure and clear the form. Any other value, for
                ' example 0 or 1, counts as success.
                Reg = CLng(objCierreStock.revertir(TextBox14.Text, Label32.Text, UsuCodigo, EmpCodigo, CODPOLLITO, CODPOLLO))
                Select Case Reg
                    Case -1
                        Mensaje("Error")
                        Limpiar()
                    Case 2
                        Mensaje("Error")
                        Limpiar()
                    Case Else
                        ' Locks the number after success so it cannot be edited for another
                        ' attempt in this form.
                        TextBox14.ReadOnly = True
                        Mensaje("Revertido correctamente")
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' A character is handled only if it appears in StringCadena. Among accepted characters, Enter
    ''' moves focus to the revert button and '*' opens a lookup of closings whose description is the
    ''' start and end dates in style 103 (dd/mm/yyyy).
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdRevertir.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("STOCKCIERRE", "CONVERT(VARCHAR(10),FECHAINICIOCIERRE,103) + ' - ' +  CONVERT(VARCHAR(10),FECHAFINCIERRE,103)", "CODCIERRE", "NUMCIERRE", "Buscar Cierre", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                ' A key of "0" means nothing was chosen. A chosen closing fills Tag with its code,
                ' Text with its number and the label with its date range.
                If Campo_clave_tablas <> "0" Then
                    TextBox14.Tag = Campo_clave_tablas
                    TextBox14.Text = Campo_numero_tablas
                    Label32.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        ' Changing KeyAscii does not change e.KeyChar, so setting Handled is what actually stops
        ' the character from reaching the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub
    ''' <summary>
    ''' descripcion_rango fills Label32 from the number. If it returns the not-found text, that text
    ''' is shown. Otherwise Tag receives the closing code from Validar_Tabla.
    ''' </summary>
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Select Case funcion.descripcion_rango(TextBox14, Label32, "NUMCIERRE", "STOCKCIERRE", "CONVERT(VARCHAR(10),FECHAINICIOCIERRE,103) + ' - ' + CONVERT(VARCHAR(10),FECHAFINCIERRE,103)", CStr(EmpCodigo))
            Case "Codigo no existe...Verifique!!!"
                ' The message comes from a second descripcion_rango call, which repeats the
                ' lookup.
                Mensaje(funcion.descripcion_rango(TextBox14, Label32, "NUMCIERRE", "STOCKCIERRE", "CONVERT(VARCHAR(10),FECHAINICIOCIERRE,103) + ' - ' + CONVERT(VARCHAR(10),FECHAFINCIERRE,103)", CStr(EmpCodigo)))
            Case Else
                TextBox14.Tag = funcion.Validar_Tabla("CODCIERRE", "STOCKCIERRE", "NUMCIERRE", TextBox14.Text.Trim, CStr(EmpCodigo))
        End Select
    End Sub
End Class
End Namespace
