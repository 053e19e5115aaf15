' Closes one stock period per calendar year. The user enters a closing date in Fecha2, its
' validation fills Fecha1 with the first day of that year, and cmdCierre asks for confirmation
' before Cerrar checks the dates, rejects a year that already has a close, and inserts the close
' through sentCierreStock. The form also paints a diagonal gradient from two colour pickers. It
' keeps its window state and both colours in ElriVo.xml beside the executing assembly:
' Configuraciones reads them on Load and _Closing writes them back.
Imports System.Windows.Forms
Imports System.Drawing
Imports Funcion
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports System.ComponentModel

Namespace Stock
Partial Public Class StockCierre
    Inherits System.Windows.Forms.Form
    Private sentInventario As QuaneRio.Inventario
    ''' <summary>
    ''' Inserts the close record in Cerrar; its return code decides whether the close succeeded.
    ''' </summary>
    Private sentCierreStock As SentCierreStock.CierreStock
    ''' <summary>
    ''' Colour names written back to ElriVo.xml by _Closing. They are updated only when a picker
    ''' raises ColorChanged.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()
        sentInventario = New QuaneRio.Inventario
        sentCierreStock = New SentCierreStock.CierreStock
        InitializeComponent()
        Limpiar()
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints the form so OnPaintBackground redraws the gradient with the new colour.
        Me.Refresh()
        ' Color.Name is stored because Configuraciones rebuilds the colour with AColor, by name or
        ' from the ARGB hex value that Color.Name gives for a colour with no known name.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' A zero-size client area, such as a minimised window, makes the LinearGradientBrush
        ' constructor throw. The empty Catch then leaves the background unpainted instead of
        ' failing the paint.
        Try
            Using brush As Drawing.Brush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(brush, Me.ClientRectangle)
            End Using
        Catch
        End Try

    End Sub
    ''' <summary>
    ''' Looks only at &lt;add&gt; children of configuration/Usuario. A key equal to the form's Name
    ''' holds the window state ("1" means maximised, anything else normal). The keys Name &amp;
    ''' "Color1" and Name &amp; "Color2" hold the two gradient colours.
    ''' </summary>
    Private Sub Configuraciones()
        Dim AsPath As System.IO.FileInfo
        Dim AsConfig As System.Xml.XmlDocument
        '---------
        Dim ensambladoInicial As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim rutaInicial As String = ensambladoInicial.Location
        '---
        Dim directorio As String = rutaInicial
        directorio = Path.GetDirectoryName(rutaInicial)
        '---------------------
        AsPath = New System.IO.FileInfo(directorio & "\ElriVo.xml")
        AsConfig = New System.Xml.XmlDocument
        AsConfig.Load(AsPath.FullName())
        '-------------
        Dim ValorTemp As XmlNode
        For Each ValorTemp In AsConfig("configuration")("Usuario")
            If ValorTemp.Name = "add" Then
                If ValorTemp.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If ValorTemp.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If ValorTemp.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(ValorTemp.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If ValorTemp.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(ValorTemp.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim AsPath As System.IO.FileInfo
        Dim AsConfig As System.Xml.XmlDocument
        '---------
        Dim ensambladoInicial As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim rutaInicial As String = ensambladoInicial.Location
        '---
        Dim directorio As String = rutaInicial
        directorio = Path.GetDirectoryName(rutaInicial)
        '---------------------
        AsPath = New System.IO.FileInfo(directorio & "\ElriVo.xml")
        AsConfig = New System.Xml.XmlDocument
        AsConfig.Load(AsPath.FullName())
        '-------------
        Dim ValorTemp As XmlNode
        ' Only entries already in the file are updated; a missing key is not created. The whole
        ' document is then saved, so other entries are kept.
        For Each ValorTemp In AsConfig("configuration")("Usuario")
            If ValorTemp.Name = "add" Then
                If ValorTemp.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        ValorTemp.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        ValorTemp.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If ValorTemp.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ValorTemp.Attributes.GetNamedItem("value").Value = Color1
                End If
                If ValorTemp.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    ValorTemp.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        AsConfig.Save(AsPath.FullName())
    End Sub
    ''' <summary>
    ''' Asc(Chr(27)) is 27, which equals the value of Keys.Escape, so pressing Esc closes the form.
    ''' It is attached to KeyPress at the end of Load.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim key As Short = Asc(e.KeyChar)

        If key = Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Empties both dates and sets the warning that a period should be closed only after all stock
    ''' data has been recalculated and checked.
    ''' </summary>
    Private Sub Limpiar()
        Fecha1.Text = ""
        Fecha2.Text = ""
        Label1.Text = "Este Proceso cerrará un periodo del Sistema Stock " & vbNewLine & "Solo realice este proceso una vez que se hayan recalculado y verificado todos los datos referentes al Stock de los productos."
    End Sub

    Private Sub CierreInventario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Configuraciones runs after AsignarEventos and ConfiguracionProduccion runs after it. The
        ' Esc handler is added last.
        AsignarEventos(Me)

        Configuraciones()
        ConfiguracionProduccion()

        AddHandler KeyPress, AddressOf Salir
    End Sub


    Private Sub _Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub cmdGenerar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        cmdCierre.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Hover feedback: LightSeaGreen while the pointer moves over the button, black again once it
    ''' leaves.
    ''' </summary>
    Private Sub cmdCancelar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdCierre.ForeColor = Color.LightSeaGreen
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
    Private Sub cmdCierre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCierre.Click
        Dim periodo As String = ""
        ' FechaCadena is read in dd/mm/yyyy form, so Substring(6) is the year. The Length guard
        ' keeps an empty date from throwing here and simply shows a blank period; Cerrar reports
        ' the empty date itself.
        If Fecha2.FechaCadena.Length > 6 Then periodo = Fecha2.FechaCadena.Substring(6)
        If MsgBox("¿Esta Seguro que desea Cerrar el Stock para el perido " & periodo & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Cierre de Stock") = MsgBoxResult.Yes Then
            Me.Cerrar()
        End If
    End Sub
    ''' <summary>
    ''' Checks run in order: empty closing date, same year in both dates, then no existing close for
    ''' that year and company. Only after all three pass is Insertar called.
    ''' </summary>
    Sub Cerrar()
        If Fecha2.FechaCadena = "" Then
            Mensaje("Ingrese la Fecha de Cierre", Nothing)
            Fecha2.Focus()
        Else
            ' Fecha1 is expected to already hold 01/01 of the year, filled in by Fecha2_Validated.
            ' This check therefore fails only if Fecha1 was edited to another year.
            If Fecha1.FechaCadena.Trim.Substring(6) <> Fecha2.FechaCadena.Trim.Substring(6) Then
                Mensaje("Error el el periodo. Deben estar en el mismo año", Nothing)
                Fecha2.Focus()
            Else
                ' A result above zero from Validar_Tabla is treated as an existing close whose
                ' YEAR(FECHAFINCIERRE) matches the entered year.
                If funcion.Validar_Tabla("CODCIERRE", "STOCKCIERRE", " YEAR(FECHAFINCIERRE) ", Fecha2.FechaCadena.Trim.Substring(6), EmpCodigo) > 0 Then
                    MsgBox("YA EXISTE UN CIERRE PARA EL PERIDO INDICADO " & Fecha2.FechaCadena.Substring(6) & ". NO PUEDE CONTINUAR...", MsgBoxStyle.Information, "Cierre de Stock")
                    Fecha1.Focus()
                Else

                    Dim nCodigo As Long = sentCierreStock.Insertar(Fecha2.FechaCadena.Trim.Substring(6), Fecha1.FechaCadena, Fecha2.FechaCadena, UsuCodigo, EmpCodigo, CODPOLLITO, CODPOLLO)

                    ' Insertar reports -1 for an error and 0 for a code that already exists. On
                    ' either result both dates are cleared. Any other value is the new close code.
                    If nCodigo = -1 Then  'si es menor cero hubo un error
                        Mensaje("Error", Nothing)
                        Me.Limpiar()
                        Exit Sub
                    Else
                        If nCodigo = 0 Then  'el codigo ya existe
                            Mensaje("Error", Nothing)
                            Me.Limpiar()
                            Exit Sub
                        Else    'se inserto el codigo
                            ' Locks the closing date after success, so this window cannot close a
                            ' second period.
                            Fecha2.ReadOnly = True
                            Mensaje("Stock cerrado correctamente", Nothing)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then cmdCierre.Focus()
        ' A null character is swallowed so it never reaches the date box.
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        ' Derives the period start. A closing date in year YYYY sets Fecha1 to "01/01/YYYY", so a
        ' period always runs from the first day of its year to the chosen date.
        If Fecha2.FechaCadena.Length > 0 Then Fecha1.Text = "01/01/" & Fecha2.FechaCadena.Trim.Substring(6)
    End Sub
End Class
End Namespace
