' A Windows Forms maintenance screen for transport-type records, scoped to EmpCodigo, that
' browses, searches, adds, modifies and deletes through the SentTipoTransporte.TipoTransporte
' object. On load it styles the controls, reads window state and gradient colours from OndaNet.xml
' next to the executable, and loads the list of codes into ds. Each navigation step moves the
' BindingContext position over ds, then queries the detail row for the current code into DsMover
' for TextBox2 and TextBox3. Saving relies on shared state: estado, the CargarDatos reload flag
' and the Grabar button's caption, which chooses between insert and update. On closing, the window
' state and colours are written back to the same XML file.
Imports SentTipoTransporte.TipoTransporte
Imports System.IO
Imports System.Xml

Namespace stock
Public Class TipoTransporte
    Dim max As New Funcion.Funcion()
    Dim fecha As New Funcion.Funcion()
    Dim sentFuncion As New Funcion.Funcion
    Dim sentTipoTransporte As New SentTipoTransporte.TipoTransporte
    ''' <summary>
    ''' Edit mode flag. Nuevo sets 0, Limpiar sets 1 and Modificar sets 2. The duplicate check in
    ''' TextBox2_Validated runs only at 0, and Grabar updates only at 2.
    ''' </summary>
    Dim estado As Integer = 0
    Dim conectar As New Funcion.Funcion()
    Dim cnn As New SqlClient.SqlConnection()
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' When True, the next VerificarDatos call reloads ds once and resets the flag. Save, delete
    ''' and cancel set it again so the list reflects the change.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Holds one row per code and is bound to TextBox1 through "Table.CODTRANSPORTE". The current
    ''' record is the BindingContext position of this object.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Holds the detail row for the code in TextBox1. It is replaced on every move or search.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Colour names taken from the pickers in ColorChanged and written to OndaNet.xml when the form
    ''' closes.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String

    ''' <summary>
    ''' Order matters here. Controls are styled before texts and settings are applied, and the
    ''' connection is opened before VerificarDatos runs its first query. AsignarEventos visits only
    ''' direct children, so GroupBox1 needs its own call.
    ''' </summary>
    Private Sub TipoTransporte_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'diseño de pantalla
        AsignarEventos(Me)
        AsignarEventos(Me.GroupBox1)
        texto()
        Limpiar()
        Configuraciones()

        HabilitarBotones()

        conectar.Conectar()
        VerificarDatos()

    End Sub

    ''' <summary>
    ''' Attached to every styled control's KeyPress, so Escape (27) closes the form from any of
    ''' them.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fills WinPopup1 with the form caption as title and the given text, plus the auto-show and
    ''' fade settings. The popup control decides how the message appears.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        Me.WinPopup1.WinPopupTitulo = Me.Text
        Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
        Me.WinPopup1.WinPopupAutoHide = True
        Me.WinPopup1.WinPopupGosthSpeed = 25
        Me.WinPopup1.WinPopupAutoShow = True
        Me.WinPopup1.WinPopupGosth = True
    End Sub

    ''' <summary>
    ''' Refresh repaints the gradient through OnPaintBackground. The colour names are kept so the
    ''' closing handler can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles TopLeftColor.ColorChanged, _
    BottomRightColor.ColorChanged
        '  Redraw the client area with the latest colors.
        Me.Refresh()
        color1 = Me.TopLeftColor.Color.Name.ToString
        color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. Exceptions are swallowed, for example the brush rejecting
    ''' a zero-size rectangle when the form is minimised.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground( _
       ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            Using b As New _
                 System.Drawing.Drawing2D.LinearGradientBrush( _
                 Me.ClientRectangle, Me.TopLeftColor.Color, _
                 Me.BottomRightColor.Color, _
                 System.Drawing.Drawing2D.LinearGradientMode _
                 .ForwardDiagonal)
                e.Graphics.FillRectangle(b, Me.ClientRectangle)
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Browse mode: everything except Grabar and Cancelar is enabled.
    ''' </summary>
    Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdgrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdprimero.Enabled = True
        cmdanterior.Enabled = True
        cmdsiguiente.Enabled = True
        cmdultimo.Enabled = True
    End Sub

    ''' <summary>
    ''' Edit mode: only Grabar and Cancelar stay enabled, so navigation or search cannot rebind the
    ''' fields in the middle of an edit.
    ''' </summary>
    Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdgrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdprimero.Enabled = False
        cmdanterior.Enabled = False
        cmdsiguiente.Enabled = False
        cmdultimo.Enabled = False
    End Sub


    ''' <summary>
    ''' The &amp; marks each button's Alt shortcut. Grabar and cancelar compare cmdgrabar's caption
    ''' against "&amp;Grabar" and "&amp;Grabar Mod.", so changing these texts changes how saving
    ''' behaves.
    ''' </summary>
    Sub texto()
        Label1.Text = "Código:"
        Label2.Text = "Descripcion"
        cmdnuevo.Text = "&Nuevo"
        cmdmodificar.Text = "&Modificar"
        cmdgrabar.Text = "&Grabar"
        cmdcancelar.Text = "&Cancelar"
        cmdeliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdprimero.Text = "&Primero"
        cmdanterior.Text = "&Anterior"
        cmdsiguiente.Text = "&Siguiente"
        cmdultimo.Text = "&Ultimo"
        GroupBox1.Text = "Datos"
    End Sub

    ''' <summary>
    ''' Blanks all three fields and sets estado to 1. TextBox1 holds the code and stays hidden.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""

        TextBox1.Visible = False
        estado = 1

    End Sub


    ''' <summary>
    ''' Only the direct children of elControl are walked, not nested containers. Types are matched
    ''' by class name, so a subclass with another name gets no styling. Each size is its TAMANO
    ''' value plus 0.25 points, so 8 becomes 8.25. Each colour is rebuilt from the red, green and
    ''' blue parts of a CONCOLOR value.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim TamanoLetraCampos As Single = CDbl(TAMANO1) + 0.25
        Dim TamanoLetraEtiquetas As Single = CDbl(TAMANO2) + 0.25
        Dim TamanoLetraBotones As Single = CDbl(TAMANO3) + 0.25
        Dim TamanoLetraTitulos As Single = CDbl(TAMANO4) + 0.25

        'recorremos todos los controles que contiene este win
        Dim x As Control
        For Each x In elControl.Controls

            '  acciones para todos los controles
            AddHandler x.KeyPress, AddressOf Me.Salir

            If x.GetType.Name = "TextBox" Or _
               x.GetType.Name = "RadioButton" Or _
               x.GetType.Name = "TxtConta" Or _
               x.GetType.Name = "ComboBox" Or _
               x.GetType.Name = "CheckedListBox" Then
                x.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetraCampos, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If

            If x.GetType.Name = "Label" Or _
               x.GetType.Name = "GroupBox" Then
                x.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetraEtiquetas, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If

            If x.GetType.Name = "CheckBox" Then
                x.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetraCampos, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If

            If x.GetType.Name = "Button" Then
                x.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetraBotones, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If

        Next x
    End Sub

    ''' <summary>
    ''' Assigning the new DataSet gives BindingContext a new object, so after each reload the
    ''' position starts again at the first row.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ds = sentTipoTransporte.DsRecorrerCodigo(EmpCodigo)
            Call AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox1 must be bound first, because its text (the current code) is what the detail query
    ''' reads. Val turns an empty code into 0. The detail fields show the first row of the new
    ''' DsMover.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.CODTRANSPORTE"))
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentTipoTransporte.DsRecorrerDescripcion(Val(TextBox1.Text), EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMTRANSPORTE"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESTRANSPORTE"))
        TextBox1.Text = TextBox1.Text.Trim()
        TextBox2.Text = TextBox2.Text.Trim()
        TextBox3.Text = TextBox3.Text.Trim()
    End Sub

    Sub Siguiente()
        VerificarDatos()
        ' BindingContext clamps Position to the row range, so pressing Siguiente on the last
        ' record stays there. Rebinding is needed because the detail is queried separately for
        ' each code.
        Me.BindingContext(ds, "Table").Position += 1
        Call AsignarDataBinds(ds)
    End Sub

    Sub Anterior()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position -= 1
        Call AsignarDataBinds(ds)
    End Sub

    Sub Ultimo()
        VerificarDatos()
        ' Count - 1 selects the last row. Clamping keeps the position in range.
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        Call AsignarDataBinds(ds)
    End Sub

    Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        Call AsignarDataBinds(ds)
    End Sub

    ''' <summary>
    ''' CodigoBus, DescripcionBus, NumCodigoBus and NombretablaBus tell BuscarCodigo which table and
    ''' columns to search, so they must be set before ShowDialog. The record is loaded only when the
    ''' dialog returns OK. The ds position does not move, so the next navigation continues from the
    ''' record shown before the search.
    ''' </summary>
    Sub buscar() ' buscamos con mostrar grilla 2 
        Dim BuscarCodigoForm As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion

        CodigoBus = "CODTRANSPORTE"
        DescripcionBus = "DESTRANSPORTE"
        NumCodigoBus = "NUMTRANSPORTE"
        NombretablaBus = "TIPOTRANSPORTE"

        BuscarCodigoForm.Text = "Tipo de Transporte"
        BuscarCodigoForm.ShowDialog()

        Dim res As parametros

        If BuscarCodigoForm.DialogResult <> Windows.Forms.DialogResult.OK Then
        Else
            res = BuscarCodigoForm.ResultadoBusqueda
            TextBox1.Text = res.CodBuscar
            Call AsignarDataBindsBuscar(res.CodBuscar)
        End If
        BuscarCodigoForm.Dispose()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds except that TextBox1 keeps its binding and the chosen code drives
    ''' the detail query.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentTipoTransporte.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMTRANSPORTE"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESTRANSPORTE"))
        TextBox1.Text = TextBox1.Text.Trim()
        TextBox2.Text = TextBox2.Text.Trim()
        TextBox3.Text = TextBox3.Text.Trim()
    End Sub

    ''' <summary>
    ''' Restoring the caption makes the next Grabar an insert. Setting CargarDatos makes
    ''' VerificarDatos rebind to the first record of a fresh list.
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
    ''' Grabar updates only when estado is 2 and the caption is "&amp;Grabar Mod." together, so both
    ''' are set here. The bindings stay in place, so TextBox1 still holds the code to update.
    ''' </summary>
    Sub Modificar()
        Try
            estado = 2 ' Modificar
            TextBox2.Focus()
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The record is deleted by the code in TextBox1, and only after the user answers Yes. On
    ''' success the list is reloaded.
    ''' </summary>
    Sub Eliminar()
        Dim fr As frmMensaje = New frmMensaje()

        fr.lblMensaje.Text = "Esta seguro de eliminar?"
        fr.ShowDialog()

        If fr.DialogResult = DialogResult.Yes Then
            If sentTipoTransporte.Eliminar(TextBox1.Text) = True Then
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
    ''' Both paths reject an empty TextBox2. The insert path runs when the caption is "&amp;Grabar":
    ''' a nonzero Validar_Tabla result means the number already exists, and a nonzero Insertar
    ''' result means success. The update path runs only from Modificar's state. Every path except
    ''' the early exits clears the fields, reloads ds and returns to browse mode.
    ''' </summary>
    Private Sub Grabar()

        If TextBox2.Text.Length = 0 Then
            Mensaje("El código no puede quedar en blanco!!!")
        Else
            'Nuevo registro
            If cmdgrabar.Text = "&Grabar" Then
                If sentFuncion.Validar_Tabla("CODTRANSPORTE", "TIPOTRANSPORTE", "NUMTRANSPORTE", TextBox2.Text, EmpCodigo) <> 0 Then
                    Mensaje("Codigo ya existe")
                    TextBox2.Focus()
                    Exit Sub
                End If
                Dim bin As Integer = sentTipoTransporte.Insertar(1, UsuCodigo, EmpCodigo, TextBox2.Text, TextBox3.Text)
                If bin <> 0 Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("Registro no se guardo")
                End If
            End If
            ' This check runs after the insert block, and the insert block never changes the
            ' caption, so one click never both inserts and updates.
            If cmdgrabar.Text = "&Grabar Mod." And estado = 2 Then
                If sentTipoTransporte.Modificar(TextBox1.Text, CInt(UsuCodigo), TextBox2.Text, TextBox3.Text) = True Then
                    Mensaje("Registro Modificado")
                    cmdgrabar.Text = "&Grabar"
                Else
                    Mensaje("Registro no se ha modificado")
                    cmdgrabar.Text = "&Grabar"
                End If
            End If
            'Inicializando valores
            Limpiar()
            CargarDatos = True
            VerificarDatos()

            'para que no deje al guardar un registro en modo modificar o nuevo
            HabilitarBotones()
        End If
    End Sub

    ''' <summary>
    ''' The bindings are removed first so the blanked fields are detached from ds and DsMover.
    ''' estado is set to 0 after Limpiar, which sets it to 1, so the duplicate check in
    ''' TextBox2_Validated applies. The caption stays "&amp;Grabar", so Grabar inserts.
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
    ''' These handlers only forward to the routines above. HabilitarBotones and DeshabilitarBotones
    ''' decide which buttons can fire.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Call Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Call buscar()
    End Sub


    ''' <summary>
    ''' Reads the add elements under configuration/Usuario in OndaNet.xml beside the executable. The
    ''' value "1" for TipoTransporteEstado maximises the form, and any other value gives the normal
    ''' size. The colour keys are resolved with Color.FromName. A missing file, a missing section,
    ''' or an add element without key or value raises an exception here.
    ''' </summary>
    Public Sub Configuraciones()
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim CurrentLocation As String = assembly.Location
        Dim filePath As String = CurrentLocation
        filePath = System.IO.Path.GetDirectoryName(CurrentLocation)
        'Parses configuration file.
        Dim fi As FileInfo = New FileInfo(filePath + "\OndaNet.xml")
        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(fi.FullName)
        Dim nodt As XmlNode
        For Each nodt In doc("configuration")("Usuario")
            If nodt.Name = "add" Then
                If nodt.Attributes.GetNamedItem("key").Value = "TipoTransporteEstado" Then
                    If nodt.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodt.Attributes.GetNamedItem("key").Value = "TipoTransporteColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(nodt.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodt.Attributes.GetNamedItem("key").Value = "TipoTransporteColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodt.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enter (13) moves focus on to the description field. Character 0 is marked handled.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox3.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the save button, so Enter can run through both fields to saving.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            cmdGrabar.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The text is upper-cased first, and duplicates are checked only for a new record (estado 0),
    ''' so a modified record does not clash with its own number. Grabar repeats the check before
    ''' inserting.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        'verificar código no repetido
        TextBox2.Text = TextBox2.Text.ToUpper()
        If estado = 0 Then
            If sentFuncion.Validar_Tabla("CODTRANSPORTE", "TIPOTRANSPORTE", "NUMTRANSPORTE", TextBox2.Text, EmpCodigo) <> 0 Then
                Mensaje("Codigo ya existe")
                TextBox2.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The text is upper-cased. An empty description shows a message and puts focus back, but
    ''' Grabar itself does not check this field.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        'verificar descripcion no quede en blanco
        TextBox3.Text = TextBox3.Text.ToUpper()
        If TextBox3.Text.Length = 0 Then
            Mensaje("Descripcion no puede quedar en blanco")
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Writes the same keys that Configuraciones reads, using 1 for maximised and 0 otherwise, then
    ''' saves the file. Only add elements that already exist are updated, and no missing key is
    ''' created.
    ''' </summary>
    Private Sub TipoTransporte_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim CurrentLocation As String = assembly.Location
        Dim filePath As String = CurrentLocation
        filePath = System.IO.Path.GetDirectoryName(CurrentLocation)
        'Parses configuration file.
        Dim fi As FileInfo = New FileInfo(filePath + "\OndaNet.xml")
        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(fi.FullName)
        Dim nodt As XmlNode
        For Each nodt In doc("configuration")("Usuario")
            If nodt.Name = "add" Then
                If nodt.Attributes.GetNamedItem("key").Value = "TipoTransporteEstado" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodt.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodt.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodt.Attributes.GetNamedItem("key").Value = "TipoTransporteColor1" Then
                    nodt.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodt.Attributes.GetNamedItem("key").Value = "TipoTransporteColor2" Then
                    nodt.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Forces a full repaint so the gradient is recomputed for the new client size.
    ''' </summary>
    Private Sub TipoCliente_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
End Class
End Namespace
