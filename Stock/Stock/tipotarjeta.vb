' Windows Forms screen that browses, creates, edits, deletes and searches card-type records for
' the company in Principal.EmpCodigo, and paints its background as a diagonal gradient. Navigation
' moves a binding position over ds, a list of record codes; AsignarDataBinds reads the code at
' that position, fetches the full row into DsMover and copies it into the controls. The caption of
' cmdGrabar is the shared state that tells Grabar and Cancelar whether an insert or an edit is in
' progress, and CargarDatos marks when ds must be reloaded. The window state and the two gradient
' colors are read from ElriVo.xml on load and written back on close.
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace stock
Partial Public Class tipotarjeta
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Data-access object for this screen: it supplies the code list, the detail row for one code,
    ''' and the insert, modify and delete calls.
    ''' </summary>
    Dim objTipoTarjeta As New SentTipoTarjeta.TipoTarjeta
    ''' <summary>
    ''' Shared helper used for combo sources, the search query and the field lookups and validations
    ''' below.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim ann As New Funcion.Sistema

    ''' <summary>
    ''' When True, the next VerificarDatos reloads ds from the database. It starts True so the first
    ''' load fetches, and Grabar, Cancelar and Eliminar set it again so changes show up on the next
    ''' navigation.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Code list for the company, read from table "Table", column codtarjeta. The BindingContext
    ''' position over this DataSet is the navigation cursor.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Detail row for the record on screen. It is replaced by each AsignarDataBinds and
    ''' AsignarDataBindsBuscar call, and its first row feeds every field.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Color names captured only in ColorChanged; the Closing handler writes them back to the
    ''' configuration file.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Promotion flag as "0" or "1", sent only with an insert. Only a user click on CheckBox1
    ''' changes it.
    ''' </summary>
    Dim EnPromocion As String = "0"
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _
      TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' redraw form after color change
        Me.Refresh()
        ' Color.Name gives the known color name, or a hex ARGB string for a custom color;
        ' Configuraciones turns it back into a color with Color.FromName.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString


    End Sub
    ''' <summary>
    ''' Replaces the default background with a gradient from TopLeftColor to BottomRightColor across
    ''' the whole client area. Any exception raised while painting is swallowed, for example the one
    ''' LinearGradientBrush throws for a zero-size client area when minimized, so a paint failure
    ''' never reaches the user. The brush is disposed in Finally on both paths.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim bckgroundBrush As Brush = Nothing
        Try
            bckgroundBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bckgroundBrush, ClientRectangle)
        Catch
        Finally
            If bckgroundBrush IsNot Nothing Then bckgroundBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so the whole form must repaint after a resize or
    ''' the old gradient would show stretched or cut.
    ''' </summary>
    Private Sub TipoTarjeta_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads the window state and colors from ElriVo.xml in the executable's folder, under
    ''' configuration/Usuario. The file must exist, and every add node must carry key and value
    ''' attributes, or this throws.
    ''' </summary>
    Sub Configuraciones()
        ' The path is built from the folder of the running assembly, not the current directory, so
        ' the same file is found wherever the program is started from.
        Dim assem As [Assembly] = System.Reflection.Assembly.GetExecutingAssembly()
        Dim rutaapp As [String] = assem.Location
        Dim miruta As [String] = rutaapp
        miruta = System.IO.Path.GetDirectoryName(rutaapp)
        Dim fileconfig As New FileInfo(miruta & "\ElriVo.xml")
        '=========Creo un Objeto DOM===================    

        Dim XmlDoc As New XmlDocument()
        '=========Cargo el Archivo =====================    

        XmlDoc.Load([fileconfig].FullName)
        '=========Obtengo todos los Nodos ==============    

        For Each MiNodo As XmlNode In XmlDoc("configuration").Item("Usuario")
            ' Only add elements are examined; other child nodes such as comments are skipped. If
            ' the configuration or Usuario element is missing, the For Each runs over Nothing and
            ' throws.
            If MiNodo.Name = "add" Then
                If MiNodo.Attributes.GetNamedItem("key").Value = "TipoTarjeta" Then
                    ' Any value other than "1" gives the normal state; for example value="0" or
                    ' value="" both open the window unmaximized.
                    If MiNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If MiNodo.Attributes.GetNamedItem("key").Value = "TipoTarjetaColor1" Then
                    TopLeftColor.Color = Color.FromName(MiNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If MiNodo.Attributes.GetNamedItem("key").Value = "TipoTarjetaColor2" Then
                    BottomRightColor.Color = Color.FromName(MiNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next MiNodo
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones: it reopens the same file, overwrites the values of the three
    ''' matching add entries and saves the whole document. Only entries that already exist are
    ''' updated; no new add nodes are created.
    ''' </summary>
    Private Sub TipoTarjeta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assem As [Assembly] = System.Reflection.Assembly.GetExecutingAssembly()
        Dim rutaapp As [String] = assem.Location
        Dim miruta As [String] = rutaapp
        miruta = System.IO.Path.GetDirectoryName(rutaapp)
        Dim fileconfig As New FileInfo(miruta & "\ElriVo.xml")
        '=========Creo un Objeto DOM===================    

        Dim XmlDoc As New XmlDocument()
        '=========Cargo el Archivo =====================    

        XmlDoc.Load([fileconfig].FullName)
        '=========Obtengo todos los Nodos ==============    

        For Each MiNodo As XmlNode In XmlDoc("configuration").Item("Usuario")
            If MiNodo.Name = "add" Then
                If MiNodo.Attributes.GetNamedItem("key").Value = "TipoTarjeta" Then
                    ' A minimized window is stored as "0", the same as a normal one.
                    If Me.WindowState = FormWindowState.Maximized Then
                        MiNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        MiNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If MiNodo.Attributes.GetNamedItem("key").Value = "TipoTarjetaColor1" Then
                    ' Color1 and Color2 are set only by ColorChanged, so they reflect the pickers
                    ' only if a color changed during this session.
                    MiNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If MiNodo.Attributes.GetNamedItem("key").Value = "TipoTarjetaColor2" Then
                    MiNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next MiNodo
        XmlDoc.Save([fileconfig].FullName)

    End Sub
    ''' <summary>
    ''' Styles the form's controls and lets Escape close the form from them. It walks only the
    ''' direct children of elControl, with no recursion, so controls inside a container get neither
    ''' the Escape handler nor the styling. Types are matched by runtime type name, so a subclass
    ''' with another name is not styled.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim objFuncion As New Funcion.Funcion

        Dim tam_1 As Single
        Dim tam_2 As Single
        Dim tam_3 As Single
        Dim tam_4 As Single

        ' Each font size is the configured size plus a quarter point; for example TAMANO1 = 10
        ' gives tam_1 = 10.25.
        tam_1 = Principal.TAMANO1 + 0.25
        tam_2 = Principal.TAMANO2 + 0.25
        tam_3 = Principal.TAMANO3 + 0.25
        tam_4 = Principal.TAMANO4 + 0.25


        For Each cntrl As Control In elControl.Controls
            ' Each direct child gets Salir, so Escape closes the form whichever of them has focus.
            AddHandler cntrl.KeyPress, AddressOf Salir
            If cntrl.GetType().Name = "TextBox" Or cntrl.GetType().Name = "RadioButton" Or cntrl.GetType().Name = "TxtConta" Or cntrl.GetType().Name = "ComboBox" Then
                cntrl.Font = New Font("Microsoft Sans Serif", tam_1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each color channel from Principal.CONCOLOR1 goes through a Byte conversion, so a
                ' channel outside 0–255 raises an overflow error here.
                cntrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(objFuncion.colorred(Principal.CONCOLOR1), Byte), Integer), CType(CType(objFuncion.colorgreen(Principal.CONCOLOR1), Byte), Integer), CType(CType(objFuncion.colorblue(Principal.CONCOLOR1), Byte), Integer))
            End If
            If cntrl.GetType().Name = "Label" Or cntrl.GetType().Name = "GroupBox" Then
                cntrl.Font = New Font("Microsoft Sans Serif", tam_2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(objFuncion.colorred(Principal.CONCOLOR2), Byte), Integer), CType(CType(objFuncion.colorgreen(Principal.CONCOLOR2), Byte), Integer), CType(CType(objFuncion.colorblue(Principal.CONCOLOR2), Byte), Integer))
            End If
            If cntrl.GetType().Name = "CheckBox" Then
                cntrl.Font = New Font("Microsoft Sans Serif", tam_1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(objFuncion.colorred(Principal.CONCOLOR4), Byte), Integer), CType(CType(objFuncion.colorgreen(Principal.CONCOLOR4), Byte), Integer), CType(CType(objFuncion.colorblue(Principal.CONCOLOR4), Byte), Integer))
            End If
            If cntrl.GetType().Name = "Button" Then
                cntrl.Font = New Font("Microsoft Sans Serif", tam_3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cntrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(objFuncion.colorred(Principal.CONCOLOR3), Byte), Integer), CType(CType(objFuncion.colorgreen(Principal.CONCOLOR3), Byte), Integer), CType(CType(objFuncion.colorblue(Principal.CONCOLOR3), Byte), Integer))
            End If
        Next

    End Sub
    ''' <summary>
    ''' Closes the form when the key pressed is Escape (ASCII 27).
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: navigation and record actions on, save and cancel off. TxtMoneda4, TxtMoneda6
    ''' and TxtConta1 check cmdGrabar.Enabled to tell browse mode from edit mode.
    ''' </summary>
    Public Sub HabilitarBotones()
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
    ''' Edit mode: only save and cancel are available, so navigation cannot change the record while
    ''' it is being edited.
    ''' </summary>
    Public Sub DeshabilitarBotones()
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
    ''' A trimmed value of "0" means there is nothing to report, so the validation handlers can pass
    ''' helper results straight in. Passing Nothing throws on Trim. The popup is configured to show
    ''' on its own and then hide.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)

        If Not mensaje_desplegar.Trim = "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If

    End Sub
    ''' <summary>
    ''' Reloads the code list only when CargarDatos is set, then shows a record. A fresh DataSet
    ''' gets a new binding manager at position 0, so after a reload the screen shows the first row
    ''' of ds.
    ''' </summary>
    Public Sub VerificarDatos()

        If CargarDatos Then
            ds.Clear()
            ds = objTipoTarjeta.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If

    End Sub
    ''' <summary>
    ''' Sets captions and the two-decimal format, hides TextBox1, which holds the internal
    ''' codtarjeta value, and loads the combos. The combos need their DataSource before
    ''' AsignarDataBinds sets SelectedValue, which is why Load calls this before VerificarDatos.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Código"
        Label2.Text = "Descripcion"
        Label3.Text = "Cliente"
        Label13.Text = "Codigo Contable"
        TextBox1.Visible = False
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
        TxtMoneda1.TxtMonedaDecimales = 2
        TxtMoneda2.TxtMonedaDecimales = 2
        TxtMoneda3.TxtMonedaDecimales = 2
        TxtMoneda4.TxtMonedaDecimales = 2
        CargarCombobox()
    End Sub
    ''' <summary>
    ''' Both combos use the helper tables' CODIGO column as the value and NOMBRE as the text.
    ''' AsignarDataBinds later selects entries by CODIGO.
    ''' </summary>
    Private Sub CargarCombobox()
        cbxTipoProcesadora.DataSource = sentFuncion.GetTipoProcesadora
        cbxTipoProcesadora.ValueMember = "CODIGO"
        cbxTipoProcesadora.DisplayMember = "NOMBRE"

        cbxTipoTarjetaDE.DataSource = sentFuncion.GetTipoTarjetaDE
        cbxTipoTarjetaDE.ValueMember = "CODIGO"
        cbxTipoTarjetaDE.DisplayMember = "NOMBRE"
    End Sub
    ''' <summary>
    ''' Clears every field for a new entry. The Tag values hold foreign keys (TextBox4.Tag is the
    ''' client code, TxtConta1.Tag the account code), so they are reset along with the text.
    ''' CheckBox1 and EnPromocion are left as they were.
    ''' </summary>
    Public Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox2.Tag = ""
        TextBox4.Text = ""
        TextBox4.Tag = ""
        Label19.Text = ""
        Label15.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        Fecha1.ResetText()
        Fecha1.Refresh()
        Fecha2.ResetText()
        Fecha2.Refresh()
        TxtMoneda1.Visible = True
        TxtMoneda2.Visible = True
        TxtMoneda3.Visible = True
        TxtMoneda4.Visible = True
        TxtMoneda5.Visible = True
        TxtMoneda6.Visible = True
        ' Same reset sequence on TxtConta1 as in TxtConta1_Validated when an account is rejected.
        TxtConta1.Reset = True
        TxtConta1.Mask = TxtConta1.Mask
        TxtConta1.Reset = True
        TxtConta1.Tag = 0
        ' The combos are set to 0 only when they have items, which avoids selecting in an empty
        ' list.
        If cbxTipoTarjetaDE.Items.Count > 0 Then cbxTipoTarjetaDE.SelectedValue = 0
        If cbxTipoProcesadora.Items.Count > 0 Then cbxTipoProcesadora.SelectedValue = 0

    End Sub

    ''' <summary>
    ''' Order matters: styling and clearing first, then captions and combo sources, then saved
    ''' window settings, then browse mode, and finally loading and showing the first record, which
    ''' needs the combos filled.
    ''' </summary>
    Private Sub TipoTarjeta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()


    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        ' An empty TextBox1 means no record is loaded, so there is nothing to modify.
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese primero un registro....")
            cmdNuevo.Focus()
        Else
            Modificar()
        End If
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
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
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        buscar()
    End Sub
    ''' <summary>
    ''' Enters edit mode on blank fields. The Grabar caption is left as "&amp;Grabar", and that
    ''' caption is what makes Grabar insert.
    ''' </summary>
    Sub Nuevo()

        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox2.Focus()
        Catch Err As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Locks the code field so it cannot change while editing. The "&amp;Grabar Mod." caption is
    ''' the marker Grabar and Cancelar check to tell an edit from an insert.
    ''' </summary>
    Sub Modificar()
        Try
            TextBox2.ReadOnly = True
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            TextBox3.Focus()
        Catch
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Saves either a new or an edited record, depending on the cmdGrabar caption, after checking
    ''' that code and description are not blank. Blank input returns early and stays in edit mode.
    ''' </summary>
    Private Sub Grabar()
        If TextBox2.Text.Trim = "" Then
            Mensaje("El código no puede quedar en blanco!!!")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Trim = "" Then
            Mensaje("La descripción no puede quedar en blanco!!!")
            TextBox3.Focus()
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then
            ' The insert returns the new record code, which goes into the hidden TextBox1. The
            ' returned code is compared numerically, and only a positive code counts as saved.
            TextBox1.Text = objTipoTarjeta.Insertar(1, Principal.UsuCodigo, Principal.EmpCodigo, TextBox2.Text, TextBox3.Text, TextBox4.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TxtMoneda4.TxtMonedaBase, EnPromocion, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda5.TxtMonedaBase, TxtMoneda6.TxtMonedaBase, TxtConta1.Tag, cbxTipoProcesadora.SelectedValue, cbxTipoTarjetaDE.SelectedValue)
            If TextBox1.Text > 0 Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Limpiar()
            End If

        End If
        ' Checked separately after the insert branch. An insert leaves the caption as "&Grabar",
        ' so both branches never run in one call.
        If cmdGrabar.Text = "&Grabar Mod." Then
            ' The modify call sends code, description, client, the four amounts, account and combo
            ' values. The promotion flag, the dates and TxtMoneda5/6 are not passed to it.
            If objTipoTarjeta.Modificar(TextBox1.Text, Principal.UsuCodigo, TextBox2.Text, TextBox3.Text, TextBox4.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TxtMoneda4.TxtMonedaBase, TxtConta1.Tag, cbxTipoProcesadora.SelectedValue, cbxTipoTarjetaDE.SelectedValue) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro no se ha modificado")
            End If
        End If

        TextBox2.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Forces the next VerificarDatos to refetch so the saved data is shown.
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            ' After an insert, ds is reloaded and the cursor jumps to the last row; with 5 rows,
            ' Count − 1 = 4. The record is then shown again from that row.
            Me.BindingContext.Item(ds, "Table").Position = Me.BindingContext.Item(ds, "Table").Count - 1
            AsignarDataBinds(ds)
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit mode without saving. After cancelling an edit, the unsaved values stay on screen
    ''' until the next navigation reloads the record. After cancelling an insert, the fields are
    ''' cleared and the list is reloaded.
    ''' </summary>
    Sub Cancelar()
        TextBox2.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub
    Sub Eliminar()

        ' Val of an empty or zero TextBox1 is 0, meaning no record is loaded, so nothing is asked
        ' or deleted.
        If Val(TextBox1.Text) = 0 Then Exit Sub

        Dim objeto As New frmMensaje

        objeto.lblMensaje.Text = "Esta seguro de eliminar el Tipo de Tarjeta " & vbCrLf & " " & TextBox3.Text & "?"
        objeto.ShowDialog()

        ' Only an explicit Yes in the confirmation dialog deletes. After a delete the list is
        ' reloaded, and the screen returns to its first row.
        If objeto.DialogResult = Windows.Forms.DialogResult.Yes Then

            If objTipoTarjeta.Eliminar(TextBox1.Text) Then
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
    ''' Every navigation method calls VerificarDatos first, so ds is loaded before its binding
    ''' position is used.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        Me.BindingContext.Item(ds, "Table").Position = 0
        AsignarDataBinds(ds)

    End Sub
    Sub Anterior()
        VerificarDatos()
        ' The binding manager keeps Position within 0..Count−1, so Anterior on the first row
        ' leaves the cursor where it is.
        BindingContext.Item(ds, "Table").Position -= 1
        AsignarDataBinds(ds)

    End Sub
    Sub Siguiente()
        VerificarDatos()
        ' On the last row, Position + 1 is held at Count − 1; with 5 rows the cursor stays at 4.
        BindingContext.Item(ds, "Table").Position += 1
        AsignarDataBinds(ds)

    End Sub
    Sub Ultimo()
        VerificarDatos()
        Me.BindingContext.Item(ds, "Table").Position = Me.BindingContext.Item(ds, "Table").Count - 1
        AsignarDataBinds(ds)

    End Sub
    ''' <summary>
    ''' Opens the search dialog over the codtarjeta, numtipotarje and destarjeta columns of
    ''' TipoTarjeta for the company. On OK the chosen code is put into TextBox1 and loaded. The ds
    ''' position is not moved, so the next Anterior or Siguiente works from the previous cursor. The
    ''' dialog is disposed whichever way it closes.
    ''' </summary>
    Sub buscar()
        Dim instancia As New Buscar
        instancia.Text = "Familia"
        instancia.Cargar_Datos(sentFuncion.Buscar("codtarjeta", "numtipotarje", "destarjeta", "TipoTarjeta", Principal.EmpCodigo, 1))
        instancia.ShowDialog()
        If instancia.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros
            resultado = instancia.ResultadoBusqueda
            TextBox1.Text = resultado.CodBuscar
            AsignarDataBindsBuscar(resultado.CodBuscar)
        End If
        instancia.Dispose()

    End Sub
