' Shows a read-only list of invoices that the caller supplies in dtCodVenta, and stores this
' form's window state and gradient colors in ElriVo.xml. On load, MakeDataStyle builds the grid
' columns and CargarDetalle binds the table and selects its last row. Configuraciones reads the
' maximized flag and two color names from the file, using keys built from the form's Name.
' _Closing writes them back, using the Color1 and Color2 fields that ColorChanged fills. The
' caller must fill dtCodVenta before the form loads.
Namespace Stock
Partial Public Class ListaFacturas
    Inherits System.Windows.Forms.Form

    Dim SentInformes As New SentInformes.Informes
    Public monedaPlan As String
    Dim totalretencion As New TxtMoneda.TxtMoneda
    Dim fin As String
    Dim final As String
    Dim codmoneda As Long
    ''' <summary>
    ''' Filled by the caller and bound to the grid as-is. The column styles apply only if its
    ''' TableName is "Planilla" and its columns use the mapped names from MakeDataStyle.
    ''' </summary>
    Public dtCodVenta As New DataTable
    Dim SentDebitos As New SentDebitos.SentDebitos
    Dim informe As New SentInformes.Informes
    'Variables
    Dim Funcion As New Funcion.Funcion
    Dim actualizaDetalle As Boolean
    Dim detPlanilla As New DataTable("Planilla")
    Dim detDebitos As New DataTable("Debitos")
    Dim detOtros As New DataTable("Otros")
    ''' <summary>
    ''' Color names that only ColorChanged sets. _Closing saves them under the keys Name &amp;
    ''' "Color1" and Name &amp; "Color2".
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim LineaOtro As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoOtro As Integer
    Dim CargarDatos As Boolean = True
    'Para Combo Condiciones de venta
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim Candecimales As Integer
    Dim decimales As Integer
    Dim dr As SqlClient.SqlDataReader
    Public CondicionNuevo As Long = 0
    Dim Debitado As Long
    Dim univo As Long
    Dim Nombre_Reporte As String
    Dim decmal As Long
    Public codpla As Integer
    Dim CODPROVEEDOR As Long
    Dim CODPLANILLA As Long
    Dim NUMPROVEEDOR As String
    Dim DESPROVEEDOR As String
    Dim VALORGS As String
    Dim VALOR As String
    Dim DESCUENTOGS As String
    Dim IMPORTE As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Closes the form on Escape (ASCII 27). Both branches close, so CondicionNuevo makes no
    ''' difference here. AsignarEventos attaches this to every direct child control's KeyPress.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            If Me.CondicionNuevo = 0 Then
                Me.Close()
            Else
                Me.Close()
            End If
        End If
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints so that OnPaintBackground draws the gradient with the new colors.
        Me.Refresh()
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor. Any
    ''' exception is swallowed, so painting never stops the form, for instance when the client area
    ''' has zero size. The brush is disposed in Finally on both paths.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim GlossBrush As Brush = Nothing
        Try
            GlossBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                Me.TopLeftColor.Color, Me.BottomRightColor.Color, _
                Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(GlossBrush, Me.ClientRectangle)
        Catch
        Finally
            If GlossBrush IsNot Nothing Then GlossBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' For each "add" node under configuration/Usuario: if its key equals the form's Name, a value
    ''' of "1" maximizes the window and any other value restores it. Keys with the "Color1" or
    ''' "Color2" suffix hold color names for Color.FromName. Each add node needs both key and value
    ''' attributes.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Asm As Reflection.Assembly
        Asm = Reflection.Assembly.GetExecutingAssembly
        Dim Ubicacion As String = Asm.Location
        Dim docPath As String = Ubicacion
        docPath = IO.Path.GetDirectoryName(Ubicacion)
        Dim oFile As New IO.FileInfo(docPath + "\ElriVo.xml")
        Dim oDoc As New Xml.XmlDocument
        Dim oNode As Xml.XmlNode
        ' Without a resolver, no external DTDs or entities are fetched while the file loads.
        oDoc.XmlResolver = Nothing
        oDoc.Load(oFile.FullName)

        ' The element indexers return the first child with each name, so the file must contain
        ' configuration/Usuario.
        For Each oNode In oDoc("configuration")("Usuario")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If oNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(oNode.Attributes.GetNamedItem("value").Value.ToString)
                End If


                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(oNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones in reverse: it overwrites the values of keys that already exist and
    ''' then saves the whole file. No nodes are added, so a form whose keys are absent from the file
    ''' stores nothing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Asm As Reflection.Assembly
        Asm = Reflection.Assembly.GetExecutingAssembly
        Dim Ubicacion As String = Asm.Location
        Dim docPath As String = Ubicacion
        docPath = IO.Path.GetDirectoryName(Ubicacion)
        Dim oFile As New IO.FileInfo(docPath + "\ElriVo.xml")
        Dim oDoc As New Xml.XmlDocument
        Dim oNode As Xml.XmlNode

        oDoc.XmlResolver = Nothing
        oDoc.Load(oFile.FullName)
        For Each oNode In oDoc("configuration")("Usuario")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any state other than Maximized, including Minimized, is saved as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        oNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    oNode.Attributes.GetNamedItem("value").Value = Me.Color1
                End If

                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    oNode.Attributes.GetNamedItem("value").Value = Me.Color2
                End If

            End If
        Next
        ' Rewrites the same file next to the executing assembly, so all of that file's settings
        ' persist together.
        oDoc.Save(oFile.FullName)
    End Sub

    ''' <summary>
    ''' Visits only the direct children of elControl; controls nested inside containers are not
    ''' reached. Sizes come from Principal.TAMANO values plus 0.25 point, e.g. TAMANO1 of "8" gives
    ''' 8.25. Labels and group boxes use TAMANO2 (held in TM3), and buttons use TAMANO3 (held in
    ''' TM2).
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim Funcion As New Funcion.Funcion
        Dim ctrl As System.Windows.Forms.Control
        Dim TM1 As Single = CDbl(Principal.TAMANO1) + 0.25
        Dim TM3 As Single = CDbl(Principal.TAMANO2) + 0.25
        Dim TM2 As Single = CDbl(Principal.TAMANO3) + 0.25
        Dim TM4 As Single = CDbl(Principal.TAMANO4) + 0.25
        For Each ctrl In elControl.Controls
            AddHandler ctrl.KeyPress, AddressOf Salir
            ' GetType().Name is the short class name, so the match is exact: a subclass with
            ' another name gets no font or color.
            If (CStr(ctrl.GetType().Name) = "TextBox") Or (CStr(ctrl.GetType().Name) = "RadioButton") Or (CStr(ctrl.GetType().Name) = "TxtConta") Or (CStr(ctrl.GetType().Name) = "ComboBox") Or (CStr(ctrl.GetType().Name) = "TxtMoneda") Or (CStr(ctrl.GetType().Name) = "DataGrid") Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TM1, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, 0)
                ' The red, green and blue parts are taken by Funcion from Principal.CONCOLOR1.
                ' Labels use CONCOLOR2, buttons CONCOLOR3 and check boxes CONCOLOR4.
                ctrl.ForeColor = Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR1), Funcion.ColorGreen(Principal.CONCOLOR1), Funcion.ColorBlue(Principal.CONCOLOR1))
            End If
            If (CStr(ctrl.GetType().Name) = "Label") Or (CStr(ctrl.GetType().Name) = "GroupBox") Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TM3, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, 0)
                ctrl.ForeColor = Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR2), Funcion.ColorGreen(Principal.CONCOLOR2), Funcion.ColorBlue(Principal.CONCOLOR2))
            End If
            If (CStr(ctrl.GetType().Name) = "CheckBox") Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TM1, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, 0)
                ctrl.ForeColor = Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR4), Funcion.ColorGreen(Principal.CONCOLOR4), Funcion.ColorBlue(Principal.CONCOLOR4))
            End If
            If (CStr(ctrl.GetType().Name) = "Button") Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TM2, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, 0)
                ctrl.ForeColor = Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR3), Funcion.ColorGreen(Principal.CONCOLOR3), Funcion.ColorBlue(Principal.CONCOLOR3))
            End If
        Next ctrl
    End Sub

    Private Sub Mensajes(ByVal Mensajes_desplegar As String)
        ' "0" means no message. Any other text is shown in the popup, which then hides itself.
        If Mensajes_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = Mensajes_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The style goes in before the data is bound; CargarDetalle also calls MakeDataStyle
        ' itself.
        MakeDataStyle()
        CargarDetalle()
    End Sub

    Private Sub cmdretencion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdretencion.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each column is mapped by its exact DataColumn name. The "Importe" column is labeled "Total
    ''' Importe".
    ''' </summary>
    Private Sub MakeDataStyle()

        ' Create a DataGridTableStyle.
        Dim ts As New DataGridTableStyle()
        Dim ColText As DataGridTextBoxColumn
        ts.MappingName = "Planilla"
        ts.AlternatingBackColor = Color.LightGray

        ColText = New DataGridTextBoxColumn()

        ' Add a GridColumnStyle and set its MappingName 
        ' to the name of a DataColumn in the DataTable.
        ' Set the HeaderText and Width properties.
        ColText = New DataGridTextBoxColumn()

        ColText.MappingName = "Fecha"
        ColText.HeaderText = "Fecha"
        ColText.Width = 100
        ts.GridColumnStyles.Add(ColText)

        ColText = New DataGridTextBoxColumn()
        ColText.MappingName = "Nro. de Factura"
        ColText.HeaderText = "Nro. de Factura"
        ColText.Width = 200
        ts.GridColumnStyles.Add(ColText)

        ColText = New DataGridTextBoxColumn()
        ColText.MappingName = "Cliente"
        ColText.HeaderText = "Cliente"
        ColText.Width = 280
        ts.GridColumnStyles.Add(ColText)

        ColText = New DataGridTextBoxColumn()
        ColText.MappingName = "Nro. de Factura Anterior"
        ColText.HeaderText = "Nro. de Factura Anterior"
        ColText.Width = 125
        ts.GridColumnStyles.Add(ColText)

        ColText = New DataGridTextBoxColumn()
        ColText.MappingName = "Importe"
        ColText.HeaderText = "Total Importe"
        ColText.Width = 125
        ts.GridColumnStyles.Add(ColText)

        ts.SelectionBackColor = System.Drawing.Color.PaleGreen
        ' Add the DataGridTableStyle.

        dgDetalle.ReadOnly = True

        ' Clearing first keeps repeated calls from adding a second style with the same "Planilla"
        ' mapping name.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts)

    End Sub

    ''' <summary>
    ''' Binds dtCodVenta to the grid. Exceptions are shown in a message box, and the form stays
    ''' open.
    ''' </summary>
    Private Sub CargarDetalle()
        detPlanilla = New DataTable("Planilla")
        detPlanilla.Rows.Clear()
        Dim SentInformes As New SentInformes.Informes

        ' detPlanilla now refers to the caller's table itself, so the table created above is
        ' discarded.
        detPlanilla = dtCodVenta
        MakeDataStyle()
        Try

            If detPlanilla.Rows.Count <> 0 Then
                dgDetalle.DataSource = detPlanilla
                ' Puts the current cell on the last row, first column; with 4 rows this is cell
                ' (3, 0).
                Dim Posi As New DataGridCell(detPlanilla.Rows.Count - 1, 0)

                dgDetalle.CurrentCell = Posi

            Else
                ' With no rows, the styles are removed and the grid is unbound, so it shows
                ' nothing.
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If

        Catch err As Exception
            MsgBox(err.ToString)
        End Try
    End Sub


End Class
End Namespace
