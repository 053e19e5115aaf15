' A filter form for a report: the user enters a branch range, a supplier range and a date range.
' "Mostrar" checks that each range is in order, turns the filled fields into a SQL condition
' fragment and then calls infComprasIVA. The form also saves its maximized state and background
' gradient colours in ElriVo.xml: Configuraciones reads them on load and Linea_Closing writes them
' back on close. Keyboard handling ties the fields together: Enter and the arrow keys move between
' fields, '*' opens a lookup or fills in today's date, and Escape closes the form.
Imports Funcion.Funcion
Imports Funcion.Sistema
Imports System.Data.SqlClient

Namespace stock
''' <summary>
''' Condition state lives in the condiciones field, which is rebuilt from scratch on each Mostrar
''' click. The lookup handlers share results through the Campo_*_tablas values, which must be read
''' right after Buscar_Tabla_Ultimo returns.
''' </summary>
Public Class RangoComprasIVA

    '--INSTANCIAMOS EL OBJETO FUNCION--
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Each clause added here starts with "AND " and ends with a space, so the value is empty when
    ''' no filter is set and otherwise sits after an existing condition.
    ''' </summary>
    Private condiciones As String = ""
    Private orden As String = ""
    Private existencia As Long = 0
    Private costo As Long = 0
    Private moneda_informe As Long = 0
    Private fecha_ingreso As Boolean
    Dim ann As New Funcion.Sistema

    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Only ColorChanged sets these names, and Linea_Closing stores them so that Configuraciones
    ''' can rebuild the colours with Color.FromName.
    ''' </summary>
    Dim Color1, Color2 As String
    '----------------------------por decimales------------------------------------------------------
    Dim canDecimales As Integer
    '-----------------------------------------------------------------------------------------------
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the whole form so the gradient from OnPaintBackground uses the newly
        ' picked colour at once.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient across the client area, from
    ''' TopLeftColor at the top-left to BottomRightColor at the bottom-right.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim LGBrush As System.Drawing.Brush = Nothing
        ' LinearGradientBrush throws when the rectangle has zero width or height, as with a
        ' minimized window. The empty Catch skips painting in that case, and Finally still
        ' disposes any brush that was created.
        Try
            LGBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LGBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not LGBrush Is Nothing Then
                LGBrush.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a resize must repaint everything. Without this,
    ''' only newly exposed areas would redraw and the old gradient would stay visible.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. It expects
    ''' configuration/Usuario with "add" children that carry both "key" and "value". A missing file
    ''' throws on Load. An "add" without "key" gives Nothing from GetNamedItem and fails on .Value.
    ''' </summary>
    Sub Configuraciones()
        'Obtenemos el directorio de la aplicación
        Dim AssemblyDirectory As Reflection.Assembly
        Dim NameAssembly As String
        Dim RutaApp As String
        Dim NewFileInfo As System.IO.FileInfo
        Dim NewXmlDoc As Xml.XmlDocument
        'Obtenemos el assembly actual
        AssemblyDirectory = Reflection.Assembly.GetExecutingAssembly
        'Obtenemos el nombre completo del assembly contenido incluyendo el path desde donde
        'se está ejecutando
        NameAssembly = AssemblyDirectory.Location
        'Obtenemos solamente el path dentro de la variable
        RutaApp = NameAssembly
        ' Keeps only the directory of the running assembly, so ElriVo.xml is always looked for
        ' beside the assembly and not in the current working directory.
        RutaApp = System.IO.Path.GetDirectoryName(NameAssembly)
        'Creamos el objeto FileInfo para ver si el archivo existe
        NewFileInfo = New System.IO.FileInfo(RutaApp & "\ElriVo.xml")
        'Creamos el documento xml
        NewXmlDoc = New Xml.XmlDocument
        'Cargamos el documento
        NewXmlDoc.Load(NewFileInfo.FullName)
        ' 1. Creamos una variable que contendrá un nodo del documento
        Dim objetoXmlNode As Xml.XmlNode
        ' 2. Recorremos los hijos del elemento "Usuario"
        For Each objetoXmlNode In NewXmlDoc("configuration")("Usuario")
            ' 3. Preguntamos si es un elemento "add" para obtener su valor
            If objetoXmlNode.Name = "add" Then
                ' A value of "1" maximizes the form, and any other value gives a normal window.
                ' This matches the "1"/"0" that Linea_Closing writes.
                If objetoXmlNode.Attributes.GetNamedItem("key").Value = "RangoComprasIVA" Then
                    If objetoXmlNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If objetoXmlNode.Attributes.GetNamedItem("key").Value = "RangoComprasIVAColor1" Then
                    ' The stored colour name is turned back into a Color through Color.FromName;
                    ' the name comes from Color.Name in ColorChanged.
                    TopLeftColor.Color = Color.FromName(objetoXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If objetoXmlNode.Attributes.GetNamedItem("key").Value = "RangoComprasIVAColor2" Then
                    BottomRightColor.Color = Color.FromName(objetoXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Updates only "add" entries that already exist in ElriVo.xml, then saves the file. Missing
    ''' keys are never created, so the settings are not saved until the file has them.
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Obtenemos el directorio de la aplicación
        Dim AssemblyDirectory As Reflection.Assembly
        Dim NameAssembly As String
        Dim RutaApp As String
        Dim NewFileInfo As System.IO.FileInfo
        Dim NewXmlDoc As Xml.XmlDocument
        'Obtenemos el assembly actual
        AssemblyDirectory = Reflection.Assembly.GetExecutingAssembly
        'Obtenemos el nombre completo del assembly contenido incluyendo el path desde donde
        'se está ejecutando
        NameAssembly = AssemblyDirectory.Location
        'Obtenemos solamente el path dentro de la variable
        RutaApp = NameAssembly
        ' Finds the same file as Configuraciones, because the path is built the same way from the
        ' executing assembly.
        RutaApp = System.IO.Path.GetDirectoryName(NameAssembly)
        'Creamos el objeto FileInfo para ver si el archivo existe
        NewFileInfo = New System.IO.FileInfo(RutaApp & "\ElriVo.xml")
        'Creamos el documento xml
        NewXmlDoc = New Xml.XmlDocument
        'Cargamos el documento
        NewXmlDoc.Load(NewFileInfo.FullName)
        ' 1. Creamos una variable que contendrá un nodo del documento
        Dim objetoXmlNode As Xml.XmlNode
        ' 2. Recorremos los hijos del elemento "Usuario"
        For Each objetoXmlNode In NewXmlDoc("configuration")("Usuario")
            ' 3. Preguntamos si es un elemento "add" para guardar su valor
            If objetoXmlNode.Name = "add" Then
                ' Saves the current window state as "1" for maximized and "0" for anything else,
                ' so a minimized form is saved as "0" and reopens normal.
                If objetoXmlNode.Attributes.GetNamedItem("key").Value = "RangoComprasIVA" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        objetoXmlNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        objetoXmlNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If objetoXmlNode.Attributes.GetNamedItem("key").Value = "RangoComprasIVAColor1" Then
                    objetoXmlNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If objetoXmlNode.Attributes.GetNamedItem("key").Value = "RangoComprasIVAColor2" Then
                    objetoXmlNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next


        ' Overwrites the whole file on every close, including entries this form did not change.
        NewXmlDoc.Save(NewFileInfo.FullName)
    End Sub
    ''' <summary>
    ''' Styles only the direct children of elControl, with no recursion, so controls inside a
    ''' GroupBox or panel keep their font and colour and get no Escape handler. Each font size is a
    ''' TAMANO value plus 0.25 points; for example, if TAMANO1 is 8, TAMFU1 is 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim TAMFU1 As Single = CDbl(TAMANO1) + 0.25
        Dim TAMFU2 As Single = CDbl(TAMANO2) + 0.25
        Dim TAMFU3 As Single = CDbl(TAMANO3) + 0.25
        Dim TAMFU4 As Single = CDbl(TAMANO4) + 0.25

        For Each hijo As Control In elControl.Controls

            ' Controls are matched by the exact, case-sensitive name of their runtime type. A
            ' standard ComboBox matches here and gets TAMFU1 and CONCOLOR1, while the check for
            ' "Combobox" further down matches only a type spelled with a lowercase b. A subclass
            ' with a different type name matches none of these checks.
            If hijo.GetType.Name = "TextBox" Or hijo.GetType.Name = "RadioButton" Or
                    hijo.GetType.Name = "TxtConta" Or hijo.GetType.Name = "ComboBox" Then
                hijo.Font = New Font("Microsoft Sans Serif", TAMFU1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' ColorRed, ColorGreen and ColorBlue split one stored colour value into the three
                ' parts that Color.FromArgb needs.
                hijo.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If

            If hijo.GetType.Name = "Label" Or hijo.GetType.Name = "GroupBox" Then
                hijo.Font = New Font("Microsoft Sans Serif", TAMFU2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                hijo.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If

            If hijo.GetType.Name = "CheckBox" Then
                hijo.Font = New Font("Microsoft Sans Serif", TAMFU1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                hijo.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If

            If hijo.GetType.Name = "Button" Then
                hijo.Font = New Font("Microsoft Sans Serif", TAMFU3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                hijo.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If

            If hijo.GetType.Name = "TxtMoneda" Then
                hijo.Font = New Font("Microsoft Sans Serif", TAMFU3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                hijo.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If

            If hijo.GetType.Name = "Combobox" Then
                hijo.Font = New Font("Microsoft Sans Serif", TAMFU3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                hijo.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If

            ' Every direct child gets Salir, whatever its type. Calling AsignarEventos again would
            ' attach a second handler to each control.
            AddHandler hijo.KeyPress, AddressOf Salir

        Next
    End Sub
    ''' <summary>
    ''' Character code 27 is Escape, so pressing Escape in any control wired by AsignarEventos
    ''' closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 27 Then Me.Close()

    End Sub

    ''' <summary>
    ''' The text "0" means "nothing to show", so the results of the sentFuncion checks can be passed
    ''' straight in. Any other text appears in the auto-hiding WinPopup1 with the title "ElriVo".
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = 1
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = 1
            WinPopup1.WinPopupGosth = 1
        End If
    End Sub
    ''' <summary>
    ''' After clearing the fields, cargarsucursal fills both branch bounds with the current branch,
    ''' and Fecha2 is set to today. The default filter is therefore a single branch with no start
    ''' date.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = "" : TextBox2.Text = ""
        TextBox4.Text = "" : TextBox5.Text = ""
        Fecha1.Clear() : Fecha2.Clear()
        Label7.Text = "" : Label8.Text = ""
        Label11.Text = "" : Label12.Text = ""


        cargarsucursal()
        ' ToShortDateString uses the current culture's short date format, which Fecha2 must
        ' accept.
        Fecha2.Text = Now.ToShortDateString
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' The "&amp;" in each button caption marks the Alt access key, so Alt+M runs the report and
    ''' Alt+L clears the fields.
    ''' </summary>
    Sub texto()
        Label13.Text = "Desde Sucursal" : Label12.Text = "Hasta Sucursal"
        Label1.Text = "Desde Proveedor" : Label2.Text = "Hasta Proveedor" : Label3.Text = "Desde Fecha" : Label4.Text = "Hasta Fecha"
        cmdMostrar.Text = "&Mostrar" : cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub
    ''' <summary>
    ''' AsignarEventos runs first so styling and the Escape handler are in place before anything
    ''' else. Limpiar loads the current branch, texto sets the captions, and Configuraciones runs
    ''' last so the saved window state and colours are applied after the other setup.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click

        Limpiar()

    End Sub
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion and infComprasIVA run only when Validaciones passes, and ArmarCondicion
        ' runs first so condiciones matches the values now in the fields.
        If Validaciones() Then
            ArmarCondicion()
            infComprasIVA()
        End If

    End Sub
    ''' <summary>
    ''' For each range there are four cases: both bounds filled gives &gt;= and &lt;=, only "desde"
    ''' gives &gt;=, only "hasta" gives &lt;=, and neither adds nothing. Single quotes are doubled
    ''' before the values are put inside quoted SQL literals. For example, TextBox5 = "3" with
    ''' TextBox4 empty gives "AND S.NUMSUCURSAL &gt;= '3' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If TextBox5.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then condiciones = condiciones + "AND S.NUMSUCURSAL >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        If TextBox5.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then condiciones = condiciones + "AND S.NUMSUCURSAL >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
        If TextBox5.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then condiciones = condiciones + "AND S.NUMSUCURSAL <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then condiciones = condiciones + "AND PRO.NUMPROVEEDOR >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND PRO.NUMPROVEEDOR <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then condiciones = condiciones + "AND PRO.NUMPROVEEDOR >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then condiciones = condiciones + "AND PRO.NUMPROVEEDOR <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "

        ' Both date bounds are sent as quoted text wrapped in CAST(... AS DATETIME), so the
        ' database converts FechaCadena rather than the client.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then condiciones = condiciones + "AND C.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME) AND C.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then condiciones = condiciones + "AND C.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then condiciones = condiciones + "AND C.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena.Replace("'", "''") & "' AS DATETIME) "

    End Sub
    ''' <summary>
    ''' Order is checked only when both ends of a range are filled. If both are numeric they are
    ''' compared with Val, otherwise as strings. For example, "9" and "10" pass as numbers (9 &lt;
    ''' 10), but "A9" and "A10" fail as strings because "A9" sorts after "A10". On failure the popup
    ''' appears, focus moves to the "hasta" field and the function returns False.
    ''' </summary>
    Function Validaciones() As Boolean

        'sucursal
        If TextBox5.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then

            If IsNumeric(TextBox5.Text) And IsNumeric(TextBox4.Text) Then
                If Val(TextBox5.Text) > Val(TextBox4.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Validaciones = False
                    Exit Function
                End If
            Else
                If TextBox5.Text > TextBox4.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Validaciones = False
                    Exit Function
                End If
            End If
        End If
        'proveedor
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then

            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) Then
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Validaciones = False
                    Exit Function
                End If
            Else
                If TextBox1.Text > TextBox2.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Validaciones = False
                    Exit Function
                End If
            End If
        End If
        'fecha
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Equal dates pass; only a "hasta" earlier than the "desde" is rejected.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Validaciones = False
                Exit Function
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Keys.Enter (13) equals the character code of Enter, so Enter moves focus on. Code 42 is '*':
    ''' it opens the supplier lookup, and a result is applied only when Campo_clave_tablas is not
    ''' zero. Setting tecla to 0 marks the event handled, so the '*' is not typed into the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Long = Asc(e.KeyChar)
        If tecla = Keys.Enter Then TextBox2.Focus()
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("PROVEEDOR", "NOMBRE", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "RUC", "", "", "", "", "", "")
            'MOSTRAMOS EL RESULTADO QUE NOS DEVUELVE LA FUNCION
            If Not Campo_clave_tablas = 0 Then
                ' The Tag keeps the record key, while Text shows the supplier number that
                ' ArmarCondicion and Validaciones compare.
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Long = Asc(e.KeyChar)
        If tecla = Keys.Enter Then Fecha1.Focus()
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("PROVEEDOR", "NOMBRE", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "RUC", "", "", "", "", "", "")
            'MOSTRAMOS EL RESULTADO QUE NOS DEVUELVE LA FUNCION
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Here '*' fills in today's date instead of opening a lookup, and Enter moves on to Fecha2.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim tecla As Long = Asc(e.KeyChar)
        If tecla = Keys.Enter Then Fecha2.Focus()
        If tecla = 42 Then
            Fecha1.Text = Now.ToShortDateString
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim tecla As Long = Asc(e.KeyChar)
        ' Enter on the last field moves to the Mostrar button, so Enter from TextBox5 goes
        ' TextBox4, TextBox1, TextBox2, Fecha1, Fecha2 and then cmdMostrar.
        If tecla = Keys.Enter Then cmdMostrar.Focus()
        If tecla = 42 Then
            Fecha2.Text = Now.ToShortDateString
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The arrow keys move around a closed ring: Down goes TextBox5, TextBox4, TextBox1, TextBox2,
    ''' Fecha1, Fecha2 and back to TextBox5, and Up goes the other way.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Looks up the number and description of the branch given by SucCodigo and EmpCodigo, then
    ''' copies them into the "hasta" side so the default range covers exactly that branch.
    ''' </summary>
    Private Sub cargarsucursal()
        TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label11.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)

        TextBox4.Text = TextBox5.Text
        Label10.Text = Label11.Text

    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Long = Asc(e.KeyChar)
        If tecla = Keys.Enter Then TextBox4.Focus()
        If tecla = 42 Then
            ' Branch lookup works like the supplier lookup, but it returns SUCURSAL fields and
            ' fills Label11 with the description.
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            'MOSTRAMOS EL RESULTADO QUE NOS DEVUELVE LA FUNCION
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Long = Asc(e.KeyChar)
        If tecla = Keys.Enter Then TextBox1.Focus()
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            'MOSTRAMOS EL RESULTADO QUE NOS DEVUELVE LA FUNCION
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' When the user leaves the field, descripcion_rango gets the field, its label, the column, the
    ''' table and the display expression, and then validacion_rango_informe checks the supplier
    ''' pair. Each result goes through Mensaje, so a "0" shows nothing.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label7, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))

    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label8, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' Branch fields do the same with NUMSUCURSAL and the trimmed DESSUCURSAL. The pair is
        ' always passed as TextBox5 ("desde") then TextBox4 ("hasta").
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label10, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox4))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox5, Label11, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox4))
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
End Namespace
