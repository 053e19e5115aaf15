' Handles part of a credit-note return form: it loads the current stamp data for the credit-note
' document type, controls the reason field's typing, lookup and validation, and resolves the
' transaction-type code. traerdatosempresa writes the form-level fields Timbrado, iniciovigencia
' and finvigencia, plus Principal.HabTimbrado, for other code of the form to use. The reason field
' takes a typed code, or '*' to open a lookup that fills its Tag, Text and Label34. Option Compare
' Text makes InStr's character test case-insensitive.
Option Compare Text

Namespace stock
Partial Public Class DevolucionNeta
    Inherits System.Windows.Forms.Form

    Public Sub traerdatosempresa()
        Dim result As Integer
        ' Fixed document type looked up in TIPOCOMPROBANTE to get the internal code used for the
        ' stamp query.
        Dim codtipodoc As String = "NC" 'para Nota de Credito

        Try
            result = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", codtipodoc,
                                                Principal.EmpCodigo, True)
            ' A zero result only resets TextBox3 and shows a message; execution still goes on to
            ' query with result 0.
            If result = 0 Then
                Mensaje("No existe el tipo de comprobante " + TextBox3.Text + " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
            End If

            ' If this call throws, the outer Catch shows its message instead.
            dr = sentdetpc.Ultimo(result, Principal.IpMaquina2, Principal.EmpCodigo, Principal.SucCodigo)

            Try
                ' When several rows are returned, each one overwrites the fields, so the last
                ' row's values are kept.
                While (dr.Read())
                    Timbrado = dr("NROTIMBRADO")
                    Principal.HabTimbrado = dr("HABTIMBRADO")
                    iniciovigencia = dr("FECHAVALIDEZINICIO")
                    finvigencia = dr("FECHAVALIDEZFIN")
                End While
            Catch
            Finally
                dr.Close()
            End Try
        Catch ex As Exception
            Mensaje(ex.Message)
        End Try
    End Sub

    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        ImprimirComprobante2()
    End Sub

    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TxtMoneda17.Focus()
        End Select
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim b As Object
        ' Allowed characters: letters (including accented and ñ), digits, / & # @, plus backspace,
        ' Enter (13), space and '*' (42).
        b = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & Chr(13) & " *"

        ' InStr returns 0 when the key is not in the list; zeroing KeyAscii makes the check at the
        ' end suppress the keystroke.
        If InStr(b, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter only moves on to TextBox8 when a reason has been typed; otherwise focus stays.
            If KeyAscii = 13 Then
                If TextBox17.Text = "" Then
                    Mensaje("Debe Ingresar un Motivo...")
                    TextBox17.Focus()
                Else
                    TextBox8.Focus()
                End If
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("MOTIVO", "DESMOTIVO", "CODMOTIVO", "NUMMOTIVO", "Motivo", "", "", "", "", "", "", "", "", "", "", "", "", "")

                ' Only a non-zero key from the lookup replaces the field's tag, number and
                ' description; a zero leaves them unchanged.
                If Campo_clave_tablas <> 0 Then 'suele traer algo.. y puedo usar la info
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label34.Text = Campo_descripcion_tablas
                End If
                ' Zeroed so the '*' itself is not typed into the box.
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_Validated(sender As Object, e As EventArgs) Handles TextBox17.Validated
        ' The returned text is shown as a message; the call receives cmdGrabar along with the box
        ' and its label.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox17, Label34, "CODMOTIVO",
                                                                "MOTIVO", "DESMOTIVO", "NUMMOTIVO", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox17_TextChanged(sender As Object, e As EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub Label13_Click(sender As Object, e As EventArgs) Handles Label13.Click

    End Sub

    Private Sub TxtMoneda4_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtTipoTransaccion_Validated(sender As Object, e As EventArgs) Handles TxtTipoTransaccion.Validated
        ' The typed text is matched against NUMTIPOTRANSACCION; a zero result means no row and
        ' clears text, tag and label.
        TxtTipoTransaccion.Tag = sentFuncion.Descripcion_Tabla("CODTIPOTRANSACCION", "TIPOTRANSACCION",
                                                                "NUMTIPOTRANSACCION", TxtTipoTransaccion.Text, Principal.EmpCodigo, True)

        ' On a match, Text is rewritten with the stored number and the label gets the description,
        ' both read back by the code held in Tag.
        If TxtTipoTransaccion.Tag <> 0 Then
            TxtTipoTransaccion.Text = sentFuncion.Descripcion_Tabla("NUMTIPOTRANSACCION", "TIPOTRANSACCION",
                                                                    "CODTIPOTRANSACCION", TxtTipoTransaccion.Tag, Principal.EmpCodigo, True)
            Lbl_Tipooperacion.Text = sentFuncion.Descripcion_Tabla("DESTIPOTRANSACCION", "TIPOTRANSACCION",
                                                                    "CODTIPOTRANSACCION", TxtTipoTransaccion.Tag, Principal.EmpCodigo, True)
        Else
            Mensaje("Verifique tipo de transacción")
            TxtTipoTransaccion.Text = "" : TxtTipoTransaccion.Tag = 0 : Lbl_Tipooperacion.Text = "" : TxtTipoTransaccion.Focus()
        End If
    End Sub

End Class
End Namespace
