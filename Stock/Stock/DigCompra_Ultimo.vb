' Links a scanned image to a purchase record and lets the user browse, save, delete, view and zoom
' those images. VerificarDatos fetches the list of image codes into dtCodigo. AsignarDataBinds
' copies the current code into TextBox9, and cargar_imagen then loads that image's bytes into
' PictureBox1. The purchase is chosen through a search dialog, an order-payment number (TextBox10)
' or a comprobante plus purchase number. Each path fills the header boxes, puts the provider code
' in TextBox1.Tag and the purchase code in TextBox5.Tag, and loads the detail grid. Grabar and
' Eliminar depend on those Tags and on TextBox9. Window state and gradient colours are read from
' and written to an XML file beside the assembly.
Imports System.IO
Imports System.Drawing.Drawing2D

Namespace Stock
Partial Public Class DigCompra_Ultimo
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Dialog and chosen path of the last image opened from disk through MenuItem1.
    ''' </summary>
    Dim file As OpenFileDialog
    Dim imagen As String

    ''' <summary>
    ''' Data-access object that supplies the image-code list and the image bytes, and that inserts
    ''' and deletes digitalizations.
    ''' </summary>
    Private SentCompras As New SentPresupuesto2.Presupuesto
    Private funcion As New Funcion.Funcion
#Region "Variables"


    ''' <summary>
    ''' One-row table holding the IMAGEN byte column for the code in TextBox9. It must exist before
    ''' VerificarDatos runs, because AsignarDataBinds clears its rows.
    ''' </summary>
    Dim dtImagen As DataTable
    ''' <summary>
    ''' Kept as a field and closed only on the next load, because an Image built with
    ''' Image.FromStream needs its stream open for as long as the image is used.
    ''' </summary>
    Dim MemoryFile As MemoryStream
    Dim datos As Byte()
    ''' <summary>
    ''' When True, the next VerificarDatos call fetches the image-code list again. limpiar sets it
    ''' back to True, so each reload of the form fetches a fresh list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' List of image codes (column COD) that Siguiente and Anterior step through by moving its
    ''' BindingContext position.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable

#End Region


#Region "Colores"
    ''' <summary>
    ''' Colour names recorded by ColorChanged. They stay Nothing until a colour is changed, and
    ''' while Nothing, _Closing leaves the stored colour values in the XML untouched.
    ''' </summary>
    Dim Color1, Color2 As String

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' The empty Catch absorbs the ArgumentException that LinearGradientBrush throws for a
    ''' zero-width or zero-height rectangle, such as while minimized. The brush is disposed only if
    ''' it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            b = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Refresh repaints the whole form, so the gradient is stretched over the new size rather than
    ''' only painted into the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly and applies settings keyed by the
    ''' form's Name. The key equal to Name sets the window state: value "1" maximizes, and any other
    ''' value gives Normal. Keys Name + "Color1" and Name + "Color2" set the gradient colours
    ''' through Color.FromName. A missing file or a missing configuration/Usuario element makes this
    ''' throw, and nothing here catches it.
    ''' </summary>
    Private Sub Configuraciones()
        'Obtenemos la ruta del proyecto actual
        Dim Ensamblado As System.Reflection.Assembly = _
        System.Reflection.Assembly.GetExecutingAssembly()

        Dim RutaAp As String = Ensamblado.Location

        Dim Ruta_Inicio As String = RutaAp

        'Ruta_Inicio = ruta de la aplicacion principal
        Ruta_Inicio = System.IO.Path.GetDirectoryName(RutaAp)

        'Archivo de Configuracines
        Dim ArchivoXML As New FileInfo(Ruta_Inicio & "\ElriVo.xml")

        'Cargar XML en Lista
        Dim OXML As New Xml.XmlDocument
        OXML.Load(ArchivoXML.FullName)

        ' Only "add" elements count. Each one must carry both key and value attributes, because
        ' GetNamedItem returns Nothing for a missing attribute, and the .Value access on it then
        ' throws.
        For Each ConfigNodo As Xml.XmlNode In OXML.Item("configuration").Item("Usuario")
            If (ConfigNodo.Name = "add") Then
                If (ConfigNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString()) Then
                    If (ConfigNodo.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If (ConfigNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1") Then
                    Me.TopLeftColor.Color = Color.FromName(ConfigNodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If (ConfigNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2") Then
                    Me.BottomRightColor.Color = Color.FromName(ConfigNodo.Attributes.GetNamedItem("value").Value.ToString())
                End If


            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones that writes the settings back. It only updates the value attribute
    ''' of "add" nodes that already exist, so a key missing from the file is never created.
    ''' Maximized is written as "1" and any other state as "0".
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Obtenemos la ruta del proyecto actual
        Dim Ensamblado As System.Reflection.Assembly = _
        System.Reflection.Assembly.GetExecutingAssembly()

        Dim RutaAp As String = Ensamblado.Location

        Dim Ruta_Inicio As String = RutaAp

        'Ruta_Inicio = ruta de la aplicacion principal
        Ruta_Inicio = System.IO.Path.GetDirectoryName(RutaAp)

        'Archivo de Configuracines
        Dim ArchivoXML As New FileInfo(Ruta_Inicio & "\ElriVo.xml")

        'Cargar XML en Lista
        Dim OXML As New Xml.XmlDocument
        OXML.Load(ArchivoXML.FullName)

        For Each ConfigNodo As Xml.XmlNode In OXML.Item("configuration").Item("Usuario")
            If (ConfigNodo.Name = "add") Then
                If (ConfigNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString()) Then
                    If (Me.WindowState = FormWindowState.Maximized) Then
                        ConfigNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        ConfigNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (ConfigNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1") AndAlso Not (Me.Color1 Is Nothing) Then
                    ConfigNodo.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If (ConfigNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2") AndAlso Not (Me.Color2 Is Nothing) Then
                    ConfigNodo.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        ' Overwrites the XML file in place. An exception here escapes from the Closing handler.
        OXML.Save(ArchivoXML.FullName)
    End Sub
#End Region


    ''' <summary>
    ''' Initialises and resets the form, and runs again after each successful save or delete. The
    ''' order is required. texto creates dtCodigo before VerificarDatos calls Rows.Clear on it.
    ''' limpiar sets CargarDatos so the list is fetched again. dtImagen is created before
    ''' AsignarDataBinds clears its rows.
    ''' </summary>
    Private Sub DigCompra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        texto()
        limpiar()
        dtImagen = New DataTable("Imagen")
        VerificarDatos()
        Me.Panel1.AutoScroll = True
        Me.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
        Me.PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
        ' With no image loaded (an empty list or undecodable bytes), the sizing below is skipped
        ' and _originalSize keeps its earlier value.
        If Me.PictureBox1.Image Is Nothing Then Exit Sub
        Me.PictureBox1.Size = Panel1.Size
        ' Panel size becomes the base size that the mouse-wheel zoom multiplies by _scale.
        _originalSize = Me.Panel1.Size
    End Sub
    ''' <summary>
    ''' Clears every header box, the image and the grid, and re-arms CargarDatos so the next
    ''' VerificarDatos call fetches the list again.
    ''' </summary>
    Public Sub limpiar()


        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox8.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox7.Text = ""
        Me.TxtMoneda1.Text = ""
        PictureBox1.Tag = ""
        PictureBox1.Image = Nothing
        CargarDatos = True
        TextBox9.Text = ""
        dgDetalle.DataSource = Nothing

    End Sub
    ''' <summary>
    ''' Sets captions and tooltips, applies the grid style, and creates the empty code tables that
    ''' VerificarDatos expects to exist.
    ''' </summary>
    Public Sub texto()

        GroupBox3.Text = "" : dgDetalle.CaptionText = "Detalle de Compra"

        MakeDataStyle()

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

        Button1.Text = "&Buscar Compra"
        Button2.Text = "&Grabar"
        Button3.Text = "&Eliminar"
        Button4.Text = "&Salir"
        Button5.Text = "Siguiente"
        Button6.Text = "Anterior"

        Me.TxtMoneda1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.TxtMoneda1.ForeColor = System.Drawing.Color.IndianRed
        Me.TextBox10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.TextBox10.ForeColor = System.Drawing.Color.Red

        ToolTip1.SetToolTip(PictureBox1, "Agrega una Imagen para la Digitalización")
        ToolTip1.SetToolTip(Button1, "Busca un Comprobante")
        ToolTip1.SetToolTip(Button2, "Graba la Digitalización")
        ToolTip1.SetToolTip(Button3, "Elimina la Digitalización")
        ToolTip1.SetToolTip(Button4, "Salir del Proceso de Digitalización")

        ' The handler is removed before it is added, because texto runs on every reload. Without
        ' the removal, each save or delete would attach another copy of Salir.
        RemoveHandler KeyPress, AddressOf Me.Salir
        AddHandler KeyPress, AddressOf Me.Salir
    End Sub
    ''' <summary>
    ''' Character code 27 is Escape. Closing the form this way still raises _Closing, so the
    ''' settings are saved.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim TeclaPrecionada As Short
        TeclaPrecionada = Asc(e.KeyChar)
        If TeclaPrecionada = 27 Then Close()
    End Sub
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
    End Sub
    ''' <summary>
    ''' Loads the image for the code currently in TextBox9. The previous image is disposed and its
    ''' stream closed first. Tag is reset to an empty string so stale bytes cannot be decoded if the
    ''' new binding supplies nothing.
    ''' </summary>
    Public Sub cargar_imagen()

        PictureBox1.DataBindings.Clear()
        PictureBox1.Tag = ""
        If Not PictureBox1.Image Is Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = Nothing
        If Not MemoryFile Is Nothing Then MemoryFile.Close()
        Try
            ' A failed fetch is ignored, and dtImagen keeps its previous table, whose rows
            ' AsignarDataBinds has already cleared.
            dtImagen = SentCompras.DsRecorrerImagen_Asignar_IMAGEN(TextBox9.Text)
        Catch ex As Exception

        End Try

        Try
            ' Binding Tag to the IMAGEN column pushes the current row's byte array into Tag. That
            ' array is then wrapped in MemoryFile and decoded. Any failure, such as no row, a
            ' DBNull value or bytes that are not an image, ends with no image shown.
            PictureBox1.DataBindings.Add(New Binding("Tag", dtImagen, "IMAGEN"))

            If Not PictureBox1.Image Is Nothing Then PictureBox1.Image.Dispose()

            datos = PictureBox1.Tag
            MemoryFile = New MemoryStream(datos)
            PictureBox1.Image = Image.FromStream(MemoryFile)

        Catch ex As Exception
            PictureBox1.Image = Nothing
        End Try

        ' The binding is removed so that later changes to Tag are not written back into dtImagen.
        PictureBox1.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Opens the purchase search. It offers only purchases from PERIODO1 onward that have no row in
    ''' MOVIIMAGENMOVI, and excludes comprobante types 31 and 61. The chosen row comes back through
    ''' module-level values: the provider key goes to TextBox1.Tag, the order number to TextBox10,
    ''' and the comprobante type and purchase number to TextBox5 and TextBox6.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click


        BUSCAR_TABLA_Dig("COMPRAS C INNER JOIN PROVEEDOR P ON C.CODPROVEEDOR = P.CODPROVEEDOR INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE", _
                         "RTRIM(P.APELLIDO) + ', ' + RTRIM(P.NOMBRE)", _
                         "P.CODPROVEEDOR", _
                         "C.NROORDEN", _
                         "Buscar Compras de Proveedor", _
                         "TC.CODCOMPROBANTE NOT IN (31,61) AND C.FECHACOMPRA >= '" + PERIODO1 + "' " + " AND NOT EXISTS (SELECT CODCOMPRA FROM " + DBImagen + "[MOVIIMAGENMOVI] WHERE CODCOMPRA = C.CODCOMPRA) " + " AND C.CODEMPRESA = ", _
                         "", _
                         "", _
                         "P.RUC", _
                         "RUC", _
                         "P.NUMPROVEEDOR", "Numero Proveedor", _
                         "C.FECHACOMPRA", "Fecha de Compra", _
                         "C.NUMCOMPRA", "Numero Factura", _
                         "")


        Me.TextBox1.Tag = Campo_clave_tablas
        Me.TextBox10.Text = Campo_numero_tablas
        Me.TextBox1.Text = Campo2_clave
        Me.TextBox2.Text = Campo_descripcion_tablas
        Me.TextBox3.Text = funcion.Descripcion_Tabla("RUC", "PROVEEDOR", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo)
        Me.TextBox5.Text = Campo5_clave
        Me.TextBox8.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)
        Me.TextBox6.Text = Campo4_clave

        ' "0" stands for no date. Otherwise the first ten characters are kept, and Substring
        ' throws if the value is shorter than ten.
        If Campo3_clave <> "0" Then
            Me.TextBox7.Text = Campo3_clave.Substring(0, 10)
        Else
            Me.TextBox7.Text = "0"
        End If


        ' Finds the purchase code by comprobante type number, provider and purchase number. The
        ' condition fragment ends in a column name, the same shape as the plain key columns passed
        ' elsewhere, so TextBox6.Text is the value compared with C.NUMCOMPRA.
        Me.TextBox5.Tag = funcion.Descripcion_Tabla_sin_Empresa("C.CODCOMPRA", _
                                                                "COMPRAS C INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE", _
                                                                "TC.NUMTIPOCOMPRO = '" + TextBox5.Text + "' AND C.CODPROVEEDOR = " & TextBox1.Tag & " AND C.NUMCOMPRA", _
                                                                TextBox6.Text)


        TextBox4.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)
        TxtMoneda1.Text = funcion.Descripcion_Tabla("TOTALCOMPRA", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)
        Me.TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        ' Runs last because the grid query filters on TextBox5.Tag.
        Cargar_Grilla()

    End Sub
    ''' <summary>
    ''' Saves the link between the current image code (TextBox9) and the selected purchase
    ''' (TextBox5.Tag). It needs a displayed image and non-zero provider and purchase Tags.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        If Me.PictureBox1.Image Is Nothing Then
            Mensaje("Debe Cargar una imagen para Grabar la Digitalización", WinPopup1)
            Exit Sub
        End If

        ' Parsed as (Tag = 0) = True. A Tag that is Nothing also converts to 0 and stops the save.
        If Me.TextBox1.Tag = 0 = True Then
            Mensaje("Debe cargar un Comprobante para la Digitalización", WinPopup1)
            Exit Sub
        End If

        If Me.TextBox5.Tag = 0 = True Then
            Mensaje("Debe cargar un Comprobante para la Digitalización", WinPopup1)
            Exit Sub
        End If

        ' On success the whole form is reset through DigCompra_Load, which fetches the image-code
        ' list again.
        If SentCompras.insertarDigitalizacionFact_Nuevo(TextBox5.Tag, TextBox9.Text, UsuCodigo, EmpCodigo, SucCodigo, TextBox5.Text, TextBox5.Tag, TextBox6.Text.Trim, TextBox7.Text) Then
            Mensaje("Digitalizacion Grabada Correctamente", WinPopup1) : DigCompra_Load(Nothing, Nothing)
        Else
            Mensaje("No se pudo Grabar!", WinPopup1)
        End If

    End Sub
    ''' <summary>
    ''' Or evaluates all three tests. Any one of them, even just a displayed image, is enough to
    ''' allow the delete.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Me.TextBox1.Tag <> 0 Or Me.TextBox5.Tag <> 0 Or Me.PictureBox1.Image IsNot Nothing = True Then

            Dim result As Integer = MsgBox("¿Esta Seguro que desea Borrar la Digitalización?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Digitalización")

            If result = MsgBoxResult.Ok Then

                ' The stored image name is looked up by the current code. CLng turns TextBox9 into
                ' a number before it is concatenated, and it throws if the box is empty.
                Dim NombreImagen As String = funcion.ExecuteScalar_Dig("SELECT NOMBRE FROM MOVIIMAGENDET WHERE CODIMAGEN = " & CLng(TextBox9.Text))

                If SentCompras.EliminarDigitalizacion_NUEVO(TextBox9.Text, NombreImagen, UsuCodigo, EmpCodigo, SucCodigo) Then
                    Mensaje("Digitalización Eliminada", WinPopup1) : DigCompra_Load(Nothing, Nothing)
                Else
                    Mensaje("No se pudo Eliminar la Digitalización", WinPopup1)
                End If

            End If
        Else
            Mensaje("Debe cargar un Registro para poder Eliminar", WinPopup1)
        End If

    End Sub
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

