' Edits one process-account configuration made of ten rows, each pairing a ledger account in a
' TxtConta control with a voucher type in a TextBox, where each choice keeps its numeric key in
' the control's Tag and its description in a matching label. Loading runs Texto, Limpiar,
' AsignarEventos, Configuraciones and VerificarDatos in that order, and VerificarDatos clears
' tables that only Texto creates, so Texto has to come first. Values reach the controls through
' bindings to dtCodigo and dtDescripcion that AsignarDataBinds adds and then removes, so edits
' never flow back into the tables and Grabar reads them from Tag and Text instead. Typing '*'
' opens a search, Validated handlers check typed values, and arrow and Enter keys move focus
' between rows, while Grabar inserts or modifies the record and reloads it. Window state and
' gradient colours are read from ElriVo.xml on load and written back to it when the form closes.
Namespace Stock
Partial Public Class ConfigurarCuentasProceso
    ''' <summary>
    ''' Data access object for the configuration: it supplies the code list and the detail row, and
    ''' it runs Insertar and Modificar in Grabar.
    ''' </summary>
    Private VentasConfig As New SentAjustes.ComprobanteConfig
    ''' <summary>
    ''' Colour names of the two pickers, recorded in ColorChanged and written to ElriVo.xml on
    ''' closing under the keys Name &amp; "Color1" and Name &amp; "Color2".
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Helper used by the account Validated handlers, first to find an account key from its typed
    ''' number and then to fetch that account's description.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Guard for VerificarDatos: True makes the next call reload dtCodigo. It starts True so the
    ''' first load fetches data, is cleared once loading is done, and Grabar sets it again to force
    ''' a reload after saving.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Configuration codes for the company; the current position of its binding manager decides
    ''' which record AsignarDataBinds shows.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Detail row for the selected configuration code, with the columns CODCUENTAn, CUENTAn,
    ''' DESCUENTAn, CODCOMPROBANTEn, COMPROBANTEn and DESCOMPROBANTEn for n from 1 to 10.
    ''' </summary>
    Private dtDescripcion As DataTable

    ''' <summary>
    ''' Handles both pickers. Refresh repaints the gradient with the new colour, and the names are
    ''' kept so _Closing can store them. For a named colour such as Red, Name gives "Red", and
    ''' Color.FromName in Configuraciones turns that text back into the same colour.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left picker colour to the
    ''' bottom-right one, in place of the default background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Brocha As System.Drawing.Brush = Nothing
        ' The gradient brush constructor throws for an empty rectangle, for example a client area
        ' of width or height 0 while the form is minimized. The empty Catch skips painting for
        ' that frame, and Finally still disposes any brush that was created.
        Try
            Brocha = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Brocha, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            If Not Brocha Is Nothing Then Brocha.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Refreshing on each resize repaints the whole background with a gradient stretched over the
    ''' new client rectangle, not only the strips that the resize newly exposed.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads the window state and picker colours from ElriVo.xml in the folder of the executing
    ''' assembly. The file must exist and contain configuration/Usuario; otherwise Load or the For
    ''' Each throws.
    ''' </summary>
    Private Sub Configuraciones()
        ' The XML file is looked up beside the assembly that contains this form, not in the
        ' current working directory.
        Dim Direc As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim ar As String = Direc.Location
        Dim dir As String = ar
        Dim DI As String = System.IO.Path.GetDirectoryName(ar)
        Dim fileP As New System.IO.FileInfo(DI & "\ElriVo.xml")

        Dim Doc As New System.Xml.XmlDocument
        Doc.Load(fileP.FullName)

        Dim Nodo As System.Xml.XmlNode
        ' Only the children of configuration/Usuario are scanned, and nodes whose name is not
        ' "add" are skipped. An add node without a key or value attribute makes GetNamedItem
        ' return Nothing, and reading Value from it throws.
        For Each Nodo In Doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                ' Keys are matched against the form's Name. For a form named
                ' ConfigurarCuentasProceso, the entries ConfigurarCuentasProceso,
                ' ConfigurarCuentasProcesoColor1 and ConfigurarCuentasProcesoColor2 are used. A
                ' value of "1" maximizes the form, and any other value restores the normal state.
                If Nodo.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    ' The stored text goes through Color.FromName, so it has to be a colour name
                    ' in the form that ColorChanged records.
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the window state and colour names back into ElriVo.xml before the form closes. Only
    ''' existing add entries are changed; a missing key is not created, so nothing is stored for it.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The file is located the same way as in Configuraciones, so the read and the write refer
        ' to the same ElriVo.xml.
        Dim Direc As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim ar As String = Direc.Location
        Dim dir As String = ar
        Dim DI As String = System.IO.Path.GetDirectoryName(ar)
        Dim fileP As New System.IO.FileInfo(DI & "\ElriVo.xml")

        Dim Doc As New System.Xml.XmlDocument()
        Doc.Load(fileP.FullName)

        Dim Nodo As System.Xml.XmlNode
        For Each Nodo In Doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Only Maximized is stored as "1". Normal and Minimized are both written as
                    ' "0", so a form closed while minimized reopens in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' Color1 and Color2 hold whatever ColorChanged last recorded for each picker.
                If Nodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving rewrites the whole document in place and keeps every entry that was not matched
        ' above unchanged.
        Doc.Save(fileP.FullName)

    End Sub
    ''' <summary>
    ''' Attached in Texto with AddHandler rather than Handles. Because KeyPreview is on, the form
    ''' sees each key typed in any child control, and Escape (ASCII 27) closes the form, which
    ''' raises Closing and so runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' The order matters. Texto creates the empty tables that VerificarDatos clears, Limpiar zeroes
    ''' every Tag before data arrives, and Configuraciones applies the saved window state and
    ''' colours before the record is loaded.
    ''' </summary>
    Private Sub ConfigurarCuentasProceso_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        VerificarDatos()
    End Sub
    ''' <summary>
    ''' Sets the tooltips and the Escape handler, and also creates the two DataTables. That way the
    ''' first Rows.Clear calls in VerificarDatos and AsignarDataBinds act on an empty table instead
    ''' of on Nothing.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Tool1.SetToolTip(cmdProcesar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdSalir, "Cancela la acción actual")
        Me.KeyPreview = True
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Empties every text box and label and sets every Tag to 0. Grabar sends the Tags as keys, so
    ''' a row left empty is saved with key 0. TextBox6 has only its Tag reset, because Grabar uses
    ''' its Tag as the configuration code.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox1.Tag = 0
        TextBox2.Tag = 0
        TextBox3.Tag = 0
        TextBox4.Tag = 0
        TextBox5.Tag = 0
        TextBox7.Tag = 0
        TextBox8.Tag = 0
        TextBox9.Tag = 0
        TextBox10.Tag = 0
        TextBox11.Tag = 0
        TextBox6.Tag = 0
        TxtConta1.Tag = 0
        TxtConta2.Tag = 0
        TxtConta3.Tag = 0
        TxtConta4.Tag = 0
        TxtConta5.Tag = 0
        TxtConta6.Tag = 0
        TxtConta7.Tag = 0
        TxtConta8.Tag = 0
        TxtConta9.Tag = 0
        TxtConta10.Tag = 0
        TxtConta1.Reset = True
        TxtConta2.Reset = True
        TxtConta3.Reset = True
        TxtConta4.Reset = True
        TxtConta5.Reset = True
        TxtConta6.Reset = True
        TxtConta7.Reset = True
        TxtConta8.Reset = True
        TxtConta9.Reset = True
        TxtConta10.Reset = True
        Label1.Text = ""
        Label2.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        Label9.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        Label17.Text = ""
        Label18.Text = ""
        Label19.Text = ""
        Label20.Text = ""
    End Sub
    ''' <summary>
    ''' Loads the code list only while CargarDatos is set. Later calls do nothing until Grabar
    ''' requests a reload.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            ' The old table is cleared and then replaced by the new table that DsRecorrerCodigo
            ' returns. Bindings and BindingContext lookups made after this line refer to the new
            ' table object.
            dtCodigo = VentasConfig.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Shows the record at the current position of dtCodigo's binding manager. Each binding fills
    ''' its control property from the current row, and the controls keep those values. The final
    ''' LimpiarDatabinds detaches them, so later typing changes only the controls.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        ' The configuration code has to reach TextBox6.Tag first, because the next call reads it
        ' to fetch the detail row. For example, with dtCodigo on a row whose CodConfig is 7, Val
        ' gives 7 and the detail for code 7 is loaded.
        TextBox6.DataBindings.Add(New Binding("Tag", dtCodigo, "CodConfig"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = VentasConfig.DsRecorrerDescripcion(Val(TextBox6.Tag), EmpCodigo)

        ' Voucher rows pair TextBox1 to TextBox5 and then TextBox7 to TextBox11 with rows 1 to 10.
        ' Each gets CODCOMPROBANTEn as its Tag and COMPROBANTEn as its text, and TextBox6 is
        ' skipped because it holds the configuration code.
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE1"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "COMPROBANTE1"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE2"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "COMPROBANTE2"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE3"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "COMPROBANTE3"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE4"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "COMPROBANTE4"))
        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE5"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "COMPROBANTE5"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE6"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "COMPROBANTE6"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE7"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "COMPROBANTE7"))
        TextBox9.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE8"))
        TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "COMPROBANTE8"))
        TextBox10.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE9"))
        TextBox10.DataBindings.Add(New Binding("Text", dtDescripcion, "COMPROBANTE9"))
        TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE10"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "COMPROBANTE10"))

        ' Account rows: TxtConta n gets CODCUENTAn as its Tag and, a few lines below, CUENTAn as
        ' its text.
        TxtConta1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCUENTA1"))
        TxtConta2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCUENTA2"))
        TxtConta3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCUENTA3"))
        TxtConta4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCUENTA4"))
        TxtConta5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCUENTA5"))
        TxtConta6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCUENTA6"))
        TxtConta7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCUENTA7"))
        TxtConta8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCUENTA8"))
        TxtConta9.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCUENTA9"))
        TxtConta10.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCUENTA10"))
        TxtConta1.DataBindings.Add(New Binding("Text", dtDescripcion, "CUENTA1"))
        TxtConta2.DataBindings.Add(New Binding("Text", dtDescripcion, "CUENTA2"))
        TxtConta3.DataBindings.Add(New Binding("Text", dtDescripcion, "CUENTA3"))
        TxtConta4.DataBindings.Add(New Binding("Text", dtDescripcion, "CUENTA4"))
        TxtConta5.DataBindings.Add(New Binding("Text", dtDescripcion, "CUENTA5"))
        TxtConta6.DataBindings.Add(New Binding("Text", dtDescripcion, "CUENTA6"))
        TxtConta7.DataBindings.Add(New Binding("Text", dtDescripcion, "CUENTA7"))
        TxtConta8.DataBindings.Add(New Binding("Text", dtDescripcion, "CUENTA8"))
        TxtConta9.DataBindings.Add(New Binding("Text", dtDescripcion, "CUENTA9"))
        TxtConta10.DataBindings.Add(New Binding("Text", dtDescripcion, "CUENTA10"))
        ' Account descriptions go to Label1 to Label5 and Label11 to Label15, and voucher
        ' descriptions go to Label6 to Label10 and Label16 to Label20. The KeyPress and Validated
        ' handlers below write to these same labels.
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCUENTA1"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCUENTA2"))
        Label3.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCUENTA3"))
        Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCUENTA4"))
        Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCUENTA5"))
        Label11.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCUENTA6"))
        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCUENTA7"))
        Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCUENTA8"))
        Label14.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCUENTA9"))
        Label15.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCUENTA10"))
        Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE1"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE2"))
        Label8.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE3"))
        Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE4"))
        Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE5"))
        Label16.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE6"))
        Label17.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE7"))
        Label18.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE8"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE9"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE10"))
        ' A zero Tag means the row has no account, so the control is reset. Otherwise the bound
        ' text is passed through SetText again. The same check repeats for TxtConta2 to
        ' TxtConta10.
        If TxtConta1.Tag = 0 Then
            TxtConta1.Reset = True
        Else
            TxtConta1.SetText(TxtConta1.Text)
        End If

        If TxtConta2.Tag = 0 Then
            TxtConta2.Reset = True
        Else
            TxtConta2.SetText(TxtConta2.Text)
        End If

        If TxtConta3.Tag = 0 Then
            TxtConta3.Reset = True
        Else
            TxtConta3.SetText(TxtConta3.Text)
        End If

        If TxtConta4.Tag = 0 Then
            TxtConta4.Reset = True
        Else
            TxtConta4.SetText(TxtConta4.Text)
        End If

        If TxtConta5.Tag = 0 Then
            TxtConta5.Reset = True
        Else
            TxtConta5.SetText(TxtConta5.Text)
        End If

        If TxtConta6.Tag = 0 Then
            TxtConta6.Reset = True
        Else
            TxtConta6.SetText(TxtConta6.Text)
        End If

        If TxtConta7.Tag = 0 Then
            TxtConta7.Reset = True
        Else
            TxtConta7.SetText(TxtConta7.Text)
        End If

        If TxtConta8.Tag = 0 Then
            TxtConta8.Reset = True
        Else
            TxtConta8.SetText(TxtConta8.Text)
        End If

        If TxtConta9.Tag = 0 Then
            TxtConta9.Reset = True
        Else
            TxtConta9.SetText(TxtConta9.Text)
        End If

        If TxtConta10.Tag = 0 Then
            TxtConta10.Reset = True
        Else
            TxtConta10.SetText(TxtConta10.Text)
        End If
        ' The bindings are removed right after the values are in place, which leaves the controls
        ' detached from both tables until the next call.
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Clears the bindings on the form and on every bound control. AsignarDataBinds calls this
    ''' before adding its bindings, because Windows Forms rejects a second binding to the same
    ''' property of a control.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        Label3.DataBindings.Clear()
        Label4.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label6.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label8.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label12.DataBindings.Clear()
        Label13.DataBindings.Clear()
        Label14.DataBindings.Clear()
        Label15.DataBindings.Clear()
        Label16.DataBindings.Clear()
        Label17.DataBindings.Clear()
        Label18.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        TxtConta1.DataBindings.Clear()
        TxtConta2.DataBindings.Clear()
        TxtConta3.DataBindings.Clear()
        TxtConta4.DataBindings.Clear()
        TxtConta5.DataBindings.Clear()
        TxtConta6.DataBindings.Clear()
        TxtConta7.DataBindings.Clear()
        TxtConta8.DataBindings.Clear()
        TxtConta9.DataBindings.Clear()
        TxtConta10.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' The button only forwards to Grabar, which is Public so the save can also be started from
    ''' outside the form.
    ''' </summary>
    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        Grabar()
    End Sub
    ''' <summary>
    ''' Saves the ten rows. Descripcion_Tabla is asked for the CODCONFIG of the record whose code is
    ''' in TextBox6.Tag. A result of "0" is taken to mean there is no existing record, so Insertar
    ''' is called; any other result leads to Modificar with TextBox6.Tag as the key. The caption
    ''' variable only carries that decision between the two If blocks.
    ''' </summary>
    Public Sub Grabar()
        Dim caption As String

        If funcion.Descripcion_Tabla("CODCONFIG", "CONFIGURACIONCTAPROCESO", "CODCONFIG", TextBox6.Tag, EmpCodigo) = "0" Then
            caption = "&Grabar"
        Else
            caption = "&Grabar Mod."
        End If

        If caption = "&Grabar" Then
            ' The arguments are the ten voucher keys in row order (TextBox1 to 5, then 7 to 11),
            ' then the ten account keys, then EmpCodigo and UsuCodigo. A failed save shows a
            ' message and exits, leaving the form's contents as typed.
            If VentasConfig.Insertar(TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Tag, TextBox5.Tag, TextBox7.Tag, TextBox8.Tag, TextBox9.Tag, TextBox10.Tag, TextBox11.Tag, TxtConta1.Tag, TxtConta2.Tag, TxtConta3.Tag, TxtConta4.Tag, TxtConta5.Tag, TxtConta6.Tag, TxtConta7.Tag, TxtConta8.Tag, TxtConta9.Tag, TxtConta10.Tag, EmpCodigo, UsuCodigo) = True Then
                Mensaje("Registro guardado correctamente", Nothing)
            Else
                Mensaje("Registro no se ha guardado", Nothing)
                Exit Sub
            End If
        Else
            ' The argument order matches Insertar, with the configuration code from TextBox6.Tag
            ' placed first.
            If VentasConfig.Modificar(TextBox6.Tag, TextBox1.Tag, TextBox2.Tag, TextBox3.Tag, TextBox4.Tag, TextBox5.Tag, TextBox7.Tag, TextBox8.Tag, TextBox9.Tag, TextBox10.Tag, TextBox11.Tag, TxtConta1.Tag, TxtConta2.Tag, TxtConta3.Tag, TxtConta4.Tag, TxtConta5.Tag, TxtConta6.Tag, TxtConta7.Tag, TxtConta8.Tag, TxtConta9.Tag, TxtConta10.Tag, EmpCodigo, UsuCodigo) = True Then
                Mensaje("Registro guardado correctamente", Nothing)
            Else
                Mensaje("Registro no se ha guardado", Nothing)
                Exit Sub
            End If


        End If
        ' After a successful save, the form is cleared and the code list reloaded. VerificarDatos
        ' binds position 0 of the new table; then the position moves to the last row and the
        ' bindings are made again. With four codes, the position becomes 3 and the fourth record
        ' is shown.
        CargarDatos = True
        Limpiar()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()

    End Sub

    Private Sub TxtConta1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta1.TextChanged

    End Sub

    ''' <summary>
    ''' '*' (ASCII 42) opens the account search. A non-zero key from the search is copied to Tag,
    ''' the account number is shown through SetText and the description goes to Label1. The '*'
    ''' itself is swallowed, and Enter (ASCII 13) moves to TextBox1, the voucher box of the same
    ''' row.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            ' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas are read after
            ' Buscar_Tabla returns. A key of 0 is treated as no selection and leaves the row
            ' unchanged.
            If Campo_clave_tablas <> 0 Then
                TxtConta1.Tag = Campo_clave_tablas
                TxtConta1.SetText(Campo_numero_tablas)
                Label1.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then TextBox1.Focus()
        ' Setting KeyAscii to 0 is only a local marker. e.Handled is what keeps the character out
        ' of the control.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs only when Cuenta is not empty. The number is looked up among the company's accounts
    ''' with asentable = 1. A non-zero key fills Label1 and Tag. A key of 0 shows a message, sets
    ''' Cuenta to "0", resets the control, zeroes Tag and returns focus here, so the row cannot keep
    ''' an account number that was not found.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        If TxtConta1.Cuenta <> "" Then
            Dim Codigo As Long
            Dim Cadena As String
            ' The extra condition is appended to EmpCodigo as text, so for a company code of 2 the
            ' last argument reads "2  and asentable = 1", and Validar_Tabla receives both
            ' restrictions in one string.
            Codigo = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo & "  and asentable = 1")
            If Codigo <> 0 Then
                Label1.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", Codigo.ToString, EmpCodigo)
                TxtConta1.Tag = Codigo
            Else

                Cadena = "La cuenta contable no existe, ingrese otra"
                Mensaje(Cadena, Nothing)
                TxtConta1.Cuenta = "0"
                TxtConta1.Reset = True
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Tag = 0
                TxtConta1.Focus()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Down goes to the next account row, and Up from the first row wraps to TxtConta5, the last
    ''' account of the first block.
    ''' </summary>
    Private Sub TxtConta1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown

        If e.KeyCode = System.Windows.Forms.Keys.Down Then TxtConta2.Focus()
        If e.KeyCode = System.Windows.Forms.Keys.Up Then TxtConta5.Focus()
    End Sub

    Private Sub TxtConta2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta2.TextChanged

    End Sub

    ''' <summary>
    ''' Same search and Enter behaviour as TxtConta1, for row 2: the description goes to Label2 and
    ''' Enter moves to TextBox2.
    ''' </summary>
    Private Sub TxtConta2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TxtConta2.Tag = Campo_clave_tablas
                TxtConta2.SetText(Campo_numero_tablas)
                Label2.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then TextBox2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Arrow navigation for row 2: Down goes to TxtConta3 and Up goes to TxtConta1.
    ''' </summary>
    Private Sub TxtConta2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta2.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Down Then TxtConta3.Focus()
        If e.KeyCode = System.Windows.Forms.Keys.Up Then TxtConta1.Focus()
    End Sub

    ''' <summary>
    ''' Same lookup as TxtConta1_Validated for row 2, skipped when Cuenta is empty. On failure,
    ''' Cuenta becomes "0", Tag becomes 0, Label2 keeps its old text and focus returns here.
    ''' </summary>
    Private Sub TxtConta2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta2.Validated
        If TxtConta2.Cuenta <> "" Then
            Dim Codigo As Long
            Dim Cadena As String
            Codigo = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, EmpCodigo & "  and asentable = 1")
            If Codigo <> 0 Then
                Label2.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", Codigo.ToString, EmpCodigo)
                TxtConta2.Tag = Codigo
            Else

                Cadena = "La cuenta contable no existe, ingrese otra"
                Mensaje(Cadena, Nothing)
                TxtConta2.Cuenta = "0"
                TxtConta2.Reset = True
                TxtConta2.Mask = TxtConta2.Mask
                TxtConta2.Tag = 0
                TxtConta2.Focus()
            End If

        End If
    End Sub

    Private Sub TxtConta3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta3.TextChanged

    End Sub

    ''' <summary>
    ''' Arrow navigation for row 3, between TxtConta2 and TxtConta4.
    ''' </summary>
    Private Sub TxtConta3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta3.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Down Then TxtConta4.Focus()
        If e.KeyCode = System.Windows.Forms.Keys.Up Then TxtConta2.Focus()
    End Sub

    ''' <summary>
    ''' Row 3 search: the description goes to Label3, and Enter moves to TextBox3.
    ''' </summary>
    Private Sub TxtConta3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TxtConta3.Tag = Campo_clave_tablas
                TxtConta3.SetText(Campo_numero_tablas)
                Label3.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then TextBox3.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' From row 3 onward, the lookup is skipped when Cuenta is "0", the value these handlers write
    ''' after a failed lookup, rather than when it is empty. Any other text, including an empty one,
    ''' is looked up.
    ''' </summary>
    Private Sub TxtConta3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta3.Validated
        If TxtConta3.Cuenta <> "0" Then
            Dim Codigo As Long
            Dim Cadena As String
            Codigo = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta3.Cuenta, EmpCodigo & "  and asentable = 1")
            If Codigo <> 0 Then
                Label3.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", Codigo.ToString, EmpCodigo)
                TxtConta3.Tag = Codigo
            Else

                Cadena = "La cuenta contable no existe, ingrese otra"
                Mensaje(Cadena, Nothing)
                TxtConta3.Cuenta = "0"
                TxtConta3.Reset = True
                TxtConta3.Mask = TxtConta3.Mask
                TxtConta3.Tag = 0
                TxtConta3.Focus()
            End If
        End If
    End Sub

    Private Sub TxtConta4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta4.TextChanged

    End Sub

    ''' <summary>
    ''' Arrow navigation for row 4, between TxtConta3 and TxtConta5.
    ''' </summary>
    Private Sub TxtConta4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta4.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Down Then TxtConta5.Focus()
        If e.KeyCode = System.Windows.Forms.Keys.Up Then TxtConta3.Focus()
    End Sub

    ''' <summary>
    ''' Row 4 search: the description goes to Label4, and Enter moves to TextBox4.
    ''' </summary>
    Private Sub TxtConta4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TxtConta4.Tag = Campo_clave_tablas
                TxtConta4.SetText(Campo_numero_tablas)
                Label4.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then TextBox4.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Row 4 lookup: a found account fills Label4 and Tag, and a missing one is reset to "0" with
    ''' focus returned here.
    ''' </summary>
    Private Sub TxtConta4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta4.Validated
        If TxtConta4.Cuenta <> "0" Then
            Dim Codigo As Long
            Dim Cadena As String
            Codigo = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta4.Cuenta, EmpCodigo & "  and asentable = 1")
            If Codigo <> 0 Then
                Label4.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", Codigo.ToString, EmpCodigo)
                TxtConta4.Tag = Codigo
            Else

                Cadena = "La cuenta contable no existe, ingrese otra"
                Mensaje(Cadena, Nothing)
                TxtConta4.Cuenta = "0"
                TxtConta4.Reset = True
                TxtConta4.Mask = TxtConta4.Mask
                TxtConta4.Tag = 0
                TxtConta4.Focus()
            End If
        End If
    End Sub

    Private Sub TxtConta5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta5.TextChanged

    End Sub

    ''' <summary>
    ''' Down leaves the first block of accounts and jumps to TextBox1, the top of the voucher
    ''' column; Up goes to TxtConta4.
    ''' </summary>
    Private Sub TxtConta5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta5.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Down Then TextBox1.Focus()
        If e.KeyCode = System.Windows.Forms.Keys.Up Then TxtConta4.Focus()
    End Sub

    ''' <summary>
    ''' Row 5 search: the description goes to Label5, and Enter moves to TextBox5.
    ''' </summary>
    Private Sub TxtConta5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TxtConta5.Tag = Campo_clave_tablas
                TxtConta5.SetText(Campo_numero_tablas)
                Label5.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then TextBox5.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Row 5 lookup: a found account fills Label5 and Tag, and a missing one is reset to "0" with
    ''' focus returned here.
    ''' </summary>
    Private Sub TxtConta5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta5.Validated
        If TxtConta5.Cuenta <> "0" Then
            Dim Codigo As Long
            Dim Cadena As String
            Codigo = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta5.Cuenta, EmpCodigo & "  and asentable = 1")
            If Codigo <> 0 Then
                Label5.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", Codigo.ToString, EmpCodigo)
                TxtConta5.Tag = Codigo
            Else

                Cadena = "La cuenta contable no existe, ingrese otra"
                Mensaje(Cadena, Nothing)
                TxtConta5.Cuenta = "0"
                TxtConta5.Reset = True
                TxtConta5.Mask = TxtConta5.Mask
                TxtConta5.Tag = 0
                TxtConta5.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are zeroed first, so Enter and '*' take effect only if
    ''' StringCadena contains them. Enter moves to the next row's account, TxtConta2. '*' opens the
    ''' voucher-type search, and a non-zero result fills Tag, Text and Label6.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtConta2.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        ' Both the characters rejected by the StringCadena filter and the consumed '*' are
        ' swallowed here.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Arrow keys move within the voucher column, and the key is marked handled after focus moves.
    ''' Up from the first voucher wraps back to TxtConta5, and Down goes to TextBox2.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TxtConta5.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The voucher number is checked through validacion_codigo_tabla_dependiente, which is given
    ''' cmdProcesar, this box and Label6, and its result is passed straight to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdProcesar, TextBox1, Label6, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Same StringCadena filter and voucher search as TextBox1, for row 2: Enter moves to TxtConta3
    ''' and the description goes to Label7.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtConta3.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Row 2 voucher check, with Label7 as the description label.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdProcesar, TextBox2, Label7, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    ''' <summary>
    ''' Arrow navigation in the voucher column: Up goes to TextBox2 and Down goes to TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Row 3 voucher: Enter moves to TxtConta4, and a search result fills Label8.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtConta4.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Row 3 voucher check, with Label8 as the description label.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdProcesar, TextBox3, Label8, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Arrow navigation in the voucher column: Up goes to TextBox3 and Down goes to TextBox5.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Row 4 voucher: Enter moves to TxtConta5, and a search result fills Label9.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtConta5.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Row 4 voucher check, with Label9 as the description label.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdProcesar, TextBox4, Label9, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Down wraps to TxtConta1, closing the arrow loop over the first block: accounts 1 to 5, then
    ''' vouchers 1 to 5, then back.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TxtConta1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Row 5 voucher: Enter jumps into the second block at TxtConta6, so Enter walks all ten rows
    ''' in account-then-voucher order. A search result fills Label10.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtConta6.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Row 5 voucher check, with Label10 as the description label.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdProcesar, TextBox5, Label10, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Closing through this button also raises Closing, so _Closing saves the window state and
    ''' colours.
    ''' </summary>
    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The second block of accounts starts here: Up returns to TxtConta5, and Down goes to
    ''' TxtConta7.
    ''' </summary>
    Private Sub TxtConta6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta6.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Down Then TxtConta7.Focus()
        If e.KeyCode = System.Windows.Forms.Keys.Up Then TxtConta5.Focus()
    End Sub

    ''' <summary>
    ''' Row 6 search: the description goes to Label11, and Enter moves to TextBox7, the voucher box
    ''' paired with TxtConta6.
    ''' </summary>
    Private Sub TxtConta6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TxtConta6.Tag = Campo_clave_tablas
                TxtConta6.SetText(Campo_numero_tablas)
                Label11.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Row 6 lookup, skipped when Cuenta is "0": a found account fills Label11 and Tag, and a
    ''' missing one is reset with focus returned here.
    ''' </summary>
    Private Sub TxtConta6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta6.Validated
        If TxtConta6.Cuenta <> "0" Then
            Dim Codigo As Long
            Dim Cadena As String
            Codigo = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta6.Cuenta, EmpCodigo & "  and asentable = 1")
            If Codigo <> 0 Then
                Label11.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", Codigo.ToString, EmpCodigo)
                TxtConta6.Tag = Codigo
            Else

                Cadena = "La cuenta contable no existe, ingrese otra"
                Mensaje(Cadena, Nothing)
                TxtConta6.Cuenta = "0"
                TxtConta6.Reset = True
                TxtConta6.Mask = TxtConta6.Mask
                TxtConta6.Tag = 0
                TxtConta6.Focus()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Arrow navigation for row 7, between TxtConta6 and TxtConta8.
    ''' </summary>
    Private Sub TxtConta7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta7.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Down Then TxtConta8.Focus()
        If e.KeyCode = System.Windows.Forms.Keys.Up Then TxtConta6.Focus()
    End Sub

    ''' <summary>
    ''' Row 7 search: the description goes to Label12, and Enter moves to TextBox8.
    ''' </summary>
    Private Sub TxtConta7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TxtConta7.Tag = Campo_clave_tablas
                TxtConta7.SetText(Campo_numero_tablas)
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then TextBox8.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Row 7 lookup: a found account fills Label12 and Tag, and a missing one is reset to "0".
    ''' </summary>
    Private Sub TxtConta7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta7.Validated
        If TxtConta7.Cuenta <> "0" Then
            Dim Codigo As Long
            Dim Cadena As String
            Codigo = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta7.Cuenta, EmpCodigo & "  and asentable = 1")
            If Codigo <> 0 Then
                Label12.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", Codigo.ToString, EmpCodigo)
                TxtConta7.Tag = Codigo
            Else

                Cadena = "La cuenta contable no existe, ingrese otra"
                Mensaje(Cadena, Nothing)
                TxtConta7.Cuenta = "0"
                TxtConta7.Reset = True
                TxtConta7.Mask = TxtConta7.Mask
                TxtConta7.Tag = 0
                TxtConta7.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Arrow navigation for row 8, between TxtConta7 and TxtConta9.
    ''' </summary>
    Private Sub TxtConta8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta8.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Down Then TxtConta9.Focus()
        If e.KeyCode = System.Windows.Forms.Keys.Up Then TxtConta7.Focus()
    End Sub

    ''' <summary>
    ''' Row 8 search: the description goes to Label13, and Enter moves to TextBox9.
    ''' </summary>
    Private Sub TxtConta8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TxtConta8.Tag = Campo_clave_tablas
                TxtConta8.SetText(Campo_numero_tablas)
                Label13.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Row 8 lookup: a found account fills Label13 and Tag, and a missing one is reset to "0".
    ''' </summary>
    Private Sub TxtConta8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta8.Validated
        If TxtConta8.Cuenta <> "0" Then
            Dim Codigo As Long
            Dim Cadena As String
            Codigo = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta8.Cuenta, EmpCodigo & "  and asentable = 1")
            If Codigo <> 0 Then
                Label13.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", Codigo.ToString, EmpCodigo)
                TxtConta8.Tag = Codigo
            Else

                Cadena = "La cuenta contable no existe, ingrese otra"

                Mensaje(Cadena, Nothing)
                TxtConta8.Cuenta = "0"
                TxtConta8.Reset = True
                TxtConta8.Mask = TxtConta8.Mask
                TxtConta8.Tag = 0
                TxtConta8.Focus()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Arrow navigation for row 9, between TxtConta8 and TxtConta10.
    ''' </summary>
    Private Sub TxtConta9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta9.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Down Then TxtConta10.Focus()
        If e.KeyCode = System.Windows.Forms.Keys.Up Then TxtConta8.Focus()
    End Sub

    ''' <summary>
    ''' Row 9 search: the description goes to Label14, and Enter moves to TextBox10.
    ''' </summary>
    Private Sub TxtConta9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TxtConta9.Tag = Campo_clave_tablas
                TxtConta9.SetText(Campo_numero_tablas)
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then TextBox10.Focus()

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Row 9 lookup: a found account fills Label14 and Tag, and a missing one is reset to "0".
    ''' </summary>
    Private Sub TxtConta9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta9.Validated
        If TxtConta9.Cuenta <> "0" Then
            Dim Codigo As Long
            Dim Cadena As String
            Codigo = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta9.Cuenta, EmpCodigo & "  and asentable = 1")
            If Codigo <> 0 Then
                Label14.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", Codigo.ToString, EmpCodigo)
                TxtConta9.Tag = Codigo
            Else

                Cadena = "La cuenta contable no existe, ingrese otra"
                Mensaje(Cadena, Nothing)
                TxtConta9.Cuenta = "0"
                TxtConta9.Reset = True
                TxtConta9.Mask = TxtConta9.Mask
                TxtConta9.Tag = 0
                TxtConta9.Focus()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Down from the last account jumps to TextBox1 at the top of the voucher column, not to
    ''' TextBox7; Up goes to TxtConta9.
    ''' </summary>
    Private Sub TxtConta10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta10.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Down Then TextBox1.Focus()
        If e.KeyCode = System.Windows.Forms.Keys.Up Then TxtConta9.Focus()
    End Sub

    ''' <summary>
    ''' Row 10 search: the description goes to Label15, and Enter moves to TextBox11.
    ''' </summary>
    Private Sub TxtConta10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TxtConta10.Tag = Campo_clave_tablas
                TxtConta10.SetText(Campo_numero_tablas)
                Label15.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then TextBox11.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Row 10 lookup: a found account fills Label15 and Tag, and a missing one is reset to "0" with
    ''' focus returned here.
    ''' </summary>
    Private Sub TxtConta10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta10.Validated
        If TxtConta10.Cuenta <> "0" Then
            Dim Codigo As Long
            Dim Cadena As String
            Codigo = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta10.Cuenta, EmpCodigo & "  and asentable = 1")
            If Codigo <> 0 Then
                Label15.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", Codigo.ToString, EmpCodigo)
                TxtConta10.Tag = Codigo
            Else

                Cadena = "La cuenta contable no existe, ingrese otra"
                Mensaje(Cadena, Nothing)
                TxtConta10.Cuenta = "0"
                TxtConta10.Reset = True
                TxtConta10.Mask = TxtConta10.Mask
                TxtConta10.Tag = 0
                TxtConta10.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Up from the first voucher of the second block returns to TextBox5, and Down goes to
    ''' TextBox8.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Row 6 voucher: Enter moves to TxtConta7, and a search result fills Tag, Text and Label16.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtConta7.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Row 6 voucher check, with Label16 as the description label.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdProcesar, TextBox7, Label16, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Arrow navigation in the voucher column: Up goes to TextBox7 and Down goes to TextBox9.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Row 7 voucher: Enter moves to TxtConta8, and a search result fills Label17.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtConta8.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label17.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Row 7 voucher check, with Label17 as the description label.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdProcesar, TextBox8, Label17, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Arrow navigation in the voucher column: Up goes to TextBox8 and Down goes to TextBox10.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Row 8 voucher: Enter moves to TxtConta9, and a search result fills Label18.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtConta9.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Row 8 voucher check, with Label18 as the description label.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdProcesar, TextBox9, Label18, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Arrow navigation in the voucher column: Up goes to TextBox9 and Down goes to TextBox11.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Row 9 voucher: Enter moves to TxtConta10, and a search result fills Label19.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtConta10.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Row 9 voucher check, with Label19 as the description label.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdProcesar, TextBox10, Label19, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Down from the last voucher wraps to TextBox1, so the arrow keys cycle through the voucher
    ''' column; Up goes to TextBox10.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Last row: Enter moves focus to cmdProcesar, so a further Enter on the focused button can
    ''' start the save. A search result fills Label20.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then cmdProcesar.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Check for the last voucher, with Label20 as the description label, done like every other
    ''' voucher row.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdProcesar, TextBox11, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub
End Class
End Namespace