#Region "DataBinds"
    ''' <summary>
    ''' Reads the code at the current ds position through a temporary binding on TextBox1, then
    ''' fetches that record's detail into DsMover. Each control is bound to DsMover only long enough
    ''' to receive its value, and all bindings are then cleared. The controls keep plain values that
    ''' the user can edit without writing into either DataSet.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label19.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtConta1.DataBindings.Clear()
        Label15.DataBindings.Clear()
        ' Has to come before the DsMover fetch, because Val(TextBox1.Text) reads the code this
        ' binding has just pushed.
        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.codtarjeta"))
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = objTipoTarjeta.DsRecorrerDescripcion(Val(TextBox1.Text), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.numtipotarje"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.destarjeta"))
        TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.numcliente"))
        TextBox4.DataBindings.Add(New Binding("tag", DsMover, "Table.codcliente"))
        Label19.DataBindings.Add(New Binding("Text", DsMover, "Table.nombrecliente"))
        TxtMoneda1.DataBindings.Add(New Binding("text", DsMover, "Table.comision"))
        TxtMoneda2.DataBindings.Add(New Binding("text", DsMover, "Table.ivacomision"))
        TxtMoneda3.DataBindings.Add(New Binding("text", DsMover, "Table.renta"))
        TxtMoneda4.DataBindings.Add(New Binding("text", DsMover, "Table.ivarenta"))
        CheckBox1.DataBindings.Add(New Binding("tag", DsMover, "Table.enpromocion"))
        ' The promotion flag arrives in Tag and is turned into Checked; for example enpromocion =
        ' 1 gives Checked = True. Setting Checked from code does not raise Click, so EnPromocion
        ' is not updated here.
        If (CheckBox1.Tag = 0) Then CheckBox1.Checked = False Else CheckBox1.Checked = True
        Fecha1.DataBindings.Add(New Binding("text", DsMover, "Table.desdefecha"))
        Fecha2.DataBindings.Add(New Binding("text", DsMover, "Table.hastafecha"))
        TxtMoneda5.DataBindings.Add(New Binding("text", DsMover, "Table.puntoaacum"))
        TxtMoneda6.DataBindings.Add(New Binding("text", DsMover, "Table.importebase"))
        TxtConta1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPLANCUENTA"))
        TxtConta1.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODPLANCUENTA"))
        Label15.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPLANCUENTA"))
        ' The combos are set directly from the first row rather than bound. This assumes DsMover
        ' returned a row; an empty result throws here.
        cbxTipoProcesadora.SelectedValue = DsMover.Tables("Table").Rows(0)("CODPROCESADORATARJETA")
        cbxTipoTarjetaDE.SelectedValue = DsMover.Tables("Table").Rows(0)("CODTIPOTARJETADE")

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)

        ' Removing the bindings leaves the pushed values in the controls while detaching them from
        ' the DataSets.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label19.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtConta1.DataBindings.Clear()
        Label15.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Reads the code from TextBox1, which buscar sets before calling.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        ' Same detail load as AsignarDataBinds, except that TextBox1 is not bound to ds, so the
        ' record comes from the search result rather than the navigation cursor.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label19.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = objTipoTarjeta.DsRecorrerDescripcion(Val(TextBox1.Text), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.numtipotarje"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.destarjeta"))
        TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.numcliente"))
        TextBox4.DataBindings.Add(New Binding("tag", DsMover, "Table.codcliente"))
        Label19.DataBindings.Add(New Binding("Text", DsMover, "Table.nombrecliente"))
        TxtMoneda1.DataBindings.Add(New Binding("text", DsMover, "Table.comision"))
        TxtMoneda2.DataBindings.Add(New Binding("text", DsMover, "Table.ivacomision"))
        TxtMoneda3.DataBindings.Add(New Binding("text", DsMover, "Table.renta"))
        TxtMoneda4.DataBindings.Add(New Binding("text", DsMover, "Table.ivarenta"))
        CheckBox1.DataBindings.Add(New Binding("tag", DsMover, "Table.enpromocion"))
        If (CheckBox1.Tag = 0) Then CheckBox1.Checked = False Else CheckBox1.Checked = True
        Fecha1.DataBindings.Add(New Binding("text", DsMover, "Table.desdefecha"))
        Fecha2.DataBindings.Add(New Binding("text", DsMover, "Table.hastafecha"))
        TxtMoneda5.DataBindings.Add(New Binding("text", DsMover, "Table.puntoaacum"))
        TxtMoneda6.DataBindings.Add(New Binding("text", DsMover, "Table.importebase"))
        TxtConta1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPLANCUENTA"))
        TxtConta1.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODPLANCUENTA"))
        Label15.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPLANCUENTA"))
        cbxTipoProcesadora.SelectedValue = DsMover.Tables("Table").Rows(0)("CODPROCESADORATARJETA")
        cbxTipoTarjetaDE.SelectedValue = DsMover.Tables("Table").Rows(0)("CODTIPOTARJETADE")

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label19.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtConta1.DataBindings.Clear()
        Label15.DataBindings.Clear()

    End Sub
#End Region
    ''' <summary>
    ''' Allows only letters (including ñ and accented vowels), digits, / &amp; # @, space, Backspace
    ''' and Enter. Any other character, such as '-', is not found by InStr and is suppressed with
    ''' Handled. Enter moves to the description.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim CA = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " "
        If InStr(CA, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox3.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same character rule as the code field; Enter moves on to the client box.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim CA = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " "
        If InStr(CA, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox4.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The KeyDown handlers from here on move focus with the Up and Down arrows; each one names its
    ''' own neighbours.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs the helper's code check with the TipoTarjeta table, its numtipotarje column and the
    ''' company. The returned text is shown unless it is "0".
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.crear_validated_codigo(cmdGrabar, TextBox2, TextBox3, "codtarjeta", "TipoTarjeta", "numtipotarje", Principal.EmpCodigo))
    End Sub
    ''' <summary>
    ''' Passes the client box, the name label and the CLIENTES column expressions to the helper, and
    ''' shows whatever message it returns.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox4, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", Principal.EmpCodigo))
    End Sub

    ''' <summary>
    ''' Keeps only the characters listed in Principal.StringCadena. Enter moves to the first amount.
    ''' '*' opens the client lookup, but only if '*' is in that list, since other characters are
    ''' dropped first.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TxtMoneda1.Focus()
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of 0 means no client was chosen, so the client fields are cleared.
                ' Otherwise the key goes into Tag, and the client number and name are looked up
                ' for display.
                If MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox4.Tag = 0
                    TextBox4.Text = ""
                    Label19.Text = ""
                Else
                    TextBox4.Tag = MdBuscador.Campo_clave_tablas
                    TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                End If

                ' Marks the '*' as handled so it is not typed into the box.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub



    ''' <summary>
    ''' The amount boxes share one rule: characters not in Principal.StringCadena are dropped, and
    ''' Enter moves to the next field.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TxtMoneda2.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to the start date only in edit mode. In browse mode the handler
            ' returns before setting Handled, so Enter passes through to the control.
            If KeyAscii = 13 Then
                If cmdGrabar.Enabled Then Fecha1.Focus() Else Exit Sub
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then

        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves to the end date, and '*' shows the date control's own message without typing the
    ''' star.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then

            Fecha2.Select()

        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Shows the control's message, then returns focus if the text is not empty and not a valid
    ''' date. An empty date is accepted.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
        If Not IsDate(Fecha1.FechaCadena) Then
            If Len(Fecha1.FechaCadena) <> 0 Then
                Fecha1.Focus()
                Exit Sub
            End If
        End If
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then

            TxtMoneda5.Focus()

        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same rule for the end date: an empty value passes, an invalid one keeps focus.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)

        If Not IsDate(Fecha2.FechaCadena) Then
            If Len(Fecha2.FechaCadena) <> 0 Then
                Fecha2.Focus()
                Exit Sub
            End If
        End If
    End Sub
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Same filter as the other amount boxes; Enter moves to TxtMoneda6.
    ''' </summary>
    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda6.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Enter goes to the account field in edit mode and back to cmdNuevo in browse mode.
    ''' </summary>
    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If cmdGrabar.Enabled Then TxtConta1.Focus() Else cmdNuevo.Focus()
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Integer 1 or 0 is stored in the string field as "1" or "0". Only a user click reaches this
    ''' handler.
    ''' </summary>
    Private Sub CheckBox1_Click(sender As Object, e As EventArgs) Handles CheckBox1.Click
        If CheckBox1.Checked Then EnPromocion = 1 Else EnPromocion = 0
    End Sub

    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            TxtMoneda6.Focus()
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            TextBox4.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Enter moves focus to the save button. '*' opens the account search only in edit mode, and it
    ''' is suppressed in both modes so it never reaches the field.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscii = 42 Then
            If cmdGrabar.Enabled Then
                Dim ds As New DataSet
                Buscar_cuenta()
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Opens the account search over PLANCUENTAS for the company, with the extra condition passed
    ''' to CargarConoSinAsentables. On OK it stores the account's internal code in Tag, with Val
    ''' turning it into a number, and shows the account number. The description label is filled
    ''' later by TxtConta1_Validated when focus leaves the field.
    ''' </summary>
    Sub Buscar_cuenta()

        Dim instancia As New BuscarCuenta
        Dim sent As New Funcion.Funcion
        instancia.Text = "Buscar Cuenta Contable"
        instancia.CargarConoSinAsentables("  and asentable = 1")
        instancia.Cargar_Datos(sent.BuscarCuenta(Principal.EmpCodigo, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))
        instancia.ShowDialog()

        If instancia.DialogResult = Windows.Forms.DialogResult.OK Then

            Dim resultado As parametros
            resultado = instancia.ResultadoBusqueda
            TxtConta1.Tag = Val(resultado.CodBuscarCuenta)
            TxtConta1.Cuenta = resultado.NumBuscarCuenta
            TxtConta1.SetText(resultado.NumBuscarCuenta)

        End If

        instancia.Dispose()

    End Sub

    ''' <summary>
    ''' The sender is typed as Object, so Cuenta, Tag, Reset and Mask are resolved late at run time.
    ''' A Cuenta of "0" means no account, which clears the label and Tag. Otherwise the number is
    ''' looked up with an asentable filter appended to the company argument. A result of 0 counts as
    ''' not found, and the field is reset and refocused.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        Dim CP As String
        If Not sender.cuenta = "0" Then
            sender.tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", sender.Cuenta, Principal.EmpCodigo & "  and asentable = 1")
            If sender.tag = 0 Then
                Mensaje("La cuenta contable no existe, ingrese otra")
                sender.Reset = True
                sender.Mask = sender.Mask
                sender.Focus()
            Else
                ' Checks the ASENTABLE flag of the found code; a value of 0 is rejected and focus
                ' stays on the field. If the flag is set, the account description goes into
                ' Label15.
                If Val(sentFuncion.Validar_Tabla("ASENTABLE", "PLANCUENTAS", "CODPLANCUENTA", sender.Tag, CStr(Principal.EmpCodigo))) = 0 Then
                    Mensaje("La cuenta no es imputable, ingrese otra")
                    sender.focus()
                Else
                    CP = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", sender.tag, Principal.EmpCodigo)
                    Label15.Text = CP
                End If

            End If
        Else
            Label15.Text = ""
            sender.tag = 0
        End If


    End Sub
End Class
End Namespace
