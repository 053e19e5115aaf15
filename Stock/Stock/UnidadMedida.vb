' Windows Forms screen that creates, modifies, deletes, browses, searches and prints the units of
' measure of the current company. The company's list of codes (ds) drives navigation through the
' BindingContext: after each move, AsignarDataBinds reads the current code, loads that record's
' detail into DsMover and fills the text boxes from it. The CargarDatos flag makes VerificarDatos
' reload the list lazily after a save, cancel or delete. Whether Grabar inserts or updates is
' carried by the caption of cmdGrabar, which Modificar changes and Grabar or Cancelar restore.
' Window state and gradient colours are read from ElriVo.xml on load and written back on close.
Imports System.IO
Imports System.Xml

Namespace stock
Partial Public Class UnidadMedida
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Data access object for the unit-of-measure table. It supplies the code list, the detail of
    ''' one record, and insert, modify and delete.
    ''' </summary>
    Private objUnidadMedida As New SentUnidadMedida.UnidadMedida
    Private sentFuncion As New Funcion.Funcion
    Private ann As New Funcion.Sistema
    ''' <summary>
    ''' When True, the next VerificarDatos call reloads ds from the database. Save, cancel and
    ''' delete set it so the list picks up their changes.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' ds holds the company's list of codes used for navigation. DsMover holds the detail row of
    ''' the record currently shown. With As New, each variable gets its own instance.
    ''' </summary>
    Dim ds, DsMover As New DataSet
    ''' <summary>
    ''' Colour names kept for saving on close. They only receive values in ColorChanged.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Same table as ds, kept so Buscar can find the row index of a searched key.
    ''' </summary>
    Dim dtCodigo As DataTable

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the background, so OnPaintBackground redraws the gradient with the new
        ' colours.
        Me.Refresh()
        ' Color.Name gives a known colour's name, which Color.FromName in Configuraciones turns
        ' back into the colour.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub


    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim linGrBrush As System.Drawing.Brush
        ' A zero-size client area, such as a minimized window, makes the LinearGradientBrush
        ' constructor throw. The empty Catch then skips painting, and the Finally still disposes
        ' any brush that was created.
        Try
            linGrBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
            TopLeftColor.Color, _
            BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linGrBrush, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            If Not IsNothing(linGrBrush) Then
                linGrBrush.Dispose()
            End If
        End Try
    End Sub

    Private Sub UnidadMedida_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is sized to ClientRectangle, so it has to be redrawn whenever the form
        ' changes size.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Only &lt;add&gt; entries under
    ''' configuration/Usuario are used. A value of "1" maximises the window and any other value
    ''' gives Normal.
    ''' </summary>
    Sub Configuraciones()
        Dim xDoc As New XmlDocument
        Dim a As Reflection.Assembly
        Dim strCurrentDirectory As String
        Dim leer_xml As FileInfo
        a = System.Reflection.Assembly.GetExecutingAssembly()
        strCurrentDirectory = a.Location
        strCurrentDirectory = Path.GetDirectoryName(strCurrentDirectory)
        leer_xml = New System.IO.FileInfo(strCurrentDirectory & "\ElriVo.xml")
        xDoc.Load(leer_xml.FullName)

        Dim xno As XmlNode
        ' Throws if the configuration or Usuario element is missing, because the indexer then
        ' returns Nothing.
        For Each xno In xDoc("configuration")("Usuario")
            If xno.Name = "add" Then
                If xno.Attributes.GetNamedItem("key").Value = "UnidadMedida" Then
                    If xno.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xno.Attributes.GetNamedItem("key").Value = "UnidadMedidaColor1" Then
                    ' Color.FromName gives an empty colour, with no exception, when the stored
                    ' name is unknown.
                    TopLeftColor.Color = Color.FromName(xno.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xno.Attributes.GetNamedItem("key").Value = "UnidadMedidaColor2" Then
                    BottomRightColor.Color = Color.FromName(xno.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones. It rewrites the same three keys with the current window state and
    ''' colours, then saves the file over itself. Keys missing from the file are not added.
    ''' </summary>
    Private Sub UnidadMedida_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim xDoc As New XmlDocument
        Dim a As Reflection.Assembly
        Dim strCurrentDirectory As String
        Dim leer_xml As FileInfo
        a = System.Reflection.Assembly.GetExecutingAssembly()
        strCurrentDirectory = a.Location
        strCurrentDirectory = Path.GetDirectoryName(strCurrentDirectory)
        leer_xml = New System.IO.FileInfo(strCurrentDirectory & "\ElriVo.xml")
        xDoc.Load(leer_xml.FullName)

        Dim xno As XmlNode
        For Each xno In xDoc("configuration")("Usuario")
            If xno.Name = "add" Then
                If xno.Attributes.GetNamedItem("key").Value = "UnidadMedida" Then
                    ' Minimized and Normal both store "0", so only the maximized state is restored
                    ' on the next load.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xno.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xno.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xno.Attributes.GetNamedItem("key").Value = "UnidadMedidaColor1" Then
                    xno.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xno.Attributes.GetNamedItem("key").Value = "UnidadMedidaColor2" Then
                    xno.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xDoc.Save(leer_xml.FullName)
    End Sub

    ''' <summary>
    ''' Styles only the direct children of elControl, because it does not recurse. Controls inside a
    ''' GroupBox or panel keep their designer font. Types are matched by exact type name, so a
    ''' subclass is only styled if its own name is listed, as TxtConta is.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim ctrl As Control
        Dim tam1, tam2, tam3, tam4 As Single
        ' Each size setting is increased by a quarter point. Tam1 goes to inputs and check boxes,
        ' tam2 to labels and group boxes, tam3 to buttons.
        tam1 = CDbl(TAMANO1) + 0.25
        tam2 = CDbl(TAMANO2) + 0.25
        tam3 = CDbl(TAMANO3) + 0.25
        tam4 = CDbl(TAMANO4) + 0.25
        For Each ctrl In elControl.Controls
            If ctrl.GetType.Name = "TextBox" Or ctrl.GetType.Name = "RadioButton" Or ctrl.GetType.Name = "TxtConta" Or ctrl.GetType.Name = "ComboBox" Then
                ctrl.Font() = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The configured colour is split into red, green and blue parts by the Funcion
                ' helper. Each part passes through CByte, so it must lie between 0 and 255.
                ctrl.ForeColor() = System.Drawing.Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR1)), CByte(sentFuncion.ColorGreen(CONCOLOR1)), CByte(sentFuncion.ColorBlue(CONCOLOR1)))
            End If
            If ctrl.GetType.Name = "Label" Or ctrl.GetType.Name = "GroupBox" Then
                ctrl.Font() = New Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor() = System.Drawing.Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR2)), CByte(sentFuncion.ColorGreen(CONCOLOR2)), CByte(sentFuncion.ColorBlue(CONCOLOR2)))
            End If
            If ctrl.GetType.Name = "CheckBox" Then
                ctrl.Font() = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor() = System.Drawing.Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR4)), CByte(sentFuncion.ColorGreen(CONCOLOR4)), CByte(sentFuncion.ColorBlue(CONCOLOR4)))
            End If
            If ctrl.GetType.Name = "Button" Then
                ctrl.Font() = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor() = System.Drawing.Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR3)), CByte(sentFuncion.ColorGreen(CONCOLOR3)), CByte(sentFuncion.ColorBlue(CONCOLOR3)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Browse state: editing buttons are on, and Grabar and Cancelar are off until Nuevo or
    ''' Modificar is pressed.
    ''' </summary>
    Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdReporte.Enabled = True
    End Sub

    ''' <summary>
    ''' Edit state, the exact inverse of HabilitarBotones. Only Grabar and Cancelar stay usable, so
    ''' the user cannot navigate away from unsaved input.
    ''' </summary>
    Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdReporte.Enabled = False
    End Sub

    Sub Mensaje(ByVal mensaje_desplegar As String)
        ' "0" means there is nothing to show. crear_validated_codigo's result is passed straight
        ' in here, so a return of "0" stays silent.
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    Sub VerificarDatos()
        ' Reloads only when flagged, so navigation buttons do not requery the database on every
        ' click.
        If CargarDatos = True Then
            ds.Clear()
            ' Lazy reload of the company's code list.
            ds = EnDataSet(objUnidadMedida.DsRecorrerCodigo(EmpCodigo))
            ' A newly assigned DataSet gets a fresh binding manager, so the screen shows its first
            ' row.
            AsignarDataBinds(ds)
            CargarDatos = False
            ' DataTableCollection lookup ignores case when only one table matches, so "table"
            ' finds the copy named "Table".
            dtCodigo = ds.Tables("table")
        End If
    End Sub

    ''' <summary>
    ''' The data class hands back its own DataTable on every call; the screen binds a copy of it as
    ''' table "Table".
    ''' </summary>
    Private Shared Function EnDataSet(ByVal dt As DataTable) As DataSet
        ' The name "Table" is what the binding paths "Table.CODMEDIDA", "Table.NUMMEDIDA" and
        ' "Table.DESMEDIDA" expect. Renaming a copy leaves the data class's own table unchanged.
        Dim copia As DataTable = dt.Copy()
        copia.TableName = "Table"
        Return SentTablas.TablaDatos.Conjunto(copia)
    End Function

    ''' <summary>
    ''' The SET unit of the record shown, which this screen does not edit and a change keeps.
    ''' </summary>
    Private Function UnidadSet() As String
        ' Returns an empty string when no detail row is loaded, for example right after Nuevo or
        ' when the list is empty.
        If DsMover.Tables.Count = 0 OrElse DsMover.Tables(0).Rows.Count = 0 Then Return ""
        Return DsMover.Tables(0).Rows(0)("CODUNIDADMEDIDADE").ToString()
    End Function

    Sub Limpiar()
        TextBox1.Text = ""
        ' TextBox1 holds the internal key and is hidden by texto. TextBox2 and TextBox3 are the
        ' fields the user edits.
        TextBox2.Text = ""  'Codigo de la Unidad de Medida
        TextBox3.Text = ""  'Descripcion
    End Sub

    Sub texto()
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        TextBox1.Visible = False
        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        ''---------- ToolTip ---------//
        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdModificar, "Modifica un registro")
        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdBuscar, "Busca registros")
    End Sub

    Private Sub UnidadMedida_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Order matters. Fonts and captions are applied first, then the saved window state and
        ' colours, then the browse buttons, and finally the first record is loaded.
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
        Modificar()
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

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            ' TextBox1 is left empty, so a later Grabar takes the insert branch with no key.
            TextBox2.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        End Try
    End Sub

    Sub Modificar()
        Try
            ' During a modification the code is fixed, and only the description can be changed.
            TextBox2.ReadOnly = True
            DeshabilitarBotones()
            ' This caption is what switches Grabar to the update branch. Grabar and Cancelar
            ' restore "&Grabar".
            cmdGrabar.Text = "&Grabar Mod."
            TextBox3.Focus()
        Catch
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub

    Sub Grabar()
        ' Both fields are required. On a failed check Grabar exits while still in edit state, so
        ' the user can correct the input.
        If TextBox2.Text.Trim = "" Then
            Mensaje("Debe cargar un código")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Trim = "" Then
            Mensaje("Debe cargar una descripción")
            TextBox3.Focus()
            Exit Sub
        End If
        If cmdGrabar.Text = "&Grabar" Then
            ' Inserts are sent with an empty SET unit. Modifications keep the stored one through
            ' UnidadSet.
            If objUnidadMedida.Insertar(TextBox2.Text, TextBox3.Text, UsuCodigo, EmpCodigo, "") Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                ' Clears the input after a failed insert, while the screen then returns to browse
                ' state below.
                Limpiar()
            End If
        End If

        ' The Enabled test holds at this point, because HabilitarBotones, which disables
        ' cmdGrabar, is only called further down.
        If cmdGrabar.Text = "&Grabar Mod." And cmdGrabar.Enabled = True Then
            If objUnidadMedida.Modificar(CLng(Val(TextBox1.Text)), TextBox2.Text, TextBox3.Text, UsuCodigo, EmpCodigo, UnidadSet()) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
            End If
        End If

        ' Habilita
        TextBox2.ReadOnly = False
        ' Se va a Boton Habilitar
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Flags the list as stale. After a modification it is only reloaded on the next
        ' navigation, and the edited values stay on screen until then.
        CargarDatos = True

        '!!! Cargar Datos!!!!!!!!!!
        'El loadDatos no funciona si cmdGrabar.Text="Grabar Mod."
        'asi que se lo cambia a grabar.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            ' After an insert the list is reloaded and moved to its last row. For example, with 5
            ' rows the position becomes 4, and AsignarDataBinds then shows that row.
            BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Count - 1
            AsignarDataBinds(ds)
        End If
    End Sub

    Sub Cancelar()
        TextBox2.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True

        ' Cancelling a modification only restores the caption and keeps the edited text on screen.
        ' Cancelling a new record clears the boxes and reloads the current record.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    Sub Eliminar()
        ' A zero or empty key means no stored record is shown, so there is nothing to delete.
        If Val(TextBox1.Text) <> 0 Then
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Esta seguro de eliminar la Unidad de Medida " & TextBox2.Text & "?"
            frm.ShowDialog()
            ' Deletion needs a Yes from the confirmation form. After a delete the list is reloaded
            ' and starts again at its first row.
            If frm.DialogResult = DialogResult.Yes Then
                If objUnidadMedida.Eliminar(CLng(TextBox1.Text), TextBox2.Text, TextBox3.Text, UsuCodigo, EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
    End Sub

    Sub Primero()
        VerificarDatos()
        ' Each move first makes sure the list is loaded, then sets the position, then refreshes
        ' the text boxes from the new row.
        BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub

    Sub Anterior()
        VerificarDatos()
        BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Position - 1
        AsignarDataBinds(ds)
    End Sub

    Sub Siguiente()
        VerificarDatos()
        BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Position + 1
        AsignarDataBinds(ds)
    End Sub

    Sub Ultimo()
        VerificarDatos()
        BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub

    Sub Buscar()
        ' The shared search dialog returns the chosen key in Campo_clave_tablas, where 0 means
        ' nothing was chosen.
        Buscar_Tabla_Ultimo("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad de Medida", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox1.Text = Campo_clave_tablas
            ' The detail is loaded directly by key. The loop below then aligns the list's position
            ' with that record so that later moves continue from it.
            AsignarDataBindsBuscar(Campo_clave_tablas)
            Dim Contador As Integer = 0
            Dim cantidad As Integer = dtCodigo.Rows.Count
            ' For example, with 3 rows and the key in the second row, Contador is 2 and the
            ' position becomes 1. With no match the loop ends with Contador at 4, so the requested
            ' position is 3.
            For Contador = 1 To cantidad
                If dtCodigo.Rows(Contador - 1)("CODMEDIDA") = Campo_clave_tablas Then
                    Exit For
                End If
            Next
            BindingContext(ds, "table").Position = Contador - 1
        End If
    End Sub

    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()

        ' Binding TextBox1 to the list writes the current row's CODMEDIDA into its Text. The next
        ' lines read that key back.
        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.CODMEDIDA"))

        DsMover.Dispose()
        DsMover.Clear()
        'AJUSTAR EL DATASET DE MOVER
        DsMover = EnDataSet(objUnidadMedida.DsRecorrerDescripcion(CLng(Val(TextBox1.Text))))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMMEDIDA"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESMEDIDA"))

        'Limpia las Cajas de Texto
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Same detail load as AsignarDataBinds, but keyed by the searched value instead of the list's
    ''' current row. TextBox1 is set by the caller.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        'Limpia las Cajas de Texto
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        'AJUSTAR EL DATASET DE MOVER
        DsMover = EnDataSet(objUnidadMedida.DsRecorrerDescripcion(parametro_busqueda))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMMEDIDA"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESMEDIDA"))

        'Limpia las Cajas de Texto
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Accepted keys are letters (including ñ and accented vowels), digits, / & # @, space,
        ' backspace and Enter. Any other key is suppressed by setting Handled.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Numeros As Object
        Numeros = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " "

        If InStr(Numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to the description instead of being typed.
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Numeros As Object
        Numeros = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " "

        If InStr(Numeros, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter in the description goes to Grabar while editing, otherwise to Nuevo.
                If cmdGrabar.Enabled = True Then
                    cmdGrabar.Focus()
                Else
                    cmdNuevo.Focus()
                End If
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        ' Up and Down both switch to the other field. There are only two editable boxes, so the
        ' direction does not matter.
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
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' The helper receives the buttons and boxes together with the table, key, code field and
        ' company, and returns the message to show. "0" is silent.
        Mensaje(sentFuncion.crear_validated_codigo(cmdGrabar, TextBox2, TextBox3, "CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", EmpCodigo))
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformePlanModelo()
    End Sub

    Public Sub InformePlanModelo()
        Ver = New VerInformes
        reporte = New infUnidadMedida
        ' Ver, reporte and informe are shared outside this form. The report takes its data from
        ' informe.InfUnidadMedida rather than from this screen's DataSets.
        reporte.SetDataSource(informe.InfUnidadMedida)
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
End Namespace
