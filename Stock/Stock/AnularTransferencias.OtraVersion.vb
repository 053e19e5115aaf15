' Windows form that cancels a stock transfer. The user picks a voucher type in TextBox3 and a
' transfer number in TextBox4, either by typing or through the '*' lookup. Validating TextBox4
' resolves the transfer code into its Tag and fills in the origin branch, destination branch,
' stamp, detail table and cost total. Anular can only work once that validation has run; it runs
' several blocking checks, asks for confirmation, then calls SentTransferencias.anular with that
' state. Window size and the gradient colors are read from OndaNet.xml on load and written back on
' closing.
Imports Funcion.Funcion
Imports BD.BD
Imports SentBackup.SentBackup
Imports SentTransferencias.Transferencias
Imports System.Data.SqlClient

Namespace Stock
Public Class AnularTransferencias
    ''' <summary>
    ''' Data access object that supplies the detail rows and performs the cancellation.
    ''' </summary>
    Dim SentTransferencias As New Global.SentTransferencias.Transferencias
    ''' <summary>
    ''' Origin branch of the transfer, filled by TextBox4_Validated, reset to 0 by Limpiar and
    ''' passed to anular.
    ''' </summary>
    Dim codSucursal As Long
    ''' <summary>
    ''' Replaced by CargarDetalle with the transfer's detail rows and handed to anular; until then
    ''' it is the empty table created here.
    ''' </summary>
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtCobranza As New DataTable("COBRANZA")
    ''' <summary>
    ''' Color names set only by ColorChanged and written to the configuration file by _Closing.
    ''' </summary>
    Dim color1, color2 As String
    ''' <summary>
    ''' Shared reader opened and closed inside CargarDetalle.
    ''' </summary>
    Dim dr As SqlDataReader

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Repaints so the background gradient follows the color pickers, and keeps the color names for
    ''' _Closing to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _
      TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' Any painting error is swallowed, so a failure leaves the background unpainted instead of
    ''' raising. Finally disposes the brush on both paths.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim linearBrush As Drawing.Brush

        Try

            linearBrush = _
                New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, _
                BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linearBrush, Me.ClientRectangle)

        Catch 

        Finally

            If linearBrush IsNot Nothing Then linearBrush.Dispose()

        End Try


    End Sub

#Region "Metodos"

#Region "Metodos Privados"

    ''' <summary>
    ''' The gradient is sized from ClientRectangle, so every resize forces a repaint.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()

    End Sub


    ''' <summary>
    ''' Clears the fields first, then restores window state and colors from the config file.
    ''' Pressing Esc while the form handles KeyPress closes it through Salir.
    ''' </summary>
    Private Sub AnularTransferencias_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        Limpiar()
        Configuraciones()

        TextBox3.Focus()

        AddHandler KeyPress, AddressOf Me.Salir

    End Sub
    ''' <summary>
    ''' Tags go back to 0 so a code from an earlier transfer cannot reach the next Anular.
    ''' </summary>
    Private Sub Limpiar()

        TextBox3.Tag = 0 : TextBox3.Text = "" : Label20.Text = ""
        TextBox4.Text = "" : TextBox2.Text = ""
        TextBox1.Tag = 0 : TextBox1.Text = "" : Label4.Text = ""
        ' The total box uses the configured number of decimals, CANDECIMALESIMPORTE.
        TxtMoneda4.Text = "" : TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        codSucursal = 0L

    End Sub

    ''' <summary>
    ''' Loads OndaNet.xml from the folder of the executing assembly and scans the add entries under
    ''' configuration/Usuario. A key equal to the form name sets the window state: "1" means
    ''' maximized and any other value means normal. Keys ending in Color1 and Color2 set the
    ''' gradient colors by name. For example, key "AnularTransferenciasColor1" with value "Navy"
    ''' makes TopLeftColor Navy.
    ''' </summary>
    Private Sub Configuraciones()

        Dim Stream As System.Reflection.Assembly
        Dim Sruta As String
        Dim Sdirectorio As String
        Dim Farchivo As System.IO.FileInfo
        Dim Oconftocu As System.Xml.XmlDocument
        Dim No As System.Xml.XmlNode

        Stream = Reflection.Assembly.GetExecutingAssembly
        Sruta = Stream.Location
        Sdirectorio = Sruta
        Sdirectorio = System.IO.Path.GetDirectoryName(Sruta)
        Farchivo = New System.IO.FileInfo(Sdirectorio & "\OndaNet.xml")
        Oconftocu = New System.Xml.XmlDocument
        Oconftocu.Load(Farchivo.FullName)
        ' There is no error handling, so a missing file or a missing configuration/Usuario node
        ' raises inside Load.
        For Each No In Oconftocu("configuration")("Usuario")
            If No.Name = "add" Then
                If No.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If No.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If No.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then



                    Me.TopLeftColor.Color = Color.FromName(No.Attributes.GetNamedItem("value").Value.ToString)


                End If
                If No.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(No.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub

#End Region

#Region "Metodos Friend"

    ''' <summary>
    ''' Mirrors Configuraciones by writing the current window state and color names back into the
    ''' matching add entries. Only existing entries are updated and none are created. The close is
    ''' never cancelled.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim Stream As System.Reflection.Assembly
        Dim Sruta As String
        Dim Sdirectorio As String
        Dim Farchivo As System.IO.FileInfo
        Dim Oconftocu As System.Xml.XmlDocument
        Dim No As System.Xml.XmlNode

        Stream = Reflection.Assembly.GetExecutingAssembly
        Sruta = Stream.Location
        Sdirectorio = Sruta
        Sdirectorio = System.IO.Path.GetDirectoryName(Sruta)
        Farchivo = New System.IO.FileInfo(Sdirectorio & "\OndaNet.xml")
        Oconftocu = New System.Xml.XmlDocument
        Oconftocu.Load(Farchivo.FullName)
        For Each No In Oconftocu("configuration")("Usuario")
            If No.Name = "add" Then
                If No.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        No.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        No.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If No.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    No.Attributes.GetNamedItem("value").Value = Me.color1
                End If
                If No.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    No.Attributes.GetNamedItem("value").Value = Me.color2
                End If
            End If
        Next
        ' Rewrites the whole configuration file.
        Oconftocu.Save(Farchivo.FullName)

    End Sub

    ''' <summary>
    ''' 27 is the Esc character.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then Me.Close()

    End Sub
#End Region

#End Region

#Region "Eventos de Controles"

    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click

        Anular()

    End Sub

#End Region

#Region "Funciones y Procedimientos"

    ''' <summary>
    ''' Runs its checks in order, and the first one that fails shows a message and exits before any
    ''' confirmation. It relies on TextBox4.Tag holding the transfer code set by TextBox4_Validated.
    ''' </summary>
    Private Sub Anular()

        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante") : TextBox3.Focus() : Exit Sub
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número") : TextBox4.Focus() : Exit Sub
        End If
        ' The message treats ESTADO 1 on the transfer as already cancelled.
        If funcion.Validar_Tabla("ESTADO", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), CStr(EmpCodigo)) = 1 Then
            Mensaje("Esta transferencia ya fue anulada") : TextBox3.Focus() : Exit Sub
        End If
        '''''verificacion de movimiento posterior
        If funcion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & Val(TextBox4.Tag) & " ") > 0 Then
            ' Any accounting movement row already linked to this transfer blocks cancellation.
            Mensaje("Esta transferencia no se puede eliminar porque ya fue generado el asiento correspondiente") : Exit Sub
        End If

        'verificar tpy
        If funcion.Maximo("CODTPY", "TPYSTOCK WHERE ESTADO = 1 AND CODTRANSFERENCIA = " & Val(TextBox4.Tag) & " AND CODVENTA IS NOT NULL") > 0 Then
            ' The TPY, simcard and equipment checks each look for active rows (ESTADO 1) of this
            ' transfer that already have a CODVENTA. Maximo above 0 means at least one such item
            ' was sold.
            Mensaje("La Transferencia contiene algunos TPY`S que ya fueron vendidos...") : Exit Sub
        End If

        'verificar simcard
        If funcion.Maximo("CODSIMCARD", "SIMCCARDSTOCK WHERE ESTADO = 1 AND CODTRANSFERENCIA = " & Val(TextBox4.Tag) & " AND CODVENTA IS NOT NULL") > 0 Then
            Mensaje("La Transferencia contiene algunos Simcard que ya fueron vendidos...") : Exit Sub
        End If

        'verificar equipo
        If funcion.Maximo("CODEQUIPO", "EQUIPOSSTOCK WHERE ESTADO = 1 AND CODTRANSFERENCIA = " & Val(TextBox4.Tag) & " AND CODVENTA IS NOT NULL") > 0 Then
            Mensaje("La Transferencia contiene algunos Equipos que ya fueron vendidos...") : Exit Sub
        End If

        ' Only a Yes answer proceeds; any other answer leaves the data unchanged.
        Dim _frmMensaje As New frmMensaje
        With _frmMensaje
            .lblMensaje.Text = "Desea anular el Comprobante"
            .ShowDialog()
            If .DialogResult = DialogResult.Yes Then
                ' Currency, both exchange rates and the date are re-read from TRANFERENCIA by the
                ' number text rather than the code. The Descripcion_Tabla column arguments splice
                ' SQL fragments so missing rates default to 0 and the date comes out in style 103
                ' (dd/mm/yyyy). TxtMonedaBase carries the total computed by CargarDetalle, and
                ' TextBox1.Tag carries the destination branch.
                If SentTransferencias.anular(TextBox4.Tag, codSucursal, dtDetalle, _
                                     TextBox3.Tag, EmpCodigo, TextBox4.Text, funcion.Validar_Tabla("CODMONEDA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, CStr(EmpCodigo)), _
                                     funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION1, 0", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, CStr(EmpCodigo)), _
                                     funcion.Descripcion_Tabla("'') AS NADA, ISNULL(COTIZACION2, 0", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, CStr(EmpCodigo)), _
                                     funcion.Descripcion_Tabla("'') AS NADA, CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, CStr(EmpCodigo)), _
                                     TxtMoneda4.TxtMonedaBase, UsuCodigo, _
                                     TextBox1.Tag) Then
                    ' Clearing after success keeps the same transfer from being submitted again.
                    Mensaje("Comprobante anulado correctamente") : Limpiar()
                Else
                    Mensaje("El registro no se ha anulado")
                End If
            End If
            .Dispose()
        End With
        TextBox3.Focus()

    End Sub

    ''' <summary>
    ''' Reloads dtDetalle for anular and sums CANTIDAD × COSTOULTIMO over the detail rows into
    ''' TxtMoneda4. The running total passes through the text box: each product is written, read
    ''' back into precio, and the sum is shown. For rows (2, 10.5) and (3, 4), the total is 21 and
    ''' then 33. With no rows, the box keeps whatever it held before.
    ''' </summary>
    Public Sub CargarDetalle()

        Dim precio As Decimal = 0

        dtDetalle = SentTransferencias.dtDetalle(Val(TextBox4.Tag))
        Dim cantidad, pcosto As Decimal
        dr = SentTransferencias.drDetalle(Val(TextBox4.Tag))
        Try
            While dr.Read
                cantidad = dr("CANTIDAD")
                pcosto = dr("COSTOULTIMO")
                TxtMoneda4.Text = cantidad * pcosto
                precio = precio + TxtMoneda4.Text
                TxtMoneda4.Text = precio
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            End While
        Finally
            ' Closes the reader even when a read or a conversion throws.
            dr.Close()
        End Try

    End Sub

#End Region


#Region "Procedimientos Form"

    ''' <summary>
    ''' Enter moves to the number field. '*' (42) opens the voucher type lookup; a key of "0" means
    ''' nothing was chosen, so the fields stay as they were. Marking the key handled keeps '*' out
    ''' of the text.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                                                                    Handles TextBox3.KeyPress

        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then TextBox4.Focus()

        If keyascii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", _
                         "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", _
                         "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox3.Tag = CStr(Campo_clave_tablas)
                TextBox3.Text = CStr(Campo_numero_tablas)
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' A NUL character is discarded.
        If keyascii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Enter moves focus to the cancel button. The '*' lookup lists only transfers with ESTADO 0 of
    ''' the voucher type in TextBox3.Tag, showing the date, branch, voucher type and stamp.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                                                                Handles TextBox4.KeyPress

        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then cmdAnular.Focus()

        If keyascii = 42 Then
            Buscar_Tabla("TRANFERENCIA T INNER JOIN SUCURSAL S ON " & _
                        "T.CODSUCURSAL = S.CODSUCURSAL INNER JOIN " & _
                        "TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE", _
                        "CONVERT(VARCHAR(10),T.FECHATRANSFERENCIA,103)", "T.CODTRANSFERENCIA", "T.NUMTRANSFERENCIA", _
                        "Buscar Comprobante de Transferencia", "T.ESTADO = 0 AND T.CODCOMPROBANTE = " & TextBox3.Tag & " AND T.CODEMPRESA = ", _
                        "", "", "S.DESSUCURSAL", "SUCURSAL", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "ISNULL(T.TIMBRADO, 0)", "Timbrado", "", "", "")

            ' Validated later re-derives the Tag from the Text, so the number shown is what
            ' counts.
            If Not Campo_clave_tablas = "0" Then TextBox4.Tag = Val(Campo_clave_tablas) : TextBox4.Text = CStr(Campo_numero_tablas)

            e.Handled = True
        End If

        If keyascii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Up and Down both jump to the transfer number field; TextBox4 does the reverse.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode

            Case Keys.Up ' Key up
                TextBox4.Focus()

            Case Keys.Down ' Key down
                TextBox4.Focus()

        End Select

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode

            Case Keys.Up ' Key up
                TextBox3.Focus()
            Case Keys.Down ' Key down
                TextBox3.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Delegates the check to the validation helper and shows whatever message it returns.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", _
                    "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", CStr(EmpCodigo)))

    End Sub

    ''' <summary>
    ''' Resolves the typed number to the transfer code first, because every lookup after it is keyed
    ''' by Val(TextBox4.Tag). Clearing the number clears the whole form, including the voucher type.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        Dim miLabel As New Label
        If Not TextBox4.Text = "" Then
            TextBox4.Tag = funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, CStr(EmpCodigo))
            codSucursal = funcion.Validar_Tabla("CODSUCURSAL", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), CStr(EmpCodigo))
            TextBox1.Tag = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), CStr(EmpCodigo))
            TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(TextBox1.Tag), CStr(EmpCodigo))
            Label4.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(DESSUCURSAL))", "SUCURSAL", "CODSUCURSAL", Val(TextBox1.Tag), CStr(EmpCodigo))
            TextBox2.Text = funcion.Descripcion_Tabla("TIMBRADO", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox4.Tag), CStr(EmpCodigo))
            ' Runs last so the detail table and total come from the transfer just resolved.
            CargarDetalle()
        Else
            Limpiar()
        End If

    End Sub

    ''' <summary>
    ''' Up goes back to the number field and Down moves to the destination branch.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up ' Key up
                TextBox4.Focus()

            Case Keys.Down ' Key down
                TextBox1.Focus()

        End Select

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

#End Region


End Class
End Namespace
