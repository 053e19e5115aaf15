' A Windows Forms dialog that takes a "from" and "to" date and, once the user confirms, asks
' sentProduccion to revert production for that range together with the user and company codes. Its
' background is a diagonal gradient between two colour pickers. The picker colours are read from
' ElriVo.xml, beside the executable, when the form loads, and are written back to that file when
' it closes. Key handlers move focus between the two dates and the process button, and Esc closes
' the form.
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports System.Windows.Forms


Namespace Stock
Partial Public Class RevertirProduccion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its RevertirProduccion call does the real work in Procesar; a True result means rows were
    ''' processed, and False means none were found.
    ''' </summary>
    Dim sentProduccion As New SentProduccion.Produccion

    ''' <summary>
    ''' Colour names last picked in the two pickers, kept so that _Closing can store them under the
    ''' keys "&lt;form name&gt;Color1" and "&lt;form name&gt;Color2".
    ''' </summary>
    Dim color1, color2 As String

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
    End Sub

#End Region

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints so that OnPaintBackground rebuilds the gradient with the new colours.
        Me.Refresh()

        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString

    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim brush As Brush

        ' The empty Catch lets painting go on when the brush cannot be built, for example when a
        ' minimised form has a zero-size client area; Finally still disposes any brush that was
        ' created.
        Try
            brush = New Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, _
                                                              TopLeftColor.Color, _
                                                              BottomRightColor.Color, _
                                                              Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            If (Not (brush) Is Nothing) Then
                brush.Dispose()
            End If
        End Try

    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient spans ClientRectangle, so any change in size needs a full repaint.
        Me.Refresh()
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Texto()
        Call Limpiar()

        ' Runs last, so the colours from the file replace the designer defaults.
        Call Configuraciones()
    End Sub

    Private Sub Texto()
        Label1.Text = "Desde Fecha"
        Label2.Text = "Hasta Fecha"

        AddHandler KeyPress, AddressOf Salir

    End Sub

    Private Sub Limpiar()
        ' Clears both fields and then puts today's date in short format into each, so the default
        ' range is a single day.
        Fecha1.ResetText()
        Fecha2.ResetText()

        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString

    End Sub

    Sub Configuraciones()
        Dim fileConfiguration As FileInfo
        Dim fileExcel, ProtectDatExcel As String
        fileExcel = System.Reflection.Assembly.GetExecutingAssembly().Location

        ProtectDatExcel = Path.GetDirectoryName(fileExcel)

        fileConfiguration = New System.IO.FileInfo(ProtectDatExcel & "\ElriVo.xml")
        Dim doc As New XmlDocument()

        doc.Load(fileConfiguration.FullName)

        Dim childnode As XmlNode


        ' Only "add" nodes under configuration/Usuario are read, and only the keys made of this
        ' form's Name plus Color1 or Color2 are used. A key named, for example,
        ' "RevertirProduccionColor1" sets the top-left colour.
        For Each childnode In doc("configuration")("Usuario")
            If (childnode.Name = "add") Then
                If childnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(childnode.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If childnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(childnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next


    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim fileConfig As FileInfo
        Dim fileExcel, ProtectDatExcel As String
        fileExcel = System.Reflection.Assembly.GetExecutingAssembly().Location

        ProtectDatExcel = Path.GetDirectoryName(fileExcel)

        fileConfig = New System.IO.FileInfo(ProtectDatExcel & "\ElriVo.xml")
        Dim doc As New XmlDocument()

        doc.Load(fileConfig.FullName)

        Dim childnode As XmlNode

        ' Rewrites the value of matching keys that already exist; no key is added, so a colour
        ' with no entry in the file is not saved.
        For Each childnode In doc("configuration")("Usuario")
            If (childnode.Name = "add") Then
                If childnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    childnode.Attributes.GetNamedItem("value").Value = color1
                End If

                If childnode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    childnode.Attributes.GetNamedItem("value").Value = color2
                End If


            End If
        Next

        doc.Save(fileConfig.FullName)

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' 27 is Esc.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub

    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        Call Procesar()
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 13 is Enter and moves on to the next field. 42 is '*', which shows the field's Mensaje
        ' text and swallows the key. A character code of 0 is also swallowed.
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdProcesar.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        ' Up and Down both go to the other date, since there are only two date fields.
        Select Case e.KeyCode
            Case Keys.Up : Fecha2.Focus()
            Case Keys.Down : Fecha2.Focus()
        End Select
        Exit Sub
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Fecha1.Focus()
            Case Keys.Down : Fecha1.Focus()
        End Select
        Exit Sub
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Call Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Call Mensaje(Fecha2.Mensaje)
    End Sub

    Private Sub Procesar()
        ' The order check runs only when both dates are filled in. For example, from 10/05 to
        ' 05/05 is rejected and focus returns to the second date, while an empty date skips the
        ' check.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Call Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Exit Sub
            End If
        End If

        ' 36 is Question (32) plus YesNo (4); answering No stops before any change is made.
        If MsgBox("¿Está seguro de realizar este proceso?", 36, "Revertir Producción") = MsgBoxResult.No Then
            Exit Sub
        End If

        MDI.Refresh()
        Me.Refresh()
        Me.Cursor = Cursors.WaitCursor
        ' Disabling the form blocks a second run while the call is in progress. Finally restores
        ' the form and cursor even if the call throws, and the exception still propagates.
        Me.Enabled = False

        Try
            If sentProduccion.RevertirProduccion(Fecha1.FechaCadena, Fecha2.FechaCadena, UsuCodigo, EmpCodigo) Then
                MsgBox("Proceso terminado", MsgBoxStyle.Information, "Revertir Producción")
            Else
                MsgBox("No existen registros para continuar con el Proceso", MsgBoxStyle.Information, "Revertir Producción")
            End If
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try

        Fecha1.Focus()

    End Sub
End Class
End Namespace
