' Drives a report filter form: the user picks a range of branches and a range of dates, and the
' Mostrar button checks those bounds, turns them into SQL fragments and hands off to
' infTarjetaResumen. Branch codes can be typed, or chosen by pressing '*', which opens a lookup
' dialog whose result comes back through shared variables and is bound into the text box. Up and
' Down move focus in a ring over the four inputs, Enter moves forward, and Escape closes the form
' from any top-level control. On load the form styles its controls, clears the inputs and then
' restores window state and gradient colours from ElriVo.xml. On closing it writes those values
' back to the same file.
Imports System.IO
Imports System.Xml
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports BD.Ados
Imports System.ComponentModel
Imports BD

Namespace stock
Partial Public Class TarjetaResumen
    Dim SentInformes As New SentInformes.Informes()
    Dim sentFuncion As New Funcion.Funcion

    ''' <summary>
    ''' Filter fragments built by ArmarCondicion and ArmarCondicion1; each non-empty one begins with
    ''' AND so it can be appended after an existing WHERE clause.
    ''' </summary>
    Dim condicionesCobranza As String
    Dim condicionesPendiente As String
    Dim condicionesContado As String
    Dim Condiciones As String
    Dim Condiciones1 As String

    ''' <summary>
    ''' Colour names recorded by ColorChanged and written to ElriVo.xml by _Closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim canDecimales As Integer
    ''' <summary>
    ''' Set back to 0 by Limpiar together with the default radio choice.
    ''' </summary>
    Dim TInforme As Integer

    ''' <summary>
    ''' The colour names kept here are what _Closing writes back, and Configuraciones reads them
    ''' with AColor. A named colour such as "SteelBlue" survives the round trip, and so does
    ''' the hex name of a custom colour.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaint first so the background gradient picks up the new picker colours at once.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim pincel As Brush = Nothing
        Try
            ' The gradient runs from the top-left colour to the bottom-right colour across the
            ' whole client area. An empty client rectangle, as when the form is minimized, makes
            ' the brush constructor throw; the empty Catch then leaves the background unpainted.
            pincel = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(pincel, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally so it is released even when painting fails.
            If pincel IsNot Nothing Then pincel.Dispose()
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The gradient is sized to the client rectangle, so the whole surface is repainted on
        ' every resize rather than only the newly exposed strip.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. Under configuration/Usuario, "add" nodes keyed
    ''' by the form's Name hold the window state ("1" means maximized). The keys Name &amp; "Color1"
    ''' and Name &amp; "Color2" hold the gradient colours. A missing file, section or key attribute
    ''' makes this throw.
    ''' </summary>
    Sub Configuraciones()
        Dim myasm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = myasm.Location
        Dim dirrec As String = ruta
        dirrec = IO.Path.GetDirectoryName(ruta)
        Dim infoArchivo As FileInfo = New FileInfo(dirrec & "\" & "ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(infoArchivo.FullName)
        Dim nodo As XmlNode
        ' Each add node is tested against all three keys, so the order of entries in the file does
        ' not matter; if a key appears twice, the later node wins.
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than "1", including "0", gives the normal window state.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it rewrites the values of matching add nodes and saves the file. It
    ''' only updates keys already present, so a form whose keys are absent from the file has nothing
    ''' saved. Any exception here, such as a missing file, escapes from the Closing handler.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim myasm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim ruta As String = myasm.Location
        Dim dirrec As String = ruta
        dirrec = IO.Path.GetDirectoryName(ruta)
        Dim infoArchivo As FileInfo = New FileInfo(dirrec & "\" & "ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(infoArchivo.FullName)
        Dim nodo As XmlNode
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 hold whatever ColorChanged last recorded.
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is saved back over the same path it was loaded from.
        doc.Save(infoArchivo.FullName)
    End Sub

    ''' <summary>
    ''' Applies fonts and fore colours from shared settings and hooks Escape handling. Only the
    ''' immediate children of elControl are visited, so controls inside a GroupBox or other
    ''' container keep their designer look and get no Escape handler. Matching is by the exact
    ''' runtime type name, so a control whose class has another name is skipped.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Windows.Forms.Control)
        Dim sentFuncion As New Funcion.Funcion

        Dim Tam1 As Single
        Dim Tam2 As Single
        Dim Tam3 As Single
        Dim Tam4 As Single

        ' Each size is the shared setting plus a quarter point; a setting of 8 gives 8.25.
        Tam1 = TAMANO1 + 0.25
        Tam2 = TAMANO2 + 0.25
        Tam3 = TAMANO3 + 0.25
        Tam4 = TAMANO4 + 0.25

        ' Salir is attached to the container and to each child, so Escape closes the form
        ' whichever of them has focus.
        AddHandler elControl.KeyPress, AddressOf Salir
        For Each ctl As Windows.Forms.Control In elControl.Controls
            AddHandler ctl.KeyPress, AddressOf Salir

            If ctl.GetType().Name = "TextBox" Or ctl.GetType().Name = "RadioButton" Or ctl.GetType().Name = "TxtConta" Or ctl.GetType().Name = "ComboBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", Tam1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' ColorRed, ColorGreen and ColorBlue split one stored colour setting into the
                ' three components FromArgb needs.
                ctl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If

            If ctl.GetType().Name = "Label" Or ctl.GetType().Name = "GroupBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", Tam2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If

            If ctl.GetType().Name = "CheckBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", Tam1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If

            If ctl.GetType().Name = "Button" Then
                ctl.Font = New Font("Microsoft Sans Serif", Tam3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If

            If ctl.GetType().Name = "TxtMoneda" Then
                ctl.Font = New Font("Microsoft Sans Serif", Tam3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If

            If ctl.GetType().Name = "Combobox" Then
                ctl.Font = New Font("Microsoft Sans Serif", Tam3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim intkey As Short = Asc(e.KeyChar)

        Select Case intkey
            ' Character code 27 is Escape.
            Case 27
                ' Closing the form raises Closing, so _Closing saves window state and colours on
                ' this path too.
                Me.Close()

        End Select
    End Sub
    ''' <summary>
    ''' Shows a self-hiding popup. Callers pass the results of descripcion_rango and of the date
    ''' controls' Mensaje straight through, and the string "0" from them shows nothing.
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

    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""

        Label18.Text = ""
        Label30.Text = ""

        ' ResetText drops any partly typed value before both dates are set to today in short date
        ' format.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString

        RadioButton2.Checked = True
        TInforme = 0

        ' Focus returns to the first branch field so entry can start again.
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Captions and tool tips are assigned at run time, replacing the designer text.
    ''' </summary>
    Sub texto()
        CheckBox3.Text = "Excluir ObvoRix"

        Label1.Text = "Desde Sucursal"
        Label2.Text = "Hasta Sucursal"
        Label3.Text = "Desde Fecha"
        Label4.Text = "Hasta Fecha"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"


        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Order matters: styling runs first, the inputs are cleared, and Configuraciones runs last
        ' so the saved window state and colours override designer defaults. If ElriVo.xml cannot
        ' be read, the exception escapes Load.
        AsignarEventos(Me)
        Limpiar()
        texto()

        Configuraciones()
    End Sub
    ''' <summary>
    ''' Opens the lookup dialog for one table and leaves the chosen key in Campo_clave_tablas. The
    ''' table and column names go into the shared ...Bus variables, and the title is set to the
    ''' table name, before the dialog is shown modally.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim item As New BuscarCodigo()
        Dim funcion As New Funcion.Funcion
        'primero vamos a limpiar las variables publicas donde quedara el resultado de la informacion
        'seleccionada, para luego tomarla en el ciclo. 
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        item.Text = nombre_tabla
        item.ShowDialog()
        ' A cancelled lookup leaves Campo_clave_tablas at 0, and the callers still pass that 0 on
        ' as the key to look up.
        If item.DialogResult = DialogResult.OK Then
            Dim resultado As parametros = item.ResultadoBusqueda
            Campo_clave_tablas = resultado.CodBuscar
        End If
        ' ShowDialog does not dispose the form when it closes, so it is disposed here after the
        ' result has been read.
        item.Dispose()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim intkey As Short = Asc(e.KeyChar)

        Select Case intkey
            ' Enter (13) moves on to the upper branch bound.
            Case 13
                TextBox2.Focus()
            ' An asterisk (42) opens the branch lookup instead of being typed.
            Case 42
                Dim DatosBcod As New DataSet

                Call buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
                ' Existing bindings are cleared first because adding a second binding on the Text
                ' property would throw.
                TextBox1.DataBindings.Clear()
                DatosBcod.Dispose()
                DatosBcod.Clear()
                DatosBcod = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                ' The box is bound to the NUMCODIGO column of the table named Table in the
                ' returned DataSet, so the chosen branch's code appears as its text.
                TextBox1.DataBindings.Add(New Binding("Text", DatosBcod, "Table.NUMCODIGO"))
                Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                ' A result of "0" is treated as no description, and the label is left blank.
                If Label18.Text = "0" Then
                    Label18.Text = ""
                End If
                ' Marking the key handled keeps the asterisk out of the text.
                e.Handled = True
        End Select

        ' A NUL character (code 0) is swallowed as well.
        If intkey = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Same pattern as TextBox1_KeyPress, applied to the upper bound. It writes the description to
    ''' Label30 and moves to Fecha1 on Enter.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim intkey As Short = Asc(e.KeyChar)

        Select Case intkey
            Case 13
                Fecha1.Focus()
            Case 42
                Dim DatosBcod As New DataSet

                Call buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
                TextBox2.DataBindings.Clear()
                DatosBcod.Dispose()
                DatosBcod.Clear()
                DatosBcod = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                TextBox2.DataBindings.Add(New Binding("Text", DatosBcod, "Table.NUMCODIGO"))
                Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                If Label30.Text = "0" Then
                    Label30.Text = ""
                End If
                e.Handled = True
        End Select

        If intkey = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim intkey As Short = Asc(e.KeyChar)
        Select Case intkey
            Case 13
                Fecha2.Focus()
            Case 42
                ' An asterisk on a date field shows that control's own Mensaje text in the popup.
                Call Mensaje(Fecha1.Mensaje)
        End Select
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim intkey As Short = Asc(e.KeyChar)
        Select Case intkey
            Case 13
                cmdMostrar.Focus()
            Case 42
                Call Mensaje(Fecha2.Mensaje)

        End Select
    End Sub
    ''' <summary>
    ''' Up and Down move focus round a ring of the four inputs: TextBox1, TextBox2, Fecha1, Fecha2
    ''' and back to TextBox1. Up on the first field therefore wraps to Fecha2.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Fecha2.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus()
            Case Keys.Down : Fecha1.Focus()
        End Select

    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus()
            Case Keys.Down : Fecha2.Focus()
        End Select

    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Fecha1.Focus()
            Case Keys.Down : TextBox1.Focus()
        End Select

    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim Mensaje As String
        ' descripcion_rango fills Label18 from the typed branch and returns a message for the
        ' popup.
        Mensaje = sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)

        Call Me.Mensaje(Mensaje)
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim Mensaje As String
        Mensaje = sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)

        Call Me.Mensaje(Mensaje)
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' The date control's Mensaje is shown after each validation, and Mensaje ignores "0".
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Filters are built only after both ranges pass, and immediately before infTarjetaResumen
        ' runs, so they reflect the current inputs.
        If Validaciones() = True Then
            Call ArmarCondicion1()

            Call infTarjetaResumen()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' Builds three filter strings. A full branch range goes into Condiciones alone, while a single
    ''' bound goes into condicionesCobranza, condicionesPendiente and condicionesContado. Date
    ''' filters go to the cobranza string on C.FECHACOBRO and to the contado string on V.FECHAVENTA.
    ''' condicionesPendiente gets no date filter.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicionesCobranza = ""
        condicionesPendiente = ""
        condicionesContado = ""
        Condiciones = ""

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            Condiciones = Condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "

        End If

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condicionesCobranza = condicionesCobranza + "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
            condicionesPendiente = condicionesPendiente + "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
            condicionesContado = condicionesContado + "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If

        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicionesCobranza = condicionesCobranza + "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            condicionesPendiente = condicionesPendiente + "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            condicionesContado = condicionesContado + "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicionesCobranza = condicionesCobranza + "AND C.FECHACOBRO BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionesContado = condicionesContado + "AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicionesCobranza = condicionesCobranza & "AND C.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
            condicionesContado = condicionesContado & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicionesCobranza = condicionesCobranza & "AND C.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionesContado = condicionesContado & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
    End Sub
    ''' <summary>
    ''' Builds two filters with the same branch bounds: Condiciones is dated on V.FECHAVENTA and
    ''' Condiciones1 on PT.FECHAPAGO. The other strings are cleared too, so no value from an earlier
    ''' run survives.
    ''' </summary>
    Private Sub ArmarCondicion1()
        condicionesCobranza = ""
        condicionesPendiente = ""
        condicionesContado = ""
        Condiciones = ""
        Condiciones1 = ""
        ' With CheckBox3 ticked, rows with NUMTIPOTARJE 'ASO' are excluded from Condiciones and
        ' rows with CODCLIENTE 7 from Condiciones1.
        If CheckBox3.Checked = True Then

            Condiciones = Condiciones & " AND TJ.NUMTIPOTARJE <> 'ASO' "
            Condiciones1 = Condiciones1 & " AND PT.CODCLIENTE <> 7 "

        End If
        ' Branch bounds are trimmed, and any single quote is doubled inside the SQL literal. With
        ' TextBox1 set to " 003 " and TextBox2 empty, only the single-bound branch below applies,
        ' and Condiciones gains "AND S.NUMSUCURSAL >= '003' ".
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            Condiciones = Condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            Condiciones1 = Condiciones1 & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            Condiciones = Condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
            Condiciones1 = Condiciones1 & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If

        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            Condiciones = Condiciones & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            Condiciones1 = Condiciones1 & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If

        ' An empty FechaCadena leaves that end of the date range open. With both set, the filter
        ' is an inclusive BETWEEN; with only one set, it is a single >= or <= comparison.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            Condiciones = Condiciones + "AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            Condiciones1 = Condiciones1 + "AND PT.FECHAPAGO BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            Condiciones = Condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
            Condiciones1 = Condiciones1 & "AND PT.FECHAPAGO >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            Condiciones = Condiciones & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            Condiciones1 = Condiciones1 & "AND PT.FECHAPAGO <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
    End Sub

    ''' <summary>
    ''' Returns False after showing a message and moving focus to the upper bound whose value is
    ''' below the lower one; otherwise returns True.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' The branch codes are compared as text, character by character; for example "002" is
            ' less than "010".
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' FechaCadena decides whether both dates are set, but the order check converts the
            ' displayed Text with CDate, which parses using the current culture.
            If CDate(Fecha1.Text) > CDate(Fecha2.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True
    End Function
End Class
End Namespace
