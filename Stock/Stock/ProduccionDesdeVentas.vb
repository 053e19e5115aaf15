' Collects a date range, a branch and an optional product range, passes them to
' accesoProduccion.InsertarProduccion, and reports whether it found records to process. The form
' also keeps its two gradient colours between sessions. On load it sets its captions, defaults
' both dates to today and the branch to the current one, then reads its colours from ElriVo.xml
' beside the executing assembly; on closing it writes the names held in color1 and color2 back to
' that file. Enter and the arrow keys move between the fields, and * opens a search that fills a
' field from the shared Campo_*_tablas values.
#Region " Imports "

Imports WinPopup
Imports System.Xml
Imports System.Reflection.Assembly
Imports System.IO
Imports System.IO.Path

#End Region

Namespace Stock
Partial Public Class ProduccionDesdeVentas

    'Accesos a Datos
    Dim accesoProduccion As New SentProduccion.Produccion

    ''' <summary>
    ''' Colour names written to the XML file in _Closing. They are filled by ColorChanged and
    ''' Configuraciones; if neither runs, they stay Nothing.
    ''' </summary>
    Dim color1, color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
    End Sub

#Region " Degradè Color "
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        ' This name is what _Closing saves and what Configuraciones later turns back into a
        ' colour with Funcion.AColor.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient across the whole client area, from TopLeftColor in the top-left
    ''' corner to BottomRightColor in the bottom-right. When the form is minimised the client
    ''' rectangle has zero size and the LinearGradientBrush constructor throws. The empty Catch then
    ''' leaves the background unpainted, and Finally disposes the brush only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim l_LinearGradientBrush As System.Drawing.Brush = Nothing

        Try
            l_LinearGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, _
                                BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(l_LinearGradientBrush, Me.ClientRectangle)

        Catch
        Finally
            If Not l_LinearGradientBrush Is Nothing Then
                l_LinearGradientBrush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is computed from the current ClientRectangle, so a full repaint is forced on
    ''' resize. Without it, only the newly exposed strips would be painted, and their gradient would
    ''' not match the rest.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
#End Region

    ''' <summary>
    ''' The order matters. Limpiar needs the captions and handlers in place, and Configuraciones
    ''' runs last so the saved colours replace the designer defaults.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
    End Sub
    Private Sub Texto()
        Label1.Text = "Desde Fecha"
        Label2.Text = "Hasta Fecha"
        Label3.Text = "Desde Sucursal"
        Label4.Text = "Desde Producto"
        Label7.Text = "Hasta Producto"
        ' Hooks Escape on the form itself to close it, through Salir.
        AddHandler MyBase.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Clears every input and description, then sets both dates to today. It fills TextBox1 with
    ''' the number of the current branch (SucCodigo) and calls TextBox1_Validated directly.
    ''' Validated only fires when focus leaves the box, so the direct call is what fills Label5 with
    ''' the branch description at start-up.
    ''' </summary>
    Private Sub Limpiar()
        Fecha1.ResetText()
        Fecha2.ResetText()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Label5.Text = ""
        Label6.Text = ""
        Label8.Text = ""
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox1_Validated(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Looks for "add" entries under configuration/Usuario whose key is the form's Name plus
    ''' "Color1" or "Color2", and applies each value to the matching colour picker. It also records
    ''' the resulting name in color1 or color2, so that closing writes back the same value even if
    ''' the user never changes a colour. Load throws if the file is missing.
    ''' </summary>
    Public Sub Configuraciones()

        Dim this_assembly As System.Reflection.Assembly

        this_assembly = System.Reflection.Assembly.GetExecutingAssembly()

        'Obtener una referencia para el archivo
        Dim pathToAssembly As String = this_assembly.Location
        Dim pathToXmlFile As String = pathToAssembly
        pathToXmlFile = GetDirectoryName(pathToAssembly)

        Dim XmlArchivo As New FileInfo(pathToXmlFile & "\ElriVo.xml")


        Dim objDocXml As New XmlDocument

        objDocXml.Load(XmlArchivo.FullName)

        Dim miElem As XmlNode

        For Each miElem In objDocXml("configuration").Item("Usuario")
            If miElem.Name = "add" Then
                If miElem.Attributes().GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' A name that is not a known colour is read as the hexadecimal ARGB that
                    ' Color.Name gives; with no matching key the designer default stays.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(miElem.Attributes().GetNamedItem("value").Value.ToString)
                    color1 = Me.TopLeftColor.Color.Name.ToString
                End If
                If miElem.Attributes().GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(miElem.Attributes().GetNamedItem("value").Value.ToString)
                    color2 = Me.BottomRightColor.Color.Name.ToString
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' Rewrites only existing keys named after the form. If the file has no entry for a colour,
    ''' nothing is added for it, and the next Configuraciones call keeps the designer default.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Obtener una referencia para el archivo

        Dim this_assembly As System.Reflection.Assembly
        this_assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim pathToAssembly As String = this_assembly.Location
        Dim pathToXmlFile As String = pathToAssembly
        pathToXmlFile = GetDirectoryName(pathToAssembly)
        Dim XmlArchivo As New FileInfo(pathToXmlFile & "\ElriVo.xml")

        Dim objDocXml As New XmlDocument

        objDocXml.Load(XmlArchivo.FullName)

        Dim miElem As XmlNode

        For Each miElem In objDocXml("configuration").Item("Usuario")
            If miElem.Name = "add" Then
                If miElem.Attributes().GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    miElem.Attributes().GetNamedItem("value").Value = color1
                End If
                If miElem.Attributes().GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    miElem.Attributes().GetNamedItem("value").Value = color2
                End If
            End If
        Next
        objDocXml.Save(XmlArchivo.FullName)
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case (Asc(e.KeyChar))
            Case 27 ' ESC = Salir
                Me.Close()
        End Select
    End Sub

    Private Sub cmdProcesar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        Procesar()
    End Sub

    ''' <summary>
    ''' Enter moves to the next field and * shows the date control's message. The KeyChar 0 case
    ''' marks the key as handled so it goes no further.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13 ' Enter
                Fecha2.Focus()
            Case 42 ' *
                Mensaje(Fecha1.Mensaje)
                e.Handled = True
            Case 0 ' Blokeo las flechas
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13 ' Enter
                TextBox1.Focus()
            Case 42 ' *
                Mensaje(Fecha2.Mensaje)
                e.Handled = True
            Case 0 ' Blokeo las flechas
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13 ' Enter
                TextBox2.Focus()
            Case 42 ' *
                ' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas are shared
                ' values left by Buscar_Tabla. The box, its Tag and its label are only overwritten
                ' when the key is not "0"; otherwise the previous entry stays.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label5.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            Case 0 ' Blokeo las flechas
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13 ' Enter
                TextBox3.Focus()
            Case 42 ' *
                ' The filter text limits the list to products with at least one PRODUCCIONFORMULA
                ' row. This search and the one in TextBox3_KeyPress differ only in the caption of
                ' the date column.
                Buscar_Tabla("PRODUCTOS P", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Productos", _
                             "(SELECT COUNT(*) FROM PRODUCCIONFORMULA PF WHERE PF.CODPRODUCTO = P.CODPRODUCTO) > 0 AND CODEMPRESA = ", "", "", _
                             "P.CODIGOORIGINAL", "Código Original", _
                             "CONVERT(VARCHAR, P.FECHAINGRESO, 103)", "Receta", "", "", "", "", "")

                If Campo_clave_tablas <> "0" Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label6.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            Case 0 ' Blokeo las flechas
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13 ' Enter
                cmdProcesar.Focus()
            Case 42 ' *
                Buscar_Tabla("PRODUCTOS P", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Productos", _
                            "(SELECT COUNT(*) FROM PRODUCCIONFORMULA PF WHERE PF.CODPRODUCTO = P.CODPRODUCTO) > 0 AND CODEMPRESA = ", "", "", _
                            "P.CODIGOORIGINAL", "Código Original", _
                            "CONVERT(VARCHAR, P.FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

                If Campo_clave_tablas <> "0" Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label8.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            Case 0 ' Blokeo las flechas
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up and Down move around a ring of five fields: Fecha1, Fecha2, TextBox1, TextBox2, TextBox3,
    ''' then back to Fecha1. Up from Fecha1 therefore lands on TextBox3.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Looks up the typed text as a branch number (NUMSUCURSAL) and puts the description into
        ' Label5. TextBox2 and TextBox3 are instead looked up as barcodes (CODIGOBARRA) in
        ' PRODUCTOS.
        Mensaje(funcion.descripcion_rango(TextBox1, Label5, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label6, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label8, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' The date order is checked only when both dates are filled in; with either date empty the
    ''' check is skipped. A branch is required, and the product bounds are optional.
    ''' </summary>
    Private Sub Procesar()
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Exit Sub
            End If
        End If
        If TextBox1.Text = "" Then
            Mensaje("Ingrese Sucursal")
            TextBox1.Focus()
        Else
            If Not (TextBox2.Text.Trim.Length = 0) And Not (TextBox3.Text.Trim.Length = 0) Then
                ' The bounds are compared as strings, character by character, so "B100" counts as
                ' lower than "B2".
                If TextBox2.Text > TextBox3.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox3.Focus()
                    Exit Sub
                End If
            End If
            ' Answering No returns before anything is disabled or sent.
            If MsgBox("¿Está seguro de realizar este proceso?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Producción") = MsgBoxResult.No Then Exit Sub
            Me.Refresh()
            Cursor = Cursors.WaitCursor
            ' The form is disabled during the call, and Finally re-enables it and restores the
            ' cursor. If InsertarProduccion throws, the exception still propagates, and Fecha1
            ' does not get focus.
            Me.Enabled = False
            Try
            ' The branch is passed as TextBox1.Tag together with the Label5 description, while the
            ' products go as the typed text of TextBox2 and TextBox3. A False result is reported
            ' as having no records to process.
            If accesoProduccion.InsertarProduccion(Fecha1.FechaCadena, Fecha2.FechaCadena, TextBox1.Tag, Label5.Text, _
                TextBox2.Text, TextBox3.Text, UsuCodigo, EmpCodigo) Then
                MsgBox("Proceso terminado", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Producción")
            Else
                MsgBox("No existen registros para continuar con el Proceso", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Producción")
            End If
            Finally
            Me.Enabled = True
            Cursor = Cursors.Default
            End Try
            Fecha1.Focus()
        End If
    End Sub
End Class
End Namespace
