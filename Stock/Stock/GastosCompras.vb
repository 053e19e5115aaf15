' A Windows Forms screen for maintaining purchase expense records in table GASTOCOMPRA (columns
' CODGASTO, NUMGASTO, DESGASTO), filtered by the company in Principal.EmpCodigo. On load it styles
' the controls, reads the window state and gradient colours from ElriVo.xml beside the executable,
' and fills ds with the codes through SentGastosCompras. Navigation moves the BindingContext
' position on ds and then re-queries DsMover for the code now shown, so the two visible boxes
' follow the hidden code box. Nuevo and Modificar put the form into edit mode through estado and
' the save button's caption, which Grabar reads to choose insert or update before reloading
' through the CargarDatos flag. Closing writes the window state and colours back to the same XML
' file.
Imports System
Imports System.Configuration
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Xml
Imports System.IO
Imports System.Linq


Namespace stock
Partial Public Class GastosCompras
    Inherits System.Windows.Forms.Form
    Private max As New Funcion.Funcion ' inicializo el objeto de clase Funcion
    Private fecha As New Funcion.Funcion 'inicializo el objeto de clase Funcion
    ''' <summary>
    ''' Used only for the duplicate check on the user-entered code in TextBox2_Validated.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Data access for GASTOCOMPRA: the two dataset loaders, Insertar, Modificar and Eliminar.
    ''' </summary>
    Private sentGastosCompras As New SentGastosCompras.GastosCompras
    ''' <summary>
    ''' Edit mode: 0 is a new record, which turns on the duplicate check; 1 is set by Limpiar; 2 is
    ''' modification. Grabar only updates when this is 2.
    ''' </summary>
    Private estado As Integer = 0
    Private conectar As New Funcion.Funcion
    Private cnn As New System.Data.SqlClient.SqlConnection
    Private ann As New Funcion.Sistema
    ''' <summary>
    ''' When True, the next VerificarDatos reloads ds. It starts True so the first load fills the
    ''' form, and it is set again after save, delete and cancel so navigation sees fresh rows.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' One row per expense code for the company. The navigation position lives on this dataset's
    ''' BindingContext.
    ''' </summary>
    Private ds As DataSet = New DataSet()
    ''' <summary>
    ''' Holds NUMGASTO and DESGASTO for the code shown in TextBox1 and is replaced on every move.
    ''' </summary>
    Private DsMover As DataSet = New DataSet()
    ''' <summary>
    ''' Colour names saved on closing. They are assigned only in ColorChanged.
    ''' </summary>
    Private color1 As String
    Private color2 As String

    ''' <summary>
    ''' Order matters: styling and captions come first, Limpiar hides the code box, Configuraciones
    ''' applies the saved window state and colours, and the data is bound only after Conectar.
    ''' </summary>
    Private Sub GastosCompras_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox1)
        texto()
        Limpiar()
        Configuraciones()
        HabilitarBotones()
        conectar.Conectar()
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' AsignarEventos hooks this to every styled control's KeyPress, so Escape (character 27)
    ''' closes the form from any field.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim intAux As Short
        intAux = Asc(e.KeyChar)
        If (intAux = 27) Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Shows a self-hiding popup titled with the form caption. Every status and validation message
    ''' goes through here.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        WinPopup1.WinPopupTitulo = Me.Text
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours, and the names are kept for saving on
    ''' close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient between the two colour pickers.
    ''' Exceptions are swallowed so painting never throws, and the brush is disposed in Finally.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As Brush
        Try
            lgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not lgBrush Is Nothing Then
                lgBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Browse mode: record actions and navigation are on, while save and cancel are off.
    ''' </summary>
    Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub

    ''' <summary>
    ''' Edit mode is the reverse, so the user must save or cancel before moving to another record.
    ''' </summary>
    Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

    ''' <summary>
    ''' Fixed captions. The &amp; marks the Alt shortcut letter.
    ''' </summary>
    Sub texto()
        Label1.Text = "Código:"
        Label2.Text = "Descripcion"
        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        GroupBox1.Text = "Datos"

    End Sub

    ''' <summary>
    ''' TextBox1 holds the internal code and stays hidden. Nuevo resets estado to 0 after calling
    ''' this.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox1.Visible = False
        estado = 1
    End Sub
    ''' <summary>
    ''' Applies font size and colour by control type from Principal settings and hooks Salir. It
    ''' walks only direct children, which is why Load calls it for both the form and GroupBox1.
    ''' Types are matched by exact class name, so a subclass is styled only if its name is listed.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim fun As New Funcion.Funcion
        Dim i1 As Single
        Dim i2 As Single
        Dim i3 As Single
        Dim i4 As Single
        ' Each configured size is enlarged by a quarter point, for example 8 becomes 8.25.
        i1 = Principal.TAMANO1 + 0.25
        i2 = Principal.TAMANO2 + 0.25
        i3 = Principal.TAMANO3 + 0.25
        i4 = Principal.TAMANO4 + 0.25
        For Each ctl As Control In elControl.Controls
            AddHandler ctl.KeyPress, AddressOf Salir
            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" Or ctl.GetType.Name = "CheckedListBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", i1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(fun.ColorRed(Principal.CONCOLOR1), fun.ColorGreen(Principal.CONCOLOR1), fun.ColorBlue(Principal.CONCOLOR1))
            End If
            If ctl.GetType.Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", i2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(fun.ColorRed(Principal.CONCOLOR2), fun.ColorGreen(Principal.CONCOLOR2), fun.ColorBlue(Principal.CONCOLOR2))
            End If
            If ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", i1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(fun.ColorRed(Principal.CONCOLOR4), fun.ColorGreen(Principal.CONCOLOR4), fun.ColorBlue(Principal.CONCOLOR4))
            End If
            If ctl.GetType.Name = "Button" Then
                ctl.Font = New Font("Microsoft Sans Serif", i3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(fun.ColorRed(Principal.CONCOLOR3), fun.ColorGreen(Principal.CONCOLOR3), fun.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reloads only when flagged and then clears the flag, so plain navigation reuses the loaded
    ''' ds.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ds = sentGastosCompras.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Binds TextBox1 to CODGASTO at the current position of ds, then loads DsMover for that code
    ''' and binds the other two boxes to it. It must run after every position change because DsMover
    ''' contains only the current code.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.CODGASTO"))
        DsMover.Dispose()
        DsMover.Clear()
        ' Val turns the bound code text into a number. An empty box gives 0.
        DsMover = sentGastosCompras.DsRecorrerDescripcion(Val(TextBox1.Text), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMGASTO"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESGASTO"))
        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim
        TextBox3.Text = TextBox3.Text.Trim
    End Sub

    Sub Siguiente()
        VerificarDatos()
        ' The binding manager clamps Position to the valid range, so Siguiente on the last row
        ' redisplays that same row.
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub
    Sub Anterior()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub
    Sub Ultimo()
        VerificarDatos()
        ' With 3 rows the position becomes 2, the last index.
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub
    Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub

    ''' <summary>
    ''' Tells BuscarCodigo which table and columns to search through the shared Principal fields,
    ''' then shows it modally. On OK the returned code goes into TextBox1 and only the description
    ''' boxes are rebound. The position in ds is left unchanged.
    ''' </summary>
    Sub buscar()
        Dim buscar As New BuscarCodigo
        Dim fun As New Funcion.Funcion
        Principal.CodigoBus = "CODGASTO"
        Principal.DescripcionBus = "DESGASTO"
        Principal.NumCodigoBus = "NUMGASTO"
        Principal.NombretablaBus = "GASTOCOMPRA"
        buscar.Text = "GastoCompra"
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros
            resultado = buscar.ResultadoBusqueda
            TextBox1.Text = (resultado.CodBuscar)
            AsignarDataBindsBuscar((resultado.CodBuscar))
        End If
        buscar.Dispose()
    End Sub
    ''' <summary>
    ''' Same as AsignarDataBinds but keeps TextBox1's binding and queries by the searched code.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentGastosCompras.DsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMGASTO"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESGASTO"))
        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim
        TextBox3.Text = TextBox3.Text.Trim
    End Sub
    ''' <summary>
    ''' Restores the insert caption, returns to browse mode and forces a reload so the bound record
    ''' is shown again.
    ''' </summary>
    Sub cancelar()
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        End If
        Limpiar()
        cmdNuevo.Focus()
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
    End Sub
    ''' <summary>
    ''' estado 2 and the "&amp;Grabar Mod." caption together select the update branch in Grabar.
    ''' </summary>
    Sub Modificar()
        Try
            estado = 2
            TextBox2.Focus()
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation with frmMensaje. On Yes it deletes by the hidden code and reloads only
    ''' if the delete reports success.
    ''' </summary>
    Sub Eliminar()
        Dim msg As New frmMensaje
        msg.lblMensaje.Text = "Esta seguro de eliminar?"
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            If sentGastosCompras.Eliminar(TextBox1.Text) Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requires a non-empty code. The caption decides the action: "&amp;Grabar" inserts with the
    ''' current user and company, and "&amp;Grabar Mod." with estado 2 updates by the hidden code.
    ''' Both paths end by clearing, reloading and returning to browse mode.
    ''' </summary>
    Private Sub Grabar()
        If TextBox2.Text.Length = 0 Then
            Mensaje("El código no puede quedar en blanco!!!")
            Exit Sub
        End If
        If cmdGrabar.Text = "&Grabar" Then
            Dim resultado As Integer = sentGastosCompras.Insertar(Principal.UsuCodigo, Principal.EmpCodigo, TextBox2.Text, TextBox3.Text)
            Mensaje("Registro guardado correctamente")
        End If
        ' After an insert the caption is still "&Grabar", so this update branch is skipped.
        If cmdGrabar.Text = "&Grabar Mod." And estado = 2 Then
            If sentGastosCompras.Modificar(TextBox1.Text, Principal.UsuCodigo, TextBox2.Text, TextBox3.Text) Then
                Mensaje("Registro Modificado")
                cmdGrabar.Text = "&Grabar"
            Else
                Mensaje("Registro no se ha modificado")
            End If
        End If
        Limpiar()
        CargarDatos = True
        VerificarDatos()
        HabilitarBotones()
    End Sub

    ''' <summary>
    ''' Bindings are cleared first so typing does not write into the loaded rows. estado is set to 0
    ''' after Limpiar so TextBox2_Validated checks for duplicates.
    ''' </summary>
    Sub Nuevo()
        Try
            TextBox1.DataBindings.Clear()
            TextBox2.DataBindings.Clear()
            TextBox3.DataBindings.Clear()
            Limpiar()
            DeshabilitarBotones()
            estado = 0
            TextBox2.Focus()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Each button handler only delegates to the matching routine.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        cancelar()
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
        buscar()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder and scans the add nodes under
    ''' configuration/Usuario. Key GastoCompra with value "1" maximizes the form and any other value
    ''' restores it to normal. GastoCompraColor1 and GastoCompraColor2 give colour names for
    ''' Color.FromName.
    ''' </summary>
    Sub Configuraciones()
        Dim BinWork = System.Reflection.Assembly.GetExecutingAssembly()
        Dim place As String = BinWork.Location
        Dim folder As String
        Dim subcadena As String
        folder = System.IO.Path.GetDirectoryName(place)
        Dim listaArchivos As New System.IO.FileInfo(folder + "\ElriVo.xml")
        Dim oDoc As New XmlDocument()
        oDoc.Load(listaArchivos.FullName)

        For Each nodo As XmlNode In oDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "GastoCompra" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "GastoCompraColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "GastoCompraColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enter (13) moves focus to the description box, and character 0 is suppressed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim intAux As Short
        intAux = Asc(e.KeyChar)
        If intAux = 13 Then
            TextBox3.Focus()
        End If
        If intAux = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves focus to the save button.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim intAux As Short
        intAux = Asc(e.KeyChar)
        If intAux = 13 Then
            cmdGrabar.Focus()
        End If
        If intAux = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uppercases the code. In new mode it asks Validar_Tabla about NUMGASTO for this company and
    ''' treats any nonzero result as an existing code, then warns and refocuses.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        TextBox2.Text = TextBox2.Text.ToUpper
        If estado = 0 Then
            If sentFuncion.Validar_Tabla("CODGASTO", "GASTOCOMPRA", "NUMGASTO", TextBox2.Text, Principal.EmpCodigo) <> 0 Then
                Mensaje("Codigo ya existe")
                TextBox2.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uppercases the description and refocuses while it is empty.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        TextBox3.Text = TextBox3.Text.ToUpper
        If TextBox3.Text.Length = 0 Then
            Mensaje("Descripcion no puede quedar en blanco")
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Walks the same nodes as Configuraciones, writes "1" or "0" for maximized and the stored
    ''' colour names, then saves the file.
    ''' </summary>
    Private Sub GastosCompras_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim BinWork = System.Reflection.Assembly.GetExecutingAssembly()
        Dim place As String = BinWork.Location
        Dim folder As String
        Dim subcadena As String
        folder = System.IO.Path.GetDirectoryName(place)
        Dim listaArchivos As New System.IO.FileInfo(folder + "\ElriVo.xml")
        Dim oDoc As New XmlDocument()
        oDoc.Load(listaArchivos.FullName)

        For Each nodo As XmlNode In oDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "GastoCompra" Then
                    If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "GastoCompraColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "GastoCompraColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        oDoc.Save(listaArchivos.FullName)
    End Sub

    ''' <summary>
    ''' The gradient spans the client rectangle, so it must be repainted at the new size.
    ''' </summary>
    Private Sub TipoCliente_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

End Class
End Namespace
