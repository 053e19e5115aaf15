' A Windows Forms screen that collects range filters and opens a Crystal Reports view built from
' them. The filters are branch, product code, three product groupings (FAMILIA, LINEA and RUBRO
' tables) and a movement date range. On load it styles the controls, clears the inputs, sets
' captions and restores window state and gradient colours from ElriVo.xml, then writes them back
' when the form closes. Each filter box moves on with Enter, opens a lookup with '*', cycles with
' the arrow keys and fills its description label when validated. Mostrar runs Validaciones,
' ArmarCondicion, ArmarOrden and ak in that order, and the condiciones, orden and tipo fields
' carry the state from the builders to ak.
Imports System.Data.SqlClient
Imports System.Environment
Imports System.Math
Imports System.Xml
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Namespace stock
Partial Public Class ControlMIC
    ''' <summary>
    ''' Helper instance shared by the form: ak uses it for the Validar_Tabla lookup and every
    ''' Validated handler uses it for descripcion_rango.
    ''' </summary>
    Private Funcion As Funcion.Funcion = New Funcion.Funcion
    ''' <summary>
    ''' Produces the report data source in ak from the filter values, the condiciones text and the
    ''' orden text.
    ''' </summary>
    Private Informes As SentInformes.Informes = New SentInformes.Informes
    ''' <summary>
    ''' SQL predicate text rebuilt from scratch by ArmarCondicion on each Mostrar click and read by
    ''' ak. It stays empty when no filter box has a value.
    ''' </summary>
    Private condiciones As String = ""
    ''' <summary>
    ''' ORDER BY text rebuilt by ArmarOrden before each report. It stays empty if the combo has no
    ''' selection matching one of its two cases.
    ''' </summary>
    Private orden As String = ""
    Private existencia As Long = 0
    Private costo As Long = 0
    Private moneda_informe As Long = 0
    ''' <summary>
    ''' Colour names captured in ColorChanged; _Closing writes them into the FichaArticuloColor1/2
    ''' entries of ElriVo.xml.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Set by ArmarOrden to 0 when RadioButton1 is checked and 1 otherwise, then passed to
    ''' informeMIC by ak.
    ''' </summary>
    Dim tipo As Byte
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor,
    ''' and does so without calling the base method, so the gradient replaces the default background
    ''' fill.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As _
          System.Windows.Forms.PaintEventArgs)
        Dim LinearBrush As Brush = Nothing
        ' LinearGradientBrush throws when the rectangle has zero width or height, as when the
        ' window is minimized; the empty Catch skips painting in that case instead of failing.
        Try
            LinearBrush = New  _
            System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                  Me.TopLeftColor.Color, Me.BottomRightColor.Color, _
                  System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LinearBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush holds a GDI+ resource, so it is released in Finally whether or not the
            ' fill succeeded.
            If LinearBrush IsNot Nothing Then LinearBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Runs when either colour picker changes, including when Configuraciones assigns the colours
    ''' at load.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints at once so the new gradient shows without waiting for another paint.
        Me.Refresh()
        ' Color.Name gives a known colour's name, which is the form Configuraciones reads back
        ' with Color.FromName.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so any size change needs a full repaint or
    ''' the old gradient would remain in the uncovered areas.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads the window state and gradient colours from ElriVo.xml in the folder of the executing
    ''' assembly. The file must exist and hold configuration/Usuario, and every "add" entry needs
    ''' key and value attributes; otherwise this throws.
    ''' </summary>
    Private Sub Configuraciones()

        ' The file is found beside the executing assembly, not in the current working directory.
        Dim executingAssemblyPathName As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim e As String = executingAssemblyPathName
        e = System.IO.Path.GetDirectoryName(executingAssemblyPathName)
        Dim myFile As System.IO.FileInfo = New System.IO.FileInfo(e + "\ElriVo.xml")
        Dim myDoc As XmlDocument = New XmlDocument()
        myDoc.Load(myFile.FullName)
        ' Only "add" children are examined, and all three keys are tested on each one, so if a key
        ' appears twice the later entry wins.
        For Each myChildElement As XmlNode In myDoc("configuration")("Usuario")
            If myChildElement.Name = "add" Then
                If myChildElement.Attributes.GetNamedItem("key").Value = "FichaArticulo" Then
                    ' Only the exact text "1" maximizes the window; "0" or any other value gives a
                    ' normal window.
                    If myChildElement.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If myChildElement.Attributes.GetNamedItem("key").Value = "FichaArticuloColor1" Then
                    ' The stored value is a colour name passed to Color.FromName, matching what
                    ' ColorChanged records in Color1.
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(myChildElement.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If myChildElement.Attributes.GetNamedItem("key").Value = "FichaArticuloColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(myChildElement.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the current settings back into the same ElriVo.xml before the form closes. Only
    ''' entries that already exist with these keys are updated, because no new "add" element is ever
    ''' created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim executingAssemblyPathName As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim carpeta As String = executingAssemblyPathName
        carpeta = System.IO.Path.GetDirectoryName(executingAssemblyPathName)
        Dim myFile As System.IO.FileInfo = New System.IO.FileInfo(carpeta + "\ElriVo.xml")
        Dim myDoc As XmlDocument = New XmlDocument()

        myDoc.Load(myFile.FullName)
        For Each myChildElement As XmlNode In myDoc("configuration")("Usuario")
            If myChildElement.Name = "add" Then
                If myChildElement.Attributes.GetNamedItem("key").Value = "FichaArticulo" Then
                    ' Stores "1" for maximized and "0" for any other state, the same pair of
                    ' values Configuraciones reads.
                    If Me.WindowState = Windows.Forms.FormWindowState.Maximized Then
                        myChildElement.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        myChildElement.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If myChildElement.Attributes.GetNamedItem("key").Value = "FichaArticuloColor1" Then
                    myChildElement.Attributes.GetNamedItem("value").Value = Color1
                End If
                If myChildElement.Attributes.GetNamedItem("key").Value = "FichaArticuloColor2" Then
                    myChildElement.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving overwrites the file in place, keeping every other entry of the document
        ' unchanged.
        myDoc.Save(myFile.FullName)
    End Sub
    ''' <summary>
    ''' Styles the direct children of elControl and hooks Escape-to-close on each of them. It does
    ''' not recurse, so controls nested inside a GroupBox or panel keep their designer font and
    ''' colour.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim miFuncion As New Funcion.Funcion
        Dim T1, T2, T3, T4 As Single
        ' Each size is the configured value plus a quarter point; for example, a TAMANO1 of 8
        ' gives an 8.25 pt font.
        T1 = TAMANO1 + 0.25
        T2 = TAMANO2 + 0.25
        T3 = TAMANO3 + 0.25
        T4 = TAMANO4 + 0.25
        Dim ctrl As Control
        For Each ctrl In elControl.Controls
            ' Attached to every direct child regardless of type, so Escape closes the form from
            ' whichever of these controls has focus.
            AddHandler ctrl.KeyPress, AddressOf Salir
            ' Type names are matched exactly, so a derived control whose class has another name is
            ' skipped unless listed, as TxtConta is. Each colour part is converted with CType to
            ' Byte, which throws OverflowException for values outside 0 to 255.
            If ctrl.GetType.Name = "TextBox" Or ctrl.GetType.Name = "RadioButton" Or ctrl.GetType.Name = "TxtConta" Or ctrl.GetType.Name = "ComboBox" Then ctrl.Font = New Font("Microsoft Sans Serif", T1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte)) : ctrl.ForeColor = Color.FromArgb((CType(miFuncion.ColorRed(CONCOLOR1), Byte)), _
                     (CType(miFuncion.ColorGreen(CONCOLOR1), Byte)), _
                     (CType(miFuncion.ColorBlue(CONCOLOR1), Byte)))
            If ctrl.GetType.Name = "Label" Or ctrl.GetType.Name = "GroupBox" Then ctrl.Font = New Font("Microsoft Sans Serif", T2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte)) : ctrl.ForeColor = Color.FromArgb((CType(miFuncion.ColorRed(CONCOLOR2), Byte)), _
                     (CType(miFuncion.ColorGreen(CONCOLOR2), Byte)), _
                     (CType(miFuncion.ColorBlue(CONCOLOR2), Byte)))
            ' Check boxes share the input font size T1 but take their colour from CONCOLOR4.
            If ctrl.GetType.Name = "CheckBox" Then ctrl.Font = New Font("Microsoft Sans Serif", T1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte)) : ctrl.ForeColor = Color.FromArgb((CType(miFuncion.ColorRed(CONCOLOR4), Byte)), _
                    (CType(miFuncion.ColorGreen(CONCOLOR4), Byte)), _
                    (CType(miFuncion.ColorBlue(CONCOLOR4), Byte)))
            ' Buttons use the third size and CONCOLOR3; the value computed as T4 is not applied to
            ' any control type here.
            If ctrl.GetType.Name = "Button" Then ctrl.Font = New Font("Microsoft Sans Serif", T3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte)) : ctrl.ForeColor = Color.FromArgb((CType(miFuncion.ColorRed(CONCOLOR3), Byte)), _
                   (CType(miFuncion.ColorGreen(CONCOLOR3), Byte)), _
                   (CType(miFuncion.ColorBlue(CONCOLOR3), Byte)))
        Next
    End Sub
    ''' <summary>
    ''' Shows a popup through WinPopup1, which hides itself after being shown. The text "0" means
    ''' there is nothing to report, which is how the Validated handlers pass through a lookup that
    ''' found no problem.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)

        If mensaje_a_desplegar <> "0" Then
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_a_desplegar
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupGosth = True
            WinPopup1.WinPopupAutoHide = True
        End If
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character 27 is Escape; every other key is left for the control to handle.
        Dim c As Short = Asc(e.KeyChar)
        If c = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Resets every filter to its starting state. Both dates are cleared and then set to today, so
    ''' a fresh screen filters on today's movements only.
    ''' </summary>
    Public Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()

        Label6.Text = ""
        Label7.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label25.Text = ""
        Label27.Text = ""

        ' A failure while filling or selecting the order combo is swallowed so the rest of the
        ' reset still runs.
        Try
            cargarcombobox()
            FlatComboBox3.SelectedIndex = 0
        Catch ex As Exception
        End Try
        RadioButton1.Checked = True
        FlatCheckBox1.Checked = False
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' Resets the shared lookup result that the '*' handlers compare against "0".
        MdBuscador.Campo_clave_tablas = 0
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions, with the grouping labels built from the PRODUCTO1 to PRODUCTO3 values. For
    ''' example, a PRODUCTO1 of "Marca" would give "Desde Marca*".
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Desde Sucursal*"
        Label3.Text = "Hasta Sucursal*"
        Label2.Text = "Desde Producto*"
        Label9.Text = "Hasta Producto*"
        Label4.Text = "Desde " & PRODUCTO1 & "*"
        Label12.Text = "Hasta " & PRODUCTO1 & "*"
        Label5.Text = "Desde " & PRODUCTO2 & "*"
        Label13.Text = "Hasta " & PRODUCTO2 & "*"
        Label26.Text = "Desde " & PRODUCTO3 & "*"
        Label14.Text = "Hasta " & PRODUCTO3 & "*"
        Label8.Text = "Desde Fecha Mov.*"
        Label15.Text = "Hasta Fecha Mov.*"
        Label45.Text = "Orden"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

        ' Adds Escape-to-close on the form itself, alongside the per-control handlers that
        ' AsignarEventos attaches.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub


    ''' <summary>
    ''' Order matters: styling first, then Limpiar fills the combo and dates, then captions, and
    ''' Configuraciones last so the saved window state and colours override the defaults.
    ''' </summary>
    Private Sub ControlMIC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Enter (13) moves focus to the next filter. '*' (42) opens the branch lookup, and e.Handled
    ''' keeps the asterisk out of the box. A NUL character (0) is discarded. The same pattern
    ''' repeats for every filter box below, changing only the table searched and the target fields.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = 13 Then TextBox2.Focus()
        If c = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of "0" means the lookup ended with no selection, so the box and its label keep
            ' their current values.
            If Campo_clave_tablas <> "0" Then
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If c = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' The "Hasta" branch box uses the same lookup as TextBox1 but fills TextBox2 and Label7.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = 13 Then TextBox3.Focus()
        If c = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox2.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If c = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = 13 Then TextBox4.Focus()
        If c = 42 Then
            ' Product lookups return CODIGOBARRA as the number, which is the column ArmarCondicion
            ' filters on for products.
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If c = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = 13 Then TextBox7.Focus()
        If c = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox4.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If c = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = 13 Then TextBox8.Focus()
        If c = 42 Then
            ' Both FAMILIA boxes search the same table; the result is kept as NUMFAMILIA, the
            ' column used in the F alias filter.
            Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox7.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If c = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = 13 Then TextBox9.Focus()
        If c = 42 Then
            Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox8.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If c = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = 13 Then TextBox10.Focus()
        If c = 42 Then
            ' LINEA lookups fill TextBox9/10, which feed the L.NUMLINEA range.
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox9.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If c = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = 13 Then TextBox11.Focus()
        If c = 42 Then
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox10.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If c = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = 13 Then TextBox12.Focus()
        If c = 42 Then
            ' RUBRO lookups fill TextBox11/12, which feed the R.NUMRUBRO range.
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox11.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If c = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        ' Enter on the last text filter passes focus to the date pickers, which lead on to the
        ' Mostrar button.
        If c = 13 Then Fecha1.Focus()
        If c = 42 Then
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox12.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If c = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = 13 Then Fecha2.Focus()
        If c = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        ' Enter on the last date moves to Mostrar, so a further Enter runs the report.
        If c = 13 Then cmdMostrar.Focus()
        If c = 0 Then e.Handled = True
    End Sub


    'para los focus con flechas
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down move through the same order the Enter key follows, and this order wraps
        ' around: Up here jumps to Fecha2.
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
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
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                ' Down from the last date wraps back to the first branch box, closing the cycle.
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' The builders must run before ak, because ak reads condiciones, orden and tipo from fields
    ''' and would otherwise use the previous click's values.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            ArmarOrden()
            ak()
        End If
    End Sub
    ''' <summary>
    ''' Builds the ORDER BY text from the combo selection and records the radio choice in tipo. Both
    ''' branches currently produce the same clause, so only the combo decides the sort, while tipo
    ''' is forwarded to the report.
    ''' </summary>
    Private Sub ArmarOrden()
        orden = ""
        If RadioButton1.Checked Then
            tipo = 0
        Else
            tipo = 1
        End If
        If tipo = 0 Then
            ' SelectedItem is an Object compared against the strings that cargarcombobox added;
            ' any other value leaves orden empty.
            Select Case FlatComboBox3.SelectedItem
                Case "CODIGO"
                    orden = orden + " ORDER BY P.CODIGOBARRA"
                Case "DESCRIPCION"
                    orden = orden + " ORDER BY P.DESCRIPCION"
            End Select
        Else
            Select Case FlatComboBox3.SelectedItem
                Case "CODIGO"
                    orden = orden + " ORDER BY P.CODIGOBARRA"
                Case "DESCRIPCION"
                    orden = orden + " ORDER BY P.DESCRIPCION"
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Gathers the report inputs and shows infControlMIC2 in a new maximized viewer window. The
    ''' data comes from Informes.informeMIC, which receives every filter value with its label, the
    ''' condiciones and orden text, tipo and the flags computed here.
    ''' </summary>
    Public Sub ak()
        Dim Banderaimpuesto As Long
        Dim cantdigitos As Byte

        ' Reads the MONEDA1 setting from CONFIGURACION for the current company and passes it to
        ' the report as Banderaimpuesto.
        Banderaimpuesto = Funcion.Validar_Tabla("MONEDA1", "CONFIGURACION", "CODEMPRESA", CStr(EmpCodigo), CStr(EmpCodigo))

        ' The check box captioned "Título en Todas las Páginas" sends 1 when checked and 0 when
        ' not.
        If FlatCheckBox1.Checked = True Then
            cantdigitos = 1
        Else
            cantdigitos = 0
        End If

        Dim Param As String
        Dim MiFuncion As Funcion.Sistema = New Funcion.Sistema
        Dim Miinfo As VerInformes = New VerInformes
        Param = MiFuncion.AppPath(False)
        Try
            ' When the application path ends in "bin", that folder is removed, so X\bin becomes X
            ' and the schema is looked up one level up. Try/Finally has no Catch, so a path
            ' shorter than three characters makes Substring throw out of ak.
            If Param.Substring(Param.Length - 3, 3) = "bin" Then
                Param = Param.Substring(0, Param.Length - 4)
            End If
        Finally

        End Try
        Param = Param & "\DsBalance.xsd"
        Dim CR As New infControlMIC2

        Miinfo = New VerInformes

        ' The list of arguments is positional: each from/to code is followed by its description
        ' label, the dates go as FechaCadena strings, and the decimal count comes from
        ' CANDECIMALESIMPORTE converted with CInt.
        CR.SetDataSource(Informes.informeMIC(Param, EmpCodigo, EmpDescripcion, CStr(moneda_informe), TextBox1.Text, Label6.Text, TextBox2.Text, Label7.Text, TextBox3.Text, Label10.Text, TextBox4.Text, Label11.Text, TextBox7.Text, Label19.Text, TextBox8.Text, Label20.Text, TextBox9.Text, Label21.Text, TextBox10.Text, Label22.Text, TextBox11.Text, Label25.Text, TextBox12.Text, Label27.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, PRODUCTO1, PRODUCTO2, PRODUCTO3, tipo, cantdigitos, 0L, 0L, Banderaimpuesto, _
        CInt(CANDECIMALESIMPORTE), condiciones, orden))
        ' The group tree is hidden so the report takes the full viewer width.
        Miinfo.MyCrystalReportViewer1.DisplayGroupTree = False
        Miinfo.MyCrystalReportViewer1.ReportSource = CR
        Miinfo.WindowState = FormWindowState.Maximized
        ' Show is non-modal, so several report windows can be open at once while this form stays
        ' usable.
        Miinfo.Show()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so a typed value stays inside its SQL string literal; for example,
    ''' 12'A becomes 12''A.
    ''' </summary>
    Private Function Comillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each from/to pair adds at most one fragment. Both filled gives a closed range, only "desde"
    ''' gives &gt;=, only "hasta" gives &lt;=, and both empty adds nothing. Every fragment starts
    ''' with AND, so the text follows existing predicates, and the receiving query must define the
    ''' aliases S, P, F, L, R and V.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        ' Example: branch from "3" with an empty "hasta" skips this case and the next one appends
        ' "AND S.NUMSUCURSAL >= '3' ".
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & Comillas(TextBox2.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox1.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & Comillas(TextBox2.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & Comillas(TextBox3.Text.Trim) & "' AND P.CODIGOBARRA <= '" & Comillas(TextBox4.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & Comillas(TextBox3.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA <= '" & Comillas(TextBox4.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA >= '" & Comillas(TextBox7.Text.Trim) & "' AND F.NUMFAMILIA <= '" & Comillas(TextBox8.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA >= '" & Comillas(TextBox7.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA <= '" & Comillas(TextBox8.Text.Trim) & "' "
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND L.NUMLINEA >= '" & Comillas(TextBox9.Text.Trim) & "' AND L.NUMLINEA <= '" & Comillas(TextBox10.Text.Trim) & "' "
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND L.NUMLINEA >= '" & Comillas(TextBox9.Text.Trim) & "' "
        End If
        If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND L.NUMLINEA <= '" & Comillas(TextBox10.Text.Trim) & "' "
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO >= '" & Comillas(TextBox11.Text.Trim) & "' AND R.NUMRUBRO <= '" & Comillas(TextBox12.Text.Trim) & "' "
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO >= '" & Comillas(TextBox11.Text.Trim) & "' "
        End If
        If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO <= '" & Comillas(TextBox12.Text.Trim) & "' "
        End If
        ' Limpiar sets both dates to today, so unless the user clears one, this BETWEEN case
        ' applies and includes both end dates.
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND V.FECHAVENTA BETWEEN CAST('" & Comillas(Fecha1.Text.Trim) & "' AS DATETIME) AND CAST('" & Comillas(Fecha2.Text.Trim) & "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND V.FECHAVENTA >= CAST('" & Comillas(Fecha1.Text.Trim) & "'AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length = 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND V.FECHAVENTA <= CAST('" & Comillas(Fecha2.Text.Trim) & "' AS DATETIME) "
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when every filled pair is in order. Each failed check shows a message,
    ''' focuses the offending "hasta" box and exits, which returns the Boolean default False, so
    ''' Mostrar does nothing.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Codes are compared as text, not numbers, and without trimming. With "9" as from and
            ' "10" as to, the pair is rejected because "9" sorts after "1".
            If TextBox1.Text > TextBox2.Text Then Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....") : TextBox2.Focus() : Exit Function
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....") : TextBox4.Focus() : Exit Function
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....") : TextBox8.Focus() : Exit Function
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....") : TextBox10.Focus() : Exit Function
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            If TextBox11.Text > TextBox12.Text Then Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....") : TextBox12.Focus() : Exit Function
        End If

        ' Dates compare as DateTime values and are checked only when both have text; equal dates
        ' pass.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Exit Function
            End If
        End If
        ' The integer 1 converts to True under the function's Boolean return type.
        Return 1
    End Function


    ''' <summary>
    ''' Each Validated handler passes the box, its description label, the number column, the table
    ''' and the description column to descripcion_rango. The handler then shows the returned text,
    ''' which Mensaje ignores when it is "0".
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(Funcion.descripcion_rango(TextBox1, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(Funcion.descripcion_rango(TextBox2, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(Funcion.descripcion_rango(TextBox3, Label10, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(Funcion.descripcion_rango(TextBox4, Label11, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(Funcion.descripcion_rango(TextBox7, Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(Funcion.descripcion_rango(TextBox8, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(Funcion.descripcion_rango(TextBox9, Label21, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(Funcion.descripcion_rango(TextBox10, Label22, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    Private Sub TextBoX11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(Funcion.descripcion_rango(TextBox11, Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    Private Sub TextBoX12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(Funcion.descripcion_rango(TextBox12, Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Each date control supplies its own message after validation, shown under the same "0" rule.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Refills the order combo with the two values ArmarOrden recognises and selects CODIGO, which
    ''' makes code order the default.
    ''' </summary>
    Private Sub cargarcombobox()

        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CODIGO")
        FlatComboBox3.Items.Add("DESCRIPCION")

        FlatComboBox3.SelectedIndex = 0

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub
End Class
End Namespace
