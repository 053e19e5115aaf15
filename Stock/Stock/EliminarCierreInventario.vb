' Deletes one inventory closing for a branch on a given date: the type-1 closing (RadioButton1) or
' the type-0 closing (RadioButton2, the default). The user picks a branch in TextBox2 and a date
' in Fecha1, and both fields offer a '*' lookup. Cerrar checks that a closing exists on that date
' and that none comes later, finds the previous closing date and passes everything to the
' inventory object's delete method. Load reads the window state and the two gradient colours from
' ElriVo.xml next to the running assembly, and Closing writes them back, with Color1 and Color2
' carrying the colour names between the two.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Xml

Namespace Stock
Partial Public Class EliminarCierreInventario
    ''' <summary>
    ''' Single instance whose EliminarCierre or EliminarCierreParcial runs the deletion, but only
    ''' after Cerrar has passed every check.
    ''' </summary>
    Dim sentInventario As New QuaneRio.Inventario
    ''' <summary>
    ''' Colour names last recorded by ColorChanged; _Closing writes them to the settings file as
    ''' they stand.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    ''' <summary>
    ''' Limpiar runs right after InitializeComponent, so the form opens blank with the type-0 option
    ''' selected before Load applies the saved settings.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Limpiar()
    End Sub

    ''' <summary>
    ''' Refresh repaints with the new gradient. The names are then stored as strings because the
    ''' settings file keeps colours by name and Configuraciones turns them back into colours with
    ''' Color.FromName.
    ''' </summary>
    Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from the top-left picker colour to the
    ''' bottom-right one in place of the plain background; the Finally block disposes the brush even
    ''' when the fill fails.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush
        Try
            ' Use LinearGradientBrush to draw gradient background
            br = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, _
            BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the "add" entries under configuration/Usuario. Key CierreInventarioGeneral maximizes
    ''' the form when its value is "1" and sets Normal for any other value, and the two Color keys
    ''' set the pickers by colour name. Any other key is ignored.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = Ensamblado.Location
        Dim Directorio As String = Ruta
        Directorio = System.IO.Path.GetDirectoryName(Ruta)
        Dim DirApp As New System.IO.FileInfo(Directorio & "\ElriVo.xml")
        Dim strArchivo As String = DirApp.FullName
        Dim doc As New XmlDocument()
        doc.Load(strArchivo)
        Dim Nodo As XmlNode
        ' Only elements named add are examined, so other nodes in the section are skipped.
        For Each Nodo In doc.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneral" Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor1" Then
                    TopLeftColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor2" Then
                    BottomRightColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it updates the same three keys in the loaded document and saves it
    ''' to the same path, so the next Load restores the window state and colours. A key missing from
    ''' the file is not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = Ensamblado.Location
        Dim Directorio As String = Ruta
        Directorio = System.IO.Path.GetDirectoryName(Ruta)
        Dim DirApp As New System.IO.FileInfo(Directorio & "\ElriVo.xml")
        Dim strArchivo As String = DirApp.FullName
        Dim doc As New XmlDocument()
        doc.Load(strArchivo)
        Dim Nodo As XmlNode
        For Each Nodo In doc.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneral" Then
                    ' Every state other than maximized, minimized included, is saved as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(DirApp.FullName)

    End Sub
    ''' <summary>
    ''' Character 27 (Esc) closes the form; Load attaches this handler to the form's KeyPress.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 27 Then Me.Close() 'Sale del programa
    End Sub
    ''' <summary>
    ''' RadioButton2 checked means Cerrar works on type-0 closings unless the user switches.
    ''' </summary>
    Private Sub Limpiar()
        TextBox2.Text = ""
        Fecha1.ResetText()
        Label5.Text = ""
        RadioButton1.Checked = False
        RadioButton2.Checked = True
    End Sub
    Private Sub CierreInventario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        Configuraciones()
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        ' A character not found in StringCadena becomes 0 and is swallowed at the end. Enter (13)
        ' moves to the date and '*' (42) opens the branch lookup, but only when those characters
        ' are in StringCadena.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then Tecla = 0
        If Tecla = 13 Then Fecha1.Focus()
        If Tecla = 42 Then
            ' A returned key of "0" means nothing was chosen and the fields stay as they were. On
            ' a pick, the key goes into Tag, which every later query uses; the number goes into
            ' Text and the description into Label5.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = "0" Then
                TextBox2.Tag = Val(Campo_clave_tablas)
                TextBox2.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub _KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then cmdCierre.Focus()
        If Tecla = 42 Then
            ' Lists the closing dates recorded for the branch in TextBox2.Tag, formatted
            ' dd/mm/yyyy (style 103). A branch must be chosen first, because its Tag is
            ' concatenated into the filter.
            Buscar_Tabla("INVENTARIODIFERENCIA ID INNER JOIN SUCURSAL S ON S.CODSUCURSAL = ID.CODSUCURSAL", "CONVERT(VARCHAR(10), ID.FECHACIERRE, 103)", "CONVERT(VARCHAR(10), MAX(ID.FECHACIERRE), 103)", "MAX(RTRIM(S.NUMSUCURSAL))", "Buscar Cierre", "S.CODSUCURSAL = " & TextBox2.Tag & " AND ID.CODEMPRESA = ", "ID.FECHACIERRE", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = "0" Then
                Fecha1.Text = Campo_descripcion_tablas
            End If
            ' Zeroing Tecla makes the last line mark the '*' as handled, so it is not typed into
            ' the date.
            Tecla = 0
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Up (38) and Down (40) both go to the date; with only two fields, the arrows toggle between
    ''' them.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case 38 : Fecha1.Focus()
            Case 40 : Fecha1.Focus()
        End Select
    End Sub

    Private Sub _KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case 38 : TextBox2.Focus()
            Case 40 : TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Checks the typed branch code against SUCURSAL for the current company and shows the message
    ''' the helper returns.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdCierre, TextBox2, Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub
    Private Sub _Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    ''' <summary>
    ''' Hover colouring: black when the pointer leaves a button, LightSeaGreen while it is over it.
    ''' </summary>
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

    Private Sub cmdSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
    Private Sub cmdCierre_Click(sender As Object, e As EventArgs) Handles cmdCierre.Click
        Cerrar()
    End Sub
    ''' <summary>
    ''' Checks run in this order: branch filled, date filled, a closing of the selected type on
    ''' exactly that date, and no later closing of that type. Each failure shows a message,
    ''' refocuses and exits without deleting. Nothing is deleted until the user answers Yes.
    ''' </summary>
    Public Sub Cerrar()
        Dim Proceso As String

        If Me.TextBox2.Text = "" Then
            Mensaje("Ingrese la Sucursal")
            TextBox2.Focus()
            Exit Sub
        End If

        If Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha")
            Fecha1.Focus()
            Exit Sub
        End If

        If RadioButton1.Checked Then
            ' Counts INVENTARIODIFERENCIA rows of type 1 on exactly that date; the filter ends in
            ' CODSUCURSAL, and the branch key and company code are passed separately. Single
            ' quotes in the date are doubled before it goes inside the SQL literal.
            If funcion.Validar_Tabla("CODDIFERENCIA", "INVENTARIODIFERENCIA", "TIPOINVENTARIO = 1 AND FECHACIERRE = " &
                                       "CAST('" & Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME) AND " &
                                       "CODSUCURSAL", TextBox2.Tag, EmpCodigo) = 0 Then
                MsgBox("No Existe cierre con la fecha ingresada." & vbCrLf & "Proceso no puede continuar", vbInformation, "Eliminar Cierre")
                Fecha1.Focus()
                Exit Sub
            End If

            ' Closings are removed newest first. If a type-1 closing exists on 10/03 and the user
            ' asks to delete 05/03, this count is above zero and the deletion is refused.
            If funcion.Validar_Tabla("CODDIFERENCIA", "INVENTARIODIFERENCIA", "TIPOINVENTARIO = 1 AND FECHACIERRE > " &
                                "CAST('" & Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME) AND " &
                                "CODSUCURSAL", TextBox2.Tag, EmpCodigo) > 0 Then
                MsgBox("Existe un cierre posterior al que está intentando eliminar." & vbCrLf & "Proceso no puede continuar", vbInformation, "Eliminar Cierre")
                Fecha1.Focus()
                Exit Sub
            End If
        Else
            ' The same two checks as the type-1 branch, run against type-0 closings.
            If funcion.Validar_Tabla("CODDIFERENCIA", "INVENTARIODIFERENCIA", "TIPOINVENTARIO = 0 AND FECHACIERRE = " &
                                       "CAST('" & Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME) AND " &
                                       "CODSUCURSAL", TextBox2.Tag, EmpCodigo) = 0 Then
                MsgBox("No Existe cierre con la fecha ingresada." & vbCrLf & "Proceso no puede continuar", vbInformation, "Eliminar Cierre")
                Fecha1.Focus()
                Exit Sub
            End If

            If funcion.Validar_Tabla("CODDIFERENCIA", "INVENTARIODIFERENCIA", "TIPOINVENTARIO = 0 AND FECHACIERRE > " &
                                "CAST('" & Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME) AND " &
                                "CODSUCURSAL", TextBox2.Tag, EmpCodigo) > 0 Then
                MsgBox("Existe un cierre posterior al que está intentando eliminar." & vbCrLf & "Proceso no puede continuar", vbInformation, "Eliminar Cierre")
                Fecha1.Focus()
                Exit Sub
            End If
        End If

        ' Proceso gets the latest FECHACIERRE before the chosen date for the branch. The filter
        ' has no TIPOINVENTARIO condition, so closings of both types count. Proceso becomes the
        ' third argument of the delete call.
        Proceso = funcion.MinimoFecha("0), MAX(FECHACIERRE",
                                       "INVENTARIODIFERENCIA " &
                                       "WHERE CODSUCURSAL = " & TextBox2.Tag & " AND FECHACIERRE < CAST('" & Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME)")

        ' When there is no earlier closing (result "0" or empty), a fixed start date is used:
        ' 01/01/2009 when the branch number is "1", otherwise 01/01/1900.
        If Proceso = "0" Or Proceso = "" Then
            If TextBox2.Text.Trim = "1" Then
                Proceso = "01/01/2009"
            Else
                Proceso = "01/01/1900"
            End If
        End If
        If MsgBox("¿Desea eliminar el Cierre de Inventario?", vbYesNo + vbQuestion, "Eliminar Cierre") = vbYes Then
            If RadioButton1.Checked = True Then
                ' On success only the date is cleared, so another closing of the same branch can
                ' be deleted next. A False result leaves every field as it was.
                If sentInventario.EliminarCierre(TextBox2.Tag, Fecha1.FechaCadena, Proceso, EmpCodigo, UsuCodigo) Then
                    Mensaje("Cierre eliminado")
                    Fecha1.ResetText()
                    Fecha1.Focus()
                Else
                    Mensaje("El proceso no puede continuar")
                End If
            Else
                If sentInventario.EliminarCierreParcial(TextBox2.Tag, Fecha1.FechaCadena, Proceso, EmpCodigo, UsuCodigo) Then
                    Mensaje("Cierre eliminado")
                    Fecha1.ResetText()
                    Fecha1.Focus()
                Else
                    Mensaje("El proceso no puede continuar")
                End If
            End If

        End If

    End Sub


End Class
End Namespace
