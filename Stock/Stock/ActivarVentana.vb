' Lets the user pick a workstation by IP or machine number, shows its name, description and
' branch, and sends an activation update for it. Leaving TextBox1 looks the machine up and checks
' that it is active. TextBox4 accepts a branch typed in or chosen through a '*' search dialog. The
' Activar button then calls ModificarActivoDetpc with those values and clears the form. On load
' the form styles its top-level controls, reads the window state and gradient colours from
' ElriVo.xml and loads sales settings; on closing it writes the window state and colours back.
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports MetroFramework
Namespace stock
''' <summary>
''' Screen that reactivates a workstation, looked up by IP or machine number, for a given branch.
''' Window state and the two gradient colours persist in ElriVo.xml beside the executing assembly.
''' </summary>
Partial Public Class ActivarVentana
    Inherits System.Windows.Forms.Form

    Dim sentFuncion As New Funcion.Funcion
    Dim sentPc As New SentPC.PC
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' sentDetallePc only checks whether a machine is active; the separate instance sentdetpc sends
    ''' the activation update.
    ''' </summary>
    Dim sentDetallePc As New SentDetallePc.DetPc
    Dim sentventas As New SentVentas.Ventas
    ''' <summary>
    ''' One-shot flag: VerificarDatos loads ds only while this is True and then sets it False, so
    ''' later calls do nothing.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim ds2 As New DataSet
    ''' <summary>
    ''' Holds the machine and branch rows for the bound fields; each rebind disposes, empties and
    ''' replaces it.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Colour names written back to ElriVo.xml on closing. Only ColorChanged assigns color1 and
    ''' color2.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String

#Region " Código generado por el Diseñador de Windows Forms "

    Dim da As SqlClient.SqlDataAdapter
    Dim ser As New BD.ABD
    Dim sql As String
    Private activo As Integer
    ''' <summary>
    ''' VencimientoFactura, PorcientoDescuento, ControlLimite, ModificaPrecio and StockNegativo are
    ''' filled by CargarVentasConfig and keep 0 if that load fails.
    ''' </summary>
    Private VencimientoFactura As Integer
    Private PorcientoDescuento As Decimal
    Private LimiteCredito As Decimal
    Private totalsaldo As Decimal
    Private ControlLimite As Integer
    Private ModificaPrecio As Integer
    Private StockNegativo As Integer
    Private dr As SqlClient.SqlDataReader
    Private totaldes As Decimal
    Private sentdetpc As New SentDetallePc.DetPc

#End Region

    ''' <summary>
    ''' Reads the add entries under configuration/Usuario in ElriVo.xml. A missing file, a missing
    ''' Usuario element or an add entry without key or value raises an exception out of this method.
    ''' A key that is absent leaves the designer default in place (SteelBlue, PapayaWhip).
    ''' </summary>
    Sub Configuraciones()
        Dim executingAssemblypath As Reflection.Assembly
        executingAssemblypath = System.Reflection.Assembly.GetExecutingAssembly
        Dim fullPath As String = executingAssemblypath.Location
        Dim archivoConfiguracion As String
        archivoConfiguracion = fullPath
        ' ElriVo.xml is looked for beside the assembly rather than in the working directory, so
        ' the path does not depend on how the program was started.
        archivoConfiguracion = System.IO.Path.GetDirectoryName(fullPath)
        Dim thisFile As New IO.FileInfo(archivoConfiguracion & "\ElriVo.xml")
        Dim xml As New XmlDocument
        xml.Load(thisFile.FullName)
        Dim nodo As XmlNode
        ' Walks every child of configuration/Usuario; children that are not add elements, such as
        ' XML comments named #comment, fail the add check and are skipped.
        For Each nodo In xml("configuration")("Usuario")

            If nodo.Name = "add" Then
                ' Each add entry is tested against all three keys independently, so if a key
                ' appears twice the later entry in file order wins.
                If nodo.Attributes.GetNamedItem("key").Value = "ActivarVentana" Then
                    ' Only the exact text 1 maximizes; 0, an empty value or anything else gives
                    ' Normal.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "ActivarVentanaColor1" Then
                    ' The stored value is a colour name of the kind the closing handler writes
                    ' from Color.Name.
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ActivarVentanaColor2" Then
                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next

        Return
    End Sub

    ''' <summary>
    ''' Visits only the direct children of elControl; there is no recursion, so controls nested
    ''' inside a GroupBox or panel get neither styling nor the Escape handler. Types are matched by
    ''' exact runtime type name, so a subclass with a different name is not styled.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion

        ' Each font size is the configured size plus a quarter point; for example, a TAMANO1 of 8
        ' gives 8.25 pt.
        Dim tamanoFuente1 As Single = TAMANO1 + 0.25
        Dim tamanoFuente2 As Single = TAMANO2 + 0.25
        Dim tamanoFuente3 As Single = TAMANO3 + 0.25
        Dim tamanoFuente4 As Single = TAMANO4 + 0.25


        Dim ctl As Control
        ' Every direct child gets the Escape handler in addition to its own KeyPress handlers. A
        ' text box filter that marks the key as handled does not stop Salir from running.
        For Each ctl In elControl.Controls

            'Eventos para todos los controles
            AddHandler ctl.KeyPress, AddressOf Salir

            ' Text inputs use CONCOLOR1, labels and group boxes use CONCOLOR2, buttons use
            ' CONCOLOR3 and check boxes use CONCOLOR4. Each value is split into red, green and
            ' blue by the Funcion helpers.
            If ((ctl.GetType.Name = "TextBox") Or (ctl.GetType.Name = "RadioButton") Or (ctl.GetType.Name = "TxtConta") Or (ctl.GetType.Name = "ComboBox") Or (ctl.GetType.Name = "TxtMoneda")) Then
                ctl.Font = New Font("Microsoft Sans Serif", tamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If

            If ((ctl.GetType.Name = "Label") Or (ctl.GetType.Name = "GroupBox")) Then
                ctl.Font = New Font("Microsoft Sans Serif", tamanoFuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If

            If (ctl.GetType.Name = "CheckBox") Then
                ctl.Font = New Font("Microsoft Sans Serif", tamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If

            If (ctl.GetType.Name = "Button") Then
                ctl.Font = New Font("Microsoft Sans Serif", tamanoFuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If

        Next
    End Sub

#Region "Teclas de retorno"
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Escape arrives as character code 27, which is also the numeric value of Keys.Escape, so
        ' the comparison detects the Esc key.
        Dim KEYASCII As Short = Asc(e.KeyChar)
        If KEYASCII = Keys.Escape Then
            Me.Close()
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Refreshes so OnPaintBackground redraws the gradient with the new colour, then records both
    ''' colour names for the closing handler.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()

        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background fill completely because the base method is not called. The
    ''' gradient runs from TopLeftColor at the top-left corner to BottomRightColor at the
    ''' bottom-right.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Using b As System.Drawing.Brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' Any exception from the fill is swallowed, so a failed background paint does not
            ' interrupt the window.
            Try
                e.Graphics.FillRectangle(b, Me.ClientRectangle)
            Catch
            End Try


        End Using
    End Sub

    ''' <summary>
    ''' Turns both command buttons off. DeshabilitarBotones does the opposite, and it is the one
    ''' called on load and after a machine lookup.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdActivar.Enabled = False
        Me.cmdCancelar.Enabled = False

    End Sub

    ''' <summary>
    ''' Turns both command buttons on; this runs at load and after TextBox1 has been validated.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        Me.cmdActivar.Enabled = True
        Me.cmdCancelar.Enabled = True

    End Sub

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' A message equal to 0 is dropped, which lets callers such as TextBox4_Validated pass a
        ' helper's result straight through.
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
    ''' Loads the company's machine rows into ds once and binds them; the flag keeps repeated calls
    ''' from reloading.
    ''' </summary>
    Public Sub VerificarDatos()
        If Me.CargarDatos Then
            Me.ds.Clear()
            Me.ds = Me.sentPc.DsRecorrerCodigo(EmpCodigo)
            Me.AsignarDataBinds(Me.ds)
            Me.CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Clears the visible fields but not TextBox4.Tag, so the last branch code found stays in the
    ''' Tag until a new lookup overwrites it.
    ''' </summary>
    Public Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.Label5.Text = ""
        Me.TextBox8.Text = ""
        Me.activo = 0
    End Sub

    Public Sub texto()
        Me.Label1.Text = "Ip/Nro.Máquina"
        Me.Label2.Text = "Nombre"
        Me.Label3.Text = "Descripción"
        Me.Label4.Text = "Sucursal"
        ' Activar compares the button caption with this exact text, including the ampersand that
        ' gives the Alt+A accelerator, so changing the caption here changes whether Activar sends
        ' the update.
        Me.cmdActivar.Text = "&Activar"
        Me.cmdCancelar.Text = "&Cancelar"
        Me.Tool.SetToolTip(Me.cmdActivar, "Activa Ventana")
        Me.Tool.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
    End Sub

    ''' <summary>
    ''' Updates only keys that already exist in the file and adds none. The whole document is then
    ''' saved over ElriVo.xml.
    ''' </summary>
    Private Sub DesautorizacionDescuento_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Uses the same assembly-folder path as Configuraciones, so values read at load are
        ' written back to the same file.
        Dim executingAssemblypath As Reflection.Assembly
        executingAssemblypath = System.Reflection.Assembly.GetExecutingAssembly
        Dim fullPath As String = executingAssemblypath.Location
        Dim archivoConfiguracion As String
        archivoConfiguracion = fullPath
        archivoConfiguracion = System.IO.Path.GetDirectoryName(fullPath)
        Dim thisFile As New IO.FileInfo(archivoConfiguracion & "\ElriVo.xml")
        Dim xml As New XmlDocument
        xml.Load(thisFile.FullName)
        Dim nodo As XmlNode
        For Each nodo In xml("configuration")("Usuario")

            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "ActivarVentana" Then
                    ' Any state other than Maximized, including Minimized, is stored as 0, so a
                    ' form closed while minimized reopens Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "ActivarVentanaColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ActivarVentanaColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If

        Next
        ' Saving rewrites the whole file from the in-memory document, including entries this form
        ' never touched.
        xml.Save(thisFile.FullName)
    End Sub

    ''' <summary>
    ''' Styling and captions are applied first, then the stored window state and colours, and then
    ''' the buttons are enabled. CargarVentasConfig runs last and swallows its own failures, so a
    ''' database error does not stop the form from loading.
    ''' </summary>
    Private Sub DesautorizacionDescuento_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.AsignarEventos(Me)
        Me.Limpiar()
        Me.texto()
        Me.Configuraciones()
        Me.DeshabilitarBotones()
        Me.CargarVentasConfig()

    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActivar.Click
        Me.Activar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Cancelar()
    End Sub

    Private Sub AutorizaDescuento_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' TextBox1 and TextBox4 are checked only for being non-blank. The update is keyed on the
    ''' machine looked up (TextBox1's IP, TextBox4.Tag's branch) in Principal's company, plus
    ''' TextBox3.Tag. The form is cleared whatever the result.
    ''' </summary>
    Public Sub Activar()

        ' Only emptiness is checked here; whether the IP exists and is active was checked when
        ' TextBox1 was validated.
        If Me.TextBox1.Text.Trim = "" Then
            Me.Mensaje("Debe cargar un codigo....")
            Me.TextBox1.Focus()
            Exit Sub
        End If

        If Me.TextBox4.Text.Trim = "" Then
            Me.Mensaje("Debe cargar un codigo de Sucursal....")
            Me.TextBox4.Focus()
            Exit Sub
        End If

        ' This holds with the caption that texto sets. If the caption differs, the update is
        ' skipped but the form is still cleared below.
        If Me.cmdActivar.Text = "&Activar" Then
            ' The last argument is passed as 0. A False return is reported as an error and True as
            ' success.
            If Not Me.sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Me.TextBox4.Tag, Me.TextBox1.Text.Trim, Me.TextBox3.Tag, Principal.UsuCodigo, 0) Then
                Me.Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
            Else
                Me.Mensaje("Ventana activada exitosamente...")
            End If


        End If
        Me.Limpiar()
        Me.TextBox1.Focus()
    End Sub

    Public Sub Cancelar()
        Me.Limpiar()
        Me.TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Binds TextBox1 to the IP column of the given set, uses TextBox1.Text to fetch the matching
    ''' row into DsMover, and binds the other fields to it. It then removes every binding except
    ''' Label5's, so only Label5 stays tied to DsMover afterwards.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.Label5.DataBindings.Clear()
        ' The DsMover query below reads TextBox1.Text, so it depends on this binding having placed
        ' the current row's IP in the box.
        Me.TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.IP"))
        ' The old set is disposed and emptied before the new query result replaces it.
        Me.DsMover.Dispose()
        Me.DsMover.Clear()
        Me.DsMover = Me.sentPc.DsRecorrerDescripcion(SucCodigo, Me.TextBox1.Text, EmpCodigo)
        Me.TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.Nombre"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.Descripcion"))
        Me.TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.Numsucursal"))
        Me.TextBox4.DataBindings.Add(New Binding("Tag", DsMover, "Table.Codsucursal"))
        Me.Label5.DataBindings.Add(New Binding("Text", DsMover, "Table.Dessucursal"))
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Works like AsignarDataBinds, but the lookup key is passed in directly, so TextBox1 is never
    ''' bound.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.Label5.DataBindings.Clear()
        Me.DsMover.Dispose()
        Me.DsMover.Clear()
        Me.DsMover = Me.sentPc.DsRecorrerDescripcion(SucCodigo, parametro_busqueda, EmpCodigo)
        Me.TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.Nombre"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.Descripcion"))
        Me.TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.Numsucursal"))
        Me.TextBox4.DataBindings.Add(New Binding("Tag", DsMover, "Table.Codsucursal"))
        Me.Label5.DataBindings.Add(New Binding("Text", DsMover, "Table.Dessucursal"))
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()

    End Sub

    ''' <summary>
    ''' Characters missing from StringCadena are swallowed by marking the event handled. Enter moves
    ''' focus to the Activar button only if Enter itself is in StringCadena.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KEYASCII As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KEYASCII)) = 0 Then
            KEYASCII = 0
        Else
            If KEYASCII = 13 Then
                Me.cmdActivar.Focus()
            End If
        End If
        If KEYASCII = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same character filter as TextBox1; Enter advances to TextBox3.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KEYASCII As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KEYASCII)) = 0 Then
            KEYASCII = 0
        Else
            If KEYASCII = 13 Then
                Me.TextBox3.Focus()
            End If
        End If
        If KEYASCII = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same character filter; Enter advances to TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KEYASCII As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KEYASCII)) = 0 Then
            KEYASCII = 0
        Else
            If KEYASCII = 13 Then
                Me.TextBox4.Focus()
            End If
        End If
        If KEYASCII = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter goes to Activar only while that button is enabled. Typing '*' (code 42) opens the
    ''' branch search instead of entering the character; the search form is set up through the
    ''' shared CodigoBus, DescripcionBus, NumCodigoBus and NombretablaBus values before ShowDialog.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KEYASCII As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KEYASCII)) = 0 Then
            KEYASCII = 0
        Else
            If KEYASCII = 13 Then
                If Me.cmdActivar.Enabled Then
                    Me.cmdActivar.Focus()
                End If
            End If
            If KEYASCII = 42 Then
                Dim ifConsulta As New BuscarCodigo
                Dim sentFuncion As New Funcion.Funcion
                CodigoBus = "CODSUCURSAL"
                DescripcionBus = "DESSUCURSAL"
                NumCodigoBus = "NUMSUCURSAL"
                NombretablaBus = "SUCURSAL"
                ifConsulta.Text = "Sucursal"
                ifConsulta.ShowDialog()
                If ifConsulta.DialogResult = DialogResult.OK Then
                    Dim info_resultado_busqueda As parametros
                    info_resultado_busqueda = ifConsulta.ResultadoBusqueda
                    ' On OK the chosen branch code goes into the Tag, and the visible number and
                    ' name are reread from SUCURSAL by that code. Cancel leaves all three
                    ' untouched.
                    Me.TextBox4.Tag = info_resultado_busqueda.CodBuscar
                    Me.TextBox4.Text = Me.sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Me.TextBox4.Tag, EmpCodigo)
                    Me.Label5.Text = Me.sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Me.TextBox4.Tag, EmpCodigo)
                End If
                ifConsulta.Dispose()
                ' Marking the event handled keeps the '*' out of the text box.
                e.Handled = True
            End If
        End If
        If KEYASCII = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move focus round a ring of the four boxes: Down goes 1, 2, 3, 4 and back to 1,
    ''' and Up goes the reverse way.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox4.Focus()
            Case Keys.Down : Me.TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox1.Focus()
            Case Keys.Down : Me.TextBox3.Focus()
        End Select

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox2.Focus()
            Case Keys.Down : Me.TextBox4.Focus()
        End Select

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox3.Focus()
            Case Keys.Down : Me.TextBox1.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' The code is upper-cased first, so every lookup below uses the same upper-case text whatever
    ''' case was typed.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Me.TextBox1.Text = Me.TextBox1.Text.ToUpper

        Me.TextBox2.Text = ""
        ' An empty name means the IP was not found. The method stops here, leaving the previous
        ' description and branch fields as they were.
        Me.TextBox2.Text = Me.sentFuncion.Descripcion_Tabla("NOMBRE", "PC", "IP", Me.TextBox1.Text, EmpCodigo)
        If Me.TextBox2.Text = "" Then
            Me.Mensaje("Codigo no existe...Verifique!!!")
            Me.TextBox1.Focus()
            Exit Sub
        End If
        Me.TextBox3.Text = Me.sentFuncion.Descripcion_Tabla("DESCRIPCION", "PC", "IP", Me.TextBox1.Text, EmpCodigo)

        ' The branch code is stored in TextBox4.Tag and then used as the key for the branch number
        ' and name, so Activar later sends this code rather than the displayed number.
        Me.TextBox4.Tag = Me.sentFuncion.Validar_Tabla("CODSUCURSAL", "PC", "IP", Me.TextBox1.Text, EmpCodigo)
        Me.TextBox4.Text = Me.sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Me.TextBox4.Tag, EmpCodigo)
        Me.Label5.Text = Me.sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Me.TextBox4.Tag, EmpCodigo)
        ' The buttons are enabled here, before the active check below, so they stay enabled when
        ' that check fails.
        Me.DeshabilitarBotones()
        If Not Me.TextBox1.Text.Trim = "" Then
            ' Only the failing branch acts: an inactive machine gets a message, focus returns to
            ' TextBox1 and the method exits.
            If Me.sentDetallePc.ActivoDetPc_sincomprobante(Me.TextBox1.Text.Trim, Me.TextBox4.Tag, EmpCodigo) Then
            Else
                Me.Mensaje("La máquina no está activa...Verifique!!!")
                Me.TextBox1.Focus()
                Exit Sub
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        'Validando codigo de las sucursales
        Dim mensaje As String
        ' The helper receives the Activar button, the box and the label and does its own checking
        ' of the branch code. Its returned text is shown through Mensaje, which ignores 0.
        mensaje = Me.sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdActivar, Me.TextBox4, Me.Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo)
        Me.Mensaje(mensaje)
    End Sub

    ''' <summary>
    ''' Uses the same character filter as the other boxes. Typing '*' opens a search over
    ''' TIPOCOMPROBANTE and is kept out of the text.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KEYASCII As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KEYASCII)) = 0 Then
            KEYASCII = 0
        Else
            If KEYASCII = 13 Then
                Me.cmdActivar.Focus()
            End If
            If KEYASCII = 42 Then
                Dim ifConsulta As New BuscarCodigo
                Dim sentFuncion As New Funcion.Funcion
                CodigoBus = "CODCOMPROBANTE"
                DescripcionBus = "DESCOMPROBANTE"
                NumCodigoBus = "NUMTIPOCOMPRO"
                NombretablaBus = "TIPOCOMPROBANTE"
                ifConsulta.Text = "Tipo de Comprobantes"
                ifConsulta.ShowDialog()
                If ifConsulta.DialogResult = DialogResult.OK Then
                    Dim info_resultado_busqueda As parametros
                    info_resultado_busqueda = ifConsulta.ResultadoBusqueda

                End If
                ifConsulta.Dispose()
                e.Handled = True
            End If
        End If
        If KEYASCII = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the character filter only; Enter jumps to the Activar button.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KEYASCII As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KEYASCII)) = 0 Then
            KEYASCII = 0
        Else
            If KEYASCII = 13 Then
                Me.cmdActivar.Focus()
            End If
        End If
        If KEYASCII = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Up returns to TextBox4 and Down moves to the Activar button.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox4.Focus()
            Case Keys.Down : Me.cmdActivar.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Sends the same update as Activar, but reports only a failure and does not clear the form.
    ''' </summary>
    Sub GrabarDetPc()
        If Not Me.sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Me.TextBox4.Tag, Me.TextBox1.Text.Trim, Me.TextBox3.Tag, Principal.UsuCodigo, 0) Then
            Me.Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If
    End Sub
    ''' <summary>
    ''' Reads the company's sales settings. If there are several rows, the loop leaves the last
    ''' row's values. Any error, such as a missing column or a null that cannot be converted, is
    ''' swallowed, and the fields not yet assigned keep their previous values.
    ''' </summary>
    Sub CargarVentasConfig()
        Try
            Me.dr = Me.sentventas.BuscarConfiguracion(EmpCodigo)
            Try
                While Me.dr.Read()
                    VencimientoFactura = dr("VencimientoFactura")
                    PorcientoDescuento = dr("PorcientoDescuento")

                    ControlLimite = dr("ControlLimite")
                    ModificaPrecio = dr("ModificaPrecio")
                    StockNegativo = dr("StockNegativo")
                End While
            Catch
            Finally
                ' The reader is closed whether or not reading failed. If BuscarConfiguracion
                ' itself throws, or dr is Nothing, the outer Catch absorbs the exception.
                Me.dr.Close()
            End Try

        Catch

        End Try
    End Sub
End Class
End Namespace
