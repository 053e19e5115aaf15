' Part of the ExtraMuro form: it checks the code typed into TextBox7 against the medical-staff
' tables and reloads the saved detail rows of the current record into the dgDetalle grid.
' CargarDetalle fetches the rows for the key held in Textbox4.Tag and copies each row into the
' detail-entry controls. For each row it then calls MakeDataSet and limpiarDetalle, in that order,
' so the entry controls serve as a per-row staging area shared with those routines. After the
' loop, detAjustes is bound to the grid and the cursor goes to the last row, or the grid is
' emptied when no rows came back.
Imports BD
Imports Funcion.Funcion
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class ExtraMuro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls. In CargarDetalle most lookup
    ''' fields follow one pattern: the Tag gets the Cod column, the Text gets the Num or Nro column,
    ''' and a paired Label gets the description column.
    ''' </summary>
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox38 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents TextBox42 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox37 As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents TextBox45 As System.Windows.Forms.TextBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label

    ''' <summary>
    ''' Runs after focus leaves TextBox7. It shows the result of the dependent-table check, then
    ''' reads cmdGrabar.Enabled to decide whether to continue. Only an enabled button with a nonzero
    ''' Tag reaches the staff-type and status checks. Each failure returns focus to TextBox7 so the
    ''' user stays on the field.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODMEDICO", "MEDICO", "DESMEDICO", "NUMMEDICO", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled = True Then
            If TextBox7.Tag <> 0 Then
                ' A result of 0 from the MEDICOTECNICO lookup stops the handler with a message
                ' that the code belongs to a médico. Otherwise the status check below runs.
                If funcion.Validar_Tabla("MEDICOTECNICO", "MEDICO", "CODMEDICO", TextBox7.Tag, EmpCodigo) = 0 Then
                    Dim MSG As String = "El codigo " & TextBox7.Text.Trim & " corresponde a un médico."
                    Mensaje(MSG, WinPopup1)
                    TextBox7.Focus()
                    Exit Sub
                Else
                    ' An ESTADOMEDICO result of 1 is reported as an inactive promoter, and the
                    ' text includes the description already in Label29.
                    If funcion.Validar_Tabla("ESTADOMEDICO", "MEDICO", "CODMEDICO", TextBox7.Tag, EmpCodigo) = 1 Then
                        Dim MSG As String = "El Promotor de ExtraMuro: " & TextBox7.Text.Trim & " " & Label29.Text.Trim & " está inactivo"
                        Mensaje(MSG, WinPopup1)
                        TextBox7.Focus()
                        Exit Sub
                    End If
                End If
            Else
                ' A Tag of 0 ends the handler without the table checks.
                Exit Sub
            End If
        Else
            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Rebuilds the detail grid from the database for the current record. It clears detAjustes,
    ''' walks the returned rows through the entry controls, and rebinds dgDetalle at the end.
    ''' </summary>
    Public Sub CargarDetalle()


        ' Clearing first keeps a reload from appending the same rows a second time.
        detAjustes.Rows.Clear()
        Dim dt As DataTable
        ' Val reads the leading number in the Tag text, so "12abc" gives 12 and non-numeric text
        ' gives 0.
        dt = SentExtrasMuros.DsRecorrerDetalle(Val(Textbox4.Tag))

        ' Resets the entry controls before the first row, so values typed earlier do not mix into
        ' the loaded rows.
        limpiarDetalle()
        ' There is no Catch here. An error in a row, such as a DBNull column converted to String,
        ' still propagates, but the Finally block binds whatever rows were built before it.
        Try
            Dim j As Integer
            ' With zero rows the loop body never runs and the Finally block takes the empty-grid
            ' branch.
            For j = 0 To dt.Rows.Count - 1

                Dim x = dt.Rows(j).Item("NumCedula")
                TextBox10.Text = dt.Rows(j).Item("NumCedula")
                TextBox9.Text = dt.Rows(j).Item("DescripcionPaciente")
                ' For sex, Tag gets CodSexo and Text gets NumSexo, the same code and number
                ' pairing the other lookups use.
                TextBox5.Tag = dt.Rows(j).Item("CodSexo")
                TextBox5.Text = dt.Rows(j).Item("NumSexo")
                Fecha2.Text = dt.Rows(j).Item("FecNac")
                TextBox8.Text = dt.Rows(j).Item("Telef")
                TextBox3.Tag = dt.Rows(j).Item("CODIGOMEDICO")
                TextBox3.Text = dt.Rows(j).Item("NROMEDICO")
                Label20.Text = dt.Rows(j).Item("MEDICO")
                TextBox51.Tag = dt.Rows(j).Item("CODIGOMEDICO2")
                TextBox51.Text = dt.Rows(j).Item("NROMEDICO2")
                Label87.Text = dt.Rows(j).Item("MEDICO2")
                TextBox52.Tag = dt.Rows(j).Item("CODIGOMEDICO3")
                TextBox52.Text = dt.Rows(j).Item("NROMEDICO3")
                Label88.Text = dt.Rows(j).Item("MEDICO3")
                TextBox14.Tag = dt.Rows(j).Item("CodProceEstudio")
                TextBox14.Text = dt.Rows(j).Item("NumProceEstudio")
                Label18.Text = dt.Rows(j).Item("DesProceEstudio")
                TextBox29.Tag = dt.Rows(j).Item("CodProceEstudio2")
                TextBox29.Text = dt.Rows(j).Item("NumProceEstudio2")
                Label48.Text = dt.Rows(j).Item("DesProceEstudio2")
                TextBox47.Tag = dt.Rows(j).Item("CodProceEstudio3")
                TextBox47.Text = dt.Rows(j).Item("NumProceEstudio3")
                Label81.Text = dt.Rows(j).Item("DesProceEstudio3")
                TextBox48.Tag = dt.Rows(j).Item("CodProceEstudio4")
                TextBox48.Text = dt.Rows(j).Item("NumProceEstudio4")
                Label82.Text = dt.Rows(j).Item("DesProceEstudio4")
                TextBox49.Tag = dt.Rows(j).Item("CodProceEstudio5")
                TextBox49.Text = dt.Rows(j).Item("NumProceEstudio5")
                Label86.Text = dt.Rows(j).Item("DesProceEstudio5")
                TextBox17.Tag = dt.Rows(j).Item("CodOrdenEstudio")
                TextBox17.Text = dt.Rows(j).Item("NumOrdenEstudio")
                Label23.Text = dt.Rows(j).Item("DesOrdenEstudio")
                TextBox26.Tag = dt.Rows(j).Item("CodOrdenEstudio2")
                TextBox26.Text = dt.Rows(j).Item("NumOrdenEstudio2")
                Label43.Text = dt.Rows(j).Item("DesOrdenEstudio2")
                TextBox27.Tag = dt.Rows(j).Item("CodOrdenEstudio3")
                TextBox27.Text = dt.Rows(j).Item("NumOrdenEstudio3")
                Label45.Text = dt.Rows(j).Item("DesOrdenEstudio3")
                TextBox43.Tag = dt.Rows(j).Item("CodOrdenEstudio4")
                TextBox43.Text = dt.Rows(j).Item("NumOrdenEstudio4")
                Label78.Text = dt.Rows(j).Item("DesOrdenEstudio4")
                TextBox45.Tag = dt.Rows(j).Item("CodOrdenEstudio5")
                TextBox45.Text = dt.Rows(j).Item("NumOrdenEstudio5")
                Label79.Text = dt.Rows(j).Item("DesOrdenEstudio5")
                TextBox46.Tag = dt.Rows(j).Item("CodOrdenEstudio6")
                TextBox46.Text = dt.Rows(j).Item("NumOrdenEstudio6")
                Label80.Text = dt.Rows(j).Item("DesOrdenEstudio6")
                TextBox19.Tag = dt.Rows(j).Item("CodInterConsultas")
                TextBox19.Text = dt.Rows(j).Item("NumInterConsultas")
                Label26.Text = dt.Rows(j).Item("DesInterConsultas")
                TextBox24.Tag = dt.Rows(j).Item("CodInterConsultas2")
                TextBox24.Text = dt.Rows(j).Item("NumInterConsultas2")
                Label38.Text = dt.Rows(j).Item("DesInterConsultas2")

                TextBox20.Tag = dt.Rows(j).Item("CODDIAGNOSTICO1")
                TextBox20.Text = dt.Rows(j).Item("CODIGODIAGNOSTICO1")
                Label32.Text = dt.Rows(j).Item("DESDIAGNOSTICO1")
                TextBox21.Tag = dt.Rows(j).Item("CODDIAGNOSTICO2")
                TextBox21.Text = dt.Rows(j).Item("CODIGODIAGNOSTICO2")
                Label33.Text = dt.Rows(j).Item("DESDIAGNOSTICO2")
                TextBox22.Tag = dt.Rows(j).Item("CODDIAGNOSTICO3")
                TextBox22.Text = dt.Rows(j).Item("CODIGODIAGNOSTICO3")
                Label34.Text = dt.Rows(j).Item("DESDIAGNOSTICO3")

                TextBox30.Tag = dt.Rows(j).Item("CODDISCAPACIDAD")
                TextBox30.Text = dt.Rows(j).Item("NUMDISCAPACIDAD")
                Label51.Text = dt.Rows(j).Item("DESDISCAPACIDAD")

                TextBox50.Text = dt.Rows(j).Item("CONTROL")

                'Labels cbos
                Select Case dt.Rows(j).Item("HIPERTENSION")

                    ' Only "H" and "N" set both the text and Label55, so "H" shows "HIPERTENSION".
                    ' Unlike the cases below, the literal "NULL" is not matched here, and any
                    ' unmatched value leaves both controls as they were.
                    Case "" : TextBox34.Text = ""
                    Case "H" : TextBox34.Text = dt.Rows(j).Item("HIPERTENSION") : Label55.Text = "HIPERTENSION"
                    Case "N" : TextBox34.Text = dt.Rows(j).Item("HIPERTENSION") : Label55.Text = "NO"
                End Select

                Select Case dt.Rows(j).Item("DIABETES")

                    ' The literal text "NULL" is handled like an empty value. "D" and "N" fill
                    ' Label54, and other codes change nothing.
                    Case "NULL", "" : TextBox31.Text = ""
                    Case "D" : TextBox31.Text = dt.Rows(j).Item("DIABETES") : Label54.Text = "DIABETES"
                    Case "N" : TextBox31.Text = dt.Rows(j).Item("DIABETES") : Label54.Text = "NO"
                End Select

                Select Case dt.Rows(j).Item("PLANQUIRURGICO")

                    ' Any value other than "S", empty or "NULL" is shown as "N"/"NO", so "X"
                    ' becomes "N".
                    Case "NULL", "" : Label40.Text = "" : TextBox23.Text = ""
                    Case "S" : TextBox23.Text = dt.Rows(j).Item("PLANQUIRURGICO") : Label40.Text = "SI"
                    Case Else : TextBox23.Text = "N" : Label40.Text = "NO"
                End Select

                Select Case dt.Rows(j).Item("FICHANUMERO")
                    ' Any non-empty FICHANUMERO is copied as-is, except the literal "NULL", which
                    ' blanks the box.
                    Case "NULL", "" : TextBox28.Text = ""
                    Case Else : TextBox28.Text = dt.Rows(j).Item("FICHANUMERO")
                End Select

                Select Case dt.Rows(j).Item("REFRACCION")

                    ' "R" is labelled REFRACCION. Any other non-empty code keeps its raw letter in
                    ' TextBox38 but is labelled "NO".
                    Case "NULL", "" : TextBox38.Text = ""
                    Case "R" : TextBox38.Text = dt.Rows(j).Item("REFRACCION") : Label57.Text = "REFRACCION"
                    Case Else : TextBox38.Text = dt.Rows(j).Item("REFRACCION") : Label57.Text = "NO"
                End Select

                Select Case dt.Rows(j).Item("ATENCION")
                    ' "C" fills only TextBox37 and "E" only TextBox44, and the other box is
                    ' cleared. Other codes change neither.
                    Case "NULL", "" : TextBox37.Text = "" : TextBox44.Text = ""
                    Case "C" : TextBox37.Text = dt.Rows(j).Item("ATENCION") : TextBox44.Text = ""
                    Case "E" : TextBox44.Text = dt.Rows(j).Item("ATENCION") : TextBox37.Text = ""
                End Select

                ' Assigning the column to a String throws when it holds DBNull, so this column
                ' must come back as text.
                Dim ingre As String = dt.Rows(j).Item("INGRESO")
                ' INGRESO is split across two boxes. "S" or "s" goes upper-cased to TextBox32, and
                ' any other non-empty value, such as "P", goes to TextBox33, with the other box
                ' cleared each time.
                If ingre = "" Or ingre = "NULL" Then
                    TextBox32.Text = "" : TextBox33.Text = ""
                ElseIf ingre = "S" Or ingre = "s" Then
                    TextBox32.Text = UCase(ingre) : TextBox33.Text = ""
                Else
                    TextBox33.Text = ingre : TextBox32.Text = ""
                End If

                Dim a = dt.Rows(j).Item("CODCENTRO1")
                TextBox25.Tag = dt.Rows(j).Item("CODCENTRO1")
                TextBox25.Text = dt.Rows(j).Item("NUMCENTRO1")
                Label41.Text = dt.Rows(j).Item("DESCENTRO1")

                TextBox36.Tag = dt.Rows(j).Item("CODESPECIALISTA")
                TextBox36.Text = dt.Rows(j).Item("NROESPECIALISTA")
                Label42.Text = dt.Rows(j).Item("DESESPECIALISTA")

                TextBox39.Tag = dt.Rows(j).Item("CODCIUDAD")
                TextBox39.Text = dt.Rows(j).Item("NUMCIUDAD")
                Label67.Text = dt.Rows(j).Item("DESCIUDAD")

                TextBox11.Tag = dt.Rows(j).Item("CodProcedimiento")
                TextBox11.Text = dt.Rows(j).Item("NumProcedimiento")
                Label68.Text = dt.Rows(j).Item("DesProcedimiento")

                TextBox42.Tag = dt.Rows(j).Item("CODPROCEDIMIENTOEXTRAMURO1")
                TextBox42.Text = dt.Rows(j).Item("NUMPROCEDIMIENTOEXTRAMURO1")
                Label69.Text = dt.Rows(j).Item("DESPROCEDIMIENTOEXTRAMURO1")

                TextBox41.Tag = dt.Rows(j).Item("CODPROCEDIMIENTOEXTRAMURO2")
                TextBox41.Text = dt.Rows(j).Item("NUMPROCEDIMIENTOEXTRAMURO2")
                Label71.Text = dt.Rows(j).Item("DESPROCEDIMIENTOEXTRAMURO2")

                TextBox3.Tag = dt.Rows(j).Item("CODIGOMEDICO")
                TextBox3.Text = dt.Rows(j).Item("NROMEDICO")
                Label20.Text = dt.Rows(j).Item("MEDICO")

                TextBox51.Tag = dt.Rows(j).Item("CODIGOMEDICO2")
                TextBox51.Text = dt.Rows(j).Item("NROMEDICO2")
                Label87.Text = dt.Rows(j).Item("MEDICO2")

                TextBox52.Tag = dt.Rows(j).Item("CODIGOMEDICO3")
                TextBox52.Text = dt.Rows(j).Item("NROMEDICO3")
                Label88.Text = dt.Rows(j).Item("MEDICO3")

                ' The three route lookups use CODIGORUTA, CODIGORUTA1 and CODIGORUTA2 with their
                ' matching number and name columns.
                TextBox35.Tag = dt.Rows(j).Item("CODIGORUTA")
                TextBox35.Text = dt.Rows(j).Item("NRORUTA")
                Label63.Text = dt.Rows(j).Item("RUTA")

                TextBox53.Tag = dt.Rows(j).Item("CODIGORUTA1")
                TextBox53.Text = dt.Rows(j).Item("NRORUTA1")
                Label90.Text = dt.Rows(j).Item("RUTA1")

                TextBox54.Tag = dt.Rows(j).Item("CODIGORUTA2")
                TextBox54.Text = dt.Rows(j).Item("NRORUTA2")
                Label92.Text = dt.Rows(j).Item("RUTA2")

                TextBox16.Tag = dt.Rows(j).Item("CODIGOPROGRAMA")
                TextBox16.Text = dt.Rows(j).Item("NROPROGRAMA")
                Label15.Text = dt.Rows(j).Item("PROGRAMA")

                ' MakeDataSet runs while the controls still hold this row. limpiarDetalle then
                ' resets them, so each iteration starts from reset controls and they stay reset
                ' after the last row.
                MakeDataSet()

                limpiarDetalle()

            Next
        Finally
            ' This runs even if a row failed, so rows appended before the failure are still shown.
            MakeDataStyle()
            dgDetalle.DataSource = detAjustes

            ' With 3 rows, fila is 2 and DataGridCell(2, 0) makes the last loaded row current.
            If detAjustes.Rows.Count <> 0 Then
                Dim fila As Integer
                fila = detAjustes.Rows.Count - 1
                Dim cell As New DataGridCell(fila, 0)
                dgDetalle.CurrentCell = cell
            Else
                ' With no rows, the styles and data source are dropped so the grid shows no
                ' columns.
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try

        ' Reached only when no exception escaped the Try block. It moves focus to cmdNuevo once
        ' loading is done.
        cmdNuevo.Focus()

    End Sub
End Class
End Namespace
