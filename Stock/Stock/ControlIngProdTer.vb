' Windows Forms filter screen for a report: the user enters a branch range (TextBox1/TextBox2), a
' date range (Fecha1/Fecha2) and a card-type range (TextBox5/TextBox6), and can press the key with
' character code 42 in a code box to pick a value from a lookup dialog. On load the form styles
' and wires its direct child controls, clears the fields, sets captions, then restores window
' state and gradient colours from ElriVo.xml; closing writes them back. Clicking cmdMostrar
' validates the ranges, rebuilds the SQL filter fragment in the Condiciones field and then calls
' infControlIngreso. Every message goes through Mensaje, which treats the string "0" as nothing to
' show.
Imports System.IO
Imports SentInformes
Imports Funcion
Imports System.Drawing.Printing
Imports System.Xml
Imports System.Reflection
Imports APIShopping
Imports System.Data.SqlClient

Namespace stock
Partial Public Class ControlIngProdTer
    Dim SentInformes As New Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Filter fragments rebuilt from scratch by ArmarCondicion and ArmarCondicion1 on each run,
    ''' plus the two colour names captured in ColorChanged that _Closing writes to the XML file.
    ''' </summary>
    Dim condicionesCobranza, condicionesPendiente, condicionesContado, Condiciones, Color1, Color2 As String
    ''' <summary>
    ''' Limpiar resets TInforme to 0.
    ''' </summary>
    Dim canDecimales, TInforme As Integer


    ''' <summary>
    ''' Refresh forces OnPaintBackground to run again with the new colours. The names are stored so
    ''' that _Closing can save whichever colours are current when the form closes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Call the OnPaintBackground method to refresh the background
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient, from TopLeftColor in the top-left
    ''' corner to BottomRightColor in the bottom-right corner.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bkBrush As Brush = Nothing
        ' LinearGradientBrush throws when the rectangle has zero width or height, as happens while
        ' the form is minimised. The empty Catch skips painting in that case instead of failing
        ' the paint.
        Try
            bkBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bkBrush, ClientRectangle)
        Catch
        Finally
            ' The brush wraps a GDI+ handle, so it is disposed on every path, including after a
            ' swallowed exception.
            If Not bkBrush Is Nothing Then bkBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A gradient depends on the rectangle size, so any resize needs a full repaint; otherwise only
    ''' the newly exposed strips would be redrawn and the bands would not line up.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Under configuration/Usuario,
    ''' the "add" entry keyed by the form name holds "1" for maximised, and any other value restores
    ''' Normal. The keys Name &amp; "Color1" and Name &amp; "Color2" hold colour names for
    ''' Color.FromName. A missing file, or an add element without key or value, throws here.
    ''' </summary>
    Public Sub Configuraciones()
        Dim oAssembly As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim lsPath As String = oAssembly.Location
        Dim laFileInfo As FileInfo
        Dim lsDir As String
        Dim xEl As Xml.XmlNode
        Dim xNl As XmlNodeList
        Dim xAt As XmlAttribute
        lsDir = lsPath
        lsDir = System.IO.Path.GetDirectoryName(lsPath)
        ' The settings file sits beside the executing assembly, not in the working directory, so
        ' the form finds it wherever it was launched from.
        laFileInfo = New FileInfo(lsDir & "\" & "ElriVo.xml")
        Dim oDoc As XmlDocument

        'Configurar el estado de la pantalla 
        oDoc = New XmlDocument
        oDoc.Load(laFileInfo.FullName)
        ' The indexers return the first child element with each name. Every "add" entry is checked
        ' against all three keys, so if a key appears more than once, the last matching entry
        ' wins.
        For Each xEl In oDoc("configuration")("Usuario")
            If xEl.Name = "add" Then
                If xEl.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If xEl.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xEl.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(xEl.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xEl.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(xEl.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it loads the same file and updates only the "add" entries that
    ''' already exist for this form's keys. No new entries are created, so a key missing from the
    ''' file is never saved.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'Guardar la configuracion de la pantalla en el xml
        Dim oAssembly As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim lsPath As String = oAssembly.Location
        Dim laFileInfo As FileInfo
        Dim lsDir As String
        Dim xEl As Xml.XmlNode
        Dim xNl As XmlNodeList
        Dim xAt As XmlAttribute

        lsDir = lsPath
        lsDir = System.IO.Path.GetDirectoryName(lsPath)
        laFileInfo = New FileInfo(lsDir & "\" & "ElriVo.xml")
        Dim oDoc As XmlDocument

        'Configurar el estado de la pantalla 
        oDoc = New XmlDocument
        oDoc.Load(laFileInfo.FullName)
        For Each xEl In oDoc("configuration")("Usuario")
            If xEl.Name = "add" Then
                If xEl.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stores "1" for maximised and "0" otherwise, which matches how
                    ' Configuraciones reads the value back; minimised is saved as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        xEl.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xEl.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xEl.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xEl.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xEl.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xEl.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is rewritten to disk, so other forms' entries under Usuario are kept
        ' exactly as they were loaded.
        oDoc.Save(laFileInfo.FullName)
    End Sub

    ''' <summary>
    ''' Styles and wires only the direct children of elControl, with no recursion: controls inside a
    ''' GroupBox or panel keep their own font and colour and do not get the Escape handler. Matching
    ''' is by exact runtime type name, so a subclass of TextBox does not match "TextBox".
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim i As Control
        Dim FuenteI, FuenteT, FuenteTT, FuenteTB As Single

        ' Each font size is its configured base size plus a quarter point; for example, a base of
        ' 8 gives 8.25 pt.
        FuenteI = TAMANO1 + 0.25
        FuenteT = TAMANO2 + 0.25
        FuenteTT = TAMANO3 + 0.25
        FuenteTB = TAMANO4 + 0.25
        ' Salir is added on top of any KeyPress handler a control already has, so in TextBox1 both
        ' TextBox1_KeyPress and Salir run for the same key.
        AddHandler elControl.KeyPress, AddressOf Salir

        For Each i In elControl.Controls
            AddHandler i.KeyPress, AddressOf Salir
            ' The type checks are separate If blocks rather than ElseIf, so a type name that
            ' appears in two checks is styled twice, and the later block wins.
            If i.GetType.Name = "TextBox" Or i.GetType.Name = "RadioButton" Or i.GetType.Name = "TxtConta" Or i.GetType.Name = "ComboBox" Then
                i.Font = New Font("Microsoft Sans Serif", FuenteI, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The configured colour value is split into red, green and blue components, which
                ' FromArgb rebuilds as a fully opaque colour.
                i.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If
            If i.GetType.Name = "Label" Or i.GetType.Name = "GroupBox" Then
                i.Font = New Font("Microsoft Sans Serif", FuenteT, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                i.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            If i.GetType.Name = "CheckBox" Then
                i.Font = New Font("Microsoft Sans Serif", FuenteI, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                i.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If
            If i.GetType.Name = "Button" Then
                i.Font = New Font("Microsoft Sans Serif", FuenteTT, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                i.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
            If i.GetType.Name = "TxtMoneda" Then
                i.Font = New Font("Microsoft Sans Serif", FuenteTT, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                i.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
            If i.GetType.Name = "Combobox" Then
                i.Font = New Font("Microsoft Sans Serif", FuenteTT, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                i.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
        Next i
    End Sub


    ''' <summary>
    ''' Closes the form when Escape is pressed in the form itself or in any of its direct child
    ''' controls. Asc of the escape character is 27, which equals the Keys.Escape value.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only writes properties on WinPopup1; whether and when the popup appears depends on that
    ''' component's AutoShow and AutoHide behaviour. The string "0" is what the lookup helpers and
    ''' date controls return when there is nothing to report, so it is skipped.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Resets all criteria: the four code boxes and their description labels are cleared, and both
    ''' dates are set to today's short date. Focus returns to TextBox1, the start of the Enter-key
    ''' chain.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Label30.Text = ""
        Label32.Text = ""
        ' ResetText runs before Text is assigned, so the date controls start from their defaults
        ' before today's date is written.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        RadioButton2.Checked = True
        TInforme = 0
        TextBox1.Focus()
    End Sub

    Public Sub texto()
        Label1.Text = "Desde Sucursal"
        Label2.Text = "Hasta Sucursal"
        Label3.Text = "Desde Fecha"
        Label4.Text = "Hasta Fecha"
        Label5.Text = "Desde Tarjeta"
        Label6.Text = "Desde Tarjeta"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    ''' <summary>
    ''' The order matters: AsignarEventos styles the controls first, Limpiar and texto fill them,
    ''' and Configuraciones runs last so that saved colours and window state override anything set
    ''' before.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Passes the lookup parameters to the BuscarCodigo dialog through shared module-level fields
    ''' rather than constructor arguments. The chosen key comes back in Campo_clave_tablas, which is
    ''' reset to 0 first, so a cancelled dialog leaves 0.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim buscar As New BuscarCodigo
        Dim b As New Funcion.Funcion

        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        buscar.Text = nombre_tabla
        ' ShowDialog blocks until the user closes the lookup, so Campo_clave_tablas is final by
        ' the time the caller reads it.
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultadoBusqueda As parametros = buscar.ResultadoBusqueda
            Campo_clave_tablas = resultadoBusqueda.CodBuscar
        End If
        buscar.Dispose()
    End Sub

#Region "  Campos Key DOWN, PRESS Y VALIDATE  "

    ''' <summary>
    ''' Enter moves to the next criterion. The key with character code 42 opens the branch lookup
    ''' and fills the box and its label from the chosen key. Setting Handled keeps that character
    ''' out of the text.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox2.Focus()
        End If
        If tecla = 42 Then
            Dim dsc As New DataSet
            Call buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            ' Text can hold only one binding at a time; adding a second binding to the same
            ' property throws, so the old binding is removed before the new one is added.
            TextBox1.DataBindings.Clear()
            dsc.Dispose()
            dsc.Clear()
            dsc = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            ' Binds Text to the NUMCODIGO column of the table named "Table" in the returned
            ' DataSet, so the box shows the visible code of the key picked in the lookup.
            TextBox1.DataBindings.Add(New Binding("Text", dsc, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            ' When the lookup is cancelled, the key stays 0 and the description helper returns
            ' "0"; this blanks the label in that case instead of showing "0".
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
            e.Handled = True
        End If
        ' Asc gives 0 for a NUL character, which is swallowed so it never reaches the text.
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox1_KeyPress for the upper branch bound; Enter moves on to the first
    ''' date.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            Fecha1.Focus()
        End If
        If tecla = 42 Then
            Dim dsc As New DataSet
            Call buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            TextBox2.DataBindings.Clear()
            dsc.Dispose()
            dsc.Clear()
            dsc = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", dsc, "Table.NUMCODIGO"))
            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            If Label30.Text = "0" Then
                Label30.Text = ""
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The date fields do not open a lookup. The key with character code 42 only shows whatever
    ''' message the date control currently reports.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            Fecha2.Focus()
        End If
        If tecla = 42 Then
            Call Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            cmdMostrar.Focus()
        End If
        If tecla = 42 Then
            Call Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Card-type version of the lookup pattern. It uses the TIPOTARJETA table and fills Label20,
    ''' and Enter moves to the upper card bound.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox6.Focus()
        End If
        If tecla = 42 Then
            Dim dsc As New DataSet
            Call buscar_tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", 2)
            TextBox5.DataBindings.Clear()
            dsc.Dispose()
            dsc.Clear()
            dsc = sentFuncion.DsRecorrerTabla("NUMTIPOTARJE", "TIPOTARJETA", "CODTARJETA", Campo_clave_tablas, EmpCodigo)
            TextBox5.DataBindings.Add(New Binding("Text", dsc, "Table.NUMCODIGO"))
            Label20.Text = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", Campo_clave_tablas, EmpCodigo)
            If Label20.Text = "0" Then
                Label20.Text = ""
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper card bound. Enter goes straight to cmdMostrar because this is the last field in its
    ''' chain.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            cmdMostrar.Focus()
        End If
        If tecla = 42 Then
            Dim dsc As New DataSet
            Call buscar_tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", 2)
            TextBox6.DataBindings.Clear()
            dsc.Dispose()
            dsc.Clear()
            dsc = sentFuncion.DsRecorrerTabla("NUMTIPOTARJE", "TIPOTARJETA", "CODTARJETA", Campo_clave_tablas, EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", dsc, "Table.NUMCODIGO"))
            Label32.Text = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", Campo_clave_tablas, EmpCodigo)
            If Label32.Text = "0" Then
                Label32.Text = ""
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows move around a ring of fields. The branch and date fields form one
    ''' ring (TextBox1, TextBox2, Fecha1, Fecha2, back to TextBox1). The card fields join it only
    ''' from one side: Up from TextBox1 goes to TextBox6, and Down from TextBox6 goes to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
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
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox5 leaves the card pair and goes to Fecha2, while Down from Fecha2 returns to
    ''' TextBox1, so this link only works in one direction.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

#End Region
#Region "  Campos que llaman a Pop Up VALIDATE"
    ''' <summary>
    ''' Runs after focus leaves a valid TextBox1. The range helper gets the box, its description
    ''' label, the code, table and description column names, and the company code; any message it
    ''' returns goes to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Call Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBoX2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Date fields report through their own Mensaje property instead of a table lookup.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Call Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Call Mensaje(Fecha2.Mensaje)
    End Sub

    Private Sub TextBoX5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Call Mensaje(sentFuncion.descripcion_rango(TextBox5, Label20, "NUMTIPOTARJE", "TIPOTARJETA", "DESTARJETA", EmpCodigo))
    End Sub

    Private Sub TextBoX6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Call Mensaje(sentFuncion.descripcion_rango(TextBox6, Label32, "NUMTIPOTARJE", "TIPOTARJETA", "DESTARJETA", EmpCodigo))
    End Sub
#End Region

    ''' <summary>
    ''' Validaciones must pass before the filter is rebuilt. ArmarCondicion1 refreshes the shared
    ''' Condiciones field before infControlIngreso runs, so the criteria on screen always match the
    ''' run.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            Call ArmarCondicion1()
            infControlIngreso()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub
    ''' <summary>
    ''' Builds three separate fragments from the same fields. A single branch bound goes into each
    ''' of the three strings, but when both branch bounds are set, the range goes into Condiciones
    ''' instead. Each fragment starts with "AND " and ends with a space, so fragments can be
    ''' appended one after another to an existing WHERE clause.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicionesCobranza = ""
        condicionesPendiente = ""
        condicionesContado = ""
        Condiciones = ""

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Single quotes are doubled before embedding. For example, a code typed as 1'2 becomes
            ' '1''2' in the SQL literal, so the quote cannot end the string early.
            Condiciones = Condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            ' With only the lower bound given, for example TextBox1 set to "3", each of the three
            ' strings gains "AND S.NUMSUCURSAL >= '3' ".
            condicionesCobranza = condicionesCobranza & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
            condicionesPendiente = condicionesPendiente & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
            condicionesContado = condicionesContado & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicionesCobranza = condicionesCobranza & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            condicionesPendiente = condicionesPendiente & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            condicionesContado = condicionesContado & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        'Tarjeta
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            ' The card-type fields filter on VE.NUMVENDEDOR, and the same clause is added to all
            ' three strings.
            condicionesCobranza = condicionesCobranza & "AND VE.NUMVENDEDOR >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND VE.NUMVENDEDOR <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
            condicionesPendiente = condicionesPendiente & "AND VE.NUMVENDEDOR >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND VE.NUMVENDEDOR <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
            condicionesContado = condicionesContado & "AND VE.NUMVENDEDOR >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND VE.NUMVENDEDOR <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "

        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            condicionesCobranza = condicionesCobranza & "AND VE.NUMVENDEDOR >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
            condicionesPendiente = condicionesPendiente & "AND VE.NUMVENDEDOR >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
            condicionesContado = condicionesContado & "AND VE.NUMVENDEDOR >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            condicionesCobranza = condicionesCobranza & "AND VE.NUMVENDEDOR <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
            condicionesPendiente = condicionesPendiente & "AND VE.NUMVENDEDOR <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
            condicionesContado = condicionesContado & "AND VE.NUMVENDEDOR <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
        End If

        ' Dates filter collections on C.FECHACOBRO and cash sales on V.FECHAVENTA.
        ' condicionesPendiente gets no date clause. FechaCadena is embedded as given, without
        ' quote doubling.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicionesCobranza = condicionesCobranza & "AND C.FECHACOBRO BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionesContado = condicionesContado & "AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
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
    ''' Builds the single Condiciones fragment that cmdMostrar_Click uses, from the branch range and
    ''' a purchase-date range on C.FECHACOMPRA. For example, branches "2" to "5" with both dates set
    ''' give "AND S.NUMSUCURSAL &gt;= '2' AND S.NUMSUCURSAL &lt;= '5' AND C.FECHACOMPRA BETWEEN
    ''' CAST('…' AS DATETIME) AND CAST('…' AS DATETIME) ".
    ''' </summary>
    Private Sub ArmarCondicion1()
        condicionesCobranza = ""
        condicionesPendiente = ""
        condicionesContado = ""
        Condiciones = ""
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            Condiciones = Condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            Condiciones = Condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            Condiciones = Condiciones & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        'Tarjeta
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
        End If
        ' An empty FechaCadena means no bound on that side; with one side empty, an open-ended >=
        ' or <= comparison is used instead of BETWEEN.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            Condiciones = Condiciones & "AND C.FECHACOMPRA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            Condiciones = Condiciones & "AND C.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            Condiciones = Condiciones & "AND C.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
    End Sub
    ''' <summary>
    ''' Checks the three ranges in order and stops at the first one where the lower bound is greater
    ''' than the upper. It then shows a message and moves focus to the upper field. A range is only
    ''' checked when both of its ends are filled.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' The codes are compared as strings, character by character, so "9" counts as greater
            ' than "10" and the pair 9 to 10 is rejected.
            If TextBox1.Text > TextBox2.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Whether a date is filled is decided by FechaCadena, but the comparison itself
            ' converts each control's Text with CDate, so the two properties have to agree.
            If CDate(Fecha1.Text) > CDate(Fecha2.Text) Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Fecha2.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        Return True
    End Function

End Class
End Namespace
