' Lets the user choose a branch, a voucher type, a range of transfer numbers and a range of dates.
' It then prints each matching stock transfer not yet marked as printed, using one of two Crystal
' Reports layouts chosen by the form's caption or Tag. A second button prints sales invoices or
' giro receipts with the same filter. Each field turns its typed number into an internal code kept
' in the control's Tag, and '*' opens a lookup whose result comes back through the shared Campo_*
' variables. Printing runs Validaciones, then ArmarCondicion into the condicion field, then a
' confirmation and a printer choice held in the shared nomImpresora, and finally a reader loop
' that prints row by row while counting printed and skipped records. Window state and the two
' gradient colours are read from ElriVo.xml next to the executable on load and written back on
' close.
Imports System.IO
Imports System.Xml
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Data.SqlClient
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.Shared


Namespace Stock
Partial Public Class RangoImpresionTransferencia
    Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Supplies the invoice reader that Imprimir walks, filtered by the condicion built on this
    ''' form.
    ''' </summary>
    Private Loco As New SentVentas.Ventas
    ''' <summary>
    ''' Colour names written back to ElriVo.xml in _Closing; only ColorChanged assigns them, so they
    ''' hold nothing until a picker reports a change.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' SQL filter fragment from ArmarCondicion. Both print buttons store it just before printing,
    ''' and the reader calls in Imprimir and ImprimirTransferencia read it.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Number of records actually sent to print in the current run; both print loops reset it to
    ''' zero at the start and report it in their Finally blocks.
    ''' </summary>
    Dim Cont As Long = 0
    ''' <summary>
    ''' Decimal places for the sales-invoice layout: 0 when the row's currency has DECIMALES = 0,
    ''' otherwise CANDECIMALESIMPORTE. Imprimir sets it per row before Impfactura reads it.
    ''' </summary>
    Dim candecimales As Integer
    ''' <summary>
    ''' Records reprint history and disables reprinting for each invoice Imprimir prints.
    ''' </summary>
    Dim objVentas As New SentVentas.Ventas
    ''' <summary>
    ''' Source of the transfer reader that ImprimirTransferencia walks.
    ''' </summary>
    Dim LocoCesar As New SentTransferencias.Transferencias
    Dim sentTransferencia As New SentTransferencias.Transferencias

