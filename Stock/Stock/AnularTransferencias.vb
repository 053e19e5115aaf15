' Cancels a stock transfer between branches after a set of checks, and keeps the form's gradient
' colours in a config file. The user picks a voucher type in TextBox3 and a transfer number in
' TextBox4, either by typing or with the '*' search. Validating TextBox4 loads the transfer date,
' origin and destination branches, and the detail rows into dtDetalle. Anular then reads currency,
' rates and totals, and checks the closing date, prior cancellation, last inventory dates in both
' branches, and any existing accounting entry before calling sentTransferencia.Anular and then
' eliminar. Option Compare Text makes every string comparison here case-insensitive, including the
' config key matches.
Option Compare Text
Imports System.IO
Imports System.Reflection
Imports System.Xml


Namespace stock
Partial Public Class AnularTransferencias
    Inherits System.Windows.Forms.Form
    Dim sentFuncion As New Funcion.Funcion
    Dim sentVentas As New SentVentas.Ventas
    Dim sentTransferencia As New SentTransferencia.transferencia
    ''' <summary>
    ''' Last inventory date of a product in one branch, reset before each lookup; an empty string
    ''' means no inventory date was found, and the check is skipped.
    ''' </summary>
    Dim ultimoinventario As String
    ''' <summary>
    ''' Scratch branch code, reused in TextBox4_Validated first for the origin branch and then for
    ''' the destination branch.
    ''' </summary>
    Dim codSucursal As Long
    ''' <summary>
    ''' Detail rows of the selected transfer. Texto gives it an empty table at load, so the product
    ''' loop in Anular runs zero times until CargarDetalle replaces it.
    ''' </summary>
    Dim dtDetalle As DataTable
    Dim dettransferencia As New DataTable("transferenciaDetalle")
    ''' <summary>
    ''' Colour names set by the colour pickers and written to ElriVo.xml when the form closes.
    ''' </summary>
    Private color1 As String, color2 As String

    ''' <summary>
    ''' moneda, the two cotizacion fields and importe are filled by Anular from the transfer header
    ''' and cleared by Limpiar; cantidad_total is filled the same way.
    ''' </summary>
    Dim sucursal As Long
    Dim moneda As Long
    Dim cotizacion1 As Long
    Dim cotizacion2 As Long
    Dim importe As String
    Dim cantidad_total As String
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours, and the names are kept so _Closing can
    ''' save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
       Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        'redraw the form background
        Me.Refresh()

        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    'change the background
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' The brush is declared outside the Try so that Finally can dispose of it; any painting
        ' error is swallowed and leaves the background unpainted.
        Dim brush As Drawing.Brush
        Try

            'draw the background gradient
            brush = New Drawing2D.LinearGradientBrush( _
                ClientRectangle, TopLeftColor.Color, _
                BottomRightColor.Color, _
                Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so a resize needs a full repaint to
    ''' recompute it.
    ''' </summary>
    Private Sub Caja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Fonts and the Esc handler come first, then the fields and codes are reset, then the saved
    ''' colours are applied before focus goes to the voucher box.
    ''' </summary>
    Private Sub Anular_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Texto()
        Call Limpiar()
        Call Configuraciones()
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Also creates the empty DETALLE table that Anular can iterate before any transfer is chosen.
    ''' </summary>
    Private Sub Texto()
        dtDetalle = New DataTable("DETALLE")
        'Tamaño del la fuente en los label
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        'Tamaño del la fuente en los textbox
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        'Para que la tecla ESC cierre el formulario
        AddHandler MyBase.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Each box keeps its key code in Tag and the visible number in Text; both are reset together
    ''' so that later Val(Tag) lookups see 0.
    ''' </summary>
    Private Sub Limpiar()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""
        TextBox4.Text = ""
        Label6.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        TextBox5.Tag = 0
        TextBox5.Text = ""
        TextBox6.Tag = 0
        TextBox6.Text = ""
        TextBox7.Tag = 0
        TextBox7.Text = ""
        codSucursal = 0
        moneda = 0
        cotizacion1 = 0
        cotizacion2 = 0
        importe = ""
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder and scans the add elements under
    ''' configuration/Usuario for keys named after the form plus Color1 or Color2. doc.Load throws
    ''' if the file is missing, and that error reaches the Load handler.
    ''' </summary>
    Public Sub Configuraciones()
        'colores de formulario

        Dim Config_Dialog As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ruta_configuracion As String = Config_Dialog.Location
        Dim rutatemp As String = ruta_configuracion
        rutatemp = Path.GetDirectoryName(ruta_configuracion)
        Dim info As FileInfo = New FileInfo(rutatemp & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(info.FullName)
        Dim elemento As Xml.XmlNode
        For Each elemento In doc.Item("configuration").Item("Usuario")
            If elemento.Name = "add" Then
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reopens the same config file and overwrites the value of the matching Color1 and Color2
    ''' entries, then saves it; entries that do not exist are not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Config_Dialog As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ruta_configuracion As String = Config_Dialog.Location
        Dim rutatemp As String = ruta_configuracion
        rutatemp = Path.GetDirectoryName(ruta_configuracion)
        Dim info As FileInfo = New FileInfo(rutatemp & "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(info.FullName)
        Dim elemento As Xml.XmlNode
        For Each elemento In doc.Item("configuration").Item("Usuario")
            If elemento.Name = "add" Then
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    elemento.Attributes.GetNamedItem("value").Value = color1
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    elemento.Attributes.GetNamedItem("value").Value = color2
                End If
            End If

        Next
        doc.Save(info.FullName)
    End Sub

    ''' <summary>
    ''' Validation helpers pass their result here; the string "0" shows nothing, and any other text
    ''' appears in an auto-hiding popup.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' 27 is the Esc character.
        If KeyAscii = 27 Then Me.Close()

    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Call Anular()
    End Sub
    Private Sub Anular()
        ' The header values are read by the transfer key in TextBox4.Tag before the input checks
        ' below, so with no transfer loaded these lookups use key 0.
        moneda = sentFuncion.Validar_Tabla("CODMONEDA", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo, True)
        cotizacion1 = sentFuncion.Validar_Tabla("COTIZACION1", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo, True)
        cotizacion2 = sentFuncion.Validar_Tabla("COTIZACION2", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo, True)
        ' importe is the sum of transferred quantity times average cost over the transfer's detail
        ' rows, and cantidad_total is the sum of quantities; both come back as text and are passed
        ' on to sentTransferencia.Anular.
        importe = sentFuncion.Descripcion_Tabla("''), SUM(CANTIDADTRANFERENCIA*COSTOPROMEDIO", "TRANSFERENCIASDETALLE TD INNER JOIN TRANFERENCIA T ON T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA", "TD.CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo, True)
        cantidad_total = sentFuncion.Descripcion_Tabla("''), SUM(CANTIDADTRANFERENCIA", "TRANSFERENCIASDETALLE TD INNER JOIN TRANFERENCIA T ON T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA", "TD.CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo, True)
        If TextBox3.Text = "" Then
            Call Mensaje("Ingrese un  Comprobante")
            TextBox3.Focus()
        ElseIf TextBox4.Text = "" Then
            Call Mensaje("Ingrese un Número")
            TextBox4.Focus()
        Else
            ' Style 103 formats the transfer date as dd/mm/yyyy, and ISNULL turns a missing date
            ' into an empty string before ControlFechaCierre checks it.
            Dim fechacierre As Object = sentFuncion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103),'')", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo, True)
            'valida que la fecha del comprobante no sea menor a la ultima fecha de cierre de caja y contabiliidad
            If ControlFechaCierre(fechacierre) = False Then
                Call Mensaje("No es posible Anular este comprobante, La fecha del Movimiento es menor a la Fecha de Cierre actual")
            Else
                ' Looks in the cancelled-transfer table by date text, voucher type and number;
                ' single quotes are doubled so the typed values stay inside the SQL string
                ' literals.
                If sentFuncion.Validar_NumCodigo("NUMTRANSFERENCIA", "TRANFERENCIAANULADOS", "FECHATRANSFERENCIA = '" & Label6.Text.Replace("'", "''") & "' AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND  NUMTRANSFERENCIA = '" & TextBox4.Text.Replace("'", "''") & "' and codempresa=", EmpCodigo) = True Then
                    Call Mensaje("Esta transferencia ya está anulada")
                    TextBox3.Focus()
                Else
                    If MsgBox("¿Está seguro de anular este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Anular") = MsgBoxResult.Yes Then
                        Dim i As Integer
                        ' Rows are indexed i - 1 because the loop runs from 1 to Count. For each
                        ' product, the last inventory date is checked in the origin branch
                        ' (TextBox5.Tag) and then in the destination branch (TextBox6.Tag). For
                        ' example, a transfer dated 10/03 with an inventory on 15/03 gives 10/03 <
                        ' 15/03, so the method exits before anything is written.
                        For i = 1 To dtDetalle.Rows.Count
                            ultimoinventario = ""
                            ultimoinventario = sentFuncion.fechaUltimoInventario(CLng(dtDetalle.Rows(i - 1).Item("codproducto")), CLng(TextBox5.Tag))
                            If ultimoinventario <> "" Then
                                If CDate(Label6.Text) < CDate(ultimoinventario) Then
                                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + dtDetalle.Rows(i - 1).Item("codigobarra") + "...!")
                                    Exit Sub
                                End If
                            End If
                            ultimoinventario = ""
                            ultimoinventario = sentFuncion.fechaUltimoInventario(CLng(dtDetalle.Rows(i - 1).Item("codproducto")), CLng(TextBox6.Tag))
                            If ultimoinventario <> "" Then
                                If CDate(Label6.Text) < CDate(ultimoinventario) Then
                                    Mensaje("Fecha de comprobante menor a fecha de ultimo inventario del producto " + dtDetalle.Rows(i - 1).Item("codigobarra") + "...!")
                                    Exit Sub
                                End If
                            End If
                        Next
                        ' Any row in MOVIASIENTOMOVI for this transfer makes the maximum code
                        ' greater than 0, and that blocks the cancellation.
                        If sentFuncion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & Val(TextBox4.Tag) & " ") > 0 Then
                            Mensaje("Esta transferencia no se puede anular porque ya fue generado el asiento correspondiente")
                        Else
                            ' Two steps: Anular records the cancellation with the header values
                            ' and totals, and eliminar then runs with the same branches and detail
                            ' rows. The form is cleared only when both return True.
                            If sentTransferencia.Anular(CLng(TextBox4.Tag), CLng(TextBox5.Tag), CLng(TextBox6.Tag), dtDetalle, CLng(TextBox3.Tag), EmpCodigo, TextBox4.Text, moneda, cotizacion1, cotizacion2, Label6.Text, importe, cantidad_total, UsuCodigo) = True Then
                                If sentTransferencia.eliminar(CLng(TextBox4.Tag), CLng(TextBox5.Tag), CLng(TextBox6.Tag), dtDetalle) = True Then
                                    Call Mensaje("Transferencia anulada correctamente")
                                    Call Limpiar()
                                Else
                                    Call Mensaje("Transferencia no ha sido anulada")
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The detail comes from drDetalleCheck2, keyed by the transfer code held in TextBox4.Tag.
    ''' </summary>
    Public Sub CargarDetalle()
        dtDetalle = sentTransferencia.drDetalleCheck2(Val(TextBox4.Tag))
    End Sub

    ''' <summary>
    ''' Enter moves on to the number box. '*' (42) opens the voucher-type search and copies the
    ''' chosen key and number when one is picked. Setting kcode to 0 marks the '*' as handled, so it
    ''' is not typed into the box.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim kcode As Short = CShort(Asc(e.KeyChar))
        If kcode = 13 Then
            TextBox4.Focus()
        End If
        'Para buscar
        If kcode = 42 Then
            Call Buscar_Tabla_Ultimo(" TIPOCOMPROBANTE", " DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", " AnularTransferencia", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
            End If
            kcode = 0
        End If
        If kcode = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox3. The search is limited to the voucher type already in TextBox3.Tag
    ''' and to the company, and it also fills Label6 with the transfer date in dd/mm/yyyy form.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim kcode As Short = CShort(Asc(e.KeyChar))
        If kcode = 13 Then
            cmdAnular.Focus()
        End If

        'Para buscar
        If kcode = 42 Then
            Call Buscar_Tabla_Ultimo("TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", " CODTRANSFERENCIA", "NUMTRANSFERENCIA", "Transferencia", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            kcode = 0
        End If
        If kcode = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down both move focus to the other box, since the form has only two input fields.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Fills Label20 with the voucher description and shows whatever message the dependent
    ''' validation returns.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Call Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim Fecha_Comp As New Label
        ' A number typed by hand leaves Label6 empty, because TextChanged clears it. The date is
        ' then taken as the latest transfer date for that voucher type and number, so the
        ' validation below can match on date as well.
        If TextBox4.Text.Trim <> "" Then
            If Label6.Text.Trim = "" Then
                Label6.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),MAX(FECHATRANSFERENCIA), 103) ", "TRANFERENCIA ", " CODCOMPROBANTE = " & TextBox3.Tag & " AND NUMTRANSFERENCIA ", TextBox4.Text.Trim(), EmpCodigo, True)
            End If
        End If

        Call Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox4, Label6, "CODTRANSFERENCIA", "TRANFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA, 103)", "CODCOMPROBANTE = " & TextBox3.Tag & " AND FECHATRANSFERENCIA = '" & Label6.Text.Replace("'", "''") & "' AND NUMTRANSFERENCIA", EmpCodigo))
        ' The origin branch (CODSUCURSAL) goes to TextBox5 and Label10, and the destination branch
        ' (SUCURSALDESTINO) to TextBox6 and Label11; each Tag holds the code and each Text the
        ' trimmed branch number. An empty number resets the whole form instead.
        If TextBox4.Text <> "" Then
            codSucursal = sentFuncion.Validar_Tabla("CODSUCURSAL", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo, True)
            TextBox5.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo, True)
            TextBox5.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(NUMSUCURSAL))", " SUCURSAL ", "CODSUCURSAL ", codSucursal, EmpCodigo, True)
            Label10.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(DESSUCURSAL))", " SUCURSAL ", "CODSUCURSAL ", codSucursal, EmpCodigo, True)
            codSucursal = sentFuncion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo, True)
            TextBox6.Tag = sentFuncion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), EmpCodigo, True)
            TextBox6.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(NUMSUCURSAL))", " SUCURSAL ", "CODSUCURSAL ", codSucursal, EmpCodigo, True)
            Label11.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(DESSUCURSAL))", " SUCURSAL ", "CODSUCURSAL ", codSucursal, EmpCodigo, True)
            Call CargarDetalle()
        Else
            Call Limpiar()
        End If

    End Sub

    ''' <summary>
    ''' Clearing the date here means a date left over from an earlier transfer is never used to
    ''' validate a newly typed number.
    ''' </summary>
    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        Label6.Text = ""
    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    ''' <summary>
    ''' Validating does nothing, so focus is never held here; all checks on the number happen in the
    ''' Validated handler.
    ''' </summary>
    Private Sub TextBox4_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox4.Validating

    End Sub

    Private Sub WinPopup1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WinPopup1.Load

    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click

    End Sub

End Class
End Namespace
