' Links scanned images to purchase records and previews the accounting entry a purchase would
' produce. A purchase is located through the search dialog (Button1), an order number (TextBox10)
' or a voucher number (TextBox6); each path fills the supplier and voucher fields, the detail grid
' through Cargar_Grilla and, when MOVIIMAGENMOVI holds an image code for it, the picture through
' cargar_imagen. TextBox1.Tag keeps the supplier key, TextBox5.Tag the purchase key and TextBox9
' the image code, and the save, delete, unlink and report actions read these values, so a purchase
' must be loaded first. Window state and gradient colours persist in ElriVo.xml.
Imports System.IO
Imports System.Math
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports System.Xml

Namespace Stock
Partial Public Class DigCompra_Nuevo_Completo

    ''' <summary>
    ''' Calls InitializeComponent first so every designer control exists before anything touches it;
    ''' no data is read here, the Load handler does that when the form loads.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' A new dialog is created on every MenuItem1_Click, so this field only ever holds the last one
    ''' opened.
    ''' </summary>
    Dim file As OpenFileDialog
    ''' <summary>
    ''' Full path of the most recent image chosen through MenuItem1_Click; the bytes themselves
    ''' travel through MemoryFile.
    ''' </summary>
    Dim imagen As String
    ''' <summary>
    ''' Data-access object used to fetch, insert, delete and unlink images, and to turn the
    ''' displayed Image into a byte array for saving.
    ''' </summary>
    Dim SentCompras As SentPresupuesto2.Presupuesto = New SentPresupuesto2.Presupuesto
    Dim sentSistema As Funcion.Sistema = New Funcion.Sistema()
    ''' <summary>
    ''' Receives the result of the image lookup and is bound to PictureBox1.Tag inside
    ''' cargar_imagen. Load creates it empty, and several handlers call Rows.Clear on it, so those
    ''' handlers depend on Load having run first.
    ''' </summary>
    Dim dtImagen As DataTable
    ''' <summary>
    ''' Stream behind the image currently shown. GDI+ needs the source stream of an Image created
    ''' with FromStream to stay open while the image is in use, so the stream is kept here and
    ''' closed only when a new image replaces it.
    ''' </summary>
    Dim MemoryFile As MemoryStream
    ''' <summary>
    ''' Raw image bytes copied from PictureBox1.Tag after binding; the MemoryStream in cargar_imagen
    ''' is built over this array.
    ''' </summary>
    Private datos As Byte()
    Dim CargarDatos As Boolean = True
    Dim dtCodigo As DataTable
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' Colour names captured when the user changes a gradient colour. They stay Nothing until a
    ''' change happens, and _Closing writes a colour back only when its field is not Nothing, so
    ''' untouched colours keep their stored value.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Private dtConCompras As DataTable
    Private dtConComprasDetalle As DataTable
    Dim dtMagicIva As DataTable
    ''' <summary>
    ''' Application folder plus DsInfLibroDiario.xsd, computed once in Load and passed as the first
    ''' argument of the report data call in infSubDiarioCompra.
    ''' </summary>
    Dim Direccion As String
    ''' <summary>
    ''' Holds the T-SQL text built by GenerarAsientos_Stock or GenerarAsientos_Proveedor. Each
    ''' builder resets it to an empty string first, and infSubDiarioCompra hands the current text to
    ''' the report data call as its last argument.
    ''' </summary>
    Dim sql As String = ""

    ''' <summary>
    ''' Refresh repaints the gradient at once with the new colour; the names are stored so _Closing
    ''' can persist them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. Any drawing error is swallowed so painting never raises;
    ''' b stays Nothing if the brush constructor throws, hence the check before Dispose in the
    ''' Finally. A zero-size client area, as when the form is minimised, makes LinearGradientBrush
    ''' throw, and the empty Catch absorbs that.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush
        Try
            b = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If Not (b Is Nothing) Then b.Dispose()
        End Try
    End Sub

    'Redibuja el formulario al redimensionarlo
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is computed from ClientRectangle, so without a full repaint after a resize
        ' the part already drawn would keep the old gradient.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and applies this form's saved
    ''' settings: an add node whose key equals the form name sets the window state, and keys
    ''' suffixed Color1 and Color2 set the gradient ends. There is no error handling here, so a
    ''' missing file, a missing configuration/Usuario element, or an add node without key or value
    ''' raises to the caller.
    ''' </summary>
    Private Sub Configuraciones()
        Dim thisExe As System.Reflection.Assembly
        thisExe = System.Reflection.Assembly.GetExecutingAssembly()
        Dim file As String
        file = thisExe.Location

        Dim ruta As String
        ruta = file
        ' Reduces the assembly's full path to its folder by dropping the last path segment; the
        ' settings file is looked up in that folder.
        ruta = System.IO.Path.GetDirectoryName(file)

        Dim Archivo As New System.IO.FileInfo(ruta & "\ElriVo.xml")
        Dim documento As New Xml.XmlDocument

        documento.Load(Archivo.FullName)

        ' The indexers return Nothing if configuration or Usuario is missing, and the For Each
        ' then fails; child nodes other than add elements, such as XML comments, are skipped by
        ' the Name test.
        For Each nodo As Xml.XmlNode In documento("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact text '1' maximises; any other value, including an empty one,
                    ' gives the normal state.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Color.FromName turns a known colour name back into a colour; a name it does not
                ' recognise yields a colour whose ARGB value is 0.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the current settings back into the same ElriVo.xml nodes that Configuraciones reads.
    ''' Only existing add nodes are updated and nothing is created, so a form whose keys are absent
    ''' from the file never gets its state stored. The whole document is reloaded and saved on every
    ''' close, and a failure in loading or saving raises while the form is closing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim thisExe As System.Reflection.Assembly
        thisExe = System.Reflection.Assembly.GetExecutingAssembly()
        Dim file As String
        file = thisExe.Location

        Dim ruta As String
        ruta = file
        ruta = System.IO.Path.GetDirectoryName(file)

        Dim Archivo As New System.IO.FileInfo(ruta & "\ElriVo.xml")
        Dim documento As New Xml.XmlDocument

        documento.Load(Archivo.FullName)

        For Each nodo As Xml.XmlNode In documento("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized is stored as '1'; Normal and Minimized both store '0', so a
                    ' form closed while minimised reopens in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" AndAlso Not (Color1 Is Nothing) Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" AndAlso Not (Color2 Is Nothing) Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        documento.Save(Archivo.FullName)
    End Sub


    ''' <summary>
    ''' Prepares the form before first display: Direccion comes from AppPath(False), then texto sets
    ''' captions, tooltips and the grid style, limpiar empties the fields, and dtImagen is created
    ''' so later Rows.Clear calls have a table to work on.
    ''' </summary>
    Private Sub DigCompra_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Direccion = sentSistema.AppPath(False)
        'QUERY DE DATASET
        Try
            Dim comparacion As String
            ' When the folder ends in 'bin', the last four characters are cut, so a path ending in
            ' \Stock\bin becomes one ending in \Stock. A string shorter than three characters
            ' makes Substring throw; the empty Catch ignores that and the Finally still appends
            ' the schema file name, so Direccion ends in \DsInfLibroDiario.xsd in every case.
            comparacion = Direccion.Substring(Direccion.Length - 3, 3)
            If (comparacion = "bin") Then
                Direccion = Direccion.Substring(0, Direccion.Length - 4)
            End If
        Catch ex As Exception
        Finally
            Direccion = Direccion & "\DsInfLibroDiario.xsd"
        End Try
        Principal.AsignarEventos(Me)
        texto()
        limpiar()
        dtImagen = New DataTable("Imagen")
        ' Both sizes start equal, so the first mouse-wheel zoom scales from 496×472; cargar_imagen
        ' later resets both to the panel size.
        PictureBox1.Size = New System.Drawing.Size(496, 472)
        _originalSize = New System.Drawing.Size(496, 472)
    End Sub

    ''' <summary>
    ''' Empties the visible supplier and voucher fields and the picture. The key Tags on TextBox1
    ''' and TextBox5 and the image code in TextBox9 are left untouched, so the previously loaded
    ''' keys survive; LimpiarComprobante resets those as well.
    ''' </summary>
    Public Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox10.Text = ""
        TextBox5.Text = ""
        TextBox8.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TxtMoneda1.Text = ""
        ' Tag is where cargar_imagen receives the image bytes, so clearing it keeps old bytes from
        ' carrying into the next load.
        PictureBox1.Tag = ""
        PictureBox1.Image = Nothing
    End Sub

    ''' <summary>
    ''' Full reset used when a lookup fails: after limpiar, both keys go back to 0 so the guards in
    ''' Button2, Button6 and Button7 reject their actions, and the grid loses its data source.
    ''' </summary>
    Private Sub LimpiarComprobante()
        limpiar()
        TextBox1.Tag = 0
        TextBox5.Tag = 0
        TextBox9.Text = ""
        dgDetalle.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips, installs the grid style before any data arrives, creates the two
    ''' empty lookup tables and hooks Salir to the form's KeyPress. Each call adds another KeyPress
    ''' handler, so calling it more than once would run Salir several times per key.
    ''' </summary>
    Public Sub texto()
        GroupBox3.Text = ""
        dgDetalle.CaptionText = "Detalle de Compra"
        Call MakeDataStyle()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        GroupBox1.Text = "Proveedor"
        Label1.Text = "Código"
        Label2.Text = "Nombre o Razón Social"
        Label3.Text = "RUC"
        Label4.Text = "Timbrado"
        GroupBox2.Text = "Comprobante"
        Label10.Text = "Orden Pago Nº"
        Label5.Text = "Tipo Comprobante"
        Label8.Text = "Comprobante"
        Label6.Text = "Número de Comprobante"
        Label7.Text = "Fecha Compra"
        Label9.Text = "Total Compra"
        Button1.Text = "&Buscar"
        Button2.Text = "&Grabar"
        Button3.Text = "&Eliminar"
        Button4.Text = "&Salir"
        Button5.Text = "Des - Asignar"
        Button6.Text = "Asiento de &Compra"
        Button7.Text = "&Orden de Pago"

        TxtMoneda1.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        TxtMoneda1.ForeColor = Color.IndianRed
        TextBox10.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        TextBox10.ForeColor = Color.Red

        ToolTip1.SetToolTip(PictureBox1, "Agrega una Imagen para la Digitalización")
        ToolTip1.SetToolTip(Button1, "Busca un Comprobante")
        ToolTip1.SetToolTip(Button2, "Graba la Digitalización")
        ToolTip1.SetToolTip(Button3, "Elimina la Digitalización")
        ToolTip1.SetToolTip(Button4, "Salir del Proceso de Digitalización")
        ToolTip1.SetToolTip(Button5, "Elimina la relación de la Digitalización")
        ToolTip1.SetToolTip(Button6, "Muestra el asiento de compra del comprobante")

        ' The form's own KeyPress fires for keys the form receives; while a child control has
        ' focus this depends on the form's KeyPreview setting.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Closes the form on Escape: the character code of the Escape key is 27, the same value as
    ''' Keys.Escape, so the comparison works on the raw character.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim id As Short
        id = Asc(e.KeyChar())
        If id = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    ''' <summary>
    ''' Loads the stored picture for the image code in TextBox9. It first releases the current
    ''' image, closes the old stream and empties dtImagen, then fetches the image table and binds
    ''' its IMAGEN column to PictureBox1.Tag so the first row's bytes land in Tag. Those bytes are
    ''' wrapped in MemoryFile and decoded; any failure inside the Try, such as a table with no rows
    ''' or bytes that are not an image, leaves the picture empty. The lookup runs before the Try, so
    ''' a non-numeric TextBox9 or a failing query raises to the caller.
    ''' </summary>
    Sub cargar_imagen()
        PictureBox1.DataBindings.Clear()
        PictureBox1.Tag = ""
        If Not (PictureBox1.Image Is Nothing) Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Nothing
        If Not (MemoryFile Is Nothing) Then MemoryFile.Close()
        dtImagen.Rows.Clear()
        dtImagen = SentCompras.DsRecorrerImagen_Asignar_IMAGEN(CLng(TextBox9.Text))
        Try
            ' Binding pushes the current row's IMAGEN value into PictureBox1.Tag; with an empty
            ' table nothing is pushed and Tag keeps the empty string set above.
            PictureBox1.DataBindings.Add(New Binding("Tag", dtImagen, "IMAGEN"))
            If Not (PictureBox1.Image() Is Nothing) Then
                PictureBox1.Image().Dispose()
            End If
            datos = PictureBox1.Tag
            ' MemoryFile must stay open while this image is displayed; it is closed only at the
            ' start of the next load or when MenuItem1_Click replaces it.
            MemoryFile = New MemoryStream(datos)
            PictureBox1.Image = Image.FromStream(MemoryFile)
            Panel1.AutoScroll = True
            PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize

            ' The final mode is StretchImage and the box is sized to Panel1, so the picture fills
            ' the visible panel. _originalSize follows the panel, but _scale is not reset, so the
            ' next wheel step applies the accumulated factor to this new base size.
            PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
            If Not PictureBox1.Image Is Nothing Then
                PictureBox1.Size = Panel1.Size
                _originalSize = Panel1.Size
            End If
        Catch ex As Exception
            PictureBox1.Image = Nothing
        End Try
        ' Removing the binding after the copy keeps later writes to Tag, such as limpiar setting
        ' it to an empty string, from flowing back into dtImagen.
        PictureBox1.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Opens the purchase search over COMPRAS joined with PROVEEDOR and TIPOCOMPROBANTE, limited to
    ''' purchases dated on or after PERIODO1 and excluding voucher type codes 31 and 61, then reads
    ''' the choice from the shared fields Campo_clave_tablas, Campo_numero_tablas,
    ''' Campo_descripcion_tablas and Campo2_clave to Campo5_clave. The later lookups build on those
    ''' values, so the supplier key must be in TextBox1.Tag and the type code in TextBox5 before the
    ''' purchase key is resolved.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        MdBuscador.Buscar_Tabla_Dig("COMPRAS C INNER JOIN PROVEEDOR P ON C.CODPROVEEDOR = P.CODPROVEEDOR INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE", "RTRIM(P.APELLIDO) + ', ' + RTRIM(P.NOMBRE)", "P.CODPROVEEDOR", "C.NROORDEN", "Buscar Compras de Proveedor", "C.CODCOMPROBANTE NOT IN (31,61) AND C.FECHACOMPRA >= '" & PERIODO1 & "' AND C.CODEMPRESA = ", "", "", "P.RUC", "RUC", "P.NUMPROVEEDOR", "Numero Proveedor", "C.FECHACOMPRA", "Fecha de Compra", "C.NUMCOMPRA", "Numero Factura", "")
        TextBox1.Tag = Campo_clave_tablas
        TextBox10.Text = Campo_numero_tablas
        TextBox1.Text = Campo2_clave
        TextBox2.Text = Campo_descripcion_tablas
        TextBox3.Text = funcion.Descripcion_Tabla("RUC", "PROVEEDOR", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo)
        TextBox5.Text = Campo5_clave
        TextBox8.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)
        TextBox6.Text = Campo4_clave
        ' Campo3_clave holds either '0' or the date text; keeping the first ten characters drops
        ' anything after them, such as a time part. A value other than '0' with fewer than ten
        ' characters makes Substring throw, and this handler has no Try.
        If Campo3_clave <> "0" Then
            TextBox7.Text = Campo3_clave.Substring(0, 10)
        Else
            TextBox7.Text = "0"
        End If
        ' The purchase key is found by voucher type code, supplier key and voucher number
        ' together, since one voucher number can belong to several purchases (TextBox6_Validated
        ' offers a picker for that case). Apostrophes in the type code are doubled for the SQL
        ' literal, so O'X becomes O''X.
        TextBox5.Tag = funcion.Descripcion_Tabla_sin_Empresa("C.CODCOMPRA", "COMPRAS C INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE", "TC.NUMTIPOCOMPRO = '" & TextBox5.Text.Replace("'", "''") & "' AND C.CODPROVEEDOR = " & TextBox1.Tag & " AND C.NUMCOMPRA", TextBox6.Text)
        TextBox4.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)
        TxtMoneda1.Text = funcion.Descripcion_Tabla("TOTALCOMPRA", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Call Cargar_Grilla()
        ' An empty result means the purchase has no linked image; TextBox9 then decides between
        ' cargar_imagen and clearing the picture below.
        TextBox9.Text = funcion.ExecuteScalar_Dig("SELECT CODIMAGEN FROM MOVIIMAGENMOVI WHERE CODCOMPRA = " & TextBox5.Tag)
        ' Running MakeDataStyle again recomputes the description column width from the current
        ' form width.
        Call MakeDataStyle()
        If TextBox9.Text <> "" Then
            Call cargar_imagen()
        Else
            ' Without a linked image the picture and its Tag are emptied, so the previous
            ' purchase's scan is neither shown nor saved against this one by Button2.
            dtImagen.Rows.Clear()
            PictureBox1.Image = Nothing
            PictureBox1.Tag = ""
        End If
    End Sub

    ''' <summary>
    ''' Stores the displayed image for the loaded purchase. The checks run in order: an image must
    ''' be shown, then the supplier key and the purchase key must be non-zero. The image is
    ''' converted to bytes by ImageToByteArray and passed with both keys to
    ''' insertarDigitalizacionFact, whose Boolean result picks the message.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If PictureBox1.Image Is Nothing Then
            Mensaje("Debe Cargar una imagen para Grabar la Digitalización", WinPopup1)
            Exit Sub
        End If
        If TextBox1.Tag = 0 Then
            Mensaje("Debe cargar un Comprobante para la Digitalización", WinPopup1)
            Exit Sub
        End If
        If TextBox5.Tag = 0 Then
            Mensaje("Debe cargar un Comprobante para la Digitalización", WinPopup1)
            Exit Sub
        End If
        If SentCompras.insertarDigitalizacionFact(TextBox1.Tag, TextBox5.Tag, SentCompras.ImageToByteArray(PictureBox1.Image)) Then
            Mensaje("Digitalizacion Grabada Correctamente", WinPopup1)
        Else
            Mensaje("No se pudo Grabar!", WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the stored image for the loaded supplier and purchase after confirmation. The guard
    ''' uses Or, so any one of the two keys or the picture being set is enough to reach the prompt,
    ''' and EliminarDigitalizacion receives both Tags as they are. The form fields are not cleared
    ''' after a successful delete.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If TextBox1.Tag <> 0 Or TextBox5.Tag <> 0 Or PictureBox1.Image IsNot Nothing Then
            If MsgBox("Esta Seguro que desea Borrar la Digitalización " & vbNewLine & "Comprobante Nº " & TextBox6.Text & vbNewLine & "Del Proveedor " & TextBox1.Text & " " & TextBox2.Text, MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "Digitalización") = MsgBoxResult.Ok Then
                If SentCompras.EliminarDigitalizacion(TextBox1.Tag, TextBox5.Tag) Then
                    Mensaje("Digitalización Eliminada", WinPopup1)
                Else
                    Mensaje("No se pudo Eliminar la Digitalización", WinPopup1)
                End If
            End If
        Else
            Mensaje("Debe cargar un Registro para poder Eliminar", WinPopup1)
            Exit Sub
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

#Region "Para hacer DesplazarImagen()"

    ''' <summary>
    ''' Remembers where the drag began, in PictureBox1 coordinates, for the pan in MouseMove.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        m_PanStartPoint = New Point(e.X, e.Y)
    End Sub

    ''' <summary>
    ''' Pans Panel1 while the left button is held. AutoScrollPosition reads back as negative offsets
    ''' but is set with positive ones, so the new position is the drag distance plus the current
    ''' scroll. Example: scrolled 100 px right, the getter gives X = -100; dragging from x 50 to x
    ''' 30 gives DeltaX 20, and setting 20 - (-100) = 120 moves the view 20 px further right.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim DeltaX As Integer = m_PanStartPoint.X - e.X
            Dim DeltaY As Integer = m_PanStartPoint.Y - e.Y
            Panel1.AutoScrollPosition = New Point(DeltaX - Panel1.AutoScrollPosition.X, DeltaY - Panel1.AutoScrollPosition.Y)
        End If
    End Sub

    ''' <summary>
    ''' Start point of the current drag, overwritten on each MouseDown.
    ''' </summary>
    Private m_PanStartPoint As New Point
    ''' <summary>
    ''' Loads a JPG or PNG chosen by the user into the picture box without storing it; Button2 does
    ''' the storing. ShowDialog is compared with 1, the value of DialogResult.OK. The file is read
    ''' fully into memory first, so no file handle stays open while the image is shown.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        file = New OpenFileDialog
        file.Filter = "Archivo JPG (*.jpg)|*.jpg|Archivo PNG (*.png)|*.png"
        If file.ShowDialog = 1 Then
            imagen = file.FileName

            Dim nuevo As New MemoryStream(System.IO.File.ReadAllBytes(file.FileName))
            Dim anterior As System.Drawing.Image = PictureBox1.Image
            ' The new image is assigned before the old one is disposed, so the box never holds a
            ' disposed image; the old stream is closed only after that, and the new stream is kept
            ' in MemoryFile because the image still reads from it. Size and SizeMode are left as
            ' they were.
            PictureBox1.Image = System.Drawing.Image.FromStream(nuevo)
            If Not (anterior Is Nothing) Then anterior.Dispose()
            If Not (MemoryFile Is Nothing) Then MemoryFile.Close()
            MemoryFile = nuevo

        End If
    End Sub

    ''' <summary>
    ''' Base size for zoom: each wheel event sets the box to this size times _scale. Load and
    ''' cargar_imagen set it.
    ''' </summary>
    Private _originalSize As System.Drawing.Size
    ''' <summary>
    ''' Accumulated zoom factor, starting at 1; nothing resets it, so it carries over from one image
    ''' to the next.
    ''' </summary>
    Dim _scale As Single = 1
    ''' <summary>
    ''' Step per wheel notch; its initial value is replaced on every wheel event.
    ''' </summary>
    Dim _scaleDelta As Single = 0.0005
    ''' <summary>
    ''' Zooms the picture box with the mouse wheel; the step grows with the current box size as
    ''' sqrt(width × height) × 0.0001. Example at 496×472: sqrt(234112) ≈ 483.85, so the step is
    ''' about 0.0484; one notch up makes _scale about 1.0484 and the box 520×495, since converting
    ''' the Single products to Integer rounds 520.01 to 520 and 494.84 to 495.
    ''' </summary>
    Private Sub DigCompra_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyClass.MouseWheel
        _scaleDelta = Sqrt(PictureBox1.Width * PictureBox1.Height) * 0.0001
        If e.Delta < 0 Then
            _scale -= _scaleDelta
        ElseIf e.Delta > 0 Then
            _scale += _scaleDelta
        End If
        If e.Delta <> 0 Then
            PictureBox1.Size = New System.Drawing.Size(_originalSize.Width * _scale, _originalSize.Height * _scale)
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Saves the shown image to a file the user picks. The format follows the file name's ending,
    ''' JPG or BMP, compared case-insensitively through ToUpper; any other ending keeps the JPEG
    ''' default set just before the test.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If Not (PictureBox1.Image Is Nothing) Then
            ' Create a new SaveFileDialog object.
            Dim SaveFile As New SaveFileDialog
            ' Set the title of the dialog.
            SaveFile.Title = "Guardar imagen como...."
            ' Set the file type extensions to filter.
            SaveFile.Filter = "Jpeg files (*.jpg)|*.jpg|Bitmap files (*.bmp)|*.bmp"
            Dim ret As DialogResult = SaveFile.ShowDialog
            If ret = DialogResult.OK Then
                ' Only save if the file name is not nothing or empty.
                If SaveFile.FileName <> String.Empty Then
                    ' Get the image format
                    Dim imgFormat As ImageFormat = ImageFormat.Jpeg
                    ' Determine file format
                    If SaveFile.FileName.ToString.ToUpper.EndsWith("JPG") Then
                        imgFormat = ImageFormat.Jpeg
                    ElseIf SaveFile.FileName.ToString.ToUpper.EndsWith("BMP") Then
                        imgFormat = ImageFormat.Bmp
                    End If

                    ' Save the image
                    PictureBox1.Image.Save(SaveFile.FileName, imgFormat)
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Fills the detail grid for the purchase key in TextBox5.Tag. TOTAL is cost times quantity,
    ''' e.g. 3 units at 1500 give 4500. The INNER JOIN with IVA on the percentage keeps only lines
    ''' whose IVA value appears in IVA. _dt names the table DETALLE, which is the name the style
    ''' from MakeDataStyle maps to.
    ''' </summary>
    Sub Cargar_Grilla()
        Dim dtdetalle As New DataTable
        dtdetalle = _dt("SELECT CANTIDADCOMPRA, CODIGOBARRA, DESPRODUCTO, IVA, COSTOBRUTO AS PRECIOUNITARIO, COSTOBRUTO * CANTIDADCOMPRA AS TOTAL FROM COMPRASDETALLE CD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = CD.CODPRODUCTO INNER JOIN IVA I ON I.PORCENTAJEIVA = CD.IVA WHERE CODCOMPRA = " & TextBox5.Tag)
        dgDetalle.DataSource = dtdetalle
        Call MakeDataStyle()
    End Sub

    'Carga DataTable
    Public Function _dt(ByVal _consulta As String) As DataTable
        Dim sSQL As String          'Consulta sql
        Dim oDA As SqlDataAdapter   'Adaptador de datos
        Dim oCmd As SqlCommand      'Comando
        Dim oDT As DataTable        'Donde voy a guardar los datos
        Dim oBD As New BD.ABD

        'Abro Conexion a la BD
        Dim oCon As New SqlConnection
        oBD = New BD.ABD
        oCon = oBD.Abrir

        'Consulta 
        sSQL = ""
        sSQL = _consulta

        'Creo el DataTable
        oDT = New DataTable("DETALLE")

        Try
            'Creo el comando
            oCmd = New SqlCommand(sSQL, oCon)

            ' Reinstalls the grid style on every query so the description column follows the
            ' current form width.
            Call MakeDataStyle()

            'Creo el Adaptador
            oDA = New SqlDataAdapter(oCmd)

            'Relleno el DataTable
            oDA.Fill(oDT)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            oBD.Cerrar(oCon)
        End Try

        Return oDT
    End Function

    ''' <summary>
    ''' Builds the single grid style for tables named DETALLE: six columns in fixed order (code,
    ''' description, quantity, cost, IVA, total), alternating grey rows, no sorting and a read-only
    ''' grid. Column order on screen follows this style, not the order of the query's columns.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim TableStyle As New DataGridTableStyle
        Dim ColumnStyle As New DataGridTextBoxColumn
        TableStyle.MappingName = "DETALLE"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False
        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "CODIGOBARRA"
        ColumnStyle.HeaderText = "Codigo"
        ColumnStyle.Width = 90
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "DESPRODUCTO"
        ColumnStyle.HeaderText = "Descripción"
        ' The other columns take 90 + 70 + 70 + 75 + 80 = 385 pixels, so the description gets the
        ' rest of the form width; a 985-pixel form gives it 600.
        ColumnStyle.Width = Width - 385
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "CANTIDADCOMPRA"
        ColumnStyle.HeaderText = "Cantidad"
        ColumnStyle.Width = 70
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "PRECIOUNITARIO"
        ColumnStyle.HeaderText = "Costo"
        ColumnStyle.Width = 70
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "IVA"
        ColumnStyle.HeaderText = "IVA"
        ColumnStyle.Width = 75
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "TOTAL"
        ColumnStyle.HeaderText = "Total"
        ColumnStyle.Width = 80
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        TableStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Clearing first is required because TableStyles rejects a second style with the same
        ' MappingName, and this method runs on every load.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyle)

    End Sub

    ''' <summary>
    ''' Removes the link between the loaded purchase and its image after a Yes answer. The
    ''' empty-code check comes after the question, so the user is asked even when there is nothing
    ''' to unlink; focus returns to the search button afterwards.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If MessageBox.Show("¿Seguro que desea des-asignar la imagen?", "Consulta Compras", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            If TextBox9.Text = "" Then
                Mensaje("La compra no tiene Imagen Asociada", Nothing)
                Exit Sub
            End If
            EliminarRelacion()
            Button1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the stored image's NOMBRE by the code in TextBox9 and passes code, name, purchase
    ''' key, user, company and branch to SentCompras.EliminarRelacion. On success the picture, its
    ''' Tag and dtImagen are emptied, while TextBox9 keeps the code.
    ''' </summary>
    Private Sub EliminarRelacion()
        Dim NombreImagen As String
        NombreImagen = funcion.ExecuteScalar_Dig("SELECT NOMBRE FROM MOVIIMAGENDET WHERE CODIMAGEN = " & TextBox9.Text)
        If SentCompras.EliminarRelacion(CLng(TextBox9.Text), NombreImagen, TextBox5.Tag, UsuCodigo, EmpCodigo, SucCodigo) = True Then
            Mensaje("¡Asignación eliminada!", Nothing)
            PictureBox1.Tag = ""
            PictureBox1.Image = Nothing
            dtImagen.Rows.Clear()
        Else
            Mensaje("¡La asignación no ha sido eliminada!", Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Loads a purchase by order number. It proceeds when the number exists in ORDENPAGO or in
    ''' COMPRAS; the supplier key is then read from ORDENPAGO and the purchase key from COMPRAS,
    ''' both by the same NROORDEN. The remaining fields, grid and image are filled as in
    ''' Button1_Click, and any failure inside the Try clears everything through LimpiarComprobante
    ''' and shows the error text.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Dim Registros1, Registros2 As Double
        Registros1 = funcion.Validar_Tabla("NROORDEN", "ORDENPAGO", "NROORDEN", TextBox10.Text, EmpCodigo)
        Registros2 = funcion.Validar_Tabla("NROORDEN", "COMPRAS", "NROORDEN", TextBox10.Text, EmpCodigo)
        If Registros1 <> 0 Or Registros2 <> 0 Then
            Try
                TextBox1.Tag = funcion.Descripcion_Tabla("CODPROVEEDOR", "ORDENPAGO", "NROORDEN", TextBox10.Text, EmpCodigo)
                TextBox1.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo)
                ' The column text has unbalanced parentheses and depends on how Descripcion_Tabla
                ' embeds it into its query; TextBox6_Validated passes the same text, so both must
                ' change together.
                TextBox2.Text = funcion.Descripcion_Tabla("APELLIDO) + ' ' + RTRIM(NOMBRE", "PROVEEDOR", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo)
                TextBox3.Text = funcion.Descripcion_Tabla("RUC", "PROVEEDOR", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo)
                TextBox5.Tag = funcion.Descripcion_Tabla_sin_Empresa("CODCOMPRA", "COMPRAS", "NROORDEN", TextBox10.Text)
                ' The key argument carries a subquery for the purchase's voucher type and ends in
                ' CODEMPRESA, with EmpCodigo as its value, so the type code is read for this
                ' company only.
                TextBox5.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE = (SELECT CODCOMPROBANTE FROM COMPRAS WHERE CODCOMPRA = " & TextBox5.Tag & ") AND CODEMPRESA", EmpCodigo, EmpCodigo)
                TextBox8.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)
                TextBox6.Text = funcion.Descripcion_Tabla("NUMCOMPRA", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)
                ' Style 103 of CONVERT gives the date as dd/mm/yyyy text, and this text is what
                ' infSubDiarioCompra later passes to the report.
                TextBox7.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHACOMPRA,103)", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)
                TextBox4.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)
                TxtMoneda1.Text = funcion.Descripcion_Tabla("TOTALCOMPRA", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)
                TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                Call Cargar_Grilla()
                TextBox9.Text = funcion.ExecuteScalar_Dig("SELECT CODIMAGEN FROM MOVIIMAGENMOVI WHERE CODCOMPRA = " & TextBox5.Tag)
                Call MakeDataStyle()
                If TextBox9.Text <> "" Then
                    Call cargar_imagen()
                Else
                    dtImagen.Rows.Clear()
                    PictureBox1.Image = Nothing
                    PictureBox1.Tag = ""
                End If
            Catch ex As Exception
                LimpiarComprobante()
                Mensaje("No se pudo cargar el comprobante: " & ex.Message, Nothing)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Chooses the entry preview by the purchase's ESTADO: NULL or 0 goes to GenerarAsientos_Stock,
    ''' 5 goes to GenerarAsientos_Proveedor, and any other value does nothing and shows no message.
    ''' The second test runs a new query instead of reusing the first result.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        If TextBox5.Tag <> 0 Then
            If funcion.ExecuteScalar("SELECT ISNULL(ESTADO,0) AS ESTADO FROM COMPRAS WHERE CODCOMPRA = " & TextBox5.Tag) = "0" Then
                GenerarAsientos_Stock()
            ElseIf funcion.ExecuteScalar("SELECT ESTADO FROM COMPRAS WHERE CODCOMPRA = " & TextBox5.Tag) = "5" Then
                GenerarAsientos_Proveedor()
            End If
        Else
            Mensaje("Debe cargar un comprobante de compras para realizar esta acción!", Nothing)
            Exit Sub
        End If
    End Sub

    Private Sub GenerarAsientos_Stock()
        Dim IdEmpresa, IdUsuario As String
        ' Starts with AND so it appends to the WHERE of the first cursor and limits the batch to
        ' the purchase in TextBox5.Tag; the key is spliced in as a bare number, so Tag must hold a
        ' numeric value for the batch to parse.
        Dim WheComAgrupadas As String = "AND C.CODCOMPRA = " & TextBox5.Tag
        Dim NumeroInicialComprobante As String

        ' Company, user and CANDECIMALESIMPORTE are written into the batch as literals.
        ' @NUMCOMPRACON starts at NumeroInicialComprobante and rises by one per header, while
        ' @CODCONCOMPRA starts one above the highest CODCONCOMPRA in CONCOMPRAS, e.g. 120 when the
        ' maximum is 119, or 1 when the table is empty.
        IdEmpresa = EmpCodigo
        IdUsuario = UsuCodigo

        ' In the batch, CURSORGRUPO copies each qualifying purchase (matching company, ESTADO NULL
        ' or 7, supplier account set, every product with CUENTAMERCADERIA, every payment type with
        ' an account, type not REM, voucher type account set) into @TABLA. A number containing '/'
        ' is matched by its text before the slash against a group leader already there (CODCOMPRA
        ' = INCLUYE, same supplier and date) and stored under the leader's CODCOMPRA, branch,
        ' expense type, centre and voucher type, with INCLUYE set to its own code.
        NumeroInicialComprobante = "1"
        ' CURSORCOMPRAS then groups @TABLA by CODCOMPRA, one header per leader; IMPORTACION 1
        ' becomes 2, the value stored in ACCION. @CANDECIMALES is 0 for a currency with DECIMALES
        ' = 0, otherwise the spliced precision. For non-import purchases the slash suffix is
        ' stripped, so 100/2 becomes 100, and debit lines are summed per CUENTAMERCADERIA over
        ' every member listed in INCLUYE: a PCOMP voucher posts the whole cost as exempt, other
        ' vouchers post IVA-0 cost as exempt and taxed cost divided by COHEFICIENTE as net.
        sql = ""
        ' For taxed lines, CURSORIVA adds one @MAGICIVA row per IVA rate with tax = cost /
        ' COHEFICIENTE × IVA / 100; cost 1100 with COHEFICIENTE 1.1 and IVA 10 gives net 1000 and
        ' tax 100. A detail sum that is not positive is stored negated with TIPOMOVIMIENTO 1.
        ' Import purchases instead take one tax row from TOTALIVA, value items as (cost +
        ' FACTORPROMEDIO truncated to five decimals) × quantity, and with a positive BASEIMPONIBLE
        ' credit CONFIGURACION.CUENTAIMPORTACION for net total minus TOTALCOMPRA: 1200 − 1000
        ' posts 200, and the header's taxed amount ends as 1200.
        sql = " DECLARE @CODCOMPRA NUMERIC(18),@NUMCOMPRA VARCHAR(25),@CODMONEDA NUMERIC(18) " & vbNewLine & _
 " DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) " & vbNewLine & _
 " DECLARE @CODPROVEEDOR NUMERIC(18),@CODCOMPROBANTE NUMERIC(18),@FECHACOMPROBANTE DATETIME, @FECHAPROCESO DATETIME " & vbNewLine & _
 " DECLARE @CUENTAHABERCREDITO NUMERIC(18), @CUENTAHABERCONTADO NUMERIC(18) " & vbNewLine & _
 " DECLARE @CODTIPOGASTODET NUMERIC(18),@CODCENTRO NUMERIC(18) " & vbNewLine & _
 " DECLARE @CUENTACOMPRA NUMERIC(18),@IMPORTEEXENTA NUMERIC(18,5) " & vbNewLine & _
 " DECLARE @IMPORTEGRAVADA NUMERIC(18,5),@IMPORTEIVA NUMERIC(18,5) " & vbNewLine & _
 " DECLARE @IMPORTEBASEIMPONIBLE NUMERIC(18,5), @IMPORTERETENCION  NUMERIC(18,5) " & vbNewLine & _
 " DECLARE @ANULADO INTEGER,@COTIZACION1 NUMERIC(18,5) " & vbNewLine & _
 " DECLARE @COTIZACION2 NUMERIC(18,5), @TIPOIVA INTEGER " & vbNewLine & _
 " DECLARE @MODALIDADPAGO INTEGER " & vbNewLine & _
 " DECLARE @PORCENTAJEIVA NUMERIC(18,5) " & vbNewLine & _
 " DECLARE @CUENTAIVA NUMERIC(18), @CENTROCOSTO NUMERIC(18) " & vbNewLine & _
 " DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) " & vbNewLine & _
 " DECLARE @CONTADOR NUMERIC(18) " & vbNewLine & _
 " DECLARE @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER " & vbNewLine & _
 " DECLARE @TOTALFACTURA NUMERIC(18,5) " & vbNewLine & _
 " DECLARE @CODCONCOMPRA NUMERIC(18) " & vbNewLine & _
 " DECLARE @NUMCOMPRACON NUMERIC(18) " & vbNewLine & _
 " DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) " & vbNewLine & _
 " DECLARE @IMPORTESIVA NUMERIC(18,5) " & vbNewLine & _
 " DECLARE @IMPUESTO NUMERIC(18,5),@CUENTADEBE NUMERIC(18),@CUENTAHABER NUMERIC(18) " & vbNewLine & _
 " DECLARE @CODIVA NUMERIC(18), @CONLINEA INTEGER " & vbNewLine & _
 " DECLARE @CUENTACOMPRADETALLE NUMERIC(18),@IMPORTEEXENTADETALLE NUMERIC(18,5), @IMPORTEGRAVADADETALLE NUMERIC(18,5) " & vbNewLine & _
 " DECLARE @TOTALIVA NUMERIC(18,5), @TOTALEXE NUMERIC(18,5), @TOTALGRA NUMERIC(18,5), @TOTALIMPONIBLE NUMERIC(18,5) " & vbNewLine & _
 " DECLARE @TOTALDEBE NUMERIC(18,5), @TOTALHABER NUMERIC(18,5), @TOTALFORMACOBRO NUMERIC(18,5), @DIFERENCIA NUMERIC(18,5) " & vbNewLine & _
 " DECLARE @CODIVAIMPORT NUMERIC(9), @DIVIDO INT, @CUENTAARENDIR NUMERIC(18) " & vbNewLine & _
 " DECLARE @CODIGO NUMERIC(18), @NUMERO VARCHAR(20), @ORDEN INT, @TIVA NUMERIC(18,5), @TBASEIMPONIBLE NUMERIC(18,5), @TCOMPRA NUMERIC(18,5) " & vbNewLine & _
 " DECLARE @FECHA DATETIME, @CODPRO NUMERIC(18), @NUMPRO VARCHAR(30), @MODALIDAD INT, @PROVEEDOR VARCHAR(80) " & vbNewLine & _
 " DECLARE @MONEDA NUMERIC(9), @COT1 NUMERIC(18,5), @COT2 NUMERIC(18,5) " & vbNewLine & _
 " DECLARE @TIPOGASTO NUMERIC(9), @CENTRO NUMERIC(9), @HABERCREDITO NUMERIC(25), @CODSUC NUMERIC(9), @COMPROBANTE NUMERIC(9) " & vbNewLine & _
 " DECLARE @CODCOMPRAMAYOR NUMERIC(18), @POS INT, @SUCURSALMAYOR NUMERIC(9), @GASTOMAYOR NUMERIC(9), @CENTROMAYOR NUMERIC(9) " & vbNewLine & _
 " DECLARE @COMPROBANTEMAYOR  NUMERIC(9), @IMPORTACION INT, @TIPOASIENTO INT " & vbNewLine & _
 " DECLARE @TABLA TABLE(CODCOMPRA NUMERIC(18), NUMCOMPRA VARCHAR(20), INCLUYE NUMERIC(18), " & vbNewLine & _
 " FECHACOMPRA DATETIME,CODPROVEEDOR NUMERIC(18),NUMPROVEEDOR VARCHAR(30), NOMBREPROVEEDOR VARCHAR(80), " & vbNewLine & _
 " MODALIDAD INT, CODMONEDA NUMERIC(9), COTIZACION1 NUMERIC(18,5), COTIZACION2 NUMERIC(18,5), " & vbNewLine & _
 " CODTIPOGASTO NUMERIC(9), CODCENTRO NUMERIC(9), CUENTAHABERCREDITO NUMERIC(25), CODSUCURSAL NUMERIC(9), " & vbNewLine & _
 " CODCOMPROBANTE NUMERIC(9), IMPORTACION INT, TIVA NUMERIC(18,5), TBASEIMPONIBLE NUMERIC(18,5), TCOMPRA NUMERIC(18,5), FECHAPROCESO DATETIME, TIMBRADO VARCHAR(25)) " & vbNewLine & _
 " DECLARE @CODCOMPROBANTEEXENTO NUMERIC(9), @TIMBRADO VARCHAR(25), @MODPAGO INT " & vbNewLine & _
 " DECLARE @CONCOMPRAS TABLE (CODCONCOMPRA numeric(18, 0), CODCOMPROBANTE numeric(9, 0), CODSUCURSAL numeric(9, 0), CODIVA numeric(9, 0), CODCENTRO numeric(9, 0)," & vbTab & "CODASIENTO numeric(25, 0), CODMONEDA numeric(9, 0), CODUSUARIO numeric(9, 0), CODEMPRESA numeric(9, 0)," & vbTab & "CODPROVEEDOR numeric(18, 0), NUMCOMPRA char(20), CUENTAH numeric(25, 0)," & vbTab & "CUENTAD numeric(25, 0)," & vbTab & "CUENTAI numeric(25, 0)," & vbTab & "COMENTARIOD char(80), COMENTARIOH char(80)," & vbTab & "NUMCOMPROBANTE char(20), FECCOMPROBANTE datetime, TIPOIVA tinyint, IMPORTEEXENTA numeric(18, 5), PORCENTAJEIVA numeric(18, 5), COHEFICIENTE numeric(18, 5), IMPORTERETENCION numeric(18, 5), IMPORTEGRABADA numeric(18, 5), IMPORTEIVA numeric(18, 5), IMPORTEBASEIMPO numeric(18, 5), COTIZACION1 numeric(18, 5), COTIZACION2 numeric(18, 5), FECGRA datetime, ACCION tinyint, CODTIPOGASTO numeric(18, 0), CODTIPOGASTODET numeric(18, 0), LIBRO tinyint, CODCOMPRA numeric(18, 0), IMPORTERETENCIONRENTA numeric(18, 5), NROTIMBRADO varchar(25), TIPODOCUMENTO int, MODALIDADPAGO int, IMPORTEEXPORTACIONTIPO numeric(18, 5), IMPORTEGRAVADATIPO numeric(18, 5), IMPORTEAJUSTETIPO numeric(18, 5), IMPORTECREDITOTIPO numeric(18, 5), TIPOOPERACION int, TIPO tinyint) " & vbNewLine & _
 " DECLARE @CONCOMPRASDETALLE TABLE(CODCONCOMPRA numeric(18, 0), CONLINEA numeric(18, 0), CODPLANCUENTA numeric(25, 0), IMPORTEEXENTO numeric(18, 5), IMPORTENETOGRAVADO numeric(18, 5), TIPOMOVIMIENTO tinyint, COMENTARIO varchar(80)) " & vbNewLine & _
 " DECLARE @MAGICIVA TABLE(codmagiciva numeric(30, 0) IDENTITY(1,1), codiva numeric(9, 0), importe numeric(18, 5), codconcompra numeric(18, 0), codconventas numeric(25, 0), IMPUESTO numeric(18, 5), CODCOMPRA numeric(18, 0), CODVENTA numeric(18, 0), CODNCREDITO numeric(18, 0))" & vbNewLine & _
 " SET @EMPRESA = " & IdEmpresa & " " & vbNewLine & _
 " SET @CODCOMPROBANTEEXENTO = (SELECT MAX(CODCOMPROBANTE) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = 'PCOMP' AND CODEMPRESA = @EMPRESA) " & vbNewLine & _
 " SET @CONTADOR = 0 " & vbNewLine & _
 " SET @USUARIO =  " & IdUsuario & " " & vbNewLine & _
 " SET @NUMCOMPRACON =   " & NumeroInicialComprobante & " " & vbNewLine & _
 " SET @CANDECIMALESIMPORTE =  " & CANDECIMALESIMPORTE & " " & vbNewLine & _
 " SET @CONLINEA = 0 " & vbNewLine & _
 " /*Para agrupar los comprobantes que fueron divididos*/ " & vbNewLine & _
 " DECLARE CURSORGRUPO CURSOR STATIC FOR " & vbNewLine & _
 " SELECT C.CODCOMPRA AS CODCOMPRA, " & vbNewLine & _
 " RTRIM(C.NUMCOMPRA) AS NUMCOMPRA, " & vbNewLine & _
 " CAST(C.FECHACOMPRA AS DATETIME) AS FECHA, " & vbNewLine & _
 " C.CODPROVEEDOR AS CODPROVEEDOR, " & vbNewLine & _
 " RTRIM(PR.NUMPROVEEDOR) AS NUMPROVEEDOR, " & vbNewLine & _
 " RTRIM(PR.APELLIDO)+ ' ' + RTRIM(PR.NOMBRE) AS PROVEEDOR, " & vbNewLine & _
 " C.MODALIDADPAGO AS MODALIDADPAGO, " & vbNewLine & _
 " C.CODMONEDA AS CODMONEDA, " & vbNewLine & _
 " C.COTIZACION1 AS COTIZACION1, " & vbNewLine & _
 " C.COTIZACION2 AS COTIZACION2, " & vbNewLine & _
 " ISNULL(C.CODTIPOGASTODET, 0) AS CODTIPOGASTODET, " & vbNewLine & _
 " ISNULL(C.CODCENTRO, 0) AS CODCENTRO, " & vbNewLine & _
 " PR.CODPLANCUENTA AS CUENTAHABERCREDITO, " & vbNewLine & _
 " CASE WHEN S.CODSUCURSALPERTENECE IS NOT NULL THEN S.CODSUCURSALPERTENECE " & vbNewLine & _
 " ELSE C.CODSUCURSAL END AS CODSUCURSAL, " & vbNewLine & _
 " C.CODCOMPROBANTE AS CODCOMPROBANTE, C.IMPORTACION AS IMPORTACION, " & vbNewLine & _
 " C.TOTALIVA AS TOTALIVA, C.BASEIMPONIBLE AS BASEIMPONIBLE, C.TOTALCOMPRA AS TOTALCOMPRA, " & vbNewLine & _
 " ISNULL(C.FECHAPROCESO, C.FECHACOMPRA) AS FECHAPROCESO, RTRIM(C.NROTIMBRADO) AS TIMBRADO " & vbNewLine & _
 " FROM COMPRAS C  " & vbNewLine & _
 " INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " & vbNewLine & _
 " INNER JOIN PROVEEDOR PR ON C.CODPROVEEDOR = PR.CODPROVEEDOR " & vbNewLine & _
 " INNER JOIN TIPOCOMPROBANTE T  ON C.CODCOMPROBANTE = T.CODCOMPROBANTE " & vbNewLine & _
 " WHERE C.CODEMPRESA =  @EMPRESA " & vbNewLine & _
 " AND (C.ESTADO IS NULL or C.ESTADO = 7) /*AND C.CODCONCOMPRA IS NULL*/ " & vbNewLine & _
 " AND PR.CODPLANCUENTA IS NOT NULL " & vbNewLine & _
 " /*AND (SELECT COUNT(CC.CODCOMPRA) FROM CONCOMPRAS CC WHERE CC.CODCOMPRA = C.CODCOMPRA) = 0*/ " & vbNewLine & _
 " AND (SELECT COUNT(CD.CODPRODUCTO) FROM COMPRASDETALLE CD INNER JOIN PRODUCTOS P ON " & vbNewLine & _
 " CD.CODPRODUCTO = P.CODPRODUCTO WHERE P.CUENTAMERCADERIA IS NULL AND CD.CODCOMPRA = C.CODCOMPRA) = 0 " & vbNewLine & _
 " AND (SELECT COUNT(CP.CODTIPOPAGO) FROM COMPRASFORMAPAGO CP INNER JOIN TIPOPAGO TP ON " & vbNewLine & _
 " CP.CODTIPOPAGO = TP.CODTIPOPAGO WHERE TP.CODPLANCUENTA IS NULL AND CP.CODCOMPRA = C.CODCOMPRA) = 0 " & vbNewLine & _
 " AND T.NUMTIPOCOMPRO <> 'REM' " & vbNewLine & _
 " AND ((C.MODALIDADPAGO = 0 AND  C.TOTALCOMPRA  > 0 AND (SELECT COUNT(FP.CODCOMPRA) FROM COMPRASFORMAPAGO FP WHERE FP.CODCOMPRA = C.CODCOMPRA) > 0) OR " & vbNewLine & _
 " C.MODALIDADPAGO = 1 OR (C.MODALIDADPAGO = 0 AND  C.TOTALCOMPRA  = 0)) " & vbNewLine & _
 " " & WheComAgrupadas & " " & vbNewLine & _
 " AND T.CODPLANCUENTA IS NOT NULL " & vbNewLine & _
 " ORDER BY FECHA, NUMPROVEEDOR, NUMCOMPRA " & vbNewLine & _
 " OPEN CURSORGRUPO " & vbNewLine & _
 " FETCH NEXT FROM CURSORGRUPO INTO @CODIGO, @NUMERO, @FECHA, @CODPRO, @NUMPRO, @PROVEEDOR, " & vbNewLine & _
 " @MODALIDAD, @MONEDA, @COT1, @COT2, @TIPOGASTO, @CENTRO, @HABERCREDITO, @CODSUC, @COMPROBANTE, " & vbNewLine & _
 " @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA, @FECHAPROCESO, @TIMBRADO " & vbNewLine & _
 " WHILE @@FETCH_STATUS = 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @POS = (SELECT CHARINDEX('/',@NUMERO)) " & vbNewLine & _
 " IF @POS > 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @CODCOMPRAMAYOR = ISNULL((SELECT CODCOMPRA FROM @TABLA " & vbNewLine & _
 " WHERE (CASE WHEN NUMCOMPRA LIKE '%/%' " & vbNewLine & _
 " THEN SUBSTRING(NUMCOMPRA,1,CHARINDEX('/',NUMCOMPRA)-1) " & vbNewLine & _
 " ELSE NUMCOMPRA END) =  SUBSTRING(@NUMERO,1,CHARINDEX('/',@NUMERO)-1) " & vbNewLine & _
 " AND CODPROVEEDOR = @CODPRO AND FECHACOMPRA  = @FECHA " & vbNewLine & _
 " AND CODCOMPRA = INCLUYE ),0) " & vbNewLine & _
 " END " & vbNewLine & _
 " ELSE " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @CODCOMPRAMAYOR = ISNULL((SELECT CODCOMPRA FROM @TABLA " & vbNewLine & _
 " WHERE (CASE WHEN NUMCOMPRA LIKE '%/%' " & vbNewLine & _
 " THEN SUBSTRING(NUMCOMPRA,1,CHARINDEX('/',NUMCOMPRA)-1) " & vbNewLine & _
 " ELSE NUMCOMPRA END) = @NUMERO " & vbNewLine & _
 " AND CODPROVEEDOR = @CODPRO AND FECHACOMPRA  = @FECHA " & vbNewLine & _
 " AND CODCOMPRA = INCLUYE),0) " & vbNewLine & _
 " END " & vbNewLine & _
 " IF @CODCOMPRAMAYOR > 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @SUCURSALMAYOR = (SELECT CODSUCURSAL FROM @TABLA WHERE CODCOMPRA = INCLUYE AND CODCOMPRA = @CODCOMPRAMAYOR) " & vbNewLine & _
 " SET @GASTOMAYOR = (SELECT CODTIPOGASTO FROM @TABLA WHERE CODCOMPRA = INCLUYE AND CODCOMPRA = @CODCOMPRAMAYOR) " & vbNewLine & _
 " SET @CENTROMAYOR = (SELECT CODCENTRO FROM @TABLA WHERE CODCOMPRA = INCLUYE AND CODCOMPRA = @CODCOMPRAMAYOR) " & vbNewLine & _
 " SET @COMPROBANTEMAYOR = (SELECT CODCOMPROBANTE FROM @TABLA WHERE CODCOMPRA = INCLUYE AND CODCOMPRA = @CODCOMPRAMAYOR) " & vbNewLine & _
 " INSERT INTO @TABLA(CODCOMPRA, NUMCOMPRA, INCLUYE, FECHACOMPRA, CODPROVEEDOR, NUMPROVEEDOR, NOMBREPROVEEDOR, " & vbNewLine & _
 " MODALIDAD, CODMONEDA, COTIZACION1, COTIZACION2, CODTIPOGASTO, CODCENTRO, CUENTAHABERCREDITO, CODSUCURSAL, " & vbNewLine & _
 " CODCOMPROBANTE, IMPORTACION, TIVA, TBASEIMPONIBLE, TCOMPRA, FECHAPROCESO, TIMBRADO) " & vbNewLine & _
 " VALUES(@CODCOMPRAMAYOR, @NUMERO, @CODIGO, @FECHA, @CODPRO, @NUMPRO, @PROVEEDOR, " & vbNewLine & _
 " @MODALIDAD, @MONEDA, @COT1, @COT2, @GASTOMAYOR, @CENTROMAYOR, @HABERCREDITO, @SUCURSALMAYOR, " & vbNewLine & _
 " @COMPROBANTEMAYOR, @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA, @FECHAPROCESO, @TIMBRADO) " & vbNewLine & _
 " END " & vbNewLine & _
 " ELSE " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " INSERT INTO @TABLA(CODCOMPRA, NUMCOMPRA, INCLUYE, FECHACOMPRA, CODPROVEEDOR, NUMPROVEEDOR, NOMBREPROVEEDOR, " & vbNewLine & _
 " MODALIDAD, CODMONEDA, COTIZACION1, COTIZACION2, CODTIPOGASTO, CODCENTRO, CUENTAHABERCREDITO, CODSUCURSAL, " & vbNewLine & _
 " CODCOMPROBANTE, IMPORTACION, TIVA, TBASEIMPONIBLE, TCOMPRA, FECHAPROCESO, TIMBRADO) " & vbNewLine & _
 " VALUES(@CODIGO, @NUMERO, @CODIGO, @FECHA, @CODPRO, @NUMPRO, @PROVEEDOR, " & vbNewLine & _
 " @MODALIDAD, @MONEDA, @COT1, @COT2, @TIPOGASTO, @CENTRO, @HABERCREDITO, @CODSUC, @COMPROBANTE, " & vbNewLine & _
 " @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA, @FECHAPROCESO, @TIMBRADO) " & vbNewLine & _
 " END " & vbNewLine & _
 " FETCH NEXT FROM CURSORGRUPO INTO @CODIGO, @NUMERO, @FECHA, @CODPRO, @NUMPRO, @PROVEEDOR, " & vbNewLine & _
 " @MODALIDAD, @MONEDA, @COT1, @COT2, @TIPOGASTO, @CENTRO, @HABERCREDITO, @CODSUC, @COMPROBANTE, " & vbNewLine & _
 " @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA, @FECHAPROCESO, @TIMBRADO " & vbNewLine & _
 " END " & vbNewLine & _
 " CLOSE CURSORGRUPO " & vbNewLine & _
 " DEALLOCATE CURSORGRUPO " & vbNewLine & _
 " DECLARE CURSORCOMPRAS CURSOR STATIC FOR " & vbNewLine & _
 " SELECT CODCOMPRA, MAX(NUMCOMPRA) AS NUMCOMPRA, MAX(FECHACOMPRA) AS FECHACOMPROBANTE, " & vbNewLine & _
 " MAX(CODPROVEEDOR), MAX(NOMBREPROVEEDOR), MAX(MODALIDAD), " & vbNewLine & _
 " MAX(CODMONEDA), MAX(COTIZACION1), MAX(COTIZACION2), MAX(CODTIPOGASTO), " & vbNewLine & _
 " MAX(CODCENTRO), MAX(CUENTAHABERCREDITO), MAX(CODSUCURSAL), MAX(CODCOMPROBANTE), " & vbNewLine & _
 " CASE WHEN MAX(IMPORTACION) = 1 THEN 2 ELSE 0 END  AS IMPORTACION, " & vbNewLine & _
 " MAX(TIVA) AS TOTALIVA, MAX(TBASEIMPONIBLE) AS BASEIMPONIBLE, MAX(TCOMPRA) AS TOTALCOMPRA, MAX(FECHAPROCESO) AS FECHAPROCESO,  " & vbNewLine & _
 " 0 AS TIPOASIENTO, MAX(TIMBRADO) AS TIMBRADO " & vbNewLine & _
 " FROM @TABLA C " & vbNewLine & _
 " GROUP BY CODCOMPRA " & vbNewLine & _
 " ORDER BY FECHACOMPROBANTE, NUMCOMPRA " & vbNewLine & _
 " SET @CODCONCOMPRA = (SELECT ISNULL(MAX(CODCONCOMPRA),0) + 1 FROM CONCOMPRAS) " & vbNewLine & _
 " SET @CODIVAIMPORT = (SELECT MAX(CODIVA) FROM IVA WHERE NUMIVA = '10' AND CODEMPRESA = @EMPRESA) " & vbNewLine & _
 " OPEN CURSORCOMPRAS " & vbNewLine & _
 " FETCH NEXT FROM CURSORCOMPRAS INTO @CODCOMPRA, @NUMCOMPRA,  @FECHACOMPROBANTE, " & vbNewLine & _
 " @CODPROVEEDOR, @PROVEEDOR, @MODALIDADPAGO, @CODMONEDA, @COTIZACION1,@COTIZACION2, " & vbNewLine & _
 " @CODTIPOGASTODET, @CODCENTRO, @CUENTAHABERCREDITO, @CODSUCURSAL, @CODCOMPROBANTE, " & vbNewLine & _
 " @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA, @FECHAPROCESO, @TIPOASIENTO, @TIMBRADO " & vbNewLine & _
 " WHILE @@FETCH_STATUS = 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @CONTADOR = @CONTADOR + 1 " & vbNewLine & _
 " SELECT @DECIMALES = DECIMALES FROM MONEDA WHERE  CODMONEDA = @CODMONEDA AND CODEMPRESA = @EMPRESA " & vbNewLine & _
 " IF @DECIMALES = 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @CANDECIMALES = 0 " & vbNewLine & _
 " END " & vbNewLine & _
 " ELSE " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @CANDECIMALES = @CANDECIMALESIMPORTE " & vbNewLine & _
 " END " & vbNewLine & _
 " /*Para sacar la / de los comprobantes divididos*/ " & vbNewLine & _
 " SET @DIVIDO = CHARINDEX('/',@NUMCOMPRA) " & vbNewLine & _
 " IF @IMPORTACION = 0 AND @DIVIDO > 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @NUMCOMPRA = SUBSTRING(@NUMCOMPRA,1,CHARINDEX('/',@NUMCOMPRA)-1) " & vbNewLine & _
 " END " & vbNewLine & _
 " SET @COMENTARIOD = SUBSTRING(('Nº: '+ CAST(@NUMCOMPRA AS VARCHAR(20)) + ' '+ @PROVEEDOR ),1,80) " & vbNewLine & _
 " SET @COMENTARIOH = SUBSTRING(('Nº: '+ CAST(@NUMCOMPRA AS VARCHAR(20)) + ' '+ @PROVEEDOR ),1,80) " & vbNewLine & _
 " SET @IMPORTEEXENTA = 0 " & vbNewLine & _
 " SET @IMPORTEGRAVADA = 0 " & vbNewLine & _
 " SET @TOTALFACTURA = 0 " & vbNewLine & _
 " SET @IMPORTEIVA = 0 " & vbNewLine & _
 " SET @IMPORTEBASEIMPONIBLE = 0 " & vbNewLine & _
 " SET @TOTALFORMACOBRO = 0 " & vbNewLine & _
 " SET @DIFERENCIA = 0 " & vbNewLine & _
 " IF @CODTIPOGASTODET = 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @CODTIPOGASTODET = NULL " & vbNewLine & _
 " END " & vbNewLine & _
 " IF @CODCENTRO = 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @CODCENTRO = NULL " & vbNewLine & _
 " END " & vbNewLine & _
 " INSERT INTO @CONCOMPRAS(CODCONCOMPRA, CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, " & vbNewLine & _
 " CODCENTRO, CODASIENTO, CODMONEDA, CODUSUARIO, CODEMPRESA, CODPROVEEDOR, " & vbNewLine & _
 " CUENTAH, CUENTAD, CUENTAI, COMENTARIOD, COMENTARIOH, NUMCOMPROBANTE, " & vbNewLine & _
 " FECCOMPROBANTE, TIPOIVA, IMPORTEEXENTA,IMPORTERETENCION, IMPORTEGRABADA, IMPORTEIVA, " & vbNewLine & _
 " IMPORTEBASEIMPO,COTIZACION1,COTIZACION2, FECGRA, ACCION, CODTIPOGASTODET, TIPO, NROTIMBRADO, TIPODOCUMENTO) " & vbNewLine & _
 " VALUES(@CODCONCOMPRA,@CODCOMPRA,@NUMCOMPRACON,@CODCOMPROBANTE,@CODSUCURSAL,@CODCENTRO,NULL, " & vbNewLine & _
 " @CODMONEDA,@USUARIO,@EMPRESA,@CODPROVEEDOR,NULL,NULL,NULL,@COMENTARIOD,@COMENTARIOH,@NUMCOMPRA, " & vbNewLine & _
 " @FECHACOMPROBANTE,0,0,0,0,0,0,@COTIZACION1,@COTIZACION2,GETDATE(),@IMPORTACION,@CODTIPOGASTODET, @TIPOASIENTO, @TIMBRADO, 1) " & vbNewLine & _
 " SET @TOTALEXE = 0 " & vbNewLine & _
 " SET @TOTALGRA = 0 " & vbNewLine & _
 " SET @TOTALIVA = 0 " & vbNewLine & _
 " SET @TOTALIMPONIBLE = 0 " & vbNewLine & _
 " SET @TOTALDEBE = 0 " & vbNewLine & _
 " SET @TOTALHABER = 0 " & vbNewLine & _
 " IF @IMPORTACION = 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " IF @CODCOMPROBANTE = @CODCOMPROBANTEEXENTO " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @TOTALIVA = 0 " & vbNewLine & _
 " SET @CONLINEA = 0 " & vbNewLine & _
 " DECLARE CURSORDETALLE CURSOR STATIC FOR " & vbNewLine & _
 " SELECT P.CUENTAMERCADERIA AS CUENTAMERCADERIA, " & vbNewLine & _
 " ISNULL((SELECT SUM((COD.COSTOBRUTO * COD.CANTIDADCOMPRA)) " & vbNewLine & _
 " FROM COMPRASDETALLE COD, PRODUCTOS PR " & vbNewLine & _
 " WHERE COD.CODPRODUCTO = PR.CODPRODUCTO " & vbNewLine & _
 " AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbNewLine & _
 " AND PR.CUENTAMERCADERIA = P.CUENTAMERCADERIA), 0) AS IMPORTEEXENTA, " & vbNewLine & _
 " 0 AS IMPORTEGRAVADA " & vbNewLine & _
 " FROM COMPRASDETALLE CD " & vbNewLine & _
 " INNER JOIN PRODUCTOS P  ON CD.CODPRODUCTO = P.CODPRODUCTO " & vbNewLine & _
 " WHERE CD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbNewLine & _
 " GROUP BY P.CUENTAMERCADERIA " & vbNewLine & _
 " OPEN CURSORDETALLE " & vbNewLine & _
 " FETCH NEXT FROM CURSORDETALLE INTO @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " & vbNewLine & _
 " WHILE @@FETCH_STATUS = 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @CONLINEA = @CONLINEA + 1 " & vbNewLine & _
 "   " & vbNewLine & _
 " IF @IMPORTEEXENTADETALLE + @IMPORTEGRAVADADETALLE > 0  " & vbNewLine & _
 " BEGIN  " & vbNewLine & _
 " INSERT INTO @CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA, IMPORTEEXENTO, " & vbNewLine & _
 " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbNewLine & _
 " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES), " & vbNewLine & _
 " ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES), 0 ,@COMENTARIOD) " & vbNewLine & _
 " END  " & vbNewLine & _
 " ELSE  " & vbNewLine & _
 " BEGIN  " & vbNewLine & _
 " INSERT INTO @CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA, IMPORTEEXENTO, " & vbNewLine & _
 " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbNewLine & _
 " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, ROUND(@IMPORTEEXENTADETALLE*-1, @CANDECIMALES), " & vbNewLine & _
 " ROUND(@IMPORTEGRAVADADETALLE*-1, @CANDECIMALES), 1 ,@COMENTARIOD) " & vbNewLine & _
 " END  " & vbNewLine & _
 "   " & vbNewLine & _
 " SET  @TOTALEXE =  @TOTALEXE +  ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES) " & vbNewLine & _
 " SET  @TOTALGRA =  @TOTALGRA +  ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbNewLine & _
 " SET  @TOTALIMPONIBLE = @TOTALIMPONIBLE + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbNewLine & _
 " SET  @TOTALDEBE = @TOTALDEBE + ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES) + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbNewLine & _
 " /*total haber = totalgravada + iva (no incluye importe exento)*/ " & vbNewLine & _
 " SET  @TOTALHABER = @TOTALHABER + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbNewLine & _
 " FETCH NEXT FROM CURSORDETALLE INTO @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " & vbNewLine & _
 " END " & vbNewLine & _
 " CLOSE CURSORDETALLE " & vbNewLine & _
 " DEALLOCATE CURSORDETALLE " & vbNewLine & _
 " END " & vbNewLine & _
 " ELSE " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " DECLARE CURSORIVA CURSOR STATIC FOR " & vbNewLine & _
 " SELECT MAX(I.CODIVA) AS CODIVA, " & vbNewLine & _
 " SUM((CD.COSTOBRUTO * CD.CANTIDADCOMPRA)) AS IMPORTE, " & vbNewLine & _
 " SUM((((CD.COSTOBRUTO * CD.CANTIDADCOMPRA) / I.COHEFICIENTE) * CD.IVA / 100)) AS IMPUESTO " & vbNewLine & _
 " FROM COMPRASDETALLE CD, PRODUCTOS P, IVA I " & vbNewLine & _
 " WHERE CD.CODPRODUCTO = P.CODPRODUCTO " & vbNewLine & _
 " AND CD.IVA <> 0 AND CD.IVA = I.PORCENTAJEIVA and I.CODEMPRESA =  @EMPRESA " & vbNewLine & _
 " AND CD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbNewLine & _
 " GROUP BY CD.IVA " & vbNewLine & _
 " OPEN CURSORIVA " & vbNewLine & _
 " FETCH NEXT FROM CURSORIVA INTO @CODIVA,@IMPORTESIVA,@IMPUESTO " & vbNewLine & _
 " WHILE @@FETCH_STATUS = 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " INSERT INTO @MAGICIVA(CODIVA, IMPORTE, CODCONCOMPRA, IMPUESTO) " & vbNewLine & _
 " VALUES(@CODIVA,ROUND(@IMPORTESIVA,@CANDECIMALES),@CODCONCOMPRA, ROUND(@IMPUESTO, @CANDECIMALES)) " & vbNewLine & _
 " SET  @TOTALIVA =  @TOTALIVA + ROUND(@IMPUESTO, @CANDECIMALES) " & vbNewLine & _
 " SET  @TOTALDEBE = @TOTALDEBE + ROUND(@IMPUESTO, @CANDECIMALES) " & vbNewLine & _
 " SET  @TOTALHABER = @TOTALHABER + ROUND(@IMPUESTO, @CANDECIMALES) " & vbNewLine & _
 " FETCH NEXT FROM CURSORIVA INTO @CODIVA, @IMPORTESIVA, @IMPUESTO " & vbNewLine & _
 " END " & vbNewLine & _
 " CLOSE CURSORIVA " & vbNewLine & _
 " DEALLOCATE CURSORIVA " & vbNewLine & _
 " SET @CONLINEA = 0 " & vbNewLine & _
 " DECLARE CURSORDETALLE CURSOR STATIC FOR " & vbNewLine & _
 " SELECT P.CUENTAMERCADERIA AS CUENTAMERCADERIA, " & vbNewLine & _
 " ISNULL((SELECT SUM((COD.COSTOBRUTO * COD.CANTIDADCOMPRA)) " & vbNewLine & _
 " FROM COMPRASDETALLE COD, PRODUCTOS PR " & vbNewLine & _
 " WHERE COD.CODPRODUCTO = PR.CODPRODUCTO " & vbNewLine & _
 " AND COD.IVA = 0 AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbNewLine & _
 " AND PR.CUENTAMERCADERIA = P.CUENTAMERCADERIA), 0) AS IMPORTEEXENTA, " & vbNewLine & _
 " ISNULL((SELECT SUM(((COD.COSTOBRUTO * COD.CANTIDADCOMPRA) / I.COHEFICIENTE)) " & vbNewLine & _
 " FROM COMPRASDETALLE COD, PRODUCTOS PR, IVA I " & vbNewLine & _
 " WHERE COD.CODPRODUCTO = PR.CODPRODUCTO " & vbNewLine & _
 " AND COD.IVA <> 0 AND COD.IVA = I.PORCENTAJEIVA AND I.CODEMPRESA = @EMPRESA " & vbNewLine & _
 " AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbNewLine & _
 " AND PR.CUENTAMERCADERIA = P.CUENTAMERCADERIA), 0) AS IMPORTEGRAVADA " & vbNewLine & _
 " FROM COMPRASDETALLE CD " & vbNewLine & _
 " INNER JOIN PRODUCTOS P  ON CD.CODPRODUCTO = P.CODPRODUCTO " & vbNewLine & _
 " WHERE CD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbNewLine & _
 " GROUP BY P.CUENTAMERCADERIA " & vbNewLine & _
 " OPEN CURSORDETALLE " & vbNewLine & _
 " FETCH NEXT FROM CURSORDETALLE INTO @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " & vbNewLine & _
 " WHILE @@FETCH_STATUS = 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @CONLINEA = @CONLINEA + 1 " & vbNewLine & _
 "   " & vbNewLine & _
 " IF @IMPORTEEXENTADETALLE + @IMPORTEGRAVADADETALLE > 0  " & vbNewLine & _
 " BEGIN  " & vbNewLine & _
 " INSERT INTO @CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA, IMPORTEEXENTO, " & vbNewLine & _
 " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbNewLine & _
 " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES), " & vbNewLine & _
 " ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES), 0 ,@COMENTARIOD) " & vbNewLine & _
 " END  " & vbNewLine & _
 " ELSE  " & vbNewLine & _
 " BEGIN  " & vbNewLine & _
 " INSERT INTO @CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA, IMPORTEEXENTO, " & vbNewLine & _
 " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbNewLine & _
 " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, ROUND(@IMPORTEEXENTADETALLE*-1, @CANDECIMALES), " & vbNewLine & _
 " ROUND(@IMPORTEGRAVADADETALLE*-1, @CANDECIMALES), 1 ,@COMENTARIOD) " & vbNewLine & _
 " END  " & vbNewLine & _
 "   " & vbNewLine & _
 " SET  @TOTALEXE =  @TOTALEXE +  ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES) " & vbNewLine & _
 " SET  @TOTALGRA =  @TOTALGRA +  ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbNewLine & _
 " SET  @TOTALIMPONIBLE = @TOTALIMPONIBLE + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbNewLine & _
 " SET  @TOTALDEBE = @TOTALDEBE + ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES) + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbNewLine & _
 " /*total haber = totalgravada + iva (no incluye importe exento)*/ " & vbNewLine & _
 " SET  @TOTALHABER = @TOTALHABER + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbNewLine & _
 " FETCH NEXT FROM CURSORDETALLE INTO @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " & vbNewLine & _
 " END " & vbNewLine & _
 " CLOSE CURSORDETALLE " & vbNewLine & _
 " DEALLOCATE CURSORDETALLE " & vbNewLine & _
 " END " & vbNewLine & _
 " END " & vbNewLine & _
 " ELSE /*Si es una compra de importación*/ " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " IF @TIVA > 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " /*IVA*/ " & vbNewLine & _
 " INSERT INTO @MAGICIVA(CODIVA, IMPORTE, CODCONCOMPRA, IMPUESTO) " & vbNewLine & _
 " VALUES(@CODIVAIMPORT,0,@CODCONCOMPRA, ROUND(@TIVA, @CANDECIMALES)) " & vbNewLine & _
 " SET  @TOTALIVA =  @TOTALIVA + ROUND(@TIVA, @CANDECIMALES) " & vbNewLine & _
 " SET  @TOTALDEBE = @TOTALDEBE + ROUND(@TIVA, @CANDECIMALES) " & vbNewLine & _
 " END " & vbNewLine & _
 " SET @TOTALIMPONIBLE = @TBASEIMPONIBLE " & vbNewLine & _
 " SET @TOTALHABER =  @TCOMPRA " & vbNewLine & _
 " SET @CONLINEA = 0 " & vbNewLine & _
 " DECLARE CURSORDETALLE CURSOR STATIC FOR " & vbNewLine & _
 " SELECT 1 AS ORDEN, P.CUENTAMERCADERIA AS CUENTAMERCADERIA, " & vbNewLine & _
 " ISNULL((SELECT SUM(((COD.COSTOBRUTO + ROUND(COD.FACTORPROMEDIO,5,1)) * COD.CANTIDADCOMPRA)) " & vbNewLine & _
 " FROM COMPRASDETALLE COD, PRODUCTOS PR " & vbNewLine & _
 " WHERE COD.CODPRODUCTO = PR.CODPRODUCTO " & vbNewLine & _
 " AND COD.IVA = 0 AND COD.FACTORPROMEDIO > 0 " & vbNewLine & _
 " AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbNewLine & _
 " AND PR.CUENTAMERCADERIA = P.CUENTAMERCADERIA), 0) AS IMPORTEEXENTA, " & vbNewLine & _
 " ISNULL((SELECT SUM(((COD.COSTOBRUTO + ROUND(COD.FACTORPROMEDIO,5,1)) * COD.CANTIDADCOMPRA)) " & vbNewLine & _
 " FROM COMPRASDETALLE COD, PRODUCTOS PR " & vbNewLine & _
 " WHERE COD.CODPRODUCTO = PR.CODPRODUCTO " & vbNewLine & _
 " AND COD.IVA <> 0  AND COD.FACTORPROMEDIO > 0 " & vbNewLine & _
 " AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbNewLine & _
 " AND PR.CUENTAMERCADERIA = P.CUENTAMERCADERIA), 0) AS IMPORTEGRAVADA " & vbNewLine & _
 " FROM COMPRASDETALLE CD " & vbNewLine & _
 " INNER JOIN PRODUCTOS P  ON CD.CODPRODUCTO = P.CODPRODUCTO " & vbNewLine & _
 " WHERE CD.FACTORPROMEDIO > 0 " & vbNewLine & _
 " AND CD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbNewLine & _
 " GROUP BY P.CUENTAMERCADERIA " & vbNewLine & _
 " UNION ALL /*Comprobante del IVA*/ " & vbNewLine & _
 " SELECT 2 AS ORDEN, P.CUENTAMERCADERIA AS CUENTAMERCADERIA, " & vbNewLine & _
 " ISNULL((SELECT SUM((COD.COSTOBRUTO * COD.CANTIDADCOMPRA)) " & vbNewLine & _
 " FROM COMPRAS C, COMPRASDETALLE COD, PRODUCTOS PR " & vbNewLine & _
 " WHERE C.CODCOMPRA = COD.CODCOMPRA " & vbNewLine & _
 " AND COD.CODPRODUCTO = PR.CODPRODUCTO " & vbNewLine & _
 " AND COD.IVA = 0 AND COD.FACTORPROMEDIO = 0  AND C.BASEIMPONIBLE = 0 " & vbNewLine & _
 " AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbNewLine & _
 " AND PR.CUENTAMERCADERIA = P.CUENTAMERCADERIA), 0) AS IMPORTEEXENTA, " & vbNewLine & _
 " ISNULL((SELECT SUM((COD.COSTOBRUTO * COD.CANTIDADCOMPRA)) " & vbNewLine & _
 " FROM COMPRAS C, COMPRASDETALLE COD, PRODUCTOS PR " & vbNewLine & _
 " WHERE C.CODCOMPRA = COD.CODCOMPRA " & vbNewLine & _
 " AND COD.CODPRODUCTO = PR.CODPRODUCTO " & vbNewLine & _
 " AND COD.IVA <> 0 AND COD.FACTORPROMEDIO = 0  AND C.BASEIMPONIBLE = 0 " & vbNewLine & _
 " AND COD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbNewLine & _
 " AND PR.CUENTAMERCADERIA = P.CUENTAMERCADERIA), 0) AS IMPORTEGRAVADA " & vbNewLine & _
 " FROM COMPRAS C " & vbNewLine & _
 " INNER JOIN COMPRASDETALLE CD ON C.CODCOMPRA = CD.CODCOMPRA " & vbNewLine & _
 " INNER JOIN PRODUCTOS P  ON CD.CODPRODUCTO = P.CODPRODUCTO " & vbNewLine & _
 " WHERE CD.FACTORPROMEDIO = 0 AND C.BASEIMPONIBLE = 0 " & vbNewLine & _
 " AND CD.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbNewLine & _
 " GROUP BY P.CUENTAMERCADERIA " & vbNewLine & _
 " ORDER BY ORDEN " & vbNewLine & _
 " OPEN CURSORDETALLE " & vbNewLine & _
 " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " & vbNewLine & _
 " WHILE @@FETCH_STATUS = 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @CONLINEA = @CONLINEA + 1 " & vbNewLine & _
 "   " & vbNewLine & _
 " IF @IMPORTEEXENTADETALLE + @IMPORTEGRAVADADETALLE > 0  " & vbNewLine & _
 " BEGIN  " & vbNewLine & _
 " INSERT INTO @CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA, IMPORTEEXENTO, " & vbNewLine & _
 " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbNewLine & _
 " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES), " & vbNewLine & _
 " ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES), 0 ,@COMENTARIOD) " & vbNewLine & _
 " END  " & vbNewLine & _
 " ELSE  " & vbNewLine & _
 " BEGIN  " & vbNewLine & _
 " INSERT INTO @CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA, IMPORTEEXENTO, " & vbNewLine & _
 " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbNewLine & _
 " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, ROUND(@IMPORTEEXENTADETALLE*-1, @CANDECIMALES), " & vbNewLine & _
 " ROUND(@IMPORTEGRAVADADETALLE*-1, @CANDECIMALES), 1 ,@COMENTARIOD) " & vbNewLine & _
 " END  " & vbNewLine & _
 "   " & vbNewLine & _
 " SET  @TOTALEXE =  @TOTALEXE +  ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES) " & vbNewLine & _
 " SET  @TOTALGRA =  @TOTALGRA +  ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbNewLine & _
 " SET  @TOTALDEBE = @TOTALDEBE + ROUND(@IMPORTEEXENTADETALLE, @CANDECIMALES) + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbNewLine & _
 " FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " & vbNewLine & _
 " END " & vbNewLine & _
 " CLOSE CURSORDETALLE " & vbNewLine & _
 " DEALLOCATE CURSORDETALLE " & vbNewLine & _
 " IF @TBASEIMPONIBLE > 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " /*(Haber)conventas detalle por la diferencia entre el costo total importado y el total de la factura de origen */ " & vbNewLine & _
 " SET @CUENTACOMPRADETALLE = (SELECT CUENTAIMPORTACION FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA) " & vbNewLine & _
 " SET @IMPORTEGRAVADADETALLE =   @TOTALGRA - @TCOMPRA " & vbNewLine & _
 " SET @TOTALEXE = 0 " & vbNewLine & _
 " SET @CONLINEA = @CONLINEA + 1 " & vbNewLine & _
 " INSERT INTO @CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA, IMPORTEEXENTO, " & vbNewLine & _
 " IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbNewLine & _
 " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, 0, " & vbNewLine & _
 " ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES), 1 ,@COMENTARIOD) " & vbNewLine & _
 " END " & vbNewLine & _
 " END " & vbNewLine & _
 " IF @MODALIDADPAGO = 1 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @CONLINEA = @CONLINEA + 1 " & vbNewLine & _
 " INSERT INTO @CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO,IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbNewLine & _
 " VALUES (@CODCONCOMPRA,@CONLINEA, @CUENTAHABERCREDITO, @TOTALEXE, @TOTALHABER, 1 ,@COMENTARIOH) " & vbNewLine & _
 " END " & vbNewLine & _
 " ELSE " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " IF @FECHACOMPROBANTE = @FECHAPROCESO OR @FECHACOMPROBANTE <> @FECHAPROCESO " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @IMPORTEEXENTADETALLE = @TOTALEXE " & vbNewLine & _
 " /* FORMA DE PAGO DE LA COMPRA */ " & vbNewLine & _
 " DECLARE CURSORDETALLECONTADO CURSOR STATIC FOR " & vbNewLine & _
 " SELECT TP.CODPLANCUENTA AS CODPLANCUENTA, SUM(CFP.IMPORTE * CFP.COTIZACION1/@COTIZACION1) AS IMPORTE " & vbNewLine & _
 " FROM COMPRASFORMAPAGO CFP " & vbNewLine & _
 " INNER JOIN TIPOPAGO TP ON CFP.CODTIPOPAGO = TP.CODTIPOPAGO " & vbNewLine & _
 " INNER JOIN COMPRAS C ON CFP.CODCOMPRA = C.CODCOMPRA " & vbNewLine & _
 " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE " & vbNewLine & _
 " WHERE CFP.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbNewLine & _
 " AND (TC.NUMTIPOCOMPRO = 'EX' OR TC.NUMTIPOCOMPRO = 'REVER' or TP.NUMTIPOPAGO <> 'EFE') " & vbNewLine & _
 " GROUP BY TP.CODPLANCUENTA " & vbNewLine & _
 " UNION ALL " & vbNewLine & _
 " SELECT TP.CODPLANCUENTA2 AS CODPLANCUENTA, SUM(CFP.IMPORTE * CFP.COTIZACION1/@COTIZACION1) AS IMPORTE " & vbNewLine & _
 " FROM COMPRASFORMAPAGO CFP " & vbNewLine & _
 " INNER JOIN TIPOPAGO TP ON CFP.CODTIPOPAGO = TP.CODTIPOPAGO " & vbNewLine & _
 " INNER JOIN COMPRAS C ON CFP.CODCOMPRA = C.CODCOMPRA " & vbNewLine & _
 " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE " & vbNewLine & _
 " WHERE CFP.CODCOMPRA IN(SELECT INCLUYE FROM @TABLA WHERE CODCOMPRA = @CODCOMPRA) " & vbNewLine & _
 " AND TC.NUMTIPOCOMPRO <> 'EX'  AND TC.NUMTIPOCOMPRO <> 'REVER' and TP.NUMTIPOPAGO = 'EFE' " & vbNewLine & _
 " GROUP BY TP.CODPLANCUENTA2 " & vbNewLine & _
 " OPEN CURSORDETALLECONTADO " & vbNewLine & _
 " FETCH NEXT FROM CURSORDETALLECONTADO INTO @CUENTACOMPRADETALLE, @IMPORTEGRAVADADETALLE " & vbNewLine & _
 " WHILE @@FETCH_STATUS = 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @CONLINEA = @CONLINEA + 1 " & vbNewLine & _
 " SET @TOTALFORMACOBRO = @TOTALFORMACOBRO + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbNewLine & _
 " IF ROUND(@IMPORTEGRAVADADETALLE,@CANDECIMALES) < = @IMPORTEEXENTADETALLE " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " INSERT INTO @CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbNewLine & _
 " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, ROUND(@IMPORTEGRAVADADETALLE,@CANDECIMALES), 0, 1 ,@COMENTARIOD) " & vbNewLine & _
 " SET @IMPORTEEXENTADETALLE =  @IMPORTEEXENTADETALLE - ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbNewLine & _
 " END " & vbNewLine & _
 " ELSE " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " IF @IMPORTEEXENTADETALLE < ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @IMPORTEGRAVADADETALLE =  ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) - @IMPORTEEXENTADETALLE " & vbNewLine & _
 " INSERT INTO @CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbNewLine & _
 " VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, @IMPORTEEXENTADETALLE, @IMPORTEGRAVADADETALLE, 1 ,@COMENTARIOD) " & vbNewLine & _
 " END " & vbNewLine & _
 " END " & vbNewLine & _
 " FETCH NEXT FROM CURSORDETALLECONTADO INTO @CUENTACOMPRADETALLE, @IMPORTEGRAVADADETALLE " & vbNewLine & _
 " END " & vbNewLine & _
 " CLOSE CURSORDETALLECONTADO " & vbNewLine & _
 " DEALLOCATE CURSORDETALLECONTADO " & vbNewLine & _
 " SET @DIFERENCIA = @TOTALDEBE - @TOTALFORMACOBRO " & vbNewLine & _
 " /*Update en ConComprasDetalle*/ " & vbNewLine & _
 " IF @IMPORTEEXENTADETALLE > 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " UPDATE @CONCOMPRASDETALLE SET IMPORTEEXENTO = IMPORTEEXENTO + @DIFERENCIA " & vbNewLine & _
 " WHERE CODCONCOMPRA = @CODCONCOMPRA AND CONLINEA = @CONLINEA " & vbNewLine & _
 " END " & vbNewLine & _
 " ELSE " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " UPDATE @CONCOMPRASDETALLE SET IMPORTENETOGRAVADO = IMPORTENETOGRAVADO + @DIFERENCIA " & vbNewLine & _
 " WHERE CODCONCOMPRA = @CODCONCOMPRA AND CONLINEA = @CONLINEA " & vbNewLine & _
 " END " & vbNewLine & _
 " END " & vbNewLine & _
 " ELSE " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " /*Si la compra es contado y FECHA PROCESO <> FECHA DE COMPRA  */ " & vbNewLine & _
 " SET @CONLINEA = @CONLINEA + 1 " & vbNewLine & _
 " SET @CUENTAARENDIR = (SELECT CUENTAARENDIRCOMPRA FROM CONFIGURACION WHERE CODEMPRESA = @EMPRESA) " & vbNewLine & _
 " INSERT INTO @CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO,IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & vbNewLine & _
 " VALUES (@CODCONCOMPRA,@CONLINEA, @CUENTAARENDIR, @TOTALEXE, @TOTALHABER, 1 ,@COMENTARIOH) " & vbNewLine & _
 " END " & vbNewLine & _
 " END " & vbNewLine & _
 " IF @TBASEIMPONIBLE > 0 " & vbNewLine & _
 " BEGIN " & vbNewLine & _
 " SET @TOTALHABER =  @TCOMPRA + (@TOTALGRA - @TCOMPRA) " & vbNewLine & _
 " END " & vbNewLine & _
 " /*Update en ConCompras*/ " & vbNewLine & _
 " UPDATE @CONCOMPRAS SET IMPORTEEXENTA = @TOTALEXE, IMPORTEGRABADA = @TOTALHABER, " & vbNewLine & _
 " IMPORTEIVA = @TOTALIVA, IMPORTEBASEIMPO = @TOTALIMPONIBLE " & vbNewLine & _
 " WHERE CODCONCOMPRA = @CODCONCOMPRA " & vbNewLine & _
 " SET @CODCONCOMPRA = @CODCONCOMPRA + 1 " & vbNewLine & _
 " SET @NUMCOMPRACON = @NUMCOMPRACON + 1 " & vbNewLine & _
 " FETCH NEXT FROM CURSORCOMPRAS INTO @CODCOMPRA, @NUMCOMPRA,  @FECHACOMPROBANTE, " & vbNewLine & _
 " @CODPROVEEDOR, @PROVEEDOR, @MODALIDADPAGO, @CODMONEDA, @COTIZACION1,@COTIZACION2, " & vbNewLine & _
 " @CODTIPOGASTODET, @CODCENTRO, @CUENTAHABERCREDITO, @CODSUCURSAL, @CODCOMPROBANTE, " & vbNewLine & _
 " @IMPORTACION, @TIVA, @TBASEIMPONIBLE, @TCOMPRA, @FECHAPROCESO, @TIPOASIENTO, @TIMBRADO " & vbNewLine & _
 " END " & vbNewLine & _
 " CLOSE CURSORCOMPRAS " & vbNewLine & _
 " DEALLOCATE CURSORCOMPRAS " & vbNewLine & _
 ""

        ' The batch closes each entry before this call: with MODALIDADPAGO 1 a single credit line
        ' goes to the supplier's account in CUENTAHABERCREDITO for the exempt total and
        ' @TOTALHABER. Otherwise each payment account is credited, converted by the payment's
        ' COTIZACION1 over the purchase's, and payments use up the exempt total first: payments of
        ' 200 and 500 against exempt 300 give an exempt line of 200, then a line of exempt 100
        ' plus 400 taxed. DIFERENCIA, total debit minus payments, is added to the last line.
        infSubDiarioCompra()
    End Sub

    ''' <summary>
    ''' Asks whether to show the entry and, on Yes, opens a maximised VerInformes window with the
    ''' infSubDiarioCompra report. Its data comes from InfSubDiarioCompraMIMC, given the schema path
    ''' in Direccion, company and branch, the purchase date from TextBox7 in four positions, the
    ''' supplier key from TextBox1.Tag and, last, the batch in sql. DisplayGroupTree is inverted
    ''' from whatever the viewer starts with, and CLng raises if TextBox1.Tag is not numeric.
    ''' </summary>
    Sub infSubDiarioCompra()
        Dim rta2 As MsgBoxResult
        rta2 = MsgBox("¿Desea visualizar el Asiento Contable?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Asiento Contable")
        If rta2 = MsgBoxResult.Yes Then
            Dim frmInf1 As VerInformes
            frmInf1 = New VerInformes
            Dim reporte As Reportes.infSubDiarioCompra = New Reportes.infSubDiarioCompra
            Dim ds As SentInformes.Informes = New SentInformes.Informes
            frmInf1.MyCrystalReportViewer1.DisplayGroupTree = Not frmInf1.MyCrystalReportViewer1.DisplayGroupTree
            reporte.SetDataSource(ds.InfSubDiarioCompraMIMC(Direccion, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, 2, 0, 0, TextBox7.Text, TextBox7.Text, TextBox7.Text, TextBox7.Text, CLng(TextBox1.Tag), 0, 0, 1, False, 0, 0, 0, 0, TAMANO4, 0, 1, 0, 0, CType(CANDECIMALESIMPORTE, Integer), sql))
            frmInf1.MyCrystalReportViewer1.ReportSource = reporte
            frmInf1.WindowState = FormWindowState.Maximized
            frmInf1.Show()
        End If

    End Sub

    ''' <summary>
    ''' Filters keys for the order number: InStr returns 0 for a character not in StringCadena, and
    ''' 0 compares equal to False, so that key is swallowed. Only accepted keys reach the Else,
    ''' where Enter (character code 13, equal to Keys.Enter) moves focus to TextBox5; this needs
    ''' StringCadena to contain the carriage return.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim id As Short
        id = Asc(e.KeyChar())
        If InStr(StringCadena, Chr(id)) = False Then e.Handled = True Else If id = System.Windows.Forms.Keys.Enter Then Me.TextBox5.Focus()
    End Sub

    ''' <summary>
    ''' Runs the payment-order printout only when a purchase key is loaded; the key itself is not
    ''' passed to ImprimirOrdenPago here.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If TextBox5.Tag <> 0 Then
            ImprimirOrdenPago()
        Else
            Mensaje("Debe cargar un comprobante de compras para realizar esta acción!", Nothing)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Builds, without running, the batch for purchases whose entry comes from COMPRASTIPOGASTO
    ''' rows instead of product lines, stores it in sql and hands off to infSubDiarioCompra. It
    ''' fills the same three table variables as GenerarAsientos_Stock but has no grouping of split
    ''' vouchers, so each selected purchase yields exactly one header.
    ''' </summary>
    Private Sub GenerarAsientos_Proveedor()
        Dim IdEmpresa, IdUsuario As String
        ' Same single-purchase filter as in GenerarAsientos_Stock, appended to the WHERE of
        ' CURSORCOMPRA.
        Dim WheComAgrupadas As String = "AND C.CODCOMPRA = " & TextBox5.Tag
        Dim NumeroInicialComprobante As String
        ' Spliced into @TIPOIVA, so every header in this batch gets TIPOIVA 0.
        Dim TipoIva As Integer = 0
        IdEmpresa = EmpCodigo
        IdUsuario = UsuCodigo
        ' Seeds @NUMCOMPRACON; with one selected purchase the header's NUMCOMPRA is 1.
        NumeroInicialComprobante = CType(1, String)

        ' In the batch, CURSORCOMPRA takes purchases of the company with ESTADO set, at least one
        ' COMPRASTIPOGASTO row and a voucher type account; a cash purchase with a positive total
        ' also needs payment rows whose payment types all have an account, while credit and
        ' zero-total cash purchases pass. Header amounts are copied from COMPRAS, and tax rows are
        ' copied from the stored MAGICIVA rows of the purchase, each tax added to @TOTALIVA.
        sql = ""
        ' Lines come from COMPRASTIPOGASTO: rows with TIPOMOVIMIENTO 0 are read as ORDEN 0 and
        ' rows with 2 as ORDEN 1, and ORDEN is stored as the line's TIPOMOVIMIENTO, so type 2 rows
        ' become type 1 lines. Only ORDEN 0 rows add to @TOTALEXE and @TOTALGRA, and amounts are
        ' taken as stored, without the ROUND applied in GenerarAsientos_Stock.
        sql = " DECLARE @CODCOMPRA NUMERIC(18),@NUMCOMPRA VARCHAR(25),@CODMONEDA NUMERIC(18) " & _
" DECLARE @CODSUCURSAL NUMERIC(5),@CODUSUARIO NUMERIC(5),@CODEMPRESA NUMERIC(5) " & _
" DECLARE @CODPROVEEDOR NUMERIC(18),@CODCOMPROBANTE NUMERIC(18),@FECHACOMPROBANTE DATETIME " & _
" DECLARE @CUENTAHABERCREDITO NUMERIC(18), @CUENTAHABERCONTADO NUMERIC(18) " & _
" DECLARE @CODTIPOGASTODET NUMERIC(18),@CODCENTRO NUMERIC(18) " & _
" DECLARE @CUENTACOMPRA NUMERIC(18),@IMPORTEEXENTA NUMERIC(18,5) " & _
" DECLARE @IMPORTEGRAVADA NUMERIC(18,5),@IMPORTEIVA NUMERIC(18,5) " & _
" DECLARE @IMPORTEBASEIMPONIBLE NUMERIC(18,5), @IMPORTERETENCION  NUMERIC(18,5) " & _
" DECLARE @ANULADO INTEGER,@COTIZACION1 NUMERIC(18,5) " & _
" DECLARE @COTIZACION2 NUMERIC(18,5), @TIPOIVA INTEGER " & _
" DECLARE @MODALIDADPAGO INTEGER " & _
" DECLARE @PORCENTAJEIVA NUMERIC(18,5) " & _
" DECLARE @CUENTAIVA NUMERIC(18), @CENTROCOSTO NUMERIC(18) " & _
" DECLARE @EMPRESA NUMERIC(18),@USUARIO NUMERIC(18) " & _
" DECLARE @CONTADOR NUMERIC(18) " & _
" DECLARE @CANDECIMALES INTEGER, @CANDECIMALESIMPORTE INTEGER, @DECIMALES INTEGER " & _
" DECLARE @TOTALFACTURA NUMERIC(18,5) " & _
" DECLARE @CODCONCOMPRA NUMERIC(18) " & _
" DECLARE @NUMCOMPRACON NUMERIC(18) " & _
" DECLARE @COMENTARIOD VARCHAR(100),@COMENTARIOH VARCHAR(100) " & _
" DECLARE @IMPORTESIVA NUMERIC(18,5), @TOTALDEBE NUMERIC(18,5) " & _
" DECLARE @IMPUESTO NUMERIC(18,5),@CUENTADEBE NUMERIC(18),@CUENTAHABER NUMERIC(18) " & _
" DECLARE @CODIVA NUMERIC(18), @CONLINEA INTEGER, @TOTALFORMACOBRO NUMERIC(18,5), @DIFERENCIA NUMERIC(18,5) " & _
" DECLARE @CUENTACOMPRADETALLE NUMERIC(18),@IMPORTEEXENTADETALLE NUMERIC(18,5), @IMPORTEGRAVADADETALLE NUMERIC(18,5) " & _
" DECLARE @PROVEEDOR VARCHAR(80), @TOTALIVA NUMERIC(18,5), @TOTALEXE NUMERIC(18,5), @TOTALGRA NUMERIC(18,5), @TOTALIMPONIBLE NUMERIC(18,5), @NROTIMBRADO VARCHAR(25) " & _
" DECLARE @ORDEN INT, @FECHAPROCESO DATETIME, @CODPLANCUENTAPROVEEDOR NUMERIC(25), @TIPOASIENTO INT " & _
" DECLARE @CONCOMPRAS TABLE (CODCONCOMPRA numeric(18, 0), CODCOMPROBANTE numeric(9, 0), CODSUCURSAL numeric(9, 0), CODIVA numeric(9, 0), CODCENTRO numeric(9, 0)," & vbTab & "CODASIENTO numeric(25, 0), CODMONEDA numeric(9, 0), CODUSUARIO numeric(9, 0), CODEMPRESA numeric(9, 0)," & vbTab & "CODPROVEEDOR numeric(18, 0), NUMCOMPRA char(20), CUENTAH numeric(25, 0)," & vbTab & "CUENTAD numeric(25, 0)," & vbTab & "CUENTAI numeric(25, 0)," & vbTab & "COMENTARIOD char(80), COMENTARIOH char(80)," & vbTab & "NUMCOMPROBANTE char(20), FECCOMPROBANTE datetime, TIPOIVA tinyint, IMPORTEEXENTA numeric(18, 5), PORCENTAJEIVA numeric(18, 5), COHEFICIENTE numeric(18, 5), IMPORTERETENCION numeric(18, 5), IMPORTEGRABADA numeric(18, 5), IMPORTEIVA numeric(18, 5), IMPORTEBASEIMPO numeric(18, 5), COTIZACION1 numeric(18, 5), COTIZACION2 numeric(18, 5), FECGRA datetime, ACCION tinyint, CODTIPOGASTO numeric(18, 0), CODTIPOGASTODET numeric(18, 0), LIBRO tinyint, CODCOMPRA numeric(18, 0), IMPORTERETENCIONRENTA numeric(18, 5), NROTIMBRADO varchar(25), TIPODOCUMENTO int, MODALIDADPAGO int, IMPORTEEXPORTACIONTIPO numeric(18, 5), IMPORTEGRAVADATIPO numeric(18, 5), IMPORTEAJUSTETIPO numeric(18, 5), IMPORTECREDITOTIPO numeric(18, 5), TIPOOPERACION int, TIPO tinyint) " & vbNewLine & _
" DECLARE @CONCOMPRASDETALLE TABLE(CODCONCOMPRA numeric(18, 0), CONLINEA numeric(18, 0), CODPLANCUENTA numeric(25, 0), IMPORTEEXENTO numeric(18, 5), IMPORTENETOGRAVADO numeric(18, 5), TIPOMOVIMIENTO tinyint, COMENTARIO varchar(80)) " & vbNewLine & _
" DECLARE @MAGICIVA TABLE(codmagiciva numeric(30, 0) IDENTITY(1,1), codiva numeric(9, 0), importe numeric(18, 5), codconcompra numeric(18, 0), codconventas numeric(25, 0), IMPUESTO numeric(18, 5), CODCOMPRA numeric(18, 0), CODVENTA numeric(18, 0), CODNCREDITO numeric(18, 0))" & vbNewLine & _
" SET @EMPRESA =  " & IdEmpresa & "  SET @USUARIO =  " & IdUsuario & "  SET @CONTADOR = 0  SET @NUMCOMPRACON =  " & NumeroInicialComprobante & "  SET @CANDECIMALESIMPORTE = " & CANDECIMALESIMPORTE & "  SET @CONLINEA = 0  SET @TIPOIVA =  " & TipoIva & "  DECLARE CURSORCOMPRA CURSOR STATIC FOR  SELECT C.CODCOMPRA AS CODCOMPRA, " & _
" C.CODCOMPROBANTE AS CODCOMPROBANTE,  C.CODSUCURSAL AS CODSUCURSAL, C.CODMONEDA AS CODMONEDA,  C.CODPROVEEDOR AS CODPROVEEDOR, RTRIM(C.NUMCOMPRA) AS NUMCOMPROBANTE, " & _
" C.FECHACOMPRA AS FECCOMPROBANTE, C.MODALIDADPAGO AS MODALIDADPAGO, " & _
" C.TOTALEXENTA AS IMPORTEEXENTA, C.TOTALGRAVADA AS IMPORTEGRAVADA, " & _
" C.TOTALIVA AS IMPORTEIVA, C.TOTALGRAVADA AS IMPORTEBASEIMPONIBLE, " & _
" C.COTIZACION1 AS COTIZACION1, C.COTIZACION2 AS COTIZACION2, " & _
" C.CODCENTRO AS CODCENTRO, RTRIM(PR.APELLIDO)+ ' ' + RTRIM(PR.NOMBRE) AS PROVEEDOR, " & _
" C.FECHAPROCESO AS FECHAPROCESO, PR.CODPLANCUENTA AS CODPLANCUENTAPROVEEDOR, " & _
" 0 AS TIPOASIENTO, C.NROTIMBRADO  FROM COMPRAS C   INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " & _
" INNER JOIN PROVEEDOR PR ON C.CODPROVEEDOR = PR.CODPROVEEDOR " & _
" INNER JOIN TIPOCOMPROBANTE T ON C.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
" WHERE C.ESTADO IS NOT NULL  AND C.CODEMPRESA =  @EMPRESA " & _
" /*AND PR.CODPLANCUENTA IS NOT NULL  AND (SELECT COUNT(CC.CODCOMPRA) FROM CONCOMPRAS CC WHERE CC.CODCOMPRA = C.CODCOMPRA*/ " & _
" /* OR (CC.CODCOMPROBANTE = C.CODCOMPROBANTE AND CC.NUMCOMPROBANTE = C.NUMCOMPRA " & _
" AND CC.CODPROVEEDOR = C.CODPROVEEDOR) ) = 0*/ " & _
" AND C.CODCOMPRA IS NOT NULL " & _
" AND (SELECT COUNT(TG.CODCOMPRA) FROM COMPRASTIPOGASTO TG WHERE TG.CODCOMPRA = C.CODCOMPRA) > 0 " & _
" " & WheComAgrupadas & " " & _
" AND ((C.MODALIDADPAGO = 0 AND C.TOTALCOMPRA > 0 AND (SELECT COUNT(FP.CODCOMPRA) FROM COMPRASFORMAPAGO FP WHERE FP.CODCOMPRA = C.CODCOMPRA) > 0 " & _
" AND (SELECT COUNT(CODTIPOPAGO) FROM TIPOPAGO " & _
" WHERE CODTIPOPAGO IN(SELECT DISTINCT CODTIPOPAGO FROM COMPRASFORMAPAGO FP WHERE FP.CODCOMPRA = C.CODCOMPRA) " & _
" AND CODPLANCUENTA IS NULL) = 0) OR " & _
" C.MODALIDADPAGO = 1 OR (C.MODALIDADPAGO = 0 AND C.TOTALCOMPRA = 0 )) " & _
" AND T.CODPLANCUENTA IS NOT NULL " & _
" ORDER BY FECCOMPROBANTE, CODPROVEEDOR, CODCOMPROBANTE, NUMCOMPROBANTE " & _
" SET @CODCONCOMPRA = (SELECT ISNULL(MAX(CODCONCOMPRA),0) + 1 FROM CONCOMPRAS) " & _
" OPEN CURSORCOMPRA " & _
" FETCH NEXT FROM CURSORCOMPRA INTO @CODCOMPRA,@CODCOMPROBANTE,@CODSUCURSAL,@CODMONEDA, " & _
" @CODPROVEEDOR,@NUMCOMPRA, @FECHACOMPROBANTE,@MODALIDADPAGO,@IMPORTEEXENTA,@IMPORTEGRAVADA, " & _
" @IMPORTEIVA,@IMPORTEBASEIMPONIBLE,@COTIZACION1,@COTIZACION2, @CODCENTRO, @PROVEEDOR, @FECHAPROCESO, @CODPLANCUENTAPROVEEDOR, @TIPOASIENTO, @NROTIMBRADO " & _
" WHILE @@FETCH_STATUS = 0 " & _
" BEGIN " & _
" SET @CONTADOR = @CONTADOR + 1 " & _
" SELECT @DECIMALES = DECIMALES FROM MONEDA WHERE  CODMONEDA = @CODMONEDA AND CODEMPRESA = @EMPRESA " & _
" IF @DECIMALES = 0 " & _
" BEGIN " & _
" SET @CANDECIMALES = 0 " & _
" END " & _
" ELSE " & _
" BEGIN " & _
" SET @CANDECIMALES = @CANDECIMALESIMPORTE " & _
" END " & _
" SET @COMENTARIOD = SUBSTRING(('Nº: '+ CAST(@NUMCOMPRA AS VARCHAR(20)) + ' - '+ @PROVEEDOR ),1,80) " & _
" SET @COMENTARIOH = SUBSTRING(('Nº: '+ CAST(@NUMCOMPRA AS VARCHAR(20)) + ' - '+ @PROVEEDOR ),1,80) " & _
" BEGIN " & _
" SET @CODTIPOGASTODET = NULL " & _
" END " & _
" IF @CODCENTRO = 0 " & _
" BEGIN " & _
" SET @CODCENTRO = NULL " & _
" END " & _
" INSERT INTO @CONCOMPRAS(CODCONCOMPRA, CODCOMPRA, NUMCOMPRA, CODCOMPROBANTE, CODSUCURSAL, " & _
" CODCENTRO, CODASIENTO, CODMONEDA, CODUSUARIO, CODEMPRESA, CODPROVEEDOR, " & _
" CUENTAH, CUENTAD, CUENTAI, COMENTARIOD, COMENTARIOH, NUMCOMPROBANTE, " & _
" FECCOMPROBANTE, TIPOIVA, IMPORTEEXENTA,IMPORTERETENCION, IMPORTEGRABADA, IMPORTEIVA, " & _
" IMPORTEBASEIMPO,COTIZACION1,COTIZACION2, FECGRA, ACCION, CODTIPOGASTODET, TIPO, NROTIMBRADO) " & _
" VALUES( @CODCONCOMPRA,@CODCOMPRA,@NUMCOMPRACON,@CODCOMPROBANTE,@CODSUCURSAL,@CODCENTRO,NULL, " & _
" @CODMONEDA,@USUARIO,@EMPRESA,@CODPROVEEDOR,NULL,NULL,NULL,@COMENTARIOD,@COMENTARIOH,@NUMCOMPRA, " & _
" @FECHACOMPROBANTE,@TIPOIVA,@IMPORTEEXENTA,@IMPORTERETENCION,@IMPORTEGRAVADA,@IMPORTEIVA, " & _
" @IMPORTEBASEIMPONIBLE,@COTIZACION1,@COTIZACION2,GETDATE(),0,@CODTIPOGASTODET, @TIPOASIENTO, @NROTIMBRADO) " & _
" SET @TOTALIVA = 0.00 " & _
" SET @TOTALEXE = 0.00 " & _
" SET @TOTALGRA = 0.00 " & _
" SET @TOTALIMPONIBLE = 0.00 " & _
" SET @TOTALFORMACOBRO = 0.00 " & _
" SET @DIFERENCIA = 0.00 " & _
" DECLARE CURSORIVA CURSOR STATIC FOR " & _
" SELECT MI.CODIVA AS CODIVA, MI.IMPORTE AS IMPORTEIVA, MI.IMPUESTO AS IMPUESTO " & _
" FROM MAGICIVA MI " & _
" WHERE MI.CODCOMPRA = @CODCOMPRA " & _
" OPEN CURSORIVA " & _
" FETCH NEXT FROM CURSORIVA INTO @CODIVA,@IMPORTESIVA,@IMPUESTO " & _
" WHILE @@FETCH_STATUS = 0 " & _
" BEGIN " & _
" INSERT INTO @MAGICIVA(CODIVA, IMPORTE, CODCONCOMPRA, IMPUESTO) " & _
" VALUES(@CODIVA,@IMPORTESIVA,@CODCONCOMPRA,@IMPUESTO) " & _
" SET @TOTALIMPONIBLE = @TOTALIMPONIBLE + @IMPUESTO " & _
" SET @TOTALIVA = @TOTALIVA + @IMPUESTO " & _
" FETCH NEXT FROM CURSORIVA INTO @CODIVA,@IMPORTESIVA,@IMPUESTO " & _
" END " & _
" CLOSE CURSORIVA " & _
" DEALLOCATE CURSORIVA " & _
" SET @CONLINEA = 0 " & _
" DECLARE CURSORDETALLE CURSOR STATIC FOR " & _
" SELECT 0 AS ORDEN, G.CODPLANCUENTA AS CUENTACOMPRADETALLE, " & _
" G.IMPORTEEXENTA AS IMPORTEEXENTADETALLE, " & _
" G.IMPORTEGRAVADA AS IMPORTEGRAVADADETALLE " & _
" FROM COMPRASTIPOGASTO G " & _
" WHERE G.CODCOMPRA = @CODCOMPRA " & _
" AND TIPOMOVIMIENTO = 0 " & _
" UNION ALL " & _
" SELECT 1 AS ORDEN, G.CODPLANCUENTA AS CUENTACOMPRADETALLE, " & _
" G.IMPORTEEXENTA AS IMPORTEEXENTADETALLE, " & _
" G.IMPORTEGRAVADA AS IMPORTEGRAVADADETALLE " & _
" FROM COMPRASTIPOGASTO G " & _
" WHERE G.CODCOMPRA = @CODCOMPRA " & _
" AND TIPOMOVIMIENTO = 2 " & _
" OPEN CURSORDETALLE " & _
" FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " & _
" WHILE @@FETCH_STATUS = 0 " & _
" BEGIN " & _
" SET @CONLINEA = @CONLINEA + 1 " & _
" INSERT INTO @CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, " & _
" IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & _
" VALUES ( @CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, @IMPORTEEXENTADETALLE, " & _
" @IMPORTEGRAVADADETALLE, @ORDEN ,@COMENTARIOD) " & _
" IF @ORDEN = 0 " & _
" BEGIN " & _
" SET  @TOTALEXE =  @TOTALEXE +  @IMPORTEEXENTADETALLE " & _
" SET  @TOTALGRA =  @TOTALGRA +  @IMPORTEGRAVADADETALLE " & _
" END " & _
" FETCH NEXT FROM CURSORDETALLE INTO @ORDEN, @CUENTACOMPRADETALLE,@IMPORTEEXENTADETALLE,@IMPORTEGRAVADADETALLE " & _
" END " & _
" CLOSE CURSORDETALLE " & _
" DEALLOCATE CURSORDETALLE " & _
" IF @MODALIDADPAGO = 0 " & _
" BEGIN " & _
" SET @TOTALDEBE = @TOTALEXE + @TOTALGRA + @TOTALIVA " & _
" SET @IMPORTEEXENTADETALLE = @TOTALEXE " & _
" /* FORMA DE PAGO DE LA COMPRA */ " & _
" DECLARE CURSORDETALLECONTADO CURSOR STATIC FOR " & _
" SELECT TP.CODPLANCUENTA AS CODPLANCUENTA, SUM(CFP.IMPORTE) AS IMPORTE " & _
" FROM COMPRASFORMAPAGO CFP " & _
" INNER JOIN TIPOPAGO TP ON CFP.CODTIPOPAGO = TP.CODTIPOPAGO " & _
" WHERE CFP.CODCOMPRA = @CODCOMPRA " & _
" GROUP BY TP.CODPLANCUENTA " & _
" OPEN CURSORDETALLECONTADO " & _
" FETCH NEXT FROM CURSORDETALLECONTADO INTO @CUENTACOMPRADETALLE, @IMPORTEGRAVADADETALLE " & _
" WHILE @@FETCH_STATUS = 0 " & _
" BEGIN " & _
" SET @CONLINEA = @CONLINEA + 1 " & _
" SET @TOTALFORMACOBRO = @TOTALFORMACOBRO + ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & _
" IF ROUND(@IMPORTEGRAVADADETALLE,@CANDECIMALES) <= @IMPORTEEXENTADETALLE " & _
" BEGIN " & _
" INSERT INTO @CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & _
" VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, ROUND(@IMPORTEGRAVADADETALLE,@CANDECIMALES), 0, 1 ,@COMENTARIOD) " & _
" SET @IMPORTEEXENTADETALLE =  @IMPORTEEXENTADETALLE - ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & _
" END " & _
" ELSE " & _
" BEGIN " & _
" IF @IMPORTEEXENTADETALLE < ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) " & _
" BEGIN " & _
" SET @IMPORTEGRAVADADETALLE =  ROUND(@IMPORTEGRAVADADETALLE, @CANDECIMALES) - @IMPORTEEXENTADETALLE " & _
" INSERT INTO @CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & _
" VALUES (@CODCONCOMPRA, @CONLINEA, @CUENTACOMPRADETALLE, @IMPORTEEXENTADETALLE, @IMPORTEGRAVADADETALLE, 1 ,@COMENTARIOD) " & _
" END " & _
" END " & _
" FETCH NEXT FROM CURSORDETALLECONTADO INTO @CUENTACOMPRADETALLE, @IMPORTEGRAVADADETALLE " & _
" END " & _
" CLOSE CURSORDETALLECONTADO " & _
" DEALLOCATE CURSORDETALLECONTADO " & _
"  " & _
" SET @DIFERENCIA = @TOTALDEBE - @TOTALFORMACOBRO " & _
" /*Update en ConComprasDetalle*/ " & _
" IF @IMPORTEEXENTADETALLE > 0 " & _
" BEGIN " & _
" UPDATE @CONCOMPRASDETALLE SET IMPORTEEXENTO = IMPORTEEXENTO + @DIFERENCIA " & _
" WHERE CODCONCOMPRA = @CODCONCOMPRA AND CONLINEA = @CONLINEA " & _
" END " & _
" ELSE " & _
" BEGIN " & _
" UPDATE @CONCOMPRASDETALLE SET IMPORTENETOGRAVADO = IMPORTENETOGRAVADO + @DIFERENCIA " & _
" WHERE CODCONCOMPRA = @CODCONCOMPRA AND CONLINEA = @CONLINEA " & _
" END " & _
" END " & _
" ELSE " & _
" BEGIN " & _
" SET @CONLINEA = @CONLINEA + 1 " & _
" INSERT INTO @CONCOMPRASDETALLE(CODCONCOMPRA, CONLINEA, CODPLANCUENTA,IMPORTEEXENTO, " & _
" IMPORTENETOGRAVADO, TIPOMOVIMIENTO, COMENTARIO) " & _
" VALUES (@CODCONCOMPRA, @CONLINEA, @CODPLANCUENTAPROVEEDOR, @TOTALEXE, " & _
" @TOTALGRA + @TOTALIVA, 1 ,@COMENTARIOD) " & _
" END " & _
" /*Update en ConCompras*/ " & _
" UPDATE @CONCOMPRAS SET IMPORTEEXENTA = @TOTALEXE, IMPORTEGRABADA = @TOTALGRA + @TOTALIVA, " & _
" IMPORTEIVA = @TOTALIVA, IMPORTEBASEIMPO = @TOTALGRA " & _
" WHERE CODCONCOMPRA = @CODCONCOMPRA " & _
" /*Update en compras*/ " & _
" /*UPDATE COMPRAS SET CODCONCOMPRA = @CODCONCOMPRA WHERE CODCOMPRA = @CODCOMPRA */ " & _
" SET @CODCONCOMPRA = @CODCONCOMPRA + 1 " & _
" SET @NUMCOMPRACON = @NUMCOMPRACON + 1 " & _
" FETCH NEXT FROM CURSORCOMPRA INTO @CODCOMPRA,@CODCOMPROBANTE,@CODSUCURSAL,@CODMONEDA, " & _
" @CODPROVEEDOR,@NUMCOMPRA, @FECHACOMPROBANTE,@MODALIDADPAGO,@IMPORTEEXENTA,@IMPORTEGRAVADA, " & _
" @IMPORTEIVA,@IMPORTEBASEIMPONIBLE,@COTIZACION1,@COTIZACION2, @CODCENTRO, @PROVEEDOR, @FECHAPROCESO, @CODPLANCUENTAPROVEEDOR, @TIPOASIENTO, @NROTIMBRADO " & _
" /*SET @CODCONCOMPRA = @CODCONCOMPRA + 1 */ " & _
" /*SET @NUMCOMPRACON = @NUMCOMPRACON + 1 */ " & _
" END " & _
" CLOSE CURSORCOMPRA " & _
" DEALLOCATE CURSORCOMPRA "
        ' The closing part credits either the payment accounts (MODALIDADPAGO 0) or the supplier's
        ' account with exempt total and taxed plus tax. Cash settlement follows
        ' GenerarAsientos_Stock except that payment amounts are not converted by quotation. The
        ' header then gets IMPORTEGRABADA = taxed + tax and IMPORTEBASEIMPO = taxed, so net 1000
        ' with tax 100 gives 1100 and 1000.
        sql = sql & ""
        infSubDiarioCompra()
    End Sub

    ''' <summary>
    ''' Voucher type code found by TextBox5_Validated; 0 means the typed code does not exist for the
    ''' company.
    ''' </summary>
    Dim _CodComprobante As Long
    ''' <summary>
    ''' Checks the typed voucher type code and, when found, rewrites TextBox5 with the code stored
    ''' for that type and fills its description. On 0 it shows a message and puts focus back; the
    ''' purchase key in TextBox5.Tag is not changed here.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        _CodComprobante = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)

        If _CodComprobante = 0 Then
            Mensaje("Comprobante no Existe!!", Nothing)
            TextBox5.Focus()
        Else
            ' The key text ends in CODEMPRESA with EmpCodigo as its value, the same pattern used
            ' in TextBox10_Validated.
            TextBox5.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE = " & _CodComprobante & " AND CODEMPRESA", EmpCodigo, EmpCodigo)
            TextBox8.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)
        End If
    End Sub

    ''' <summary>
    ''' Loads a purchase by voucher number. When more than one purchase of the company carries the
    ''' number, a picker over COMPRAS lets the user choose; otherwise supplier, order number and
    ''' purchase key are read directly. The remaining fields, grid and image are then filled as in
    ''' the other lookups, and any error clears the form through LimpiarComprobante and shows the
    ''' error text.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim Registros As Double
        Try
            Registros = funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox6.Text, EmpCodigo)
            If Registros <> 0 Then
                ' A COUNT above 1 means the number is shared; the picker's choice arrives in
                ' Campo_clave_tablas, and a 0 there leaves the previous keys in place while the
                ' fields below are still refilled from them.
                If CInt(funcion.Descripcion_Tabla("COUNT(CODCOMPRA)", "COMPRAS", "NUMCOMPRA", TextBox6.Text, EmpCodigo)) > 1 Then
                    MdBuscador.Buscar_Tabla("COMPRAS", "FECHACOMPRA", "CODCOMPRA", "NUMCOMPRA", "Buscar FACTURA", " NUMCOMPRA = '" & TextBox6.Text.Replace("'", "''") & "' AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                    If Not Campo_clave_tablas = 0 Then
                        TextBox1.Tag = funcion.Descripcion_Tabla("CODPROVEEDOR", "COMPRAS", "CODCOMPRA", Campo_clave_tablas, EmpCodigo)
                        TextBox10.Text = funcion.Descripcion_Tabla("NROORDEN", "COMPRAS", "CODCOMPRA", Campo_clave_tablas, EmpCodigo)
                        TextBox5.Tag = Campo_clave_tablas
                    End If
                Else
                    TextBox1.Tag = funcion.Descripcion_Tabla("CODPROVEEDOR", "COMPRAS", "NUMCOMPRA", TextBox6.Text, EmpCodigo)
                    TextBox10.Text = funcion.Descripcion_Tabla("NROORDEN", "COMPRAS", "NUMCOMPRA", TextBox6.Text, EmpCodigo)
                    ' With a single match the purchase key is resolved by supplier key and voucher
                    ' number, without the company filter.
                    TextBox5.Tag = funcion.Descripcion_Tabla_sin_Empresa("CODCOMPRA", "COMPRAS", "CODPROVEEDOR = " & TextBox1.Tag & "  AND NUMCOMPRA", TextBox6.Text)
                End If
                TextBox1.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo)
                TextBox2.Text = funcion.Descripcion_Tabla("APELLIDO) + ' ' + RTRIM(NOMBRE", "PROVEEDOR", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo)
                TextBox3.Text = funcion.Descripcion_Tabla("RUC", "PROVEEDOR", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo)
                ' TextBox4 is filled from PROVEEDOR here and overwritten from COMPRAS a few lines
                ' below, so the purchase's own NROTIMBRADO is what remains shown.
                TextBox4.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "PROVEEDOR", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo)
                TextBox5.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE = (SELECT CODCOMPROBANTE FROM COMPRAS WHERE CODCOMPRA = " & TextBox5.Tag & ") AND CODEMPRESA", EmpCodigo, EmpCodigo)
                TextBox8.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)
                TextBox7.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHACOMPRA,103)", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)
                TextBox4.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)
                TxtMoneda1.Text = funcion.Descripcion_Tabla("TOTALCOMPRA", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)
                TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                Call Cargar_Grilla()
                TextBox9.Text = funcion.ExecuteScalar_Dig("SELECT CODIMAGEN FROM MOVIIMAGENMOVI WHERE CODCOMPRA = " & TextBox5.Tag)
                Call MakeDataStyle()
                If TextBox9.Text <> "" Then
                    Call cargar_imagen()
                Else
                    dtImagen.Rows.Clear()
                    PictureBox1.Image = Nothing
                    PictureBox1.Tag = ""
                End If
            End If
        Catch ex As Exception
            LimpiarComprobante()
            Mensaje("No se pudo cargar el comprobante: " & ex.Message, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox10; Enter moves on to TextBox6, continuing the chain TextBox10,
    ''' TextBox5, TextBox6, Button7.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim id As Short
        id = Asc(e.KeyChar())
        If InStr(StringCadena, Chr(id)) = False Then e.Handled = True Else If id = System.Windows.Forms.Keys.Enter Then Me.TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Enter on the voucher number moves focus to Button7, and leaving TextBox6 this way triggers
    ''' its Validated lookup.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim id As Short
        id = Asc(e.KeyChar())
        If InStr(StringCadena, Chr(id)) = False Then e.Handled = True Else If id = System.Windows.Forms.Keys.Enter Then Me.Button7.Focus()
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter

    End Sub
End Class
End Namespace
