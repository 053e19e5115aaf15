' Drives a promotions maintenance form that works either on products or on product sub-categories,
' chosen by whether TextBox11 holds zero. On load it restyles the direct child controls, clears
' the fields and sets their captions, reads the window state and two gradient colours from
' ElriVo.xml beside the executable, and loads the dataset ds when the CargarDatos flag is set. On
' closing it writes the same three settings back. Navigation moves the binding position of ds,
' AsignarDataBinds turns the current row's key into TextBox1.Tag and display text, and
' CargarGrilla fills the detail grid from that Tag. Search, typed codes and deletion all resolve a
' code to the key kept in TextBox1.Tag, which the data calls use instead of the visible text.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports CrystalDecisions.Shared
Imports WinPopup
Imports Funcion

Namespace Stock
Partial Public Class Promociones
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the settings saved by Promociones_Closing. Only add elements under
    ''' configuration/Usuario are read, and only the three PROMOCIONES keys are acted on, so other
    ''' keys in the shared file are ignored. The colours are also copied into color1 and color2, so
    ''' closing writes back what was loaded even if the user never changes them.
    ''' </summary>
    Public Sub Configuraciones()
        Dim t As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim carpeta As String = t.Location
        Dim Direccion As String
        Direccion = System.IO.Path.GetDirectoryName(carpeta)
        Dim archivos As New System.IO.FileInfo(Direccion & "\ElriVo.xml")
        Dim mydoc As New System.Xml.XmlDocument()
        mydoc.Load(archivos.FullName)
        For Each s As System.Xml.XmlNode In mydoc("configuration")("Usuario")
            If s.Name = "add" Then
                If s.Attributes.GetNamedItem("key").Value = "PROMOCIONESs" Then
                    ' Any value other than "1", including an empty one, gives a normal window.
                    If s.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If s.Attributes.GetNamedItem("key").Value = "PROMOCIONESsColor1" Then
                    ' A name that is not a known colour is read as the hexadecimal ARGB that
                    ' Color.Name gives.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(s.Attributes.GetNamedItem("value").Value.ToString)
                    color1 = Me.TopLeftColor.Color.Name.ToString
                End If
                If s.Attributes.GetNamedItem("key").Value = "PROMOCIONESsColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(s.Attributes.GetNamedItem("value").Value.ToString)
                    color2 = Me.BottomRightColor.Color.Name.ToString
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Restyles only the direct children of elControl, because the loop does not descend into
    ''' containers: a GroupBox itself is restyled, but the controls inside it keep their designer
    ''' font and colour. Every direct child also gets Salir on KeyPress, so pressing Esc in any of
    ''' them reaches Salir.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim miFuncion As New Funcion.Funcion
        ' Each size is the stored TAMANO value plus a quarter point, so a stored 8 gives an 8.25
        ' pt font.
        Dim TAM1 As Single = CDbl(TAMANO1) + 0.25
        Dim TAM2 As Single = CDbl(TAMANO2) + 0.25
        Dim TAM3 As Single = CDbl(TAMANO3) + 0.25
        Dim TAM4 As Single = CDbl(TAMANO4) + 0.25
        For Each c As Control In elControl.Controls
            AddHandler c.KeyPress, AddressOf Salir
            ' Types are matched by their runtime class name. A derived control with another class
            ' name matches none of these branches and keeps its own font.
            If c.GetType().Name = "TextBox" Or c.GetType().Name = "RadioButton" Or c.GetType().Name = "TxtConta" Or c.GetType().Name = "ComboBox" Or c.GetType().Name = "TxtMoneda" Or c.GetType().Name = "DataGrid" Then
                c.Font = New Font("Microsoft Sans Serif", TAM1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' CONCOLOR1 is split into its red, green and blue parts by the Funcion helpers and
                ' rebuilt as an opaque colour; the other branches do the same with their own
                ' CONCOLOR value.
                c.ForeColor = Color.FromArgb(miFuncion.ColorRed(CONCOLOR1), miFuncion.ColorGreen(CONCOLOR1), miFuncion.ColorBlue(CONCOLOR1))
            End If
            If (c.GetType().Name = "Label" Or c.GetType().Name = "GroupBox") Then
                c.Font = New Font("Microsoft Sans Serif", TAM2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(miFuncion.ColorRed(CONCOLOR2), miFuncion.ColorGreen(CONCOLOR2), miFuncion.ColorBlue(CONCOLOR2))
            End If
            If c.GetType().Name = "CheckBox" Then
                c.Font = New Font("Microsoft Sans Serif", TAM1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(miFuncion.ColorRed(CONCOLOR4), miFuncion.ColorGreen(CONCOLOR4), miFuncion.ColorBlue(CONCOLOR4))
            End If
            If c.GetType().Name = "Button" Then
                c.Font = New Font("Microsoft Sans Serif", TAM3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(miFuncion.ColorRed(CONCOLOR3), miFuncion.ColorGreen(CONCOLOR3), miFuncion.ColorBlue(CONCOLOR3))
            End If
        Next 'c
    End Sub

    ''' <summary>
    ''' Both pickers share this handler. Repainting redraws the gradient at once, and the names are
    ''' stored so Promociones_Closing can save the new choice.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient, from TopLeftColor at the top-left
    ''' corner to BottomRightColor at the bottom-right. The base method is not called, so the plain
    ''' background colour is never drawn.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            ' An empty client rectangle, as when the form is minimised, makes the brush
            ' constructor throw. The empty Catch then skips painting for that pass, and Finally
            ' still disposes any brush that was made.
            b = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If b IsNot Nothing Then b.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form on Esc, character code 27. Every other key passes through untouched because
    ''' e.Handled is not set.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Enables deletion, search and the four navigation buttons. Nuevo disables them so the user
    ''' cannot move off a record being entered, and Cancelar turns them back on.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub

    Public Sub DeshabilitarBotones()
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TxtMoneda1.Text = ""
        Label2.Text = ""
        Label13.Text = ""
        Label15.Text = ""
        TextBox6.Text = ""
        Label6.Text = ""
        TextBox8.Text = ""
        Label23.Text = ""
        TextBox9.Text = ""
        Label26.Text = ""
        TextBox12.Text = ""
        Label30.Text = ""
        TextBox10.Text = ""
        Label28.Text = ""
        ' Assumes a short date of the form dd/MM/yyyy, where characters 3 to 9 are the MM/yyyy
        ' part, so TextBox2 gets the first day of the current month.
        TextBox2.Text = "01/" & Now.ToShortDateString.Substring(3, 7)
        ' DaysInMonth gives the last day number, 28 to 31, which is then joined to the same
        ' MM/yyyy part to give the month's last date in TextBox6.
        TextBox6.Text = Date.DaysInMonth(Now.Year, Now.Month)
        TextBox6.Text = TextBox6.Text.Trim + "/" & Now.ToShortDateString.Substring(3, 7)
        TextBox5.Text = ""
        Label21.Text = ""
        ' The numeric boxes restart at zero with five decimals rather than as empty text.
        TxtMoneda1.Text = "0"
        TxtMoneda2.Text = "0"
        TxtMoneda3.Text = "0"
        TxtMoneda4.Text = "0"
        TxtMoneda5.Text = "0"
        TxtMoneda1.TxtMonedaDecimales = CStr(5)
        TxtMoneda2.TxtMonedaDecimales = CStr(5)
        TxtMoneda3.TxtMonedaDecimales = CStr(5)
        TxtMoneda4.TxtMonedaDecimales = CStr(5)
        TxtMoneda5.TxtMonedaDecimales = CStr(5)
    End Sub

    ''' <summary>
    ''' Sets the Spanish captions, access keys and tool tips, and makes the entry fields visible. It
    ''' runs after AsignarEventos during load, so the bold 12 pt font given to Label2 here replaces
    ''' the label font set there.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Código"
        Label3.Text = "Desde Fecha"
        Label16.Text = "Hasta Fecha"
        Label5.Text = "Moneda"
        Label7.Text = "Importe"
        Label24.Text = "Sub-Cat. Bonificada"
        Label25.Text = "Canal"
        Label29.Text = "Tipo Lista"
        Label27.Text = "Sub-Cat. Promocionada"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")
        Label13.Text = ""
        Label3.Visible = True
        Label5.Visible = True
        Label7.Visible = True
        Label13.Visible = True
        TextBox4.Visible = True
        TextBox2.Visible = True
        TxtMoneda1.Visible = True
        TxtMoneda1.TxtMonedaDecimales = CStr(5)
        TxtMoneda3.Visible = True
        TxtMoneda5.Visible = True
        Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' A message of "0" shows nothing. Any other text appears in a popup that shows itself and
    ''' hides automatically, using the WinPopupGosth effect at speed 25.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If (mensaje_desplegar <> "0") Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' The order matters. Controls are restyled first so texto can override Label2's font, and the
    ''' fields are cleared before the saved window state and colours are applied. Data is loaded
    ''' last, and only when CargarDatos asks for it.
    ''' </summary>
    Private Sub Promociones_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        RadioButton1.Checked = True
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' Reloads ds only when CargarDatos is set and then clears the flag, so navigation reuses the
    ''' loaded rows. Cancelar and Eliminar set the flag to force a fresh load. The load is filtered
    ''' by EmpCodigo and by the mode value in TextBox11.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ds = sentPromociones.DsRecorrerCodigo(EmpCodigo, CLng(TextBox11.Text))
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Writes the current window state ("1" if maximised, "0" otherwise) and the colour names held
    ''' in color1 and color2 back into the matching add elements of ElriVo.xml, then saves the file.
    ''' A key not already present in the file is not created.
    ''' </summary>
    Private Sub Promociones_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim t As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim carpeta As String = t.Location
        Dim Direccion As String
        Direccion = System.IO.Path.GetDirectoryName(carpeta)
        Dim archivos As New System.IO.FileInfo(Direccion & "\ElriVo.xml")
        Dim mydoc As New System.Xml.XmlDocument()
        mydoc.Load(archivos.FullName)
        For Each s As System.Xml.XmlNode In mydoc("configuration")("Usuario")
            If s.Name = "add" Then
                If s.Attributes.GetNamedItem("key").Value = "PROMOCIONESs" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        s.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        s.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If s.Attributes.GetNamedItem("key").Value = "PROMOCIONESsColor1" Then
                    s.Attributes.GetNamedItem("value").Value = color1
                End If
                If s.Attributes.GetNamedItem("key").Value = "PROMOCIONESsColor2" Then
                    s.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        mydoc.Save(archivos.FullName)
    End Sub

    ''' <summary>
    ''' Refresh forces the gradient to be redrawn for the new client size.
    ''' </summary>
    Private Sub Promociones_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Prepares an empty entry: navigation is blocked, the fields go back to their defaults and
    ''' focus moves to the code box. Any exception only raises a popup.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox1.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Leaves entry mode. The code box becomes editable again and the buttons return. CargarDatos
    ''' is set so that VerificarDatos reloads ds from the database after the fields are cleared.
    ''' </summary>
    Public Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' Does nothing when the code box is empty. Deletion uses the key in TextBox1.Tag rather than
    ''' the visible code, so the Tag must first have been set by navigation, search or validation.
    ''' After a confirmed and successful delete, the dataset is reloaded and the grid refreshed.
    ''' </summary>
    Public Sub Eliminar()
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        Dim frmConfirmar As New frmMensaje
        frmConfirmar.lblMensaje.Text = "Esta seguro de eliminar Lista de PROMOCIONES del Producto " & Label2.Text & "?"
        frmConfirmar.ShowDialog()
        Dim msgboxResult As DialogResult = frmConfirmar.DialogResult
        ' Any answer other than Yes, including closing the dialog, leaves the data untouched, and
        ' the dialog is disposed either way.
        If msgboxResult = Windows.Forms.DialogResult.Yes Then
            If sentPromociones.EliminarTodo(CLng(TextBox1.Tag), EmpCodigo, UsuCodigo) = True Then
                Limpiar()
                CargarDatos = True : VerificarDatos()
                Mensaje("Registro Eliminado")
                CargarGrilla()
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
        frmConfirmar.Dispose()
    End Sub

    ''' <summary>
    ''' Each navigation method first makes sure ds is loaded, then moves the shared position of its
    ''' "Table" list. It then rebuilds the field values and the grid for the new current row.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        ' The CurrencyManager keeps Position inside the list, so stepping back from the first row,
        ' or forward from the last, leaves the record unchanged.
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub

    ''' <summary>
    ''' A zero in TextBox11 searches products, and any other number searches sub-categories.
    ''' Buscar_Tabla leaves the chosen key in Campo_clave_tablas; a zero there means nothing was
    ''' picked, and the current fields are kept.
    ''' </summary>
    Public Sub Buscar()
        If CDbl(TextBox11.Text) = 0 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "", "", "", "", "", "", "")
        Else
            Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub - Categoria", "", "", "", "", "", "", "", "", "", "", "", "")
        End If
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

    ''' <summary>
    ''' Binding TextBox1.Tag to ds copies the current row's key (CODPRODUCTO or CODSUBCATEGORIA)
    ''' into the Tag. That key is then used to fetch the display fields into DsMover, which are
    ''' bound to the controls.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        TextBox1.DataBindings.Clear() : Label2.DataBindings.Clear() : Label6.DataBindings.Clear()
        If CDbl(TextBox11.Text) = 0 Then
            TextBox1.DataBindings.Add(New Binding("Tag", ds, "Table.CODPRODUCTO"))
            DsMover.Dispose() : DsMover.Clear()
            DsMover = sentPromociones.DsRecorrerDescripcion(CLng(TextBox1.Tag), EmpCodigo, CLng(TextBox11.Text))
            TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.Codigobarra"))
            Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.Desproducto"))
            Label6.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIGOORIGINAL"))
        Else
            TextBox1.DataBindings.Add(New Binding("Tag", ds, "Table.CODSUBCATEGORIA"))
            DsMover.Dispose() : DsMover.Clear()
            DsMover = sentPromociones.DsRecorrerDescripcion(CLng(TextBox1.Tag), EmpCodigo, CLng(TextBox11.Text))
            TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMSUBCATEGORIA"))
            Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESSUBCATEGORIA"))
            Label6.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIGOORIGINAL"))
        End If

        ' Clearing the bindings detaches the controls from ds and DsMover, so later edits in them
        ' are not written back into either dataset.
        TextBox1.DataBindings.Clear() : TextBox2.DataBindings.Clear() : TextBox6.DataBindings.Clear() : TextBox4.DataBindings.Clear()
        Label2.DataBindings.Clear() : Label6.DataBindings.Clear() : TextBox7.DataBindings.Clear()
        CargarGrilla()
    End Sub

    ''' <summary>
    ''' Works like AsignarDataBinds but starts from a key chosen in a search rather than from ds, so
    ''' the navigation position does not move. In product mode the Tag is bound from DsMover as
    ''' well.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        TextBox1.DataBindings.Clear() : Label2.DataBindings.Clear() : Label6.DataBindings.Clear()
        DsMover.Dispose() : DsMover.Clear()
        If CDbl(TextBox11.Text) = 0 Then
            ' In this branch TextBox11 is zero, so passing 0 is the same as passing its value.
            DsMover = sentPromociones.DsRecorrerDescripcion(CLng(parametro_busqueda), EmpCodigo, 0)
            TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.Codigobarra"))
            TextBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.Codproducto"))
            Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.Desproducto"))
            Label6.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIGOORIGINAL"))
        Else
            DsMover = sentPromociones.DsRecorrerDescripcion(CLng(parametro_busqueda), EmpCodigo, CLng(TextBox11.Text))
            TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMSUBCATEGORIA"))
            Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESSUBCATEGORIA"))
            Label6.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIGOORIGINAL"))
        End If
        TextBox1.DataBindings.Clear() : Label2.DataBindings.Clear() : Label6.DataBindings.Clear()
        CargarGrilla()
    End Sub

    ''' <summary>
    ''' Filters keystrokes in the code box. Only Spanish letters, digits, / &amp; # @ and the
    ''' control characters Backspace (8), Enter (13) and * (42) are accepted; anything else is
    ''' swallowed by setting e.Handled.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        Dim Buscar As Object
        Buscar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & Chr(42)
        If InStr(CType(Buscar, String), CType(Chr(KeyAscii), String), CompareMethod.Binary) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves focus on to TextBox9, which lets this box's validation run.
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
            ' An asterisk opens the search dialog for the current mode instead of being typed. A
            ' picked entry fills in the key, the visible code and the description directly.
            If KeyAscii = 42 Then
                If CDbl(TextBox11.Text) = 0 Then
                    Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "", "", "", "", "", "", "")
                Else
                    Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub-Categoria", "", "", "", "", "", "", "", "", "", "", "", "")
                End If
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Turns the typed code into its key with Validar_Tabla. Products are looked up by CODIGOBARRA
    ''' and sub-categories by NUMSUBCATEGORIA, within EmpCodigo. A result of 0 is treated as not
    ''' found: it shows a message and returns focus to the box. An empty box is skipped entirely.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim <> "" Then
            If CDbl(TextBox11.Text) = 0 Then
                TextBox1.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, CStr(EmpCodigo))
                If TextBox1.Tag = 0 Then
                    Mensaje("Código no existe")
                    TextBox1.Focus()
                Else
                    Label2.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, CStr(EmpCodigo))
                    Label6.Text = sentFuncion.Descripcion_Tabla("CODIGOORIGINAL", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, CStr(EmpCodigo))
                    CargarGrilla()
                End If
            Else
                TextBox1.Tag = sentFuncion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", TextBox1.Text, CStr(EmpCodigo))
                If TextBox1.Tag = 0 Then
                    Mensaje("Código no existe")
                    TextBox1.Focus()
                Else
                    Label2.Text = sentFuncion.Descripcion_Tabla("DESSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", TextBox1.Text, CStr(EmpCodigo))
                    Label6.Text = ""
                    CargarGrilla()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stretches the last visible column so the columns fill the grid. The row header and every
    ''' visible column but the last are summed, and if the total falls short of the client width
    ''' minus 5, the last column takes the rest. For a 400-pixel client area, a 20-pixel row header
    ''' and columns of 100 and 150, the sum is 270, so the last column becomes 395 - 270 = 125
    ''' pixels. If the sum already reaches 395, the widths are left alone.
    ''' </summary>
    Public Sub CalcularAncho(ByVal data_grid As DataGrid)
        Dim numColumnas As Integer = 0
        Dim laTabla As New DataTable
        laTabla = data_grid.DataSource
        numColumnas = data_grid.VisibleColumnCount

        ' The IIf condition is the constant False, so fullWidth is always 0 and no scrollbar width
        ' is reserved.
        Dim fullWidth As Integer = IIf(False, _
            SystemInformation.VerticalScrollBarWidth, 0)
        Dim data_gridWidth As Integer = data_grid.ClientSize.Width

        Dim anchobarra As Integer = data_gridWidth - fullWidth - 5
        Dim ancho As Long = data_grid.TableStyles("table").RowHeaderWidth
        Dim Indice As Integer = 0
        For Indice = 0 To numColumnas - 2
            ancho += data_grid.TableStyles("Table").GridColumnStyles(Indice).Width()
        Next

        If ancho < anchobarra Then
            data_grid.TableStyles("table").GridColumnStyles(numColumnas - 1).Width = anchobarra - ancho
        End If
    End Sub

    ''' <summary>
    ''' Loads the detail rows only while the grid is shown and TextBox11 is not empty. DGStyle runs
    ''' before the data source is set. The rows are fetched for the key in TextBox1.Tag, EmpCodigo
    ''' and the mode value.
    ''' </summary>
    Private Sub CargarGrilla()
        If dGdetalle.Visible = True And Me.TextBox11.Text <> "" Then
            DGStyle()
            dGdetalle.DataSource = sentPromociones.CargarPROMOCIONES(CLng(TextBox1.Tag), 5, EmpCodigo, CLng(TextBox11.Text)).Tables("Table")
        End If
    End Sub

    ''' <summary>
    ''' Toggles the detail grid. Hiding it makes the entry fields and their labels visible again,
    ''' and showing it loads its rows at once.
    ''' </summary>
    Public Sub Grilla()
        If dGdetalle.Visible = True Then
            dGdetalle.Visible = False
            TextBox2.Visible = True
            TextBox4.Visible = True
            TxtMoneda1.Visible = True
            TxtMoneda3.Visible = True
            TxtMoneda5.Visible = True
            Label3.Visible = True
            Label5.Visible = True
            Label7.Visible = True
            Label13.Visible = True
        Else
            dGdetalle.Visible = True
            CargarGrilla()
        End If
    End Sub
End Class
End Namespace
