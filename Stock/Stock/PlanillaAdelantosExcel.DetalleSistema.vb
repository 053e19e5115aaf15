' Handles two jobs on this form: finding an agent in the detail table and adding that agent to a
' later or new operation, and a panel for entering and saving one advance record. Button1 searches
' dtDetalle for the code in TextBox16 and asks for confirmation. It then looks up a later
' operation for the same month and year, and either adds the agent's detail to that operation or
' creates a new sub-sheet through ImportarExtractoCuenta. Button2 opens Panel4 once an operation
' number is given, and the save button checks the required fields in a fixed order before calling
' InsertarUnoAdelanto. Arrow keys and Enter move focus around the panel's fields in a ring, while
' the key-press handlers drop characters missing from StringCadena.
Imports Funcion
Namespace Stock
Partial Public Class PlanillaAdelantosExcel
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The save call reads the amount from this control's TxtMonedaBase, not from its Text.
    ''' </summary>
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdgrabarRegistro As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Required before saving, and it is where the panel's arrow-key ring starts and ends.
    ''' </summary>
    Friend WithEvents Fecha3 As Fecha.Fecha

    ''' <summary>
    ''' Stops at the first row whose trimmed AGECOD equals TextBox16.Text exactly; TextBox16 itself
    ''' is not trimmed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim filaSeleccionada, I As Integer
        Dim Age As String
        Dim Existe As Integer
        Existe = 0
        If dtDetalle.Rows.Count > 0 Then
            Dim fi As Integer = dtDetalle.Rows.Count
            I = 1
            Do While I <= fi

                Age = Cadenas.AllTrim(dtDetalle.Rows(I - 1)("agecod"))

                If Age = TextBox16.Text Then
                    Existe = 1
                    ' A zero NOPAG only warns; the confirmation and save still follow.
                    If dtDetalle.Rows(I - 1)("NOPAG") = 0 Then
                        Mensajes("Este agente no tiene saldo")
                    End If

                    ' Answering No saves nothing, but the loop still ends and the grid cell is
                    ' still moved to the agent.
                    If MsgBox("Esta seguro de generar en otra Operación del mismo período a este Agente?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Generar Operación") = MsgBoxResult.Yes Then
                        Dim cod_operacion_existente As Long
                        ' The extra condition is appended after EmpCodigo as plain text. Val keeps
                        ' only the leading number, so "15" yields "CODOPERACION > 15", while
                        ' non-numeric text yields 0 and any positive operation qualifies. A result
                        ' above zero is taken as an existing later operation for the same month
                        ' and year.
                        cod_operacion_existente = funcion.Validar_Tabla("CODOPERACION", "ADELANTOS", "MES", TextBox1.Text.Trim, EmpCodigo & " AND ANHO = " & CStr(CLng(Val(TextBox2.Text.Trim))) & " AND CODOPERACION > " & CStr(CLng(Val(TextBox3.Text.Trim))) & " ")


                        If cod_operacion_existente > 0 Then
                            Dim Codigoagente As String
                            Dim subopexistente As Long
                            Codigoagente = dtDetalle.Rows(I - 1)("AGECOD")
                            ' The column argument carries the agent condition in front of
                            ' CODOPERACION. Doubling apostrophes keeps a code such as O'NEIL from
                            ' ending the quoted literal early: it becomes 'O''NEIL'.
                            subopexistente = funcion.Validar_Tabla_Sin_Empresa("CODOPERACION", "ADELANTOSDETALLE", " AGECOD = '" & Codigoagente.Replace("'", "''") & "' AND CODOPERACION", CStr(cod_operacion_existente))
                            If subopexistente > 0 Then
                                Mensajes("El Agente ya esta en la siguiente Operación")
                                ' Exit Sub here, and on failed saves, also skips the grid cell
                                ' selection at the end.
                                Exit Sub
                            Else
                                ' The agent joins the existing later operation. The operation
                                ' number is read through Val, the same as in the lookup
                                ' above.
                                If ImportarExtractoCuenta.InsertarSubDetalle(EmpCodigo, UsuCodigo, CLng(Val(TextBox3.Text)), TextBox1.Text, TextBox2.Text, dtDetalle, Fecha1.Text, Fecha2.Text, Codigoagente, cod_operacion_existente) = True Then
                                    Mensajes("Registro guardado correctamente")
                                Else
                                    Mensajes("El registro no se ha guardado")
                                    Exit Sub
                                End If
                            End If
                        Else
                            ' With no later operation found, a new sub-sheet is created for this
                            ' agent from the current operation's data.
                            Dim Codigoagente As String
                            Codigoagente = dtDetalle.Rows(I - 1)("AGECOD")

                            If ImportarExtractoCuenta.InsertarSubPlanilla(EmpCodigo, UsuCodigo, CLng(Val(TextBox3.Text)), TextBox1.Text, TextBox2.Text, dtDetalle, Fecha1.Text, Fecha2.Text, Codigoagente) = True Then
                                Mensajes("Registro guardado correctamente")
                            Else
                                Mensajes("El registro no se ha guardado")
                                Exit Sub
                            End If
                        End If
                    End If
                    Exit Do
                End If

                I = I + 1
            Loop
        End If
        ' Existe stays 0 when the table is empty or no row matched.
        If Existe = 0 Then
            MsgBox("Numero de PDA Inexistente")
        Else
            filaSeleccionada = I
            Dim celda As DataGridCell
            ' Column 4 is fixed, and DataGridCell rows are zero-based, hence the - 1.
            celda = New DataGridCell(filaSeleccionada - 1, 4)
            dgdetalle.CurrentCell = celda
        End If
    End Sub
    ''' <summary>
    ''' Opens the entry panel only when an operation number exists, and clears its fields each time
    ''' so an earlier entry is not saved again.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        If TextBox3.Text = "" Then
            Mensajes("Ingrese un nro de operacion")
            TextBox3.Focus()
        Else
            Me.Panel4.Visible = True
            Me.limpiarPanel()
        End If

    End Sub
    ''' <summary>
    ''' The amount is reset to 0 rather than blank so the currency control starts from a number.
    ''' </summary>
    Private Sub limpiarPanel()
        TxtMoneda9.Text = 0
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
    End Sub

    ''' <summary>
    ''' Runs on the save button. Checks month, year, start date, end date, advance date and
    ''' operation number in that order, and focuses the first empty one so only one message shows.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdgrabarRegistro.Click

        If TextBox1.Text = "" Then
            Mensajes("Ingrese el Mes")
            TextBox1.Focus()
        Else


            If TextBox2.Text = "" Then
                Mensajes("Ingrese el Año")
                TextBox2.Focus()
            Else


                If Fecha1.Text = "" Then
                    Mensajes("Ingrese la fecha inicial")
                    Fecha1.Focus()
                Else

                    If Fecha2.Text = "" Then
                        Mensajes("Ingrese la fecha final")
                        Fecha2.Focus()
                    Else
                        If Fecha3.Text = "" Then
                            Mensajes("Ingrese la fecha adelanto")
                            Fecha3.Focus()
                        Else


                            If TextBox3.Text = "" Then
                                Mensajes("Ingrese un nro de operacion")
                                TextBox3.Focus()
                            Else

                                ' Label4 is trimmed before being passed. On failure, Exit Sub
                                ' leaves the panel open with the entered values so they can be
                                ' retried.
                                If ImportarExtractoCuenta.InsertarUnoAdelanto(CLng(Val(TextBox3.Text)), EmpCodigo, UsuCodigo, TextBox1.Text, TextBox2.Text, Fecha1.Text, Fecha2.Text, Fecha3.Text, dtDetalle, TextBox8.Text, TextBox9.Text, TextBox10.Text, TextBox11.Text, Label4.Text.Trim, TextBox12.Text, TxtMoneda9.TxtMonedaBase) = True Then
                                    Mensajes("Registro guardado correctamente")
                                Else
                                    Mensajes("El registro no se ha guardado")
                                    Exit Sub
                                End If
                                Panel4.Visible = False
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Hides the panel without saving. The fields are cleared the next time Button2 opens it.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        Panel4.Visible = False
    End Sub

    ''' <summary>
    ''' Up and Down walk the ring Fecha3, TextBox8, TextBox9, TextBox10, TextBox11, TextBox12,
    ''' TxtMoneda9 and back to Fecha3. Setting Handled stops the arrow key from also acting inside
    ''' the box.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True

            Case Keys.Down
                TxtMoneda9.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TxtMoneda9_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtMoneda9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
                e.Handled = True

            Case Keys.Down
                Fecha3.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Any character missing from StringCadena is swallowed by setting Handled. Keys.Enter is 13,
    ''' the carriage-return code that Enter gives as KeyChar. So Enter moves focus on only when that
    ''' character is itself in StringCadena, and is swallowed otherwise.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox8.KeyPress

        Dim nTecla As Short
        nTecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(nTecla)) = 0 Then
            nTecla = 0
        Else
            If nTecla = Keys.Enter Then
                TextBox9.Focus()
            End If
        End If

        If nTecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same filter as TextBox8; Enter moves on to TextBox10.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim nTecla As Short
        nTecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(nTecla)) = 0 Then
            nTecla = 0
        Else
            If nTecla = Keys.Enter Then
                TextBox10.Focus()
            End If
        End If

        If nTecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same filter; Enter moves on to TextBox11.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim nTecla As Short
        nTecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(nTecla)) = 0 Then
            nTecla = 0
        Else
            If nTecla = Keys.Enter Then
                TextBox11.Focus()
            End If
        End If

        If nTecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter; Enter moves on to TextBox12.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox11.KeyPress

        Dim nTecla As Short
        nTecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(nTecla)) = 0 Then
            nTecla = 0
        Else
            If nTecla = Keys.Enter Then
                TextBox12.Focus()
            End If
        End If

        If nTecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter; Enter moves on to the amount field.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox12.KeyPress

        Dim nTecla As Short
        nTecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(nTecla)) = 0 Then
            nTecla = 0
        Else
            If nTecla = Keys.Enter Then
                TxtMoneda9.Focus()
            End If
        End If

        If nTecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter applied to the amount; Enter moves focus to the save button.
    ''' </summary>
    Private Sub TxtMoneda9_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda9.KeyPress


        Dim nTecla As Short
        nTecla = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(nTecla)) = 0 Then
            nTecla = 0
        Else
            If nTecla = Keys.Enter Then
                ' Only focus moves here. The record is saved when the button is then pressed.
                cmdgrabarRegistro.Focus()
            End If
        End If

        If nTecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub dgdetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgdetalle.Navigate

    End Sub

    ''' <summary>
    ''' Holds a code, a name and a location. Each instance also registers itself in the shared list
    ''' dm when constructed.
    ''' </summary>
    Public Class DetalleSistema


        Public Sub New()
            ' The shared list is created on the first construction, so every later instance is
            ' added to that same list.
            If DetalleSistema.dm Is Nothing Then
                DetalleSistema.dm = New ArrayList
            End If
            ' Each instance stays referenced by dm after construction, for as long as the list
            ' holds it.
            DetalleSistema.dm.Add(Me)
        End Sub

        Dim vCodigo As String
        Public Property CodigoSistema() As String
            Get
                Return vCodigo
            End Get
            Set(ByVal Value As String)
                vCodigo = Value
            End Set
        End Property

        Dim vNombre As String
        Public Property NombreSistema() As String
            Get
                Return vNombre
            End Get
            Set(ByVal Value As String)
                vNombre = Value

            End Set
        End Property

        Dim vUbicacion As String
        Public Property Ubicacion() As String
            Get
                Return vUbicacion
            End Get
            Set(ByVal Value As String)
                vUbicacion = Value

            End Set
        End Property

        ''' <summary>
        ''' Shared across all instances and private to the class. Nothing shown here reads it or
        ''' removes entries.
        ''' </summary>
        Private Shared dm As ArrayList

    End Class

End Class
End Namespace