#End Region

    'ColorPicker del GP
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaint first so OnPaintBackground redraws the gradient with the new colours, then keep
        ' their names for saving on close.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    'ColorPicker del GP
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Declared outside the Try so Finally can dispose it even when construction throws.
        Dim b As Brush = Nothing
        Try
            ' The gradient runs from the top-left colour to the bottom-right colour along the
            ' diagonal. A zero-sized client area, as when minimized, makes the brush constructor
            ' throw; the empty Catch then leaves the background unpainted instead of failing the
            ' paint.
            b = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, _
                             BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub

    'Redimensionamiento
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Forces a full repaint so the diagonal gradient is recomputed for the new client size,
        ' rather than only the newly exposed strip being painted.
        Refresh()
    End Sub

    'Configuracion del Formulario
    Private Sub Configuraciones()
        ' ElriVo.xml must sit in the same folder as the executing assembly; XmlDocument.Load
        ' throws if it is missing, and that exception escapes through the form's Load.
        Dim informacion As Assembly
        Dim direcapp As String
        Dim direcxml As String
        informacion = System.Reflection.Assembly.GetExecutingAssembly
        direcapp = informacion.Location
        direcxml = direcapp
        direcxml = Path.GetDirectoryName(direcxml)
        Dim configFile As New FileInfo(direcxml & "\ElriVo.xml")
        Dim configDoc As New XmlDocument
        configDoc.Load(configFile.FullName)
        ' Walks the add nodes under configuration/Usuario, matching keys against the form's Name.
        ' For a form named X, key X gives the window state ('1' maximized, anything else normal),
        ' and keys XColor1 and XColor2 give the picker colours by name. Every add node needs key
        ' and value attributes, otherwise GetNamedItem returns Nothing and reading its Value
        ' throws.
        For Each nodo As XmlNode In configDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString()) Then
                    If (nodo.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1") Then
                    ' Color.FromName turns the stored name back into a colour, the inverse of the
                    ' Color.Name text saved in _Closing.
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2") Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub


    'Configuracion de Salida del Usuario
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Reopens the same file and rewrites only the values of keys that already exist; no add
        ' node is created here, so a form whose keys are absent keeps no settings.
        Dim informacion As Assembly
        Dim direcapp As String
        Dim direcxml As String
        informacion = System.Reflection.Assembly.GetExecutingAssembly
        direcapp = informacion.Location
        direcxml = direcapp
        direcxml = Path.GetDirectoryName(direcxml)
        Dim configFile As New FileInfo(direcxml & "\ElriVo.xml")
        Dim configDoc As New XmlDocument
        configDoc.Load(configFile.FullName)
        For Each nodo As XmlNode In configDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString()) Then
                    ' Any state other than Maximized, including Minimized, is stored as '0' and
                    ' restored as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1") Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2") Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The save happens inside the Closing handler, so a write failure surfaces as an exception
        ' during the close.
        configDoc.Save(configFile.FullName)
    End Sub

    'Para salir con ESC
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Esc (27) closes the form; this handler is attached to the form's KeyPress in Texto, not
        ' by Handles.
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Clears visible text and labels but not the Tag codes resolved during validation, so
    ''' validation of TextBox2 and TextBox3 can still see the last resolved voucher code. It
    ''' re-enables the transfer print button and disables cmdimpgiros, which nothing in this form
    ''' enables again.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TextBox11.Text = "" 'numvendedor
        TextBox12.Text = "" 'numvendedor
        Label7.Text = ""
        Label9.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label16.Text = ""
        TextBox1.Focus()
        Label14.Text = ""
        cmdImprimir.Enabled = True
        cmdimpgiros.Enabled = False
    End Sub
    'Agregar textos
    Private Sub Texto()
        Label1.Text = "Sucursal*"
        Label3.Text = "Desde Transferencia*"
        Label4.Text = "Hasta Transferencia*"
        Label5.Text = "Desde Fecha*"
        Label6.Text = "Hasta Fecha*"
        Label8.Text = "Tipo Comprobante*"
        cmdImprimir.Text = "&Imprimir"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdImprimir, "Imprime el Rango de Transferencias")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label14.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        ' Texto runs once from _Load, so Salir is attached a single time; calling Texto again
        ' would attach it twice.
        AddHandler KeyPress, AddressOf Salir
        Label14.Text = ""
    End Sub

    ''' <summary>
    ''' Limpiar resets the fields, AsignarEventos hooks the controls, Configuraciones applies the
    ''' saved window state and colours before the first paint, and Texto sets captions and adds the
    ''' Esc handler.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        Texto()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Enter moves on in the order branch, voucher type, from number, to number, from date, to
    ''' date, print. '*' opens the branch lookup; results come back in the shared Campo_* variables,
    ''' and a key of "0" means nothing was chosen. Only Text and Label2 are set here; the Tag code
    ''' is filled when Validated runs on leaving the box. A key whose Asc is 0 is swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TextBox4.Focus()
        If Tecla = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Campo_clave_tablas <> "0" Then
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
                If Label2.Text = "0" Then
                    Label2.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TextBox3.Focus()
        If Tecla = 42 Then
            If TextBox4.Text.Trim.Length > 0 Then
                ' The transfer lookup needs the voucher type first because its filter uses
                ' TextBox4.Tag. NUMTRANSFERENCIA sits where the branch lookup passes its
                ' description column, so the chosen number comes back in Campo_descripcion_tablas;
                ' the date, formatted with SQL Server style 103 (dd/mm/yyyy), fills the number
                ' slot.
                Buscar_Tabla("TRANFERENCIA", "NUMTRANSFERENCIA", "CODTRANSFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "Buscar Transferencias", "CODCOMPROBANTE = " & TextBox4.Tag & " AND CODEMPRESA = ")
                If Campo_clave_tablas <> "0" Then
                    TextBox2.Text = Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then Fecha1.Focus()
        If Tecla = 42 Then
            If TextBox4.Text.Trim.Length > 0 Then
                Buscar_Tabla("TRANFERENCIA", "NUMTRANSFERENCIA", "CODTRANSFERENCIA", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)", "Buscar Transferencias", "CODCOMPROBANTE = " & TextBox4.Tag & " AND CODEMPRESA = ")
                If Campo_clave_tablas <> "0" Then
                    ' Same transfer lookup as the from-number box, writing the chosen number into
                    ' the to-number box.
                    TextBox3.Text = Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TextBox2.Focus()
        If Tecla = 42 Then
            ' Like the branch lookup, this sets only the text and label and leaves TextBox4.Tag to
            ' TextBox4_Validated, which also picks the printer.
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipos Comprobantes")
            If Campo_clave_tablas <> "0" Then
                TextBox4.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then Fecha2.Focus()
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then cmdImprimir.Focus()
        If Tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Up and Down follow the same order as Enter; Up from the first box wraps to the to-date
    ''' field.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                cmdImprimir.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The voucher-type box sits between the branch box and the from-number box in the Up/Down
    ''' order.
    ''' </summary>
    Private Sub _KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            ' Tag receives CODSUCURSAL for the typed NUMSUCURSAL in the current company, with 0
            ' meaning not found. ArmarCondicion filters by this Tag, not by the visible text.
            TextBox1.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Código no existe...")
                TextBox1.Text = ""
                Label2.Text = ""
                TextBox1.Focus()
            Else
                Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
                ' A description of "0" counts as none found and is shown blank.
                If Label2.Text = "0" Then
                    Label2.Text = ""
                End If
            End If
        End If
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length > 0 Then
            If TextBox4.Text.Trim.Length > 0 Then
                ' The number is checked only within the selected voucher type, so the lookup runs
                ' only when TextBox4 has text. If TextBox4 is empty, the Tag left by an earlier
                ' validation decides whether the number is kept.
                TextBox2.Tag = funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox2.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox4.Tag & " ")

            End If
            If TextBox2.Tag = 0 Then
                Mensaje("Número de Factura no existe..")
                TextBox2.Text = ""
                TextBox2.Focus()
            End If
        End If
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim.Length > 0 Then
            If TextBox4.Text.Trim.Length > 0 Then
                TextBox3.Tag = funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox3.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox4.Tag & " ")
            End If
            If TextBox3.Tag = 0 Then
                Mensaje("Número de Factura no existe..")
                TextBox3.Text = ""
                TextBox3.Focus()
            End If
        End If

    End Sub


    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim.Length > 0 Then
            nomImpresora = ""       'Se puso asi, para que no se violara la FK
            ' Tag gets CODCOMPROBANTE for the typed type number; the transfer lookups, validations
            ' and ArmarCondicion all use this code.
            TextBox4.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE ", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
            If TextBox4.Tag = 0 Then
                Mensaje("Código no existe...")
                TextBox4.Text = ""
                Label9.Text = ""
                TextBox4.Focus()
            Else
                Label9.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
                If Label9.Text = "0" Then
                    Label9.Text = ""
                End If
                Try
                    ' Gets the printer for this voucher type on this machine from DETPC by
                    ' comparing the IP column with IpMaquina. The key-column argument carries an
                    ' extra CODCOMPROBANTE condition in front of IP.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", " CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                Catch
                    ' On a lookup error the voucher type is discarded completely, so the user has
                    ' to enter it again.
                    Mensaje("A ocurrido un error con el nombre de impresora ")
                    nomImpresora = ""
                    TextBox4.Tag = 0
                    TextBox4.Text = ""
                    Label9.Text = ""
                Finally
                    ' Finally also runs after the Catch, so a failed lookup ends with the "no
                    ' valid printer" message as well. A name that is empty or "0" counts as none.
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida")
                    Else
                        ' A name is kept only if PrinterSettings.IsValid reports the printer as
                        ' installed here; otherwise nomImpresora is cleared, and GIROSTIGO will
                        ' then ask for a printer again.
                        Dim Impresora As New PrintDocument() 'Codigo que verifica si la impresora en sustituir se encuentra instalada, y esta puede ser usada
                        Impresora.PrinterSettings.PrinterName = nomImpresora
                        If Not Impresora.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida")
                            nomImpresora = ""
                        End If
                        Impresora.Dispose()
                    End If
                End Try
            End If
        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Shows whatever message the date control produced for its last entry.
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Both print buttons share the same validation and filter; this one prints transfers.
    ''' condicion must be set before ImprimirComprobante because ImprimirTransferencia reads it.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        If Validaciones() = True Then
            condicion = ArmarCondicion()
            ImprimirComprobante()
        End If
    End Sub

    ''' <summary>
    ''' The checks run in order and stop at the first failure, moving focus to the field that needs
    ''' fixing.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length > 0 Then
            ' Numbers are compared as strings, character by character; for example, from 0005 to
            ' 0012 passes because the third characters, 0 and 1, decide it.
            If TextBox2.Text > TextBox3.Text Then
                Mensaje("Desde Número debe ser menor que Hasta...")
                TextBox2.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Compared only when both dates are set; a single date is allowed and becomes an
            ' open-ended bound in ArmarCondicion.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La Fecha debe ser mayor...")
                Fecha2.Focus()
                Return False
            End If
        End If
        'Para obligar a ingresar el tipo de comprobante
        If TextBox4.Text.Trim.Length = 0 Then
            Mensaje("Ingrese un Tipo de Comprobante...")
            TextBox4.Focus()
            Return False
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length = 0 Then
            Mensaje("Ingrese un tipo de comprobante... o un vendedor ")
            TextBox1.Focus()
            Return False
        End If
        ' A range needs a start, either a from-number or a from-date; a to-number or to-date on
        ' its own is not enough.
        If TextBox2.Text.Trim.Length = 0 And Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese un número de comprobante... o una fecha ")
            TextBox2.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Every fragment starts with AND and uses alias T, so the result can only follow an existing
    ''' condition in a query where T is defined. Branch and voucher type use the Tag codes, and
    ''' numbers are quoted with embedded quotes doubled. Example: branch Tag 5, from-number 100, no
    ''' to-number, no dates and type Tag 7 give " AND T.CODSUCURSAL = 5  AND T.NUMTRANSFERENCIA
    ''' &gt;= '100' AND T.CODCOMPROBANTE = 7 ".
    ''' </summary>
    Public Function ArmarCondicion() As String
        Dim Filtro As String = ""
        If TextBox1.Text.Trim.Length > 0 Then
            Filtro = Filtro & " AND T.CODSUCURSAL = " & TextBox1.Tag & " "
        End If
        ' Both numbers give an inclusive BETWEEN, only one gives a one-sided bound, and neither
        ' adds no number filter.
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length > 0 Then
            Filtro = Filtro & " AND T.NUMTRANSFERENCIA BETWEEN '" & TextBox2.Text.Replace("'", "''") & "' AND '" & TextBox3.Text.Replace("'", "''") & "'"
        End If
        If TextBox2.Text.Trim.Length = 0 And TextBox3.Text.Trim.Length > 0 Then
            Filtro = Filtro & " AND T.NUMTRANSFERENCIA <= '" & TextBox3.Text.Replace("'", "''") & "'"
        End If
        If TextBox2.Text.Trim.Length > 0 And TextBox3.Text.Trim.Length = 0 Then
            Filtro = Filtro & " AND T.NUMTRANSFERENCIA >= '" & TextBox2.Text.Replace("'", "''") & "'"
        End If
        ' Dates go in as the controls' FechaCadena text inside CAST(... AS DATETIME), so SQL
        ' Server parses them with the session's date format.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            Filtro = Filtro & " AND T.FECHATRANSFERENCIA  >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST(T.FECHATRANSFERENCIA  AS DATETIME) <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            Filtro = Filtro & " AND T.FECHATRANSFERENCIA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            Filtro = Filtro & " AND T.FECHATRANSFERENCIA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If TextBox4.Text.Trim.Length > 0 Then
            Filtro = Filtro & " AND T.CODCOMPROBANTE = " & TextBox4.Tag & " "
        End If
        Return Filtro
    End Function


    ''' <summary>
    ''' Asks for confirmation, then shows a new PrintDialog; the printer picked there replaces any
    ''' nomImpresora found by TextBox4_Validated. Cancelling either dialog ends with "Transferencia
    ''' no impresa" and prints nothing.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Esta seguro que desea imprimir el rango de Transferencias"
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            Dim PD As System.Windows.Forms.PrintDialog
            PD = New System.Windows.Forms.PrintDialog
            PD = New System.Windows.Forms.PrintDialog
            Try
                PD.Document = Nothing
                PD.AllowSomePages = False
            Catch ex As Exception
                MsgBox(ex.ToString())
                Exit Sub
            End Try
            If PD.ShowDialog = DialogResult.OK Then
                ' Only the printer name is taken from the dialog; its page range and copy count
                ' are not used.
                nomImpresora = PD.PrinterSettings.PrinterName
            Else
                nomImpresora = ""
            End If
            If nomImpresora = "" Then
                Mensaje("Transferencia no impresa")
            Else
                Mensaje("Imprimiendo Transferencias")
                ImprimirTransferencia()
            End If
        Else
            Mensaje("Transferencia no impresa")
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Prints the sales invoices matched by condicion. When the voucher type text is GIRC or RC, a
    ''' row prints only if its DIRENVIO holds an operation number beyond the bare prefix. Otherwise
    ''' a row prints only if its print state is not 1 and it has a TIMBRADO. Skipped rows are
    ''' counted in facturas and their numbers joined into nrofact.
    ''' </summary>
    Private Sub Imprimir()
        Cont = 0
        Dim facturas As Decimal = 0
        Dim nrofact As String = ""
        Dim Data As SqlClient.SqlDataReader = Loco.ObtenerFacturas(condicion, EmpCodigo)
        ' Matches the visible type number, not the Tag code.
        If TextBox4.Text = "GIRC" Or TextBox4.Text = "RC" Then
            Try
                While Data.Read
                    Label16.Text = funcion.Descripcion_Tabla("DIRENVIO", "VENTAS", "CODVENTA", Data("CODVENTA"), EmpCodigo)
                    ' A blank value, or only one of the two label prefixes, means no operation
                    ' number was entered.
                    If Label16.Text = "" Or Label16.Text = "NºREF.TRANS.:" Or Label16.Text = "NºOPERACION.:" Then
                        Mensaje("Esta factura no posee un Nº de operación para su impresión " & Data("NUMVENTA"))
                        facturas = facturas + 1
                        If nrofact = "" Then
                            nrofact = Data("NUMVENTA")
                        Else
                            nrofact = nrofact & " - " & Data("NUMVENTA")
                        End If
                    Else
                        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Data("CODMONEDA"), EmpCodigo) = 0 Then
                            candecimales = 0
                        Else
                            candecimales = CANDECIMALESIMPORTE
                        End If
                        ' Cont counts the row once Impfactura returns, including when Impfactura
                        ' only shows its missing-collector message and prints nothing.
                        Impfactura(nomImpresora, Data("CODVENTA"), Data("NUMVENTA"))
                        Cont = Cont + 1
                        ' A row whose ESTADOIMPRESION is 0 gets a reprint record first; every
                        ' printed row then has reprinting disabled.
                        If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", Data("CODVENTA"), EmpCodigo) = 0 Then
                            objVentas.Insertar_reimpresion_venta(Data("CODVENTA"), UsuCodigo, EmpCodigo, SucCodigo, TextBox4.Tag, Data("NUMVENTA"))

                        End If
                        objVentas.Deshabilitar_Reimpresion(Data("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                    End If
                End While
            Catch ex As Exception
                ' Any failure is rethrown as a new Exception carrying only the message text;
                ' Finally still reports the counts and closes the reader before it propagates.
                Throw New Exception(Err.Description)
            Finally
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If facturas > 0 Then
                    Mensaje("No fueron impresas " & facturas & " Facturas porque no poseen un Nº de Operación")
                End If
                ' Set even when nothing was skipped, in which case the list is empty. Example:
                ' rows 001, 002 and 003 with 002 and 003 skipped give facturas 2 and a list ending
                ' "002 - 003 ".
                Label14.Text = "No fueron impresas las facturas con número: " & nrofact & " "
                Data.Close()
            End Try
        Else
            Try
                While Data.Read
                    ' In this branch a state of 1 means reprinting is not enabled for the row, so
                    ' it is skipped.
                    If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", Data("CODVENTA"), EmpCodigo) = 1 Then
                        Mensaje("Esta factura no está habilitada para su reimpresión " & Data("NUMVENTA"))
                        facturas = facturas + 1
                        If nrofact = "" Then
                            nrofact = Data("NUMVENTA")
                        Else
                            nrofact = nrofact & " - " & Data("NUMVENTA")
                        End If
                    Else
                        ' ISNULL turns a missing TIMBRADO into an empty string, so a NULL and an
                        ' empty value both cause the row to be skipped.
                        Label16.Text = funcion.Descripcion_Tabla("ISNULL(TIMBRADO,'')", "VENTAS", "CODVENTA", Data("CODVENTA"), EmpCodigo)
                        If Label16.Text <> "" Then
                            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Data("CODMONEDA"), EmpCodigo) = 0 Then
                                candecimales = 0
                            Else
                                candecimales = CANDECIMALESIMPORTE
                            End If
                            Impfactura(nomImpresora, Data("CODVENTA"), Data("NUMVENTA"))
                            Cont = Cont + 1
                            If funcion.Validar_Tabla("ESTADOIMPRESION", "VENTAS", "CODVENTA", Data("CODVENTA"), EmpCodigo) = 0 Then
                                objVentas.Insertar_reimpresion_venta(Data("CODVENTA"), UsuCodigo, EmpCodigo, SucCodigo, TextBox4.Tag, Data("NUMVENTA"))
                            End If
                            objVentas.Deshabilitar_Reimpresion(Data("CODVENTA"), SucCodigo, TextBox4.Tag, EmpCodigo, UsuCodigo)
                        Else
                            facturas = facturas + 1
                            If nrofact = "" Then
                                nrofact = Data("NUMVENTA")
                            Else
                                nrofact = nrofact & " - " & Data("NUMVENTA")
                            End If
                        End If
                    End If
                End While
            Catch ex As Exception
                Throw New Exception(Err.Description)
            Finally
                If Cont = 0 Then
                    Mensaje("No existen rangos de Facturas para la impresión")
                    Label7.Text = ""
                Else
                    Mensaje("Fueron Cargadas " & Cont & " Facturas")
                    Label7.Text = "Cantidad de Facturas a Imprimir : " & Cont & " "
                End If
                If facturas > 0 Then
                    Mensaje("No fueron impresas:  " & facturas & " Facturas porque no estan autorizadas o no poseen Nro. de Timbrado")
                End If
                Label14.Text = "No fueron impresas:  " & nrofact & " "
                Data.Close()

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Looks up the collector of the cash receipt that paid this sale; if the result is blank, a
    ''' critical message box stops the printing, though the caller still counts the row. The
    ''' condition strings end in dashes, which start a T-SQL line comment. Otherwise the layout
    ''' depends on the visible voucher type: GIRC prints a giro slip, RC a giro receipt and anything
    ''' else a sales slip. Only the sales slip uses the per-row candecimales; the giro layouts
    ''' always get CANDECIMALESIMPORTE.
    ''' </summary>
    Sub Impfactura(ByVal nomImpresora As String, ByVal codventa As Long, ByVal numventa As String)
        Dim comision As String = ""
        comision = funcion.Descripcion_Tabla("CO.DESCOBRADOR", "COBRADOR CO, CAJA CA, CAJAINGRESOS CI, CAJAFACTURASCOBRADAS CB, VENTAS V", "V.CODVENTA = " & codventa & " AND CA.CODCOBRADOR = CO.CODCOBRADOR AND CI.NUMCAJA = CA.NUMCAJA AND CI.CODINGRESO = CB.CODINGRESO AND CB.CODVENTA = V.CODVENTA AND V.CODEMPRESA = " & EmpCodigo & " -----", "CARLOS BENITEZ ROJAS", EmpCodigo)
        Dim monto As Decimal = 0
        monto = funcion.Descripcion_Tabla("'') AS NADA, SUM((CFC.IMPORTE*CFC.COTIZACION1)/CI.COTIZACION1", "CAJAINGRESOS CI, CAJAFORMACOBRO CFC, VENTAS V, CAJAFACTURASCOBRADAS CF ", "V.CODVENTA = " & codventa & " AND V.CODEMPRESA = " & EmpCodigo & " AND CFC.CODINGRESO = CI.CODINGRESO AND CI.CODINGRESO = CF.CODINGRESO AND CF.CODVENTA = V.CODVENTA ------------", "CARLOS BENITEZ ROJAS", EmpCodigo)
        If comision.Trim = String.Empty Then
            MsgBox("Cobrador no esta definido o fue eliminado...Verifique!!!", MsgBoxStyle.Critical, "Cobrador")
        Else
            If TextBox4.Text = "GIRC" Then
                informe.ImprimirBoletaGiros(nomImpresora, CLng(codventa), SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez)
            ElseIf TextBox4.Text = "RC" Then
                informe.ImprimirBoletaGirosRecibo(nomImpresora, CLng(codventa), SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez)
            Else
                informe.ImprimirBoletaVenta(nomImpresora, CLng(codventa), SucCodigo, DesCobrador, candecimales, EmpCodigo, "0", PuertoTicket, "", "", " ", "", "")
            End If
            ' Refresh repaints the label at once, because the print loop keeps the UI thread busy
            ' until it ends.
            Label7.Text = "Cargando Factura Nº " & numventa & " "
            Label7.Refresh()
        End If


    End Sub


    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        ' descripcion_rango fills Label13 from the vendor number and returns a message, which
        ' Mensaje shows.
        Mensaje(funcion.descripcion_rango(TextBox11, Label13, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Unlike the other boxes, the vendor boxes mark Up and Down as handled after moving focus.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                cmdImprimir.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Characters not found in StringCadena are dropped. The '*' check comes after this filter,
        ' so the vendor lookup opens only if '*' is in StringCadena. Unlike the branch lookup,
        ' this one stores the chosen key in Tag straight away.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then TextBox12.Focus()
        End If
        If Tecla = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                ' Enter goes to whichever print button is enabled.
                If cmdImprimir.Enabled Then
                    cmdImprimir.Focus()
                Else
                    cmdimpgiros.Focus()
                End If
            End If
        End If
        If Tecla = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub


    Private Sub cmdimpgiros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdimpgiros.Click
        ' Same validation and filter as the transfer button, after which GIROSTIGO prints
        ' invoices.
        If Validaciones() = True Then
            condicion = ArmarCondicion()
            GIROSTIGO()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, the loop keeps asking while no printer is set. Each OK re-reads the
    ''' DETPC printer for this branch, voucher type and machine IP, and keeps it only if it is
    ''' installed. Cancel leaves the loop with no printer, and nothing prints. A printer already set
    ''' by TextBox4_Validated or by an earlier print run skips the loop entirely.
    ''' </summary>
    Private Sub GIROSTIGO()
        Dim FRM As New frmMensaje
        FRM.lblMensaje.Text = "Esta seguro que desea imprimir el rango de Facturas"
        FRM.ShowDialog()
        If FRM.DialogResult = Windows.Forms.DialogResult.Yes Then
            While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Impresión de Factura") = MsgBoxResult.Ok Then
                    ' Unlike TextBox4_Validated, this lookup also filters by branch through
                    ' TextBox1.Tag.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim Impresora As New PrintDocument() 'Codigo que verifica si la impresora en sustituir se encuentra instalada, y esta puede ser usada
                    Impresora.PrinterSettings.PrinterName = nomImpresora
                    If Not Impresora.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    Impresora.Dispose()
                Else
                    Exit While
                End If
            End While
            If nomImpresora = "" Then
                Mensaje("Factura no impresa")
            Else
                Mensaje("Imprimiendo Facturas")
                Imprimir()
            End If
        Else
            Mensaje("Factura no impresa")
        End If
        FRM.Dispose()
    End Sub

    ''' <summary>
    ''' Collects account-holder data from ClienteGirosR and contact data from ClienteGiros, each
    ''' shown modally while this form is disabled, then prints a giro slip with those values.
    ''' Cancelling the first dialog leaves its four values unset and carries on; cancelling the
    ''' second prints nothing.
    ''' </summary>
    Private Sub ImprimirComprobantegiros(ByVal codventa As Long)
        Dim frmcliente As New ClienteGirosR
        Me.Enabled = False
        Dim nrocuenta As String
        frmcliente.TextBox2.Text = nrocuenta
        Dim titular As String
        frmcliente.TextBox4.Text = titular
        Dim documento As String
        frmcliente.TextBox6.Text = documento
        Dim tipodoc As String
        frmcliente.TextBox5.Text = tipodoc
        If frmcliente.ShowDialog = Windows.Forms.DialogResult.OK Then
            nrocuenta = frmcliente.TextBox2.Text
            titular = frmcliente.TextBox4.Text
            documento = frmcliente.TextBox6.Text
            tipodoc = frmcliente.TextBox5.Text
        End If
        frmcliente.Dispose()
        Me.Enabled = True
        Dim frmclienteg As New ClienteGiros
        Me.Enabled = False
        Dim telefono As String
        frmclienteg.TextBox2.Text = telefono
        Dim direccion As String
        frmclienteg.TextBox4.Text = direccion
        Dim lugar As String
        frmclienteg.TextBox6.Text = lugar
        Dim cargo As String
        frmclienteg.TextBox5.Text = cargo
        If frmclienteg.ShowDialog = Windows.Forms.DialogResult.OK Then
            telefono = frmclienteg.TextBox2.Text
            direccion = frmclienteg.TextBox4.Text
            lugar = frmclienteg.TextBox6.Text
            cargo = frmclienteg.TextBox5.Text
            frmclienteg.Dispose()
            Me.Enabled = True
        Else
            Mensaje("Comprobante no impreso")
            frmclienteg.Dispose()
            Me.Enabled = True
            Exit Sub
        End If
        informe.ImprimirBoletaGiros(nomImpresora, CLng(codventa), SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez,
                                    "", nrocuenta, titular, documento, tipodoc, telefono, direccion, lugar, cargo, "", "")


    End Sub
    Private Sub PrintReport(ByVal printerName As String)

    End Sub

    ''' <summary>
    ''' These one-argument overloads return report data: the transfer layout's from
    ''' ImpRangoTransferencia and the remission-note layout's from ImpRangoNotaRemisión. Both pass
    ''' the shared TARJETAS, ESN, SIMCARD and CARGAEXPRES values along with the given condition, and
    ''' the parameter shadows the condicion field.
    ''' </summary>
    Public Function ImpTransferencia(ByVal condicion As String) As DataSet
        Ver = New VerInformes
        Return informe.ImpRangoTransferencia(condicion, TARJETAS, ESN, SIMCARD, CARGAEXPRES)
    End Function
    Public Function Impcomprobante1(ByVal condicion As String) As DataSet
        Ver = New VerInformes
        Return informe.ImpRangoNotaRemisión(condicion, TARJETAS, ESN, SIMCARD, CARGAEXPRES)
    End Function
    ''' <summary>
    ''' Walks the transfers matched by condicion and prints only those whose ESTADO is 0; any other
    ''' state counts as already printed. Example: transfer 10 with state 0 and transfers 11 and 12
    ''' with state 1 give Cont 1, facturas 2 and the list "11 - 12".
    ''' </summary>
    Private Sub ImprimirTransferencia()
        Cont = 0
        Dim facturas As Decimal = 0
        Dim nrofact As String = ""
        Dim Data As SqlClient.SqlDataReader = LocoCesar.ObtenerTransferencias(condicion, EmpCodigo)
        Try
            While Data.Read
                'Agregado para verificar que no se imprima otra vez la misma transferencia
                Label16.Text = funcion.Validar_Tabla("ESTADO", "TRANFERENCIA", "CODTRANSFERENCIA", Data("CODTRANSFERENCIA"), EmpCodigo)
                ' Label16 holds the state as text, and VB converts it for the comparison with 0.
                If Label16.Text = 0 Then
                    ImpTransferencia(nomImpresora, Data("CODTRANSFERENCIA"), Data("NUMTRANSFERENCIA"))
                    Cont = Cont + 1
                Else
                    Mensaje("Esta Transferencia ya fue impresa " & Data("NUMTRANSFERENCIA"))
                    facturas = facturas + 1
                    If nrofact = "" Then
                        nrofact = Data("NUMTRANSFERENCIA")
                    Else
                        nrofact = nrofact & " - " & Data("NUMTRANSFERENCIA")
                    End If
                End If
            End While
        Catch ex As Exception
            ' Rethrown with only the message; Finally still reports the counts and closes the
            ' reader.
            Throw New Exception(Err.Description)
        Finally
            If Cont = 0 Then
                Mensaje("No existen rangos de Transferencias para la impresión")
                Label7.Text = ""
            Else
                Mensaje("Fueron Cargadas " & Cont & " Transferencias")
                Label7.Text = "Cantidad de Transferencias a Imprimir : " & Cont & " "
            End If
            If facturas > 0 Then
                Mensaje("No fueron impresas " & facturas & " Transferencias")
            End If
            Label14.Text = "No fueron impresas las Transferencias con número: " & nrofact & " "
            Data.Close()
        End Try

    End Sub
    'Agregado para poder imprimir con el número de Nota de remisión
    Public Sub ImpTransferencia(ByVal nomImpresora As String, ByVal codtransferencia As Long, ByVal numtransferencia As String)
        ' The form's caption picks the layout: the transfer layout for one title, and the
        ' remission-note layout for the other title or when Tag is 1. With neither, nothing goes
        ' to the printer, yet the label below still updates and the caller still counts the
        ' transfer. The transfer number, not its code, goes to the data function as the condition.
        If Me.Text = "Transferencia con Impresión de Comprobante" Then
            reporte = New Reportes.imptransferencia
            ' The margins are read into a local, set to 350 on all four sides, then applied back
            ' to the report with ApplyPageMargins.
            Dim margenes As CrystalDecisions.Shared.PageMargins = reporte.PrintOptions.PageMargins
            margenes.bottomMargin = 350
            margenes.leftMargin = 350
            margenes.rightMargin = 350
            margenes.topMargin = 350
            reporte.PrintOptions.ApplyPageMargins(margenes)

            reporte.SetDataSource(ImpTransferencia(numtransferencia))
            reporte.PrintOptions.PrinterName = nomImpresora
            ' One copy, not collated, with start and end page 0, which Crystal Reports treats as
            ' all pages.
            reporte.PrintToPrinter(1, False, 0, 0)
        Else
            If Me.Text = "Transferencia con Impresión de Nota de Remisión" Or (Me.Tag = 1) Then
                reporte = New Reportes.impRangoNotaRemisión
                Dim margenes As CrystalDecisions.Shared.PageMargins = reporte.PrintOptions.PageMargins
                margenes.bottomMargin = 350
                margenes.leftMargin = 350
                margenes.rightMargin = 350
                margenes.topMargin = 350
                reporte.PrintOptions.ApplyPageMargins(margenes)

                reporte.SetDataSource(Impcomprobante1(numtransferencia))
                reporte.PrintOptions.PrinterName = nomImpresora
                reporte.PrintToPrinter(1, False, 0, 0)
            End If
        End If
        ' Refresh repaints the label at once while the loop in ImprimirTransferencia is still
        ' running.
        Label7.Text = "Cargando Transferencia Nº " & numtransferencia & " "
        Label7.Refresh()
    End Sub

End Class
End Namespace
