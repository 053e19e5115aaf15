' Handles mouse clicks on the two detail grids of the work-order payment sheet form. A click on
' one of columns 1 to 4 of the main grid checks the row's amounts, the provider's payment type and
' any payment method already chosen, then switches one of the CONCILIAR, MINICARGA, GIROS or
' CONTRARECIBOS flags in dtDetalle and marks the row as changed by the user. Each click then
' copies the row into the edit boxes, highlights every flagged row again and recomputes apagar.
' Both handlers work only while the save button is in modification mode. The amount fields, linea,
' i and estadoDetalle are form fields shared with the rest of the class.
Option Strict Off
Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Namespace Stock
Partial Public Class PlanillaOrdenTrabajoExcel
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

#End Region
  
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgdetalle.MouseUp
        ' LimpiarDetalle runs before the mode check, so it runs on every click, even when the
        ' handler then exits.
        Call LimpiarDetalle()
        Dim dgrid As DataGrid
        Dim peim As String
        ' Modification mode is recognised only by the exact caption of cmdGrabar, so any change to
        ' that caption text disables this handler.
        If Me.cmdGrabar.Text <> "&Grabar Mod." Then
            Exit Sub
        End If
        dgrid = CType(sender, DataGrid)
        ' A click outside a cell gives a row of -1, so the row indexing below throws and the empty
        ' Catch blocks end the handler quietly.
        Dim myDG As DataGrid.HitTestInfo = dgrid.HitTest(e.X, e.Y)
        Dim proveedor As String
        Dim TipoDePago As String
        Try
            dgdetalle.Select(myDG.Row)
            ' The shared amounts are zeroed first so that values from the last clicked row do not
            ' carry over if reading this row fails.
            des = 0
            fac = 0
            ret = 0
            apa = 0
            mult = 0
            desPlanilla = 0
            antes = 0
            adelant = 0
        Catch ex As Exception

        End Try

        Try
            Dim columna As Integer
            columna = myDG.Column
            ' The provider is found from the row's agecod. A result of "0" means no provider, and
            ' the payment type then becomes "0", which passes neither the "62" nor the "48" check
            ' below.
            proveedor = Principal.funcion.Descripcion_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMEROTOL", dtDetalle.Rows(myDG.Row).Item("agecod"), Principal.EmpCodigo)
            If proveedor <> "0" Then
                TipoDePago = Principal.funcion.Descripcion_Tabla("CODTIPOPAGO", "PROVEEDOR", "CODPROVEEDOR", proveedor, Principal.EmpCodigo)
            Else
                TipoDePago = 0
            End If

            ' Only rows whose grid column 5 holds "0" can be edited. Any other value shows the
            ' already-generated message.
            If dgdetalle.Item(myDG.Row, 5) = "0" Then
                fac = dtDetalle.Rows(myDG.Row).Item("facsistema")
                des = dtDetalle.Rows(myDG.Row).Item("dessistema")
                ret = dtDetalle.Rows(myDG.Row).Item("retsistema")
                adelant = dtDetalle.Rows(myDG.Row).Item("adelsistema")
                mult = dtDetalle.Rows(myDG.Row).Item("multa")
                apa = dtDetalle.Rows(myDG.Row).Item("apagar")
                Dim despl As String
                Dim descant As String
                despl = dtDetalle.Rows(myDG.Row).Item("descuento")
                descant = dtDetalle.Rows(myDG.Row).Item("descant")
                ' The sheet's discount is descuento plus descant, and it must equal dessistema.
                ' For example, 100 + 50 against 150 passes, while against 140 it is rejected.
                desPlanilla = CDec(dtDetalle.Rows(myDG.Row).Item("descuento")) + CDec(dtDetalle.Rows(myDG.Row).Item("descant"))
                ' Only columns 1 to 4 run the checks and flag toggling: 1 is bank debit
                ' (CONCILIAR, needs INTERB), 2 is MINICARGA (needs CELMINI), 3 is GIROS (needs
                ' CELGIRO) and 4 is CONTRARECIBOS. Any other column goes straight to loading the
                ' edit boxes.
                If (columna = 1) Or (columna = 2) Or (columna = 3) Or (columna = 4) Then
                    If dtDetalle.Rows(myDG.Row).Item("apagar") > 0 Then
                        ' The net is fac - des - ret - adelant - mult. It must not exceed apagar
                        ' and must be above zero. For example, 1000 - 150 - 50 - 100 - 0 = 700
                        ' passes with apagar 700 but fails with apagar 650.
                        If (fac - des - ret - adelant - mult) <= apa Then
                            If desPlanilla = des Then
                                If (fac - des - ret - adelant - mult) > 0 Then
                                    ' At least one of the six payment-form flags must be set on
                                    ' the row before any method can be authorised.
                                    If dtDetalle.Rows(myDG.Row).Item("DB") = False And dtDetalle.Rows(myDG.Row).Item("MNPDA") = False And dtDetalle.Rows(myDG.Row).Item("CHEMI") = False And dtDetalle.Rows(myDG.Row).Item("CHPDA") = False And dtDetalle.Rows(myDG.Row).Item("DBSU") = False And dtDetalle.Rows(myDG.Row).Item("REC") = False Then
                                        Mensajes("NO PUEDE AUTORIZAR... NO TIENE FORMA DE PAGO!!!")
                                        Exit Sub
                                    End If

                                    If (columna = 1) And (dtDetalle.Rows(myDG.Row).Item("INTERB") = "" Or dtDetalle.Rows(myDG.Row).Item("INTERB") = "0") Then
                                        Mensajes("NO PUEDE AUTORIZAR... NO TIENE CUENTA BANCARIA!!!")
                                        Exit Sub
                                    End If
                                    ' Column 2 needs provider payment type "62" unless MINICARGA
                                    ' is already set, so an existing mark can still be cleared for
                                    ' other providers.
                                    If columna = 2 And TipoDePago <> "62" And dtDetalle.Rows(myDG.Row).Item("MINICARGA") = False Then
                                        Mensajes("NO PUEDE AUTORIZAR PORQUE NO ESTA DEFINIDO MNPDA (MINICARGA) COMO PREFERENCIA DE COBRO PARA ESTE PROVEEDOR!!!")

                                        Exit Sub
                                    End If
                                    ' Column 3 works the same way as column 2, with payment type
                                    ' "48" and the GIROS flag.
                                    If columna = 3 And TipoDePago <> "48" And dtDetalle.Rows(myDG.Row).Item("GIROS") = False Then
                                        Mensajes("NO PUEDE AUTORIZAR PORQUE NO ESTA DEFINIDO TCH(GIROS) COMO PREFERENCIA DE COBRO PARA ESTE PROVEEDOR!!!")

                                        Exit Sub
                                    End If

                                    ' This check and the ones after it keep the methods apart.
                                    ' Bank debit is refused while MINICARGA or GIROS is set,
                                    ' columns 2 to 4 are refused while CONCILIAR is set, and
                                    ' MINICARGA and GIROS each block the other.
                                    If dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = False And columna = 1 And dtDetalle.Rows(myDG.Row).Item("MINICARGA") = True Then
                                        Mensajes("NO PUEDE AUTORIZAR PAGO POR DEBITO BANCARIO....YA SE AUTORIZO PAGO POR DEBITO BANCARIO!!!")

                                        Exit Sub
                                    End If

                                    If dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = False And columna = 1 And dtDetalle.Rows(myDG.Row).Item("GIROS") = True Then
                                        Mensajes("NO PUEDE AUTORIZAR PAGO POR GIROS....YA SE AUTORIZO PAGO POR DEBITO BANCARIO!!!")

                                        Exit Sub
                                    End If

                                    If dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = True And columna = 2 Then
                                        Mensajes("NO PUEDE AUTORIZAR PAGO POR MINICARGA....YA SE AUTORIZO PAGO POR DEBITO BANCARIO!!!")

                                        Exit Sub
                                    End If

                                    If dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = True And columna = 3 Then
                                        Mensajes("NO PUEDE AUTORIZAR PAGO POR GIROS....YA SE AUTORIZO PAGO POR DEBITO BANCARIO!!!")

                                        Exit Sub
                                    End If

                                    If dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = True And columna = 4 Then
                                        Mensajes("NO PUEDE AUTORIZAR PAGO CONTRA RECIBO....YA SE AUTORIZO PAGO POR DEBITO BANCARIO!!!")

                                        Exit Sub
                                    End If

                                    If dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = False And dtDetalle.Rows(myDG.Row).Item("GIROS") = True And columna = 2 Then
                                        Mensajes("NO PUEDE AUTORIZAR PAGO POR MINICARGA....YA SE AUTORIZO PAGO POR GIROS!!!")

                                        Exit Sub

                                    End If

                                    If dtDetalle.Rows(myDG.Row).Item("MINICARGA") = True And dtDetalle.Rows(myDG.Row).Item("GIROS") = False And columna = 3 Then
                                        Mensajes("NO PUEDE AUTORIZAR PAGO POR GIROS....YA SE AUTORIZO PAGO POR MINICARGA!!!")

                                        Exit Sub

                                    End If

                                    'CELMINI

                                    peim = dtDetalle.Rows(myDG.Row).Item("CELMINI")
                                    ' A MINICARGA authorisation needs a phone number in CELMINI.
                                    ' An empty value or "0" counts as missing.
                                    If columna = 2 And (peim = "" Or peim = "0") Then
                                        Mensajes("NO PUEDE AUTORIZAR PAGO POR MINICARGA....NO POSEE NUMERO PARA MINICARGA!!!")

                                        Exit Sub

                                    End If

                                    'CELGIRO

                                    If columna = 3 And (dtDetalle.Rows(myDG.Row).Item("CELGIRO") = "0" Or dtDetalle.Rows(myDG.Row).Item("CELGIRO") = "") Then
                                        Mensajes("NO PUEDE AUTORIZAR PAGO POR GIROS....NO POSEE NUMERO PARA GIROS!!!")

                                        Exit Sub

                                    End If

                                    ' Column 1 toggles CONCILIAR. Setting it needs no
                                    ' confirmation, but clearing it asks the user first.
                                    ' ModificoUsuario = "SI" marks the row as changed by the user.
                                    If columna = 1 And (dtDetalle.Rows(myDG.Row).Item("INTERB") <> "" And dtDetalle.Rows(myDG.Row).Item("INTERB") <> "0") Then
                                        If dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = False And columna = 1 Then
                                            dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = True
                                            dtDetalle.Rows(myDG.Row).Item("ModificoUsuario") = "SI"
                                        ElseIf dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = True And columna = 1 Then
                                            If MsgBox("Desea desmarcar esta fila del detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Comisiones") = MsgBoxResult.Yes Then
                                                dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = False
                                                dtDetalle.Rows(myDG.Row).Item("ModificoUsuario") = "SI"

                                            End If
                                        End If
                                    End If

                                    ' MINICARGA is set only for payment type "62" with no other
                                    ' method marked. Clearing it skips the payment-type check.
                                    If columna = 2 And dtDetalle.Rows(myDG.Row).Item("CELMINI") <> "0" And dtDetalle.Rows(myDG.Row).Item("CELMINI") <> "" And dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = False And dtDetalle.Rows(myDG.Row).Item("GIROS") = False And dtDetalle.Rows(myDG.Row).Item("MINICARGA") = False And TipoDePago = "62" Then

                                        dtDetalle.Rows(myDG.Row).Item("MINICARGA") = True
                                        dtDetalle.Rows(myDG.Row).Item("ModificoUsuario") = "SI"

                                    ElseIf columna = 2 And dtDetalle.Rows(myDG.Row).Item("CELMINI") <> "0" And dtDetalle.Rows(myDG.Row).Item("CELMINI") <> "" And dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = False And dtDetalle.Rows(myDG.Row).Item("GIROS") = False And dtDetalle.Rows(myDG.Row).Item("MINICARGA") = True Then
                                        dtDetalle.Rows(myDG.Row).Item("MINICARGA") = False
                                        dtDetalle.Rows(myDG.Row).Item("ModificoUsuario") = "SI"
                                    End If
                                  
                                    ' GIROS is set only for payment type "48" when neither
                                    ' CONCILIAR nor MINICARGA is set. Clearing it needs the same
                                    ' state without the payment-type check.
                                    If columna = 3 And (dtDetalle.Rows(myDG.Row).Item("CELGIRO") <> "0" And dtDetalle.Rows(myDG.Row).Item("CELGIRO") <> "") And dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = False And dtDetalle.Rows(myDG.Row).Item("MINICARGA") = False And dtDetalle.Rows(myDG.Row).Item("GIROS") = False And TipoDePago = "48" Then
                                        dtDetalle.Rows(myDG.Row).Item("GIROS") = True
                                        dtDetalle.Rows(myDG.Row).Item("ModificoUsuario") = "SI"
                                    ElseIf columna = 3 And (dtDetalle.Rows(myDG.Row).Item("CELGIRO") <> "0" And dtDetalle.Rows(myDG.Row).Item("CELGIRO") <> "") And dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = False And dtDetalle.Rows(myDG.Row).Item("MINICARGA") = False And dtDetalle.Rows(myDG.Row).Item("GIROS") = True Then
                                        dtDetalle.Rows(myDG.Row).Item("GIROS") = False
                                        dtDetalle.Rows(myDG.Row).Item("ModificoUsuario") = "SI"
                                    End If
                                    ' CONTRARECIBOS toggles whenever CONCILIAR is false. It does
                                    ' not look at MINICARGA or GIROS.
                                    If columna = 4 And dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = False And dtDetalle.Rows(myDG.Row).Item("CONTRARECIBOS") = False Then
                                        dtDetalle.Rows(myDG.Row).Item("CONTRARECIBOS") = True
                                        dtDetalle.Rows(myDG.Row).Item("ModificoUsuario") = "SI"
                                    ElseIf columna = 4 And dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = False And dtDetalle.Rows(myDG.Row).Item("CONTRARECIBOS") = True Then
                                        dtDetalle.Rows(myDG.Row).Item("CONTRARECIBOS") = False
                                        dtDetalle.Rows(myDG.Row).Item("ModificoUsuario") = "SI"


                                    End If
                                Else
                                    Mensajes("NO PUEDE AUTORIZAR... NETO A PAGAR ES IGUAL A 0 (cero)!!!")
                                    Exit Sub
                                End If
                            Else
                                Mensajes("NO PUEDE AUTORIZAR... descuento en sistema no es igual a descuento en planilla!!!")
                                Exit Sub
                            End If
                        Else
                            Mensajes("NO PUEDE AUTORIZAR... NETO A PAGAR DEBE SER MENOR O IGUAL!!!")
                            Exit Sub
                        End If
                    Else
                        Mensajes("NO PUEDE AUTORIZAR... A PAGAR IGUAL A CERO (0)!!!")
                        Exit Sub
                    End If
                End If
                ' linea stores the one-based row number, the same convention dgDetalle2_MouseUp
                ' uses.
                linea = myDG.Row + 1
                estadoDetalle = 2
                ' The edit boxes are filled from fixed grid column positions, so adding or
                ' reordering grid columns shifts which value lands in each box.
                Me.TxtMoneda1.Text = dgdetalle.Item(myDG.Row, 18)
                Me.TxtMoneda2.Text = dgdetalle.Item(myDG.Row, 19)
                Me.TxtMoneda3.Text = dgdetalle.Item(myDG.Row, 20)
                Me.TxtMoneda4.Text = dgdetalle.Item(myDG.Row, 21)
                Me.TxtMoneda5.Text = dgdetalle.Item(myDG.Row, 22)
                Me.TxtMoneda6.Text = dgdetalle.Item(myDG.Row, 24)
                Me.TxtMoneda7.Text = dgdetalle.Item(myDG.Row, 28)
                Me.TxtMoneda8.Text = dgdetalle.Item(myDG.Row, 34)
                Me.TxtMoneda18.Text = dgdetalle.Item(myDG.Row, 26)
                Me.TextBox4.Text = dgdetalle.Item(myDG.Row, 9)
                Me.TextBox5.Text = dgdetalle.Item(myDG.Row, 10)
                Me.TxtMoneda19.Text = dgdetalle.Item(myDG.Row, 44)
                dgdetalle.Select(myDG.Row)
                Me.TxtMoneda1.Focus()
            Else
                ' A rejected row still falls through to the selection rebuild and the apagar
                ' update below.
                Mensajes("NO PUEDE MODIFICAR... YA FUE GENERADO SEGUN SECUENCIA !!!")
            End If

            ' The form field i is used as the loop counter. The selection is rebuilt so that every
            ' row with any method flag is highlighted and all others are unselected, which can
            ' undo the single-row selection made above.
            For Me.i = 0 To dtDetalle.Rows.Count - 1
                
                If dtDetalle.Rows(i).Item("CONCILIAR") = True Then
                    dgdetalle.Select(i)
                ElseIf dtDetalle.Rows(i).Item("MINICARGA") = True Then
                    dgdetalle.Select(i)
                ElseIf dtDetalle.Rows(i).Item("GIROS") = True Then
                    dgdetalle.Select(i)
                ElseIf dtDetalle.Rows(i).Item("CONTRARECIBOS") = True Then
                    dgdetalle.Select(i)
                Else
                    dgdetalle.UnSelect(i)


                End If
            Next

            ' Rows with a method flag and codsecuencia 0 get apagar set to the net, for example
            ' 700 from the trace above. Rows with any other codsecuencia get 0. Unflagged rows
            ' with codsecuencia 0 keep their old apagar, which the next click compares against.
            If (dtDetalle.Rows(myDG.Row).Item("CONCILIAR") = True Or dtDetalle.Rows(myDG.Row).Item("GIROS") = True Or dtDetalle.Rows(myDG.Row).Item("MINICARGA") = True Or dtDetalle.Rows(myDG.Row).Item("CONTRARECIBOS") = True) And dtDetalle.Rows(myDG.Row).Item("codsecuencia") = 0 Then
                dtDetalle.Rows(myDG.Row).Item("apagar") = fac - ret - des - adelant - mult
            ElseIf Not (dtDetalle.Rows(myDG.Row).Item("codsecuencia") = 0) Then
                dtDetalle.Rows(myDG.Row).Item("apagar") = 0

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Selects, in the main grid, the row whose voucher matches the clicked row of the second grid,
    ''' and records its position in linea.
    ''' </summary>
    Private Sub dgDetalle2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgDetalle2.MouseUp

        Dim cad As String

        If Me.cmdGrabar.Text <> "&Grabar Mod." Then
            Exit Sub
        End If
        Try
            Dim dgrid As DataGrid
            dgrid = CType(sender, DataGrid)
            Dim myDG As DataGrid.HitTestInfo = dgrid.HitTest(e.X, e.Y)
            ' Column 2 of DgDetalle2 holds the voucher text that is compared with dtDetalle's
            ' Comprobante column.
            cad = DgDetalle2.Item(myDG.Row, 2)
            DgDetalle2.Select(myDG.Row)
            ' The loop is one-based, so linea = i matches the row + 1 convention directly. The
            ' first match wins, and with no match linea keeps its previous value.
            For Me.i = 1 To dtDetalle.Rows.Count
                If LTrim(cad.Trim) = LTrim(dtDetalle.Rows(i - 1).Item("Comprobante")).Trim Then
                    dgdetalle.Select(i - 1)
                    linea = i
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            ' Errors are shown to the user here, while the main grid's handler discards them.
            MsgBox(ex.ToString)
        End Try
    End Sub

 
End Class
End Namespace
