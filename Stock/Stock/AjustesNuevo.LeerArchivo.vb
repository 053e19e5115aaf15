' Imports stock adjustment lines from an Excel sheet and manages detail lines and keyboard moves
' on the adjustment form. LeerArchivoT sends sheet Hoja1 of the file in directorio to LeerArchivo.
' LeerArchivo reads each row's first column as a product code and its second as an ESN, then
' either raises the quantity of a matching detail line or adds a new line through the form's own
' Validated handlers. CONT and CONT2, shared with the rest of the form, count loaded and rejected
' rows. EliminarDetalleSinSerie removes the line in Linea and rebinds the grid.
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the workbook in a late-bound Excel instance with alerts off and selects each worksheet
    ''' in turn. It then quits Excel and drops both references.
    ''' </summary>
    Private Sub Leerotro(ByVal PathLibro As String)
        Me.Refresh()
        Dim app, ws
        app = CreateObject("Excel.Application")
        With app
            .DisplayAlerts = False
            .Workbooks.Open(PathLibro)
            For i As Integer = 1 To .Worksheets.Count
                ws = .Sheets(i)
                ws.Select()
            Next
        End With
        app.Quit()
        ws = Nothing
        app = Nothing
        Exit Sub

        MsgBox(Err.Description)
        On Error Resume Next
        app.Quit()
        ws = Nothing
        app = Nothing
    End Sub
    Private Sub LeerArchivoT()
        LeerArchivo(directorio, "Hoja1", "")
    End Sub
    Private Sub LeerArchivo(ByVal libro As String, ByVal hoja As String, ByVal rango As String)
        Dim CONT2 As Integer = 0
        Dim FilaActual As Integer = 0
        Dim Esn As String
        Dim Ln As Long
        Dim Dt2 As New DataTable
        Dt2.Clear()
        Dt2 = SentOrdenTrabajo.Importar(libro, hoja, rango)
        ' CONT counts rows taken in and CONT2 counts rows whose ESN is already in stock; both
        ' restart at zero for each file.
        CONT = 0

        CONT2 = 0
        Try
            If Dt2.Rows.Count > 0 Then
                For i As Integer = 0 To Dt2.Rows.Count - 1
                    ' Rows whose first column is empty are skipped and counted in neither total.
                    If Not IsDBNull(Dt2.Rows(i).Item(0)) Then

                        If IsDBNull(Dt2.Rows(i).Item(0)) Then
                            Me.uno = ""
                        Else
                            Me.uno = Dt2.Rows(i).Item(0)

                            If uno.Trim.Length > 25 Then
                                uno = Funcion.Cadenas.Truncar(uno, 25)
                            End If


                        End If
                        If IsDBNull(Dt2.Rows(i).Item(1)) Then
                            dos = ""
                        Else
                            dos = Dt2.Rows(i).Item(1)
                            If dos.Trim.Length > 80 Then
                                dos = Funcion.Cadenas.Truncar(dos, 80)
                            End If
                            ' Single quotes become backticks, so the ESN puts no quote into the
                            ' SQL text built from TextBox21 below.
                            dos = dos.Replace("'", "`")
                        End If

                        Dim tres As String = Today.ToShortDateString
                        Dim Registros2 As Long = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", uno.Replace("'", "''"), EmpCodigo)
                        Me.marca = False


                        ' Searches the detail lines for one whose codigo equals the code. A match
                        ' adds 1 to its Cantidad through TxtMoneda3 and sets marca, so no new line
                        ' is made.
                        For i2 As Integer = 0 To detAjustes.Rows.Count - 1

                            If detAjustes.Rows(i2).Item("codigo") = uno Then
                                Ln = i2
                                Dim varExistencia, varResultado As Decimal
                                varExistencia = detAjustes.Rows(i2).Item("Cantidad")
                                varResultado = 1
                                TxtMoneda3.Text = varExistencia + varResultado
                                detAjustes.Rows(i2).Item("Cantidad") = TxtMoneda3.Text
                                Me.marca = True
                                Exit For
                            End If
                        Next i2
                        ' With no match, the code goes through TextBox9 and quantity 1 through
                        ' TxtMoneda3, each with its Validated handler called directly as if typed.
                        If marca = False Then
                            marca = True
                            TextBox9.Text = uno
                            TextBox9_Validated(Nothing, Nothing)
                            TxtMoneda3.Text = 1
                            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                            TxtMoneda3_Validated(Nothing, Nothing)
                            Me.txtFocus.Text = "linea"
                            ' This block sets txtFocus to "agregarNuevoDetalle()", so the next If
                            ' is also true; agregarDetalle and then agregarNuevoDetalle both run
                            ' for each new code.
                            If txtFocus.Text = "linea" Then
                                Me.txtFocus.Text = "agregarNuevoDetalle()"
                                Me.agregarDetalle()
                                Me.TextBox9.Focus()
                            End If
                            If txtFocus.Text = "agregarNuevoDetalle()" Then
                                Me.agregarNuevoDetalle()
                                Me.TextBox9.Focus()
                            End If
                        End If

                        Me.EstadoDetalle6 = 0
                        TextBox21.Text = dos
                        TextBox21_Validated(Nothing, Nothing)


                        ' The ESN argument also carries conditions on CODPRODUCTO, from
                        ' TextBox9.Tag, and on ESTADO = 0. A count above zero marks the row as not
                        ' entered.
                        If funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN", TextBox21.Text.Trim.Replace("'", "''") & "'AND  CODPRODUCTO = " & Me.TextBox9.Tag & "  AND ESTADO = 0 ----", EmpCodigo) > 0 Then
                            CONT2 += 1
                        Else
                            CONT += 1
                        End If


                    End If

                Next

                ' Example: 10 non-empty rows, 3 of whose ESNs already exist, give "Fueron cargados
                ' 7 registros.. y 3 No fueron ingresados". Only CONT is reset afterwards.
                If CONT >= 0 Then
                    MessageBox.Show("Fueron cargados " & CONT & " registros.. y  " & CONT2 & " No fueron ingresados ")
                    CONT = 0

                End If
            Else
                Dim Msg As String = "No hay registros.. que procesar.. verifique.."
                Mensaje(Msg, Nothing)
            End If

        Catch ex As Exception
            ' An exception stops the remaining rows, and the lines already handled stay in
            ' detAjustes.
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Linea is the selected line, counted from 1, so Linea = 3 deletes index 2. Zero skips the
    ''' delete and only refreshes the grid and radio buttons.
    ''' </summary>
    Private Sub EliminarDetalleSinSerie()
        Dim X As Integer
        If Linea <> 0 Then
            Dim Ds As DataSet = New DataSet()
            X = Linea - 1
            Linea = 0
            Try
                detAjustes.Rows(X).Delete()
            Catch Ex As Exception
                Mensaje("Seleccione una linea!", WinPopup1)
            End Try

            ' Renumbers Lin so the lines stay numbered 1 to n after the removal.
            For X = 0 To detAjustes.Rows.Count - 1
                detAjustes.Rows(X).Item("Lin") = X + 1
            Next

            EstadoDetalle = 0

            MakeTotales()
            limpiarDetalle()
        End If
        ' RadioButton1 and RadioButton2 stay disabled while any line exists and are enabled again
        ' only when the detail is empty.
        If detAjustes.Rows.Count <> 0 Then
            Me.dgDetalle.DataSource = detAjustes
            Dim cellactual As DataGridCell
            cellactual = New DataGridCell(detAjustes.Rows.Count - 1, 0)
            Me.dgDetalle.CurrentCell = cellactual
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
        Else
            Me.dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
            RadioButton1.Enabled = True
            RadioButton2.Enabled = True
        End If


    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                txtFocus.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Key As Short
        Key = Asc(e.KeyChar)
        ' Enter (13) moves on to txtFocus, and a null character (0) is marked handled so it is not
        ' inserted.
        If Key = 13 Then
            txtFocus.Focus()
        End If
        If Key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub
    Private Sub TextBox19_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged

    End Sub

#Region "PROPIEDADES WINFORM"
#End Region

End Class
End Namespace
