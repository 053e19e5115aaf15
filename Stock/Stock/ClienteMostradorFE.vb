' Edits one client record: names, CI, RUC, address, phone, e-mail, birth date, wholesale flag and
' six coded references (salesman, price list, route, driver, collector, client category), filled
' from a DataTable bound at load or typed by the user, then saved through SentClientes.Clientes.
' Each coded field holds its visible number in Text, its internal code in Tag and its description
' in a label. Validated handlers and the '*' search dialog keep these in step, and Grabar sends
' the Tags. The cmdGrabar caption selects the mode: "&Grabar" inserts, and the caption set by
' Modificar makes Grabar update. Window state and two colours are read from and written to
' ElriVo.xml.
Imports Funcion, BD
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms.MessageBox
Imports vb = Microsoft.VisualBasic
Imports SentClientes
Namespace Stock
Partial Public Class ClienteMostradorFE
    Dim estado As Integer = 0
    Private campo_clave_tablas As Long
    ''' <summary>
    ''' Lookup helper used throughout. Validar_Tabla returns an internal code, and callers treat 0
    ''' as no match. Descripcion_Tabla returns one column for a key. Validar_Tabla_cod_string is
    ''' used as a Boolean existence test.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Client data access: DsRecorrerDescripcion supplies the table bound at load, and
    ''' InsertarMostrador or ModificarMostrador performs the save in Grabar.
    ''' </summary>
    Dim sentClientes As New SentClientes.Clientes
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Of these, only codZona and codTipoCliente are assigned by the methods below, both inside
    ''' Grabar just before the save call.
    ''' </summary>
    Dim codPlanCuenta, codZona, codCobrador, codVendedor, codTipoCliente, Color1, Color2, codigo_contable, temp_Cuenta As String
    ''' <summary>
    ''' Filled by AsignarDataBindsBuscar; the bound controls show its current row, so when editing
    ''' an existing client the form's values start from this table.
    ''' </summary>
    Dim dtDescripcion As DataTable
    Dim TextoCuenta1 As String
    ''' <summary>
    ''' A second client-access instance, called in this form only by Nuevo, for UltimoNumero.
    ''' </summary>
    Dim sentCliente As New Clientes
    Private CargarUltimo As Integer = 0

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Repaints the whole form on every size change, so anything drawn from the form's size is
    ''' redrawn at the new dimensions.
    ''' </summary>
    Private Sub Cliente_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Applies the saved user settings. Cliente_Load calls it after Texto and Limpiar, so the
    ''' window state and colours are set before the first binding. Only three keys are acted on;
    ''' every other add element in the section is ignored.
    ''' </summary>
    Public Sub Configuraciones()
        Dim xmlConfigCOl As Xml.XmlDocument
        Dim i As Xml.XmlNode
        Dim myAssembly As System.Reflection.Assembly        'para determinar la ruta donde estan las bibliotecas
        Dim path As String        'cargar puntero que apunta a la ruta del archivo en la clase FileInfo
        myAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        path = myAssembly.Location
        path = System.IO.Path.GetDirectoryName(path)
        ' ElriVo.xml is read from the folder of the running assembly, and XmlDocument.Load throws
        ' if the file is missing.
        Dim miinfo As New System.IO.FileInfo(path & "\ElriVo.xml")

        '------------------------------------------------------
        xmlConfigCOl = New Xml.XmlDocument
        'cargar el archivo que queremos leer

        xmlConfigCOl.Load(miinfo.FullName)

        ' Item returns Nothing when the configuration or Usuario element is absent, and the loop
        ' then throws. Child nodes whose name is not add, such as comments, fall through the Name
        ' test.
        For Each i In xmlConfigCOl.Item("configuration").Item("Usuario")
            If i.Name = "add" Then
                If i.Attributes.GetNamedItem("key").Value = "ClientesMostrador" Then

                    ' Only the exact text "1" maximizes; "0", an empty value or anything else
                    ' opens the form at normal size.
                    If i.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                '----Ownerdraw

                If i.Attributes.GetNamedItem("key").Value = "ClienteMostradorColor1" Then TopLeftColor.Color = System.Drawing.Color.FromName(CType(i.Attributes.GetNamedItem("value").Value.ToString, String))
                ' Colours are stored by name and applied with Color.FromName. Clientes_Closing
                ' writes back Color.Name, so a stored value such as Navy comes back as Navy on the
                ' next load.
                If i.Attributes.GetNamedItem("key").Value = "ClienteMostradorColor2" Then BottomRightColor.Color = System.Drawing.Color.FromName(CType(i.Attributes.GetNamedItem("value").Value.ToString, String))
                '----Ownerdraw
            End If
        Next
    End Sub

    ''' <summary>
    ''' This rewrites ElriVo.xml on every close, including Esc and Cancel, so the program folder
    ''' must be writable.
    ''' </summary>
    Private Sub Clientes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim xmlConfigCOl As Xml.XmlDocument
        Dim i As Xml.XmlNode
        Dim myAssembly As System.Reflection.Assembly        'para determinar la ruta donde estan las bibliotecas
        Dim path As String        'cargar puntero que apunta a la ruta del archivo en la clase FileInfo
        myAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        path = myAssembly.Location
        path = System.IO.Path.GetDirectoryName(path)
        Dim miinfo As New System.IO.FileInfo(path & "\ElriVo.xml")
        '--------------------------------------------------------------------------------
        'crear la instancia para la clase para leer el xml
        xmlConfigCOl = New Xml.XmlDocument
        'cargar el archivo que queremos leer

        xmlConfigCOl.Load(miinfo.FullName)

        For Each i In xmlConfigCOl.Item("configuration").Item("Usuario")
            If i.Name = "add" Then
                ' Mirrors Configuraciones: maximized is stored as "1" and every other state,
                ' minimized included, as "0". A form closed while minimized therefore reopens at
                ' normal size.
                If i.Attributes.GetNamedItem("key").Value = "ClientesMostrador" Then
                    'Esto ve si esta maximizado'
                    If Me.WindowState = FormWindowState.Maximized Then
                        i.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        i.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                '----Ownerdraw
                If i.Attributes.GetNamedItem("key").Value = "ClienteMostradorColor1" Then i.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                If i.Attributes.GetNamedItem("key").Value = "ClienteMostradorColor2" Then i.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                '----Ownerdraw

            End If
        Next
        'guardar el archivo
        xmlConfigCOl.Save(miinfo.FullName)
    End Sub

    ''' <summary>
    ''' Walks only the direct children of elControl and does not recurse. A GroupBox gets styled,
    ''' but the controls inside it keep their own font, and Esc does not close the form from them.
    ''' Every direct child also gets Salir on KeyPress, so Esc closes the form from any of them.
    ''' TamanoLetra4 is computed, but no branch reads it.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim func As New Funcion.Funcion
        Dim TamanoLetra1 As Single = tamano1 + 0.25F
        Dim TamanoLetra2 As Single = tamano2 + 0.25F
        Dim TamanoLetra3 As Single = tamano3 + 0.25F
        Dim TamanoLetra4 As Single = tamano4 + 0.25F
        Dim Controlp As Control
        Dim r As Integer = 0

        For Each Controlp In elControl.Controls
            AddHandler Controlp.KeyPress, AddressOf Salir
            ' GetType.Name is the bare class name, so a derived control is styled only when its
            ' own class name is listed, as TxtConta and TxtMoneda are. Input controls get size
            ' tamano1 and colour CONCOLOR1. Labels and group boxes get tamano2 and CONCOLOR2,
            ' check boxes get tamano1 and CONCOLOR4, and buttons get tamano3 and CONCOLOR3.
            If Controlp.GetType.Name = "TextBox" Or Controlp.GetType.Name = "RadioButton" Or Controlp.GetType.Name = "TxtConta" Or Controlp.GetType.Name = "TxtMoneda" Or Controlp.GetType.Name = "ComboBox" Or Controlp.GetType.Name = "CheckedListBox" Then
                ' Each size is the global setting plus 0.25 pt; a tamano1 of 8 gives 8.25 pt, the
                ' standard Windows Forms size.
                Controlp.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ''--OWNERDRAW---'
                Controlp.ForeColor = System.Drawing.Color.FromArgb(CByte(func.ColorRed(CONCOLOR1)), CByte(func.ColorGreen(CONCOLOR1)), CByte(func.ColorBlue(CONCOLOR1)))
                ''--OWNERDRAW---'
            End If
            If Controlp.GetType.Name = "Label" Or Controlp.GetType.Name = "GroupBox" Then
                Controlp.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                '--OWNERDRAW---'
                Controlp.ForeColor = System.Drawing.Color.FromArgb(CByte(func.ColorRed(CONCOLOR2)), CByte(func.ColorGreen(CONCOLOR2)), CByte(func.ColorBlue(CONCOLOR2)))
                '--OWNERDRAW---'
            End If
            If Controlp.GetType.Name = "CheckBox" Or Controlp.GetType.Name = "FlatCheckBox" Then
                Controlp.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                '--OWNERDRAW---'
                Controlp.ForeColor = System.Drawing.Color.FromArgb(CByte(func.ColorRed(CONCOLOR4)), CByte(func.ColorGreen(CONCOLOR4)), CByte(func.ColorBlue(CONCOLOR4)))
                '--OWNERDRAW---'
            End If
            If Controlp.GetType.Name = "Button" Then
                Controlp.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                '--OWNERDRAW---'
                Controlp.ForeColor = System.Drawing.Color.FromArgb(CByte(func.ColorRed(CONCOLOR3)), CByte(func.ColorGreen(CONCOLOR3)), CByte(func.ColorBlue(CONCOLOR3)))
                '--OWNERDRAW---'
            End If
        Next
    End Sub
    ''' <summary>
    ''' Disables both Grabar and Cancelar. Grabar calls it after saving. With Grabar disabled, the
    ''' Validated handlers of TextBox2, TextBox23, TextBox7 and TextBox25 stop looking anything up,
    ''' because they test cmdGrabar.Enabled.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
    End Sub
    ''' <summary>
    ''' Enables Grabar and Cancelar; Modificar calls it, which also turns back on the lookups that
    ''' depend on cmdGrabar.Enabled.
    ''' </summary>
    Public Sub DeshabilitarBotones()

        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
    End Sub
    ''' <summary>
    ''' Every message shown by this form goes through this popup. Each call overwrites
    ''' WinPopupMensaje, so only the latest text is held.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub
    Public Sub VerificarDatos()

    End Sub
    ''' <summary>
    ''' Bindings are removed before the texts are blanked, so the controls are no longer tied to
    ''' dtDescripcion and the empty values stay in place. Tags are not reset here: a code found
    ''' earlier stays in TextBox3.Tag, TextBox5.Tag and the others until a Validated handler or a
    ''' search replaces it. TextBox2's text is also left as it was.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        Label14.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label4.DataBindings.Clear()
        TextBox25.DataBindings.Clear()
        Label49.DataBindings.Clear()

        TextBox25.DataBindings.Clear()
        Label49.DataBindings.Clear()
        TextBox1.Text = ""
        TextBox4.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox6.Text = ""
        TextBox10.Text = ""
        TextBox8.Text = ""
        TextBox13.Text = ""
        Label14.Text = ""
        TextBox3.Text = ""
        TextBox5.Text = ""
        Label4.Text = ""
        Label7.Text = ""
        TextBox9.Text = ""
        TextBox23.Text = ""
        Label41.Text = ""
        TextBox7.Text = ""
        Label9.Text = ""
        TextBox25.Text = ""
        Label49.Text = ""
        ' ResetText followed by today's short date, so after clearing the picker shows the current
        ' date in the current culture's short format.
        Fecha2.ResetText()
        Fecha2.Text = Now.ToShortDateString()
        CheckBox1.Checked = False
        ' TextBox1 is kept hidden. Grabar writes InsertarMostrador's result into it, and
        ' Button1_Click uses it to hold the RUC returned by RUC_SET.
        TextBox1.Visible = False
    End Sub
    ''' <summary>
    ''' Sets fixed captions and tooltips. Setting cmdGrabar.Text to "&amp;Grabar" puts the form in
    ''' insert mode, because Grabar and TextBox2_Validated compare against that exact string.
    ''' Cliente_Load reads TextBox2.Text before this method clears it, so a caller can preset the
    ''' number to open.
    ''' </summary>
    Public Sub Texto()
        TextBox2.Text = ""
        Label1.Text = "Código"
        Label12.Text = "Nombre"
        Label3.Text = "Apellido"
        Label20.Text = "CI"
        Label21.Text = "RUC"
        Label6.Text = "Dirección"
        Label8.Text = "Teléfono"
        Label13.Text = "Vendedor"

        Label2.Text = "Lista Precio"
        Label5.Text = "Ruta"

        Label48.Text = "Rubro del Cliente"
        Label11.Text = "Mayorista"
        cmdGrabar.Text = "&Grabar"
        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
    End Sub
    ''' <summary>
    ''' Builds day/month/year with literal slashes, so the separator does not depend on culture; day
    ''' 5 of month 3 gives "05/03/" followed by the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        Dim Fecha As String

        Fecha = Format(Now, "dd")
        Fecha = Fecha & "/" & Format(Now, "MM")
        Fecha = Fecha & "/" & Format(Now, "yyyy")

        Return Fecha
    End Function

    ''' <summary>
    ''' The order matters. The preset TextBox2 text is resolved to an internal code in Tag before
    ''' Texto blanks it. Limpiar then removes old bindings, and Configuraciones applies window
    ''' settings. Only after that does AsignarDataBindsBuscar bind the row for that code, or clear
    ''' the form when the code is 0.
    ''' </summary>
    Private Sub Cliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With an existing number, such as one whose code is 57, Tag becomes 57 and that client's
        ' row is bound. An unknown number gives 0, and the form stays empty for a new client.
        TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
        AsignarDataBindsBuscar(Val(TextBox2.Tag))
        ' Focus ends on TextBox2; the SelectAll on TextBox4 only prepares its selection for when
        ' it is reached.
        TextBox4.SelectAll()
        TextBox2.Focus()
        TextBox2.Select()
    End Sub

    ''' <summary>
    ''' Adding a second binding to the same property of a control throws, so AsignarDataBindsBuscar
    ''' calls this first. It covers only the form and TextBox1 to TextBox10; several other controls
    ''' are cleared by Limpiar instead.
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
    End Sub

    ''' <summary>
    ''' Each coded field is bound twice: Tag to the internal CODxxx column and Text to the visible
    ''' NUMxxx column, with a label bound to DESxxx. Grabar can therefore send the Tags of a loaded
    ''' client without any field being revalidated.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        Call LimpiarDatabinds()

        dtDescripcion = sentClientes.DsRecorrerDescripcion(parametro)

        ' At load TextBox2 has already been blanked by Texto, so the Tag found from the preset
        ' number decides the branch. A Tag of 0 means nothing is bound and the fields are cleared.
        If Not (TextBox2.Tag = 0) And Not (TextBox2.Text = "001") Then
            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCLIENTE"))
            TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NOMBRE"))
            TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "APELLIDO"))
            TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCEDULA"))
            TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "RUC"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DIRECCION"))
            TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "TELEFONO"))
            TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "EMAIL"))
            Fecha2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "FECHANACIMIENTO"))
            TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODVENDEDOR"))
            TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMVENDEDOR"))
            Label14.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESVENDEDOR"))
            TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("TAG", dtDescripcion, "CODLISTA"))
            TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMLISTA"))
            Label4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESLISTA"))
            TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("TAG", dtDescripcion, "CODRUTA"))
            TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMRUTA"))
            Label7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESRUTA"))
            TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCHOFER"))
            TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCHOFER"))
            Label41.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCHOFER"))
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODCOBRADOR"))
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMCOBRADOR"))
            Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESCOBRADOR"))
            TextBox25.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dtDescripcion, "CODRUBROCLIENTE"))
            TextBox25.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "NUMRUBROCLIENTE"))
            Label49.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtDescripcion, "DESRUBROCLIENTE"))

        Else
            Limpiar()
        End If
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    ''' <summary>
    ''' Fills a blank TextBox2 from the RUC, or from the CI when there is no RUC, and stops when
    ''' both are empty. It then requires TextBox4 and the CI or RUC and resolves two fixed codes.
    ''' Next it inserts or updates according to the cmdGrabar caption, and finally resets and closes
    ''' the form whatever the outcome. DialogResult tells the caller whether the save succeeded.
    ''' </summary>
    Public Sub Grabar()
        Dim fch As String
        If (TextBox2.Text.Trim = "") Then    'Codigo
            ' The RUC takes precedence: with RUC 123-4 and CI 765 both filled, TextBox2 becomes
            ' 123-4.
            If TextBox18.Text.Trim <> "" Then
                TextBox2.Text = TextBox18.Text
            Else
                If TextBox17.Text.Trim <> "" Then
                    TextBox2.Text = TextBox17.Text

                End If
            End If
            If TextBox17.Text.Trim = "" And TextBox18.Text.Trim = "" Then
                Mensaje("Debe ingresar Cédula de Ident. o Registro Unico del Contribuyente")
                TextBox2.Focus()
                Exit Sub
            End If
        End If
        If TextBox4.Text.Trim = "" And TextBox4.Text.Trim = "" Then
            Mensaje("Debe ingresar el nombre del Cliente")
            TextBox4.Focus()
        Else
            If TextBox17.Text.Trim = "" And TextBox18.Text.Trim = "" Then
                Mensaje("Debe ingresar Cédula de Ident. o Registro Unico del Contribuyente")
                TextBox17.Focus()
            Else
                ' Client type and zone are not on the form. Both are resolved from the fixed
                ' number "1" for the current company. The insert passes those codes as Integer and
                ' the update passes them as String.
                Dim tipoCliente As String = "1"
                Dim zona As String = "1"
                codTipoCliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", tipoCliente, CStr(EmpCodigo))
                codZona = sentFuncion.Validar_Tabla("CODZONA", "ZONA", "NUMZONA", zona, CStr(EmpCodigo))

                ' Assigning Now to a String produces the current culture's general date-and-time
                ' text, which is what both save calls receive.
                fch = Now()

                Dim resp As Integer = 0
                ' Insert only while the caption is exactly "&Grabar"; Modificar's caption sends
                ' the same data through ModificarMostrador instead.
                If cmdGrabar.Text = "&Grabar" Then
                    ' The insert's return value is kept in TextBox1 and read back with CDbl. A
                    ' positive number counts as success, and zero or a negative number as failure.
                    ' CDbl throws when the returned text is not numeric, for example when it is
                    ' empty.
                    TextBox1.Text = sentClientes.InsertarMostrador(TextBox2.Text.Trim, TextBox9.Text.Trim, TextBox4.Text.Trim, UsuCodigo, EmpCodigo, CUENTACLIENTE, CInt(codZona), 1, 1, CInt(codTipoCliente), TextBox17.Text.Trim, TextBox18.Text.Trim, TextBox6.Text.Trim, TextBox8.Text.Trim, "", "", TextBox10.Text, "", "0", fch, Fecha2.FechaCadena, "0", "", 0, "", TextBox3.Tag, TextBox5.Tag, TextBox23.Tag, TextBox25.Tag, Val(CheckBox1.Checked), TextBox10.Text)
                    If CDbl(TextBox1.Text) > 0 Then
                        Mensaje("Registro guardado correctamente")
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        ' After a successful save the visible client number, not the internal
                        ' code, is copied into CODIGOCLIENTESSSS.
                        CODIGOCLIENTESSSS = TextBox2.Text

                    Else
                        Mensaje("El registro no se ha guardado")
                        Limpiar()
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    End If
                Else
                    ' The update is keyed on TextBox2.Tag, the internal code found at load, not on
                    ' the visible number. Modificar changes only the caption and the ReadOnly
                    ' state, so the key is whatever TextBox2.Tag already holds.
                    If sentClientes.ModificarMostrador(TextBox2.Tag, TextBox9.Text.Trim, TextBox4.Text.Trim, UsuCodigo, EmpCodigo, CUENTACLIENTE, codZona, TextBox7.Tag, TextBox13.Tag, codTipoCliente, TextBox17.Text.Trim, TextBox18.Text.Trim, TextBox6.Text.Trim, TextBox8.Text.Trim, "", "", TextBox10.Text, "", "0", fch, Fecha2.FechaCadena, "0", "", 0, "", TextBox3.Tag, TextBox5.Tag, TextBox23.Tag, TextBox25.Tag, Val(CheckBox1.Checked)) = True Then
                        Mensaje("Registro guardado correctamente")
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        CODIGOCLIENTESSSS = TextBox2.Text
                    Else
                        Mensaje("El registro no se ha guardado")
                        Limpiar()
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    End If
                End If
                ' These steps run after success and failure alike. Because DialogResult was set
                ' before Close, a caller using ShowDialog receives OK or Cancel accordingly.
                TextBox2.ReadOnly = False
                HabilitarBotones()
                Limpiar()
                Me.Close()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears the fields and closes with DialogResult Cancel; no data is written.
    ''' </summary>
    Public Sub Cancelar()
        Limpiar()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Attached by AsignarEventos to every direct child, so Esc (character 27) closes the form from
    ''' any of them. A form closed this way while shown with ShowDialog reports Cancel.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' This pattern repeats in most KeyPress handlers. A character not in StringCadena is swallowed
    ''' before any other test runs, so Enter moves focus only if StringCadena contains character 13.
    ''' The Enter chain runs TextBox2, TextBox9, TextBox4, TextBox17, TextBox18, TextBox6, TextBox8,
    ''' Fecha2, TextBox3, TextBox10, then cmdGrabar; TextBox13 leads to TextBox3, and TextBox5 leads
    ''' through TextBox23, TextBox7 and TextBox25 to cmdGrabar.
    ''' </summary>
    Private Sub Textbox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox17.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox18.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Runs only in insert mode with Grabar enabled; an empty box is skipped. For an unknown
    ''' number, a hyphen marks it as a RUC, so 1234567-8 is copied to TextBox18 while 1234567 goes
    ''' to TextBox17. A known number switches the form to update mode through Modificar.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated 'Aca estoy mandando al form buscar codigo para ver si esta oo esta repetido.

        If cmdGrabar.Enabled = True And cmdGrabar.Text = "&Grabar" Then
            If TextBox2.Text.Length = 0 Then
                Exit Sub
            End If
            If sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo) = 0 Then
                Mensaje("Código Nuevo!!!")
                Dim s As Integer
                s = InStr(1, TextBox2.Text.Trim, "-")
                If s <> 0 Then
                    TextBox18.Text = TextBox2.Text
                Else
                    TextBox17.Text = TextBox2.Text

                End If
                TextBox4.Focus()
            Else
                Mensaje("Código Existe..!!!")
                Modificar()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Locks the number and switches the caption away from "&amp;Grabar". That choice sends Grabar
    ''' down the update path and makes TextBox2_Validated stop checking numbers. Button2 also calls
    ''' this.
    ''' </summary>
    Public Sub Modificar()
        TextBox2.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
    End Sub
    ''' <summary>
    ''' Keys values 40 and 38 are Down and Up. Focus moves, but e.Handled stays False, so the arrow
    ''' is still passed on; Fecha2 and TextBox25 mark it handled instead.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case 40   'Abajo
                TextBox4.Focus()

            Case 38  'Arriba
                TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case 40   'Abajo
                TextBox17.Focus()

            Case 38  'Arriba
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case 40   'Abajo
                TextBox18.Focus()

            Case 38  'Arriba
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case 40   'Abajo
                TextBox6.Focus()

            Case 38  'Arriba
                TextBox17.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case 40   'Abajo
                TextBox4.Focus()

            Case 38  'Arriba
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Selects the whole text and returns focus, so after an invalid code the user can type over it
    ''' directly.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef txt As TextBox)

        txt.SelectionStart = 0
        txt.SelectionLength = Len(txt.Text)
        txt.Focus()
    End Sub

    ''' <summary>
    ''' An empty box resets Tag to 0 and clears the label. A valid number takes two queries, one for
    ''' the code and one for the description. An unknown number clears only the label: Tag keeps the
    ''' code it held before.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Length = 0 Then
            TextBox13.Tag = 0
            Label14.Text = ""
            Exit Sub
        End If
        If sentFuncion.Validar_Tabla_cod_string("NUMVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, CStr(EmpCodigo)) Then
            TextBox13.Tag = sentFuncion.Descripcion_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
            Label14.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
        Else
            Mensaje("Codigo no existe...Verifique!!!")
            Label14.Text = ""
            SeleccionaTexto(TextBox13)


        End If
    End Sub
    ''' <summary>
    ''' The '*' test comes after the StringCadena filter, so the search opens only when '*' is an
    ''' allowed character.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 42 Then  'Presiona *
            Dim bBuscarT As New BuscarCodigo
            Dim bfuncionT As New Funcion.Funcion
            ' BuscarCodigo takes its table and column names from these shared variables, so they
            ' must be set before ShowDialog. Each search handler overwrites them with its own
            ' table.
            CodigoBus = "CODVENDEDOR"
            DescripcionBus = "DESVENDEDOR"
            NumCodigoBus = "NUMVENDEDOR"
            NombretablaBus = "VENDEDOR"
            bBuscarT.Text = "Vendedor" ' Titulo 

            bBuscarT.ShowDialog()

            If bBuscarT.DialogResult = DialogResult.OK Then

                Dim valT As parametros = bBuscarT.ResultadoBusqueda
                TextBox13.Tag = valT.CodBuscar
                TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                ' The picked code becomes Tag, and Text and the label are resolved from it. The
                ' bindings are then removed, so a later refresh from dtDescripcion does not put
                ' the loaded client's values back.
                TextBox13.DataBindings.Clear()
                Label14.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                Label14.DataBindings.Clear()
            End If
            bBuscarT.Dispose()

            ' Marking the key handled keeps the '*' out of the text box after the dialog closes.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case 40   'Abajo
                TextBox3.Focus()

            Case 38  'Arriba
                TextBox8.Focus()
        End Select
    End Sub

    Private Sub TextBox18_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
    End Sub
    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case 40   'Abajo
                TextBox8.Focus()

            Case 38  'Arriba
                TextBox18.Focus()
        End Select
    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case 40   'Abajo
                Fecha2.Focus()

            Case 38  'Arriba
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same search pattern as TextBox13, over the TIPOLISTA table; Enter continues to TextBox10.
    ''' </summary>
    Private Sub TextBox3_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
        End If


        If KeyAscii = 42 Then  'Presiona *
            Dim bBuscarT As New BuscarCodigo
            Dim bfuncionT As New Funcion.Funcion
            CodigoBus = "CODLISTA"
            DescripcionBus = "DESLISTA"
            NumCodigoBus = "NUMLISTA"
            NombretablaBus = "TIPOLISTA"
            bBuscarT.Text = "Lista de Precio" ' Titulo 

            bBuscarT.ShowDialog()

            If bBuscarT.DialogResult = DialogResult.OK Then

                Dim valT As parametros = bBuscarT.ResultadoBusqueda
                TextBox3.Tag = valT.CodBuscar
                TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", TextBox3.Tag, EmpCodigo)
                TextBox3.DataBindings.Clear()
                Label4.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", TextBox3.Tag, EmpCodigo)
                Label4.DataBindings.Clear()

            End If
            bBuscarT.Dispose()

            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Same search pattern as TextBox13, over the RUTAS table; Enter continues to TextBox23.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox23.Focus()
            End If
        End If


        If KeyAscii = 42 Then  'Presiona *
            Dim bBuscarT As New BuscarCodigo
            Dim bfuncionT As New Funcion.Funcion

            CodigoBus = "CODRUTA"
            DescripcionBus = "DESRUTA"
            NumCodigoBus = "NUMRUTA"
            NombretablaBus = "RUTAS"
            bBuscarT.Text = "Rutas" ' Titulo 

            bBuscarT.ShowDialog()

            If bBuscarT.DialogResult = DialogResult.OK Then

                Dim valT As parametros = bBuscarT.ResultadoBusqueda
                TextBox5.Tag = valT.CodBuscar
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", TextBox5.Tag, EmpCodigo)
                TextBox5.DataBindings.Clear()
                Label7.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "CODRUTA", TextBox5.Tag, EmpCodigo)
                Label7.DataBindings.Clear()
            End If
            bBuscarT.Dispose()

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The arrows move between fields and are marked handled, so the date control does not process
    ''' them further.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case 38   'Arriba
                TextBox8.Focus()
                e.Handled = True
            Case 40  'Abajo
                cmdGrabar.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Inside the allowed-character branch, Enter moves to TextBox3 and '*' shows the text that
    ''' Fecha2 exposes through Mensaje.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then  'Presiona *
                Mensaje(Fecha2.Mensaje)
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case 40   'Abajo
                TextBox10.Focus()

            Case 38  'Arriba
                TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case 40   'Abajo
                TextBox23.Focus()

            Case 38  'Arriba
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same three-way handling as TextBox13_Validated: empty resets Tag to 0, a known number sets
    ''' Tag and label, and an unknown one clears only the label.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        'Aca estoy mandando al form buscar codigo para ver si esta oo esta repetido.
        If TextBox3.Text.Length = 0 Then
            TextBox3.Tag = 0
            Label4.Text = ""
            Exit Sub
        End If
        If sentFuncion.Validar_Tabla_cod_string("NUMLISTA", "TIPOLISTA", "NUMLISTA", TextBox3.Text, CStr(EmpCodigo)) Then
            TextBox3.Tag = sentFuncion.Descripcion_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox3.Text, EmpCodigo)
            Label4.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox3.Text, EmpCodigo)
        Else
            Mensaje("Codigo no existe...Verifique!!!")
            Label4.Text = ""
            SeleccionaTexto(TextBox3)
        End If

    End Sub
    ''' <summary>
    ''' Same three-way handling as TextBox3_Validated, over the RUTAS table.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        'Aca estoy mandando al form buscar codigo para ver si esta oo esta repetido.
        If TextBox5.Text.Length = 0 Then
            TextBox5.Tag = 0
            Label7.Text = ""
            Exit Sub
        End If
        If sentFuncion.Validar_Tabla_cod_string("NUMRUTA", "RUTAS", "NUMRUTA", TextBox5.Text, CStr(EmpCodigo)) Then
            TextBox5.Tag = sentFuncion.Descripcion_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox5.Text, EmpCodigo)
            Label7.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox5.Text, EmpCodigo)
        Else
            Mensaje("Codigo no existe...Verifique!!!")
            Label7.Text = ""
            SeleccionaTexto(TextBox5)
        End If


    End Sub

    ''' <summary>
    ''' Unlike TextBox3 and TextBox5, this check runs only while Grabar is enabled and has no
    ''' empty-text shortcut. An empty box is looked up like any other value and gets the not-found
    ''' message unless the lookup returns a nonzero code. Tag receives the lookup result directly,
    ''' so a miss sets it to 0.
    ''' </summary>
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        'Busca repartidor
        If cmdGrabar.Enabled = True Then
            Label41.Text = ""
            TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
            If TextBox23.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox23.Focus()
            Else
                Dim Descr As String
                Descr = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
                Label41.Text = Descr
            End If
        End If
    End Sub
    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case 40   'Abajo
                TextBox7.Focus()
            Case 38  'Arriba
                TextBox5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' No StringCadena filter here: every character reaches the box, and '*' opens the driver
    ''' search whatever the allowed set is.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then  'Presiona *
            Dim bBuscarT As New BuscarCodigo
            Dim bfuncionT As New Funcion.Funcion
            CodigoBus = "CODCHOFER"
            DescripcionBus = "DESCHOFER"
            NumCodigoBus = "NUMCHOFER"
            NombretablaBus = "CHOFERES"
            bBuscarT.Text = "Choferes" ' Titulo 
            bBuscarT.ShowDialog()
            If bBuscarT.DialogResult = DialogResult.OK Then
                Dim valT As parametros = bBuscarT.ResultadoBusqueda
                TextBox23.Tag = valT.CodBuscar
                TextBox23.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                TextBox23.DataBindings.Clear()
                Label41.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                Label41.DataBindings.Clear()
            End If
            bBuscarT.Dispose()
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Same as TextBox23_Validated, over the COBRADOR table: active only while Grabar is enabled,
    ''' and Tag becomes 0 on a miss.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        'Busca cobrador
        If cmdGrabar.Enabled = True Then
            Label9.Text = ""
            TextBox7.Tag = sentFuncion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", TextBox7.Text, EmpCodigo)
            If TextBox7.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox7.Focus()
            Else
                Dim Descr As String
                Descr = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", TextBox7.Text, EmpCodigo)
                Label9.Text = Descr
            End If
        End If
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case 40   'Abajo
                TextBox25.Focus()
            Case 38  'Arriba
                TextBox23.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Like TextBox23_KeyPress, this has no character filter. Enter moves to TextBox25 and '*'
    ''' opens the collector search.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If
        If KeyAscii = 42 Then  'Presiona *
            Dim bBuscarT As New BuscarCodigo
            Dim bfuncionT As New Funcion.Funcion
            CodigoBus = "CODCOBRADOR"
            DescripcionBus = "DESCOBRADOR"
            NumCodigoBus = "NUMCOBRADOR"
            NombretablaBus = "COBRADOR"
            bBuscarT.Text = "Cobradores" ' Titulo 
            bBuscarT.ShowDialog()
            If bBuscarT.DialogResult = DialogResult.OK Then
                Dim valT As parametros = bBuscarT.ResultadoBusqueda
                TextBox7.Tag = valT.CodBuscar
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", TextBox7.Tag, EmpCodigo)
                TextBox7.DataBindings.Clear()
                Label9.Text = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "CODCOBRADOR", TextBox7.Tag, EmpCodigo)
                Label9.DataBindings.Clear()
            End If
            bBuscarT.Dispose()
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox23_Validated, over the RUBROCLIENTE table. The final TextBox9.Focus runs in
    ''' every case, so it follows the error branch's TextBox25.Focus.
    ''' </summary>
    Private Sub TextBox25_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.Validated
        'Cargar Rubro
        If cmdGrabar.Enabled = True Then
            Label49.Text = ""
            TextBox25.Tag = sentFuncion.Validar_Tabla("CODRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", TextBox25.Text, EmpCodigo)
            If TextBox25.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox25.Focus()
            Else
                Dim Descr As String
                Descr = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", TextBox25.Text, EmpCodigo)

                Label49.Text = Descr
            End If
        End If
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Enter is both moved to cmdGrabar and swallowed, because KeyAscii is set to 0. The '*' search
    ''' sits inside the allowed-character branch, so it needs '*' in StringCadena.
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0

        Else
            If KeyAscii = 13 Then
                cmdGrabar.Focus()
                KeyAscii = 0
            End If

            If KeyAscii = 42 Then  'Presiona *
                Dim bBuscarT As New BuscarCodigo
                Dim bfuncionT As New Funcion.Funcion
                CodigoBus = "CODRUBROCLIENTE"
                DescripcionBus = "DESRUBROCLIENTE"
                NumCodigoBus = "NUMRUBROCLIENTE"
                NombretablaBus = "RUBROCLIENTE"
                bBuscarT.Text = "Rubro Clientes" ' Titulo 
                bBuscarT.ShowDialog()
                If bBuscarT.DialogResult = DialogResult.OK Then
                    Dim valT As parametros = bBuscarT.ResultadoBusqueda
                    TextBox25.Tag = valT.CodBuscar
                    TextBox25.Text = sentFuncion.Descripcion_Tabla("NUMRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", TextBox25.Tag, EmpCodigo)
                    TextBox25.DataBindings.Clear()
                    Label49.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", TextBox25.Tag, EmpCodigo)
                    Label49.DataBindings.Clear()
                End If
                bBuscarT.Dispose()
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Down goes to cmdGrabar and Up to TextBox7, and both keys are marked handled.
    ''' </summary>
    Private Sub TextBox25_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox25.KeyDown
        Select Case e.KeyCode
            Case 40
                cmdGrabar.Focus()
                e.Handled = True
            Case 38
                TextBox7.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Click fires after Checked has already toggled, so True here means the box was just ticked. A
    ''' client found in VENTASCONFIG's CLIENTE column, matched on TextBox2.Tag, cannot be wholesale,
    ''' and the tick is undone.
    ''' </summary>
    Private Sub CheckBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        If CheckBox1.Checked = True Then
            Dim retorno1 As Integer
            retorno1 = sentFuncion.Validar_Tabla("CODCONFIG", "VENTASCONFIG", "CLIENTE", TextBox2.Tag, EmpCodigo)
            If retorno1 > 0 Then
                Mensaje("No puede establecer este cliente como MAYORISTA")
                CheckBox1.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Blanks the form, then puts default numbers in the six coded fields: 1 everywhere except
    ''' price list 10. Text must be set before the Validated handlers are called directly, because
    ''' they read it to fill Tag and label. The handlers for TextBox23, TextBox7 and TextBox25 do
    ''' nothing unless Grabar is enabled.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        Dim ultimo As String = sentCliente.UltimoNumero(EmpCodigo)
        TextBox9.Focus()
        TextBox13.Text = 1
        TextBox3.Text = 10
        TextBox5.Text = 1
        TextBox23.Text = 1
        TextBox7.Text = 1
        TextBox25.Text = 1

        TextBox13_Validated(Me, Nothing)
        TextBox3_Validated(Me, Nothing)
        TextBox5_Validated(Me, Nothing)
        TextBox23_Validated(Me, Nothing)
        TextBox7_Validated(Me, Nothing)
        TextBox25_Validated(Me, Nothing)
        TextBox9.Focus()
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
    ''' <summary>
    ''' Sets TABLACONSUTARUC before opening RUC_SET. On OK, the RUC is checked with
    ''' crear_validated_codigo. Only the exact reply "Código Existe..!!!" counts as a duplicate and
    ''' clears the number, codes and two coded fields. Any other reply copies the dialog's two names
    ''' and the RUC into the form, with the RUC also becoming the client number.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Mensaje("Ingrese RUC del Nuevo Cliente")
        Dim frm As New RUC_SET
        TABLACONSUTARUC = "CLIENTES"
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = frm.TextBox4.Text.Trim
            Dim glosa As String = funcion.crear_validated_codigo(Me.cmdGrabar, TextBox1, TextBox2, "CODCLIENTE", "CLIENTES", "NUMCLIENTE", CStr(EmpCodigo))
            If glosa = "Código Existe..!!!" Then
                Mensaje("Código Existe..!!!")
                TextBox1.Text = ""
                TextBox1.Tag = 0
                TextBox2.Tag = 0
                TextBox2.Text = ""
                TextBox3.Text = ""
                TextBox5.Text = ""
            Else
                TextBox9.Text = frm.TextBox2.Text.Trim
                TextBox4.Text = frm.TextBox3.Text.Trim
                TextBox18.Text = frm.TextBox4.Text.Trim
                TextBox1.Text = frm.TextBox4.Text.Trim
                TextBox2.Text = frm.TextBox4.Text.Trim
            End If
        Else
            ' On cancel, the number, its Tag and the price list and route texts are cleared, but
            ' their Tags are left as they were.
            TextBox2.Tag = 0
            TextBox2.Text = ""
            TextBox3.Text = ""
            TextBox5.Text = ""
        End If
        frm.Dispose()
        Me.Enabled = True
        TextBox17.Focus()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Modificar()
    End Sub
    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
    End Sub
    ''' <summary>
    ''' Keeps TextBox2 equal to the RUC when one is present and to the CI otherwise. With CI 765 and
    ''' no RUC, TextBox2 becomes 765; once a RUC is entered, TextBox2 takes the RUC.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If TextBox18.Text.Trim = "" Then
            If TextBox17.Text.Trim <> "" Then
                TextBox2.Text = TextBox17.Text.Trim
            End If
        Else
            TextBox2.Text = TextBox18.Text.Trim
        End If
    End Sub
    ''' <summary>
    ''' Same precedence as TextBox17_Validated, and it also insists on one of the two. With both
    ''' empty it shows a message and sends focus back to TextBox17.
    ''' </summary>
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        If TextBox18.Text.Trim = "" Then
            If TextBox17.Text.Trim <> "" Then
                TextBox2.Text = TextBox17.Text.Trim
            Else
                Mensaje("Debe Ingresar una Cedula o RUC")
                TextBox17.Focus()
            End If
        Else
            TextBox2.Text = TextBox18.Text.Trim
        End If
    End Sub
    ''' <summary>
    ''' Fills the e-mail box with a fixed address text, replacing whatever was typed.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        TextBox10.Text = "sincorreo@correo.example"
    End Sub

    ''' <summary>
    ''' Appends "@" to the current e-mail text, so a click after typing a user name gives that name
    ''' followed by "@".
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        TextBox10.Text = TextBox10.Text + "@"

    End Sub

    Private Sub TextBox17_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged
    End Sub

    ''' <summary>
    ''' E-mail input follows the same filter. Enter jumps straight to cmdGrabar, so this is the last
    ''' field in the Enter chain.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.cmdGrabar.Focus()
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Down wraps around to TextBox2 at the top of the form, and Up returns to TextBox3.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case 40   'Abajo
                TextBox2.Focus()

            Case 38  'Arriba
                TextBox3.Focus()
        End Select
    End Sub

End Class
End Namespace