#Region "Zoom Imagen"

    ''' <summary>
    ''' Pan and zoom state. m_PanStartPoint is the mouse-down point in PictureBox coordinates.
    ''' _originalSize is the unscaled size. _scale is the current multiplier.
    ''' </summary>
    Private m_PanStartPoint As Point = New Point
    Private _originalSize As New Size
    Private _scale As Single = 1.0F
    ''' <summary>
    ''' Overwritten on every wheel event before it is used.
    ''' </summary>
    Private _scaleDelta As Single = 0.0005F

#Region "Mover"

    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        m_PanStartPoint = New Point(e.X, e.Y)
    End Sub

    ''' <summary>
    ''' Dragging with the left button scrolls the panel. The AutoScrollPosition getter returns
    ''' negative offsets while the setter takes positive ones. Scrolled 100 px right, the getter
    ''' gives X = -100. A 20 px drag to the left gives DeltaX = 20, so the new position is 20 -
    ''' (-100) = 120.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim DeltaX As Integer = m_PanStartPoint.X - e.X
            Dim DeltaY As Integer = m_PanStartPoint.Y - e.Y
            Panel1.AutoScrollPosition = New Point( _
                DeltaX - Panel1.AutoScrollPosition.X, _
                DeltaY - Panel1.AutoScrollPosition.Y)
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Copies the chosen file into a new Bitmap inside Using. This releases the lock that
    ''' Image.FromFile holds on the file. The previous image is disposed only after the replacement
    ''' is set.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click

        file = New OpenFileDialog()
        file.Filter = "Archivo JPG (*.jpg)|*.jpg|Archivo PNG (*.png)|*.png|Archivo BMP (*.bmp)|*.bmp"
        If file.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            imagen = file.FileName
            Dim anterior As Image = PictureBox1.Image
            Using img As Image = System.Drawing.Image.FromFile(file.FileName)
                PictureBox1.Image = New Bitmap(img)
            End Using
            If Not anterior Is Nothing Then anterior.Dispose()
            ' Only the first loaded image fixes the zoom base size. Later images keep that base.
            If _originalSize.IsEmpty Then _originalSize = PictureBox1.Size
        End If

    End Sub
    ''' <summary>
    ''' Each wheel event changes _scale by a step proportional to the square root of the picture's
    ''' current area. For an 800×600 picture, sqrt(480000) × 0.0001 ≈ 0.069. The step therefore
    ''' grows as the picture grows, and only the sign of Delta matters, not its size.
    ''' </summary>
    Private Sub DigCompra_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        _scaleDelta = CSng(Math.Sqrt(PictureBox1.Width * PictureBox1.Height) * 0.0001)
        If e.Delta < 0 Then
            _scale -= _scaleDelta
        ElseIf e.Delta > 0 Then
            _scale += _scaleDelta
        End If
        If e.Delta <> 0 Then
            PictureBox1.Size = New Size(CInt(_originalSize.Width * _scale), _
                                        CInt(_originalSize.Height * _scale))
        End If
    End Sub

    ''' <summary>
    ''' Saves the displayed image. A name ending in BMP is saved as bitmap, and any other ending is
    ''' saved as JPEG.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

        If Me.PictureBox1.Image IsNot Nothing Then
            Dim saveFileDialog As New SaveFileDialog
            saveFileDialog.Title = "Guardar imagen como...."
            saveFileDialog.Filter = "Jpeg files (*.jpg)|*.jpg|Bitmap files (*.bmp)|*.bmp"

            Dim res As DialogResult = saveFileDialog.ShowDialog()
            If res = Windows.Forms.DialogResult.OK Then
                'comprobar que el archivo elegido sea diferente a vacio
                If saveFileDialog.FileName <> String.Empty Then
                    'opciones de guardado
                    Dim format As System.Drawing.Imaging.ImageFormat = _
                        System.Drawing.Imaging.ImageFormat.Jpeg
                    'comprobar si hemos de guardar en jpeg o en bmp
                    If saveFileDialog.FileName.ToString.ToUpper.EndsWith("JPG") Then
                        format = System.Drawing.Imaging.ImageFormat.Jpeg
                    ElseIf saveFileDialog.FileName.ToString.ToUpper.EndsWith("BMP") Then
                        format = System.Drawing.Imaging.ImageFormat.Bmp
                    End If

                    Me.PictureBox1.Image.Save(saveFileDialog.FileName, format)

                End If
            End If
        End If

    End Sub

