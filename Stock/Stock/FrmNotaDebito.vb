' Collects the details for a debit note for one customer: a voucher type, a sale of that customer
' and an emission motive of type 5. Each text box accepts a typed code, which its Validated
' handler checks against the database, or '*', which opens a lookup. The chosen key is kept in the
' box's Tag and its description goes into a label. The sale filters read txt_CompNDB.Tag, so the
' voucher type should be set before the sale. The accept button closes the form only when the sale
' and motive Tags are nonzero, while Button2 zeroes every Tag before closing.
Namespace Stock
Partial Public Class FrmNotaDebito
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Customer key from the constructor, concatenated unquoted into every sale filter, so it must
    ''' be a bare SQL value.
    ''' </summary>
    Dim codigoCliente As String
    Dim modificar As Boolean
    Public Sub New(ByVal CodCliente As String, ByVal CodVenta_Asoc As Int64)

        Me.codigoCliente = CodCliente

        InitializeComponent()

    End Sub
    Private Sub txt_numventaDB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_numventaDB.TextChanged

    End Sub


    ''' <summary>
    ''' Enter (13) moves to the motive box; '*' (42) opens the sale lookup instead of being typed.
    ''' </summary>
    Private Sub txt_numventaDB_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_numventaDB.KeyPress
        Dim bselecciona As Short = Asc(e.KeyChar)

        If bselecciona = 13 Then

            Me.txtMotivoEmision.Focus()

        End If
        If bselecciona = 42 Then

            ' The lookup is limited to this customer's sales of the chosen voucher type that have
            ' a return row, and it lists them by sale number and dd/mm/yyyy date.
            Buscar_Tabla_Ultimo("DEVOLUCION D INNER JOIN VENTAS V ON D.CODVENTA = V.CODVENTA", "V.NUMVENTA", "V.CODVENTA", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "Buscar Devolucion - Ventas", "V.CODCLIENTE = " & Me.codigoCliente & " AND V.CODCOMPROBANTE = " & txt_CompNDB.Tag & "AND D.CODVENTA IS NOT NULL AND D.CODEMPRESA = ", "", "", "D.NUMDEVOLUCION", "Numero Devolucion", "", "", "", "", "", "")

            ' A nonzero Campo_clave_tablas after the call is treated as a selection, and zero
            ' means the lookup gave nothing, which leaves the box as it was.
            If Campo_clave_tablas <> 0 Then
                Me.txt_numventaDB.Tag = Campo_clave_tablas
                Me.txt_numventaDB.Text = Campo_descripcion_tablas
            End If

            ' Marking the key handled keeps the '*' out of the text.
            e.Handled = True

        End If
        If bselecciona = 0 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the sale box, and '*' opens the voucher type lookup, which fills the Tag
    ''' with the key, the text with the number and Label55 with the description.
    ''' </summary>
    Private Sub txt_CompNDB_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CompNDB.KeyPress
        Dim bselecciona As Short = Asc(e.KeyChar)

        If bselecciona = 13 Then

            Me.txt_numventaDB.Focus()

        End If
        If bselecciona = 42 Then

            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                Me.txt_CompNDB.Tag = Campo_clave_tablas
                Me.txt_CompNDB.Text = Campo_numero_tablas
                Me.Label55.Text = Campo_descripcion_tablas
            End If

            e.Handled = True

        End If
        If bselecciona = 0 Then
            e.Handled = True

        End If
    End Sub

    Private Sub txt_numventaDB_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_numventaDB.Validated

        ' A throwaway label receives the description, because the sale description is not shown
        ' anywhere on the form.
        Dim lblDescripcion As New Label

        ' The filter ends in "NUMVENTA" so that the entered number completes it, and it keeps only
        ' open sales (ESTADO = 0) of this customer and voucher type.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(btnAceptarNDB, txt_numventaDB, lblDescripcion, "CODVENTA", "VENTAS", "NUMVENTA", "CODCLIENTE = " & Me.codigoCliente & " AND CODCOMPROBANTE =" & txt_CompNDB.Tag & " AND ESTADO = 0 AND NUMVENTA", EmpCodigo))

    End Sub

    Private Sub txt_CompNDB_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CompNDB.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(btnAceptarNDB, txt_CompNDB, Label55, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

    End Sub

    Private Sub txtMotivoEmision_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMotivoEmision.KeyPress

        ' Any character that is not in StringCadena is turned into 0, which the Case 0 branch
        ' swallows, so only characters from that set reach the box.
        Dim bselecciona As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(bselecciona)) = 0 Then
            bselecciona = 0
        End If
        Select Case bselecciona
            Case 13
                Me.btnAceptarNDB.Focus()
            Case 42
                ' Offers only motives with CODTIPOMOTIVO = 5.
                Buscar_Tabla("MOTIVOEMISION", "DESMOTIVOEMISION", "CODMOTIVOEMISION", "NUMMOTIVOEMISION", "Buscar Motivo Emision", "CODTIPOMOTIVO = 5 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    Me.txtMotivoEmision.Tag = Campo_clave_tablas
                    Me.txtMotivoEmision.Text = Campo_numero_tablas
                    Me.Label56.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            Case 0
                e.Handled = True
        End Select
        Exit Sub
    End Sub

    ''' <summary>
    ''' Clears the motive text and both labels, then revalidates only when a Tag already holds a
    ''' value, so a Tag preset before Load is checked against the now-empty text.
    ''' </summary>
    Private Sub FrmNotaDebito_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtMotivoEmision.Text = ""
        Me.Label56.Text = ""
        Me.Label55.Text = ""
        If txtMotivoEmision.Tag IsNot Nothing Then
            Me.txtMotivoEmision.Tag = sentFuncion.Validar_Tabla("CODMOTIVOEMISION", "MOTIVOEMISION", " CODTIPOMOTIVO = 5 AND NUMMOTIVOEMISION", txtMotivoEmision.Text, EmpCodigo)
            If Me.txtMotivoEmision.Tag = 0 Then
                Call MsgBox("Codigo No Existe!!!")
                Me.txtMotivoEmision.Tag = 0
                Me.txtMotivoEmision.Text = ""
                Me.Label56.Text = ""
            Else
                Me.Label56.Text = sentFuncion.Descripcion_Tabla("DESMOTIVOEMISION", "MOTIVOEMISION", "CODTIPOMOTIVO = 5 AND NUMMOTIVOEMISION", Me.txtMotivoEmision.Text, EmpCodigo)
            End If
        End If
        Dim lblDescripcion As Label
        If txt_numventaDB.Tag IsNot Nothing Then
            sentFuncion.validacion_codigo_tabla_dependiente(btnAceptarNDB, txt_numventaDB, lblDescripcion, "CODVENTA", "VENTAS", "NUMVENTA", "CODCLIENTE = " & Me.codigoCliente & " AND CODCOMPROBANTE =" & txt_CompNDB.Tag & " AND ESTADO = 0 AND NUMVENTA", EmpCodigo)
        End If
    End Sub

    Private Sub btnAceptarNDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptarNDB.Click
        ' Or evaluates both sides. For example, a sale Tag of 12 with a motive Tag of 0 still
        ' shows the message and keeps the form open. The voucher type Tag is not checked here.
        If txt_numventaDB.Tag = 0 Or txtMotivoEmision.Tag = 0 Then
            Call MsgBox("Favor complete los datos")
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Zeroes every Tag and clears every text before closing, so after this path the Tags hold 0,
    ''' unlike after the accept path.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        txt_CompNDB.Tag = 0
        txt_CompNDB.Text = ""
        Label55.Text = ""
        txt_numventaDB.Tag = 0
        txt_numventaDB.Text = ""
        Me.txtMotivoEmision.Tag = 0
        Me.txtMotivoEmision.Text = ""
        Me.Label56.Text = ""
        Me.Close()
    End Sub

    Private Sub txt_CompNDB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_CompNDB.TextChanged

    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus through the order voucher type, sale, motive, accept, and Up
    ''' from the voucher type wraps to the motive.
    ''' </summary>
    Private Sub txt_CompNDB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CompNDB.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtMotivoEmision.Focus()
            Case Keys.Down
                txt_numventaDB.Focus()
        End Select
    End Sub

    Private Sub txt_numventaDB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_numventaDB.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txt_CompNDB.Focus()
            Case Keys.Down
                txtMotivoEmision.Focus()

        End Select
    End Sub

    Private Sub txtMotivoEmision_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMotivoEmision.TextChanged
    End Sub

    Private Sub txtMotivoEmision_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMotivoEmision.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txt_numventaDB.Focus()
            Case Keys.Down
                btnAceptarNDB.Focus()
        End Select
    End Sub

    Private Sub txtMotivoEmision_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMotivoEmision.Validated
        ' A blank box resets the Tag to 0 without querying. Otherwise Validar_Tabla returns the
        ' motive key, and 0 is treated as not found, which clears the box and its label.
        If txtMotivoEmision.Text.Trim <> "" Then
            Me.txtMotivoEmision.Tag = sentFuncion.Validar_Tabla("CODMOTIVOEMISION", "MOTIVOEMISION", " CODTIPOMOTIVO = 5 AND NUMMOTIVOEMISION", Me.txtMotivoEmision.Text, EmpCodigo)
            If Me.txtMotivoEmision.Tag = 0 Then
                Call MsgBox("Codigo No Existe!!!")
                Me.txtMotivoEmision.Tag = 0
                Me.txtMotivoEmision.Text = ""
                Me.Label56.Text = ""
            Else
                ' The description is looked up with the same type-5 filter and entered number that
                ' produced the key.
                Me.Label56.Text = sentFuncion.Descripcion_Tabla("DESMOTIVOEMISION", "MOTIVOEMISION", "CODTIPOMOTIVO = 5 AND NUMMOTIVOEMISION", Me.txtMotivoEmision.Text, EmpCodigo)
            End If
        Else
            Me.Label56.Text = ""
            Me.txtMotivoEmision.Tag = 0
        End If
    End Sub
End Class
End Namespace
