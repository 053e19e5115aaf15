' Lets the user close a partial inventory for one branch on one date. TextBox2 shows the branch
' number while its Tag holds the branch code, and Label5 shows the branch name. The three are
' filled on load from the current branch, or by the '*' lookup. The close button asks for
' confirmation, checks both fields, and passes user, company, branch code and date to the shared
' aperturacierre object. A zero result is reported as a failed close.
Imports WinPopup.WinPopup
Imports Funcion.Funcion
Imports SentInventarioNorvodor

Namespace Stock
Partial Public Class CierreInventarioNorvodor
    ''' <summary>
    ''' Service object that performs the close; Cerrar is its only caller here.
    ''' </summary>
    Dim aperturacierre As New SentInventarioNorvodor.InventarioNorvodor
    Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Runs before Load, so the branch fields cleared here are refilled by Load; only the
        ' warning text in Label1 set here stays.
        Limpiar()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    ''' <summary>
    ''' Up and Down both move focus to the date, so the two fields behave as a two-item cycle.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Any character not found in StringCadena is zeroed, which makes the check at the end
        ' swallow the keystroke.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = CShort(0)
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            ' Asterisk opens the branch lookup; a key of "0" means nothing was chosen and the
            ' fields are left as they were. The asterisk itself is always swallowed.
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    Me.TextBox2.Tag = Val(Campo_clave_tablas)
                    Me.TextBox2.Text = Campo_numero_tablas
                    Me.Label5.Text = Campo_descripcion_tablas
                Else

                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Checks the typed branch against SUCURSAL for the current company and shows whatever
        ' message the check returns.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdCierre, Me.TextBox2, Me.Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter jumps straight to the close button.
        If KeyAscii = 13 Then
            cmdCierre.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub


    Private Sub cmdCierre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCierre.Click
        ' The close only runs after an explicit Yes.
        If MsgBox("¿Desea Cerrar el Inventario?", vbQuestion + vbYesNo, "Cierre de Inventario Parcial") = vbYes Then
            Cerrar()
        End If
    End Sub

    Private Sub Cerrar()
        ' Only the visible text is checked; the branch code actually sent comes from Tag, set by
        ' Load or the lookup.
        If TextBox2.Text = "" Then
            Mensaje("Ingrese la Sucursal")
            TextBox2.Focus()
            Return
        End If
        If Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha")
            Fecha1.Focus()
            Exit Sub
        End If

        Dim Descontar As Integer
        If FlatCheckBox1.Checked = False Then
            Descontar = 0
        Else
            Descontar = 1
        End If
        Dim Apertura As Long
        Apertura = aperturacierre.CierreInventario(UsuCodigo, EmpCodigo, CInt(TextBox2.Tag), Fecha1.FechaCadena)
        ' Any non-zero result counts as success and falls through to the success message.
        If Apertura <> 0 Then
        Else
            Mensaje("El inventario Parcial no se ha cerrado, vuelva a intentarlo")
            Exit Sub
        End If
        Mensaje("Inventario cerrado correctamente")
    End Sub
    Private Sub CierreInventarioNorvodor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        ' Defaults to the user's current branch: code in Tag, number in Text, name in Label5.
        TextBox2.Tag = SucCodigo
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        Label5.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        Fecha1.Text = Now.ToShortDateString
        ' Attached at runtime rather than with Handles; Salir closes the form on Escape.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 27 is the Escape key.
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub Limpiar()
        TextBox2.Text = ""
        Fecha1.ResetText()
        Label5.Text = ""
        Label1.Text = "Realice backup de los datos antes de correr este proceso. Solo realice este proceso una vez que se hayan grabado y verificado todos los datos referentes al inventario."
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
End Class
End Namespace