#End Region

#Region "DataGrid"


    ''' <summary>
    ''' Loads the purchase lines for TextBox5.Tag. The column aliases must match the MappingName
    ''' values in MakeDataStyle, or the columns are not shown. Total is cost × quantity, so 3 units
    ''' at 1500 gives 4500. Lines whose IVA percentage has no row in IVA are dropped by the inner
    ''' join.
    ''' </summary>
    Public Sub Cargar_Grilla()

        Dim DTabla As New DataTable
        DTabla = _dt("SELECT " + _
                       "CANTIDADCOMPRA as Cantidad, " + _
                       "CODIGOBARRA as Codigo, " + _
                       "DESPRODUCTO as Descripcion, IVA, COSTOBRUTO AS 'Precio Unitario', " + _
                       "COSTOBRUTO * CANTIDADCOMPRA AS Total " + _
                       "FROM COMPRASDETALLE CD " + _
                       "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = CD.CODPRODUCTO " + _
                       "INNER JOIN IVA I ON I.PORCENTAJEIVA = CD.IVA " + _
                       "WHERE CODCOMPRA = " & TextBox5.Tag)
        dgDetalle.DataSource = DTabla
        MakeDataStyle()
    End Sub


    ''' <summary>
    ''' Runs a query into a table named "DETALLE", the name the grid's TableStyle maps to. On error
    ''' it shows the exception text and still returns the empty table. The connection is closed in
    ''' every case.
    ''' </summary>
    Function _dt(ByVal _consulta As String) As DataTable
        Dim CBD2 As New BD.ABD
        Dim CN2 As New SqlClient.SqlConnection
        CBD2 = New BD.ABD : CN2 = CBD2.Abrir() : Dim dtTablaMadre As New DataTable("DETALLE") : Dim _Sql As String = ""
        _Sql = _consulta
        Try
            Dim DAMadre As New SqlClient.SqlCommand(_Sql, CN2)
            MakeDataStyle()
            Dim ADMadre As New SqlClient.SqlDataAdapter(DAMadre)
            ADMadre.Fill(dtTablaMadre) 'Cargar Tabla Madre
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            CBD2.Cerrar(CN2)
        End Try
        Return dtTablaMadre
    End Function
    ''' <summary>
    ''' Rebuilds the single grid style. Descripción gets the form width minus 385, which is the sum
    ''' of the other five widths (90+70+70+75+80). Because the style is rebuilt only when this runs,
    ''' the width follows the form's width at that moment and not on later resizes.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim TableStyle As New DataGridTableStyle

        TableStyle.MappingName = "DETALLE"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False


        Dim col1 As New DataGridTextBoxColumn
        col1 = New DataGridTextBoxColumn
        col1.MappingName = "Codigo"
        col1.HeaderText = "Codigo"
        col1.Width = 90
        TableStyle.GridColumnStyles.Add(col1)

        col1 = New DataGridTextBoxColumn
        col1.MappingName = "Descripcion"
        col1.HeaderText = "Descripción"
        col1.Width = Width - 385
        TableStyle.GridColumnStyles.Add(col1)


        col1 = New DataGridTextBoxColumn
        col1.MappingName = "Cantidad"
        col1.HeaderText = "Cantidad"
        col1.Width = 70
        TableStyle.GridColumnStyles.Add(col1)

        col1 = New DataGridTextBoxColumn
        col1.MappingName = "Precio Unitario"
        col1.HeaderText = "Costo"
        col1.Width = 70
        TableStyle.GridColumnStyles.Add(col1)

        col1 = New DataGridTextBoxColumn
        col1.MappingName = "IVA"
        col1.HeaderText = "IVA"
        col1.Width = 75
        TableStyle.GridColumnStyles.Add(col1)

        col1 = New DataGridTextBoxColumn
        col1.MappingName = "Total"
        col1.HeaderText = "Total"
        col1.Width = 80
        TableStyle.GridColumnStyles.Add(col1)

        TableStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Clearing first keeps exactly one style for "DETALLE".
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyle)


    End Sub
#End Region


#Region "Mostrar Datos"


    ''' <summary>
    ''' Fetches the code list only when CargarDatos is set, then shows the first entry. dtCodigo is
    ''' replaced by a new table, so BindingContext gives it a new manager starting at position 0.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentCompras.DsRecorrerImagen_Asignar(EmpCodigo, UsuCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Binds TextBox9 to COD only long enough to copy the current row's code into it. cargar_imagen
    ''' reads that code, and the binding is then removed so typing in TextBox9 is not written back
    ''' to dtCodigo.
    ''' </summary>
    Private Sub AsignarDataBinds()

        TextBox9.DataBindings.Clear()
        dtImagen.Rows.Clear()

        TextBox9.DataBindings.Add(New Binding("Text", dtCodigo, "COD"))

        cargar_imagen()

        TextBox9.DataBindings.Clear()

    End Sub
    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        Anterior()
    End Sub
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        Siguiente()
    End Sub
    ''' <summary>
    ''' VerificarDatos runs first so that a list exists again after a reset. The CurrencyManager
    ''' clamps Position between 0 and Count - 1, so stepping past either end reloads the same image.
    ''' </summary>
    Private Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

#End Region


#Region "Key Press"

    ''' <summary>
    ''' Accepts an order number only if ORDENPAGO or COMPRAS has it for a purchase with no row in
    ''' MOVIIMAGENMOVI. A zero result from Validar_Tabla means not found. The boxes are filled in
    ''' dependency order: provider from the order, then the provider details, the purchase code, and
    ''' finally the fields looked up by that code. Date style 103 gives dd/mm/yyyy text.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated

        If funcion.Validar_Tabla("NROORDEN", "ORDENPAGO", "CODCOMPRA NOT IN (SELECT CODCOMPRA FROM IMAGEN.DBO.MOVIIMAGENMOVI) AND NROORDEN", TextBox10.Text, EmpCodigo) <> 0 _
            Or funcion.Validar_Tabla("NROORDEN", "COMPRAS", "CODCOMPRA NOT IN (SELECT CODCOMPRA FROM IMAGEN.DBO.MOVIIMAGENMOVI) AND NROORDEN", TextBox10.Text, EmpCodigo) <> 0 Then
            Try
                Me.TextBox1.Tag = funcion.Descripcion_Tabla("CODPROVEEDOR", "ORDENPAGO", "NROORDEN", TextBox10.Text, EmpCodigo)
                Me.TextBox1.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Me.TextBox1.Tag, EmpCodigo)
                Me.TextBox2.Text = funcion.Descripcion_Tabla("APELLIDO) + ' ' + RTRIM(NOMBRE", "PROVEEDOR", "CODPROVEEDOR", Me.TextBox1.Tag, EmpCodigo)
                Me.TextBox3.Text = funcion.Descripcion_Tabla("RUC", "PROVEEDOR", "CODPROVEEDOR", Me.TextBox1.Tag, EmpCodigo)
                Me.TextBox5.Tag = funcion.Descripcion_Tabla_sin_Empresa("CODCOMPRA", "COMPRAS", "NROORDEN", TextBox10.Text)
                Me.TextBox5.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE = (SELECT CODCOMPROBANTE FROM COMPRAS WHERE CODCOMPRA = " & TextBox5.Tag & ") AND CODEMPRESA", EmpCodigo, EmpCodigo)
                Me.TextBox8.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)
                Me.TextBox6.Text = funcion.Descripcion_Tabla("NUMCOMPRA", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)

                Me.TextBox7.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHACOMPRA,103)", "COMPRAS", "CODCOMPRA", Me.TextBox5.Tag, EmpCodigo)

                Me.TextBox4.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)
                Me.TxtMoneda1.Text = funcion.Descripcion_Tabla("TOTALCOMPRA", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)
                Me.TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                Cargar_Grilla()

            Catch ex As Exception
                ' A failed lookup zeroes the purchase code, so Grabar refuses to save.
                Me.TextBox5.Tag = 0
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Digitalización")
            End Try
        Else
            MsgBox("Comprobante DIGITALIZADO!!", MsgBoxStyle.Exclamation, "Digitalización") : TextBox10.Focus()

            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Keys not found in StringCadena are swallowed. Enter (13) must itself be in StringCadena to
    ''' reach the Else branch, where it moves focus along TextBox10 → TextBox5 → TextBox6 → Grabar.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim TeclaPresionada As Short
        TeclaPresionada = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(TeclaPresionada)) = 0 Then
            TeclaPresionada = 0
            e.Handled = True
        Else
            If TeclaPresionada = 13 Then Me.TextBox5.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Comprobante code from the last TextBox5 validation. Zero means the type number was not
    ''' found.
    ''' </summary>
    Dim _CodComprobante As Long
    ''' <summary>
    ''' Checks the typed comprobante type number, rewrites it from the found code, and shows its
    ''' description. When the number is not found, focus goes back to TextBox5.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated


        _CodComprobante = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox5.Text, EmpCodigo)
        If _CodComprobante = 0 Then
            Mensaje("Comprobante no Existe!!", Nothing)
            Me.TextBox5.Focus()
        Else
            Me.TextBox5.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE = " & _CodComprobante & " AND CODEMPRESA", EmpCodigo, EmpCodigo)
            Me.TextBox8.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox5.Text, EmpCodigo)
        End If

    End Sub
    ''' <summary>
    ''' Fills the form again from the order number, provider, timbrado and purchase number.
    ''' TextBox4's current text is used in the lookup before it is overwritten below, and single
    ''' quotes are doubled to keep it a valid SQL literal. On error the purchase code is zeroed so
    ''' nothing can be saved.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated

        Try
            Me.TextBox1.Tag = funcion.Descripcion_Tabla("CODPROVEEDOR", "ORDENPAGO", "NROORDEN", TextBox10.Text, EmpCodigo)
            Me.TextBox1.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Me.TextBox1.Tag, EmpCodigo)
            Me.TextBox2.Text = funcion.Descripcion_Tabla("APELLIDO) + ' ' + RTRIM(NOMBRE", "PROVEEDOR", "CODPROVEEDOR", Me.TextBox1.Tag, EmpCodigo)
            Me.TextBox3.Text = funcion.Descripcion_Tabla("RUC", "PROVEEDOR", "CODPROVEEDOR", Me.TextBox1.Tag, EmpCodigo)

            Me.TextBox5.Tag = funcion.Descripcion_Tabla_sin_Empresa("CODCOMPRA", "COMPRAS", "CODPROVEEDOR = " & TextBox1.Tag & " AND NROTIMBRADO = '" & TextBox4.Text.Replace("'", "''") & "' AND NUMCOMPRA", TextBox6.Text)
            Me.TextBox5.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE = (SELECT CODCOMPROBANTE FROM COMPRAS WHERE CODCOMPRA = " & TextBox5.Tag & ") AND CODEMPRESA", EmpCodigo, EmpCodigo)
            Me.TextBox8.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)
            Me.TextBox6.Text = funcion.Descripcion_Tabla("NUMCOMPRA", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)

            Me.TextBox7.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHACOMPRA,103)", "COMPRAS", "CODCOMPRA", Me.TextBox5.Tag, EmpCodigo)

            Me.TextBox4.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)
            Me.TxtMoneda1.Text = funcion.Descripcion_Tabla("TOTALCOMPRA", "COMPRAS", "CODCOMPRA", TextBox5.Tag, EmpCodigo)
            Me.TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            Cargar_Grilla()
            MakeDataStyle()

        Catch ex As Exception
            Me.TextBox5.Tag = 0
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Digitalización")
        End Try
    End Sub
    ''' <summary>
    ''' Same key filter as TextBox10. Enter moves to TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim TeclaPresionada As Short
        TeclaPresionada = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(TeclaPresionada)) = 0 Then
            TeclaPresionada = 0
            e.Handled = True
        Else
            If TeclaPresionada = 13 Then Me.TextBox6.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same key filter. Enter moves focus to the Grabar button.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim TeclaPresionada As Short
        TeclaPresionada = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(TeclaPresionada)) = 0 Then
            TeclaPresionada = 0
            e.Handled = True
        Else
            If TeclaPresionada = 13 Then Button2.Focus()
        End If
    End Sub
#End Region

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub
End Class
End Namespace
