' Runs a purchase-order form fed from a replenishment number: it paints a diagonal gradient from
' two color pickers, keeps those two color names in ElriVo.xml next to the executing assembly, and
' switches the form between browse mode and edit mode. On load it sets captions and key handlers,
' starts a blank order through Nuevo, and calls LinkLabel2_LinkClicked. Nuevo and Modificar enter
' edit mode through DeshabilitarBotones, and Grabar validates, saves and returns to browse mode
' through HabilitarBotones. The caption of cmdGrabar is the shared state that decides the save:
' "&Grabar" inserts, "&Grabar Mod." updates, and limpiar blanks it until one of those two sets it
' again.
Namespace Stock
Partial Public Class OrdenCompraReposicion
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Refresh repaints before Color1 and Color2 are updated, but OnPaintBackground reads the
    ''' pickers directly, so the new colors are drawn either way; the two fields only hold the names
    ''' that _Closing writes back to the XML file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
 TopLeftColor.ColorChanged, _
 BottomRightColor.ColorChanged
        'fuerza a refrescar el formulario y dispara el metodo Changed.Paint
        Me.Refresh()

        ' Color.Name is kept as text so Configuraciones can turn it back into a color with
        ' Color.FromName on the next run.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    'Agrega al método estándar base de OnPaintBackground su pequeña porción de pintado
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Declared outside the Try so Finally can reach it; if the brush constructor throws, the
        ' variable stays Nothing and Dispose is skipped.
        Dim WorkBrush As System.Drawing.Brush

        'declara instancia nueva del objeto Brush
        Try
            ' ForwardDiagonal blends from the top-left corner to the bottom-right corner of the
            ' client area. A client rectangle with zero width or height, as when minimized, makes
            ' this constructor throw; the empty Catch then leaves the background unpainted.
            WorkBrush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                            Me.ClientRectangle, _
                            TopLeftColor.Color, _
                            BottomRightColor.Color, _
                            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' MyBase.OnPaintBackground is never called, so this fill is the whole background of
            ' the form.
            e.Graphics.FillRectangle(WorkBrush, Me.ClientRectangle)
        Catch exc As Exception

        Finally
            ' Despose del objeto Brush
            If Not (WorkBrush Is Nothing) Then WorkBrush.Dispose()
        End Try


    End Sub
    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so each size change needs a full repaint;
    ''' any exception from MakeDataStyle is discarded so the resize still completes.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try

            Me.MakeDataStyle()

        Catch ex As Exception
        End Try
        ' Without this repaint, parts of the previous gradient, drawn for the old size, would stay
        ' on screen.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. The file must exist and contain
    ''' configuration/Usuario, or Load or the loop below throws. Keys are the form name plus
    ''' "Color1" or "Color2".
    ''' </summary>
    Private Sub Configuraciones()
        '  Leemos las configuraciones
        Dim Assem As Reflection.Assembly
        Dim Fichero As IO.FileInfo
        Assem = Reflection.Assembly.GetExecutingAssembly()

        '    Create and initialize string varaible used to hold the path and name of the XML file.
        Dim strAssemLocation As String = Assem.Location
        Dim strAssemBasePath As String = strAssemLocation
        '    Obtain the path (w/o the assembly's name) for the XML file.
        strAssemBasePath = System.IO.Path.GetDirectoryName(strAssemLocation)

        '    Create a FileInfo object for the XML file.
        Fichero = New System.IO.FileInfo(strAssemBasePath & "\" & "ElriVo.xml")

        ' Create a new XML document.
        Dim objXmlDoc As New System.Xml.XmlDocument
        ' With no resolver, external DTDs and entities referenced by the file are not fetched
        ' during Load.
        objXmlDoc.XmlResolver = Nothing
        ' Load data into the XML document. 
        objXmlDoc.Load(Fichero.FullName)

        ' Walk the add child nodes of the Usuario node.
        Dim intNode As System.Xml.XmlNode
        Dim nodBuscar As System.Xml.XmlNode


        nodBuscar = objXmlDoc.Item("configuration").Item("Usuario")
        For Each intNode In nodBuscar
            If intNode.Name = "add" Then
                ' Each key is the form's Name followed by a suffix; for a form named
                ' OrdenCompraReposicion the keys are "OrdenCompraReposicionColor1" and
                ' "OrdenCompraReposicionColor2". An add element without a key attribute makes
                ' GetNamedItem return Nothing and this line throw.
                If intNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color.FromName on a name that is not a predefined color gives a color whose
                    ' ARGB components are all zero, not an error.
                    TopLeftColor.Color = Color.FromName(intNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If intNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(intNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Order matters: Texto creates the DataTables and attaches the key handlers, then Nuevo clears
    ''' the form and enters edit mode. LinkLabel2_LinkClicked receives Nothing for both arguments,
    ''' so it works here only if it never reads them.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Texto()
        Me.Nuevo()
        Me.LinkLabel2_LinkClicked(Nothing, Nothing)


    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones but writes: it only updates add entries whose keys already exist and
    ''' never creates new ones. A missing file or missing configuration/Usuario node throws while
    ''' the form is closing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Assem As Reflection.Assembly
        Dim Fichero As IO.FileInfo
        Assem = Reflection.Assembly.GetExecutingAssembly()

        '    Create and initialize string varaible used to hold the path and name of the XML file.
        Dim strAssemLocation As String = Assem.Location
        Dim strAssemBasePath As String = strAssemLocation

        '    Obtain the path (w/o the assembly's name) for the XML file.
        strAssemBasePath = System.IO.Path.GetDirectoryName(strAssemLocation)

        '    Create a FileInfo object for the XML file.
        Fichero = New System.IO.FileInfo(strAssemBasePath & "\" & "ElriVo.xml")

        ' Create a new XML document.
        Dim objXmlDoc As New System.Xml.XmlDocument
        objXmlDoc.XmlResolver = Nothing
        ' Load data into the XML document. 
        objXmlDoc.Load(Fichero.FullName)

        ' Walk the add child nodes of the Usuario node.
        Dim intNode As System.Xml.XmlNode
        Dim nodBuscar As System.Xml.XmlNode


        nodBuscar = objXmlDoc.Item("configuration").Item("Usuario")
        For Each intNode In nodBuscar
            If intNode.Name = "add" Then
                If intNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    intNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If intNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    intNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' Save rewrites the whole file, including entries for other forms, which are kept as they
        ' were loaded.
        objXmlDoc.Save(Fichero.FullName)

    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Asc gives the character code of the key pressed; 27 is the code for ESC.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 27 Then 'Tecla ESC
            ' cmdCancelar is enabled only in edit mode, as set by DeshabilitarBotones and
            ' HabilitarBotones, so the first ESC cancels the edit and a later ESC in browse mode
            ' closes the form.
            If Me.cmdCancelar.Enabled Then
                Me.Cancelar()
            Else
                Me.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the form to empty fields and re-enables editing of branch, provider and voucher,
    ''' which Modificar locks. cmdGrabar.Text is blanked, so after this call Grabar chooses neither
    ''' insert nor update until Nuevo or Modificar sets a caption.
    ''' </summary>
    Public Sub limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Textbox4.Text = ""
        Fecha1.ResetText()
        TextBox6.Text = ""
        TextBox7.Text = ""

        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox5.Text = ""
        Label7.Text = ""
        ' Clearing the rows alone would leave old column styles and the old binding on the grid,
        ' so table styles and DataSource are reset as well; the same is done for the due-date
        ' grid.
        detOrdenCompra.Rows.Clear()
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.DataSource = Nothing
        detVencimiento.Rows.Clear()
        Me.dgVencimientos.TableStyles.Clear()
        Me.dgVencimientos.DataSource = Nothing
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        Me.cmdGrabar.Text = ""
        TextBox17.ReadOnly = False
        TextBox2.ReadOnly = False
        TextBox3.ReadOnly = False
        EstadoDetalle = 0
    End Sub

    ''' <summary>
    ''' Binding the same control property twice raises an ArgumentException in Windows Forms, so
    ''' these currency boxes must be cleared before they are bound again.
    ''' </summary>
    Public Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Same rule as the currency boxes: run this before binding the header controls to another
    ''' record.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Textbox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label7.DataBindings.Clear()
        CheckBox2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Resets only the detail-entry fields and puts Volcar1 and Borrar1 back in front of Volcar2
    ''' and Borrar2. TextBox9.Tag is cleared along with its text so no product code from the
    ''' previous line remains.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        TextBox9.Text = ""
        TextBox9.Tag = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
    End Sub
    
    ''' <summary>
    ''' Runs once, from _Load, and creates the three lookup tables used by the form.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        Label1.Text = "Proveedor*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha"
        Label5.Text = "Moneda*"
        Label6.Text = "Cotizacion"

        'Detalle
        Label8.Text = "Producto*"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"
        Label18.Text = "Total"
        Label28.Text = "Transporte*"
        Label30.Text = "Tiempo de Entrega"
        Label32.Text = "Sucursal*"
        ' Overrides the "Proveedor*" caption set a few lines above, so the label shows
        ' "Laboratorio/Proveedor*".
        Label1.Text = "Laboratorio/Proveedor*"
        CheckBox2.Text = "Laboratorio"

        ' The quantity box gets CANDECIMALESCANTIDAD decimals; limpiarDetalle clears this box with
        ' the rest of the detail line.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        CheckBox1.Enabled = False
        ' TextBox1 holds the record code: Grabar fills it with the code returned by the insert,
        ' and Modificar checks that code's state, so it stays hidden.
        TextBox1.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)

        Textbox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Textbox4.ForeColor = Color.IndianRed

        
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)

        TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)

        CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        ' Texto is called only once; a second call would attach Salir and Opciones again, and each
        ' key press would then run them twice.
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones
    End Sub
    ''' <summary>
    ''' Browse mode: record navigation and the new, edit, delete and search buttons are enabled,
    ''' saving and canceling are disabled, and the detail buttons are hidden.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Edit mode, the exact opposite of HabilitarBotones; only saving or canceling is possible
    ''' until HabilitarBotones runs again.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True


    End Sub
    ''' <summary>
    ''' limpiar must run first because it blanks cmdGrabar.Text and every field these defaults are
    ''' written into. The branch is filled from SucCodigo, with the code in Tag and the branch
    ''' number in Text, the date is today, the voucher type is "OC", and the "&amp;Grabar" caption
    ''' makes the next Grabar insert.
    ''' </summary>
    Private Sub Nuevo()
        Me.limpiar()
        Me.limpiarDetalle()
        TextBox17.Tag = SucCodigo
        TextBox17.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        Label31.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        Me.MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        Me.DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        TextBox3.Text = "OC"
        TextBox18.Text = "8"
        LinkLabel8.Visible = False
        TextBox17.Focus()
    End Sub

    Private Sub Modificar()
        ' Val turns an empty TextBox1 into 0, so the lookup runs with "0". A state of 1 marks an
        ' authorized order, which cannot be edited.
        If funcion.Validar_Tabla("ESTADO", "ORDENCOMPRA", "CODORDENCOMPRA", CStr(Val(TextBox1.Text)), CStr(EmpCodigo)) = 1 Then
            Mensaje("Este Comprobante no puede ser modificado por que está autorizado", WinPopup1)
        Else
            If MsgBox("¿Desea modificar este comprobante?", vbQuestion + vbYesNo, "Orden de Compra") = MsgBoxResult.Yes Then
                Me.DeshabilitarBotones()
                ' While the order has detail rows, the currency and both quotes are made
                ' read-only; Grabar unlocks them only after a successful save.
                If detOrdenCompra.Rows.Count > 0 Then
                    TextBox6.ReadOnly = True
                    TxtMoneda1.ReadOnly = True
                    TxtMoneda2.ReadOnly = True
                Else
                    Me.dgDetalle.TableStyles.Clear()
                    Me.dgDetalle.DataSource = Nothing
                End If

                ' Branch, provider and voucher type stay locked during an update and are unlocked
                ' again by Grabar or limpiar.
                TextBox17.ReadOnly = True
                TextBox2.ReadOnly = True
                TextBox3.ReadOnly = True
                Me.cmdGrabar.Text = "&Grabar Mod."
                Fecha1.Focus()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order, and the first failure shows its message, moves focus and stops
    ''' the save. Val reads only the leading number, so a quote typed as "0,00" reads as 0, and text
    ''' such as "abc" also gives 0; both are rejected like zero.
    ''' </summary>
    Private Sub Grabar()
        If TextBox5.Text = "" Then
            Mensaje("Ingrese un N° de Reposicion", WinPopup1)
            TextBox5.Focus()
        Else

            If TextBox2.Text = "" Then
                Mensaje("Ingrese un Proveedor", WinPopup1)
                TextBox2.Focus()
            Else
                If TextBox3.Text = "" Then
                    Mensaje("Ingrese un Comprobante", WinPopup1)
                    TextBox3.Focus()
                Else
                    If Textbox4.Text = "" Then
                        Mensaje("Ingrese un Numero", WinPopup1)
                        TextBox3.Focus()
                    Else
                        If Fecha1.FechaCadena = "" Then
                            Mensaje("Ingrese una Fecha", WinPopup1)
                            Fecha1.Focus()
                        Else
                            If TextBox6.Text = "" Then
                                Mensaje("Ingrese una Moneda", WinPopup1)
                                TextBox6.Focus()
                            Else
                                If TxtMoneda1.Text = "" Then
                                    Mensaje("Ingrese una Cotizacion", WinPopup1)
                                    TxtMoneda1.Focus()
                                Else
                                    If Val(TxtMoneda1.Text) = 0 Then
                                        Mensaje("La cotizacion no puede ser 0", WinPopup1)
                                        TxtMoneda1.Focus()
                                    Else
                                        If TxtMoneda2.Text = "" Then
                                            Mensaje("Ingrese una Cotizacion", WinPopup1)
                                            TxtMoneda2.Focus()
                                        Else
                                            If Val(TxtMoneda2.Text) = 0 Then
                                                Mensaje("La cotizacion no puede ser 0", WinPopup1)
                                                TxtMoneda2.Focus()
                                            Else

                                                ' An empty transport defaults to code 1 in both Text
                                                ' and Tag, since the save reads the code from Tag.
                                                If TextBox7.Text = "" Then
                                                    TextBox7.Text = 1
                                                    TextBox7.Tag = 1
                                                End If
                                                If TextBox7.Text = "" Then
                                                    Mensaje("Ingrese un Transporte", WinPopup1)
                                                    TextBox7.Focus()
                                                Else
                                                    If detOrdenCompra.Rows.Count = 0 Then
                                                        Mensaje("El comprobante número " & Textbox4.Text & " no contiene lineas de Detalle ", WinPopup1)
                                                        TextBox9.Focus()
                                                    Else
                                                        ' The caption set by Nuevo or Modificar is the only
                                                        ' thing that decides between insert and update.
                                                        If cmdGrabar.Text = "&Grabar" Then
                                                            ' The insert runs only if codtransferenciaOrden is
                                                            ' nonzero after GenerarTransferenciaAut; otherwise
                                                            ' the form stays in edit mode.
                                                            Me.GenerarTransferenciaAut()
                                                            If codtransferenciaOrden <> 0 Then
                                                                ' The returned record code is written into TextBox1,
                                                                ' and a return of 0 is treated as a failed insert.
                                                                TextBox1.Text = sentOrdenCompra.insertarConReposicion(codSucursalPertenece, CLng(TextBox5.Tag), CLng(TextBox6.Tag), UsuCodigo, EmpCodigo, CInt(TextBox17.Tag), CLng(TextBox2.Tag), tipoproveedor, 0, CLng(TextBox7.Tag), CInt(TextBox3.Tag), Textbox4.Text, Fecha1.FechaCadena, TextBox18.Text, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detOrdenCompra, IpMaquina, TxtMoneda12.TxtMonedaBase)

                                                                If TextBox1.Text = 0 Then
                                                                    Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                                                                    Exit Sub
                                                                Else
                                                                    ' The number stored for the new code is read back.
                                                                    ' If it differs from the one typed, for example "15"
                                                                    ' typed and "16" stored, the form shows the stored
                                                                    ' number and tells the user.
                                                                    Textbox4.Tag = funcion.Descripcion_Tabla("NUMORDENCOMPRA", "ORDENCOMPRA", "CODORDENCOMPRA", CStr(Me.TextBox1.Text), EmpCodigo)

                                                                    If Textbox4.Text <> Textbox4.Tag Then
                                                                        Textbox4.Text = Textbox4.Tag
                                                                        Mensaje("Registro grabado con Numero " & Textbox4.Text, WinPopup1)
                                                                    Else
                                                                        Mensaje("Registro grabado correctamente", WinPopup1)
                                                                    End If
                                                                End If
                                                            Else
                                                                Mensaje("El registro no se ha grabado,consulte con su proveedor de informatica", WinPopup1)
                                                                Exit Sub
                                                            End If
                                                        Else
                                                            ' A False return means the update failed; Exit Sub
                                                            ' leaves the form in edit mode so the user can
                                                            ' retry.
                                                            If Not sentOrdenCompra.Modificar(TextBox1.Text, CLng(TextBox6.Tag), UsuCodigo, EmpCodigo, CLng(TextBox17.Tag), CLng(TextBox2.Tag), CLng(TextBox3.Tag), Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, CLng(TextBox7.Tag), 0, TextBox18.Text, detOrdenCompra, TxtMoneda12.TxtMonedaBase) Then
                                                                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                                                                Exit Sub
                                                            Else
                                                                Mensaje("Registro modificado correctamente", WinPopup1)
                                                            End If
                                                        End If
                                                        ' Both paths reach this point only after a
                                                        ' successful save, so the fields locked by Modificar
                                                        ' are unlocked here.
                                                        TextBox17.ReadOnly = False
                                                        TextBox2.ReadOnly = False
                                                        TextBox3.ReadOnly = False
                                                        TextBox6.ReadOnly = False

                                                        TxtMoneda1.ReadOnly = False
                                                        TxtMoneda2.ReadOnly = False

                                                        Me.HabilitarBotones()
                                                        Me.cmdNuevo.Focus()

                                                        CargarDatos = True
                                                        ' After an update the caption goes back to
                                                        ' "&Grabar". After an insert it is already
                                                        ' "&Grabar", and the controls are bound to the new
                                                        ' record through AsignarDataBindsBuscar.
                                                        If cmdGrabar.Text = "&Grabar Mod." Then
                                                            cmdGrabar.Text = "&Grabar"
                                                        Else
                                                            AsignarDataBindsBuscar(Me.TextBox1.Text)
                                                        End If
                                                        ' Printing and ControlCargaTransferencias run after
                                                        ' both inserts and updates, but only when the save
                                                        ' succeeded.
                                                        ImprimirComprobante()
                                                        Me.ControlCargaTransferencias()


                                                    End If
                                                End If

                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

End Class
End Namespace
