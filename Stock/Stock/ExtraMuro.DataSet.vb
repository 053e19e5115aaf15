' MakeDataSet copies what is on the ExtraMuro form into one row of the detAjustes DataTable,
' either by overwriting an existing row or by appending a new one. EstadoDetalle chooses the mode.
' When it is 2, the row at index Linea is rewritten, and then both values are reset to 0. Any
' other value adds a row numbered Count + 1. Most coded entries are stored as a triple of columns:
' the text box's Tag in the Cod… column, its Text in the Num… column, and a paired label's Text in
' the Des… column. The two branches write the same columns from the same controls, so a new field
' has to be added to both.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Funcion.Ejecutar
Imports Funcion.DataGridView
Imports Fecha
Imports Stock.SentExtraMuro

Namespace Stock
Partial Public Class ExtraMuro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills a detAjustes row from the form. The caller chooses between editing and appending only
    ''' through EstadoDetalle and Linea; the method takes no arguments.
    ''' </summary>
    Private Sub MakeDataSet()
        ' Edit mode. Linea must already hold a zero-based index of an existing row, because
        ' Rows(Me.Linea) is read directly. Any EstadoDetalle other than 2, including 0, falls
        ' through to the append branch.
        If EstadoDetalle = 2 Then
            Dim llaveCedula, llaveNombre As Object
            llaveNombre = TextBox10.Text
            detAjustes.Rows(Me.Linea)("NumCedula") = TextBox10.Text
            detAjustes.Rows(Me.Linea)("DescripcionPaciente") = TextBox9.Text

            ' Tag is an Object, so whatever the lookup left in it goes into the Cod column as it
            ' is. Text holds the value shown to the user, and the label holds its description.
            detAjustes.Rows(Me.Linea)("CodSexo") = TextBox5.Tag
            detAjustes.Rows(Me.Linea)("NumSexo") = TextBox5.Text

            ' The birth date comes from the Fecha2 control's FechaCadena value, not from a text
            ' box.
            detAjustes.Rows(Me.Linea)("FecNac") = Fecha2.FechaCadena
            detAjustes.Rows(Me.Linea)("Telef") = TextBox8.Text

            detAjustes.Rows(Me.Linea)("CODCIUDAD") = TextBox39.Tag
            detAjustes.Rows(Me.Linea)("NUMCIUDAD") = TextBox39.Text
            detAjustes.Rows(Me.Linea)("DESCIUDAD") = Label67.Text

            ' These three columns are written again further down, from TextBox11 and Label68.
            ' Since the later assignment replaces this one, DesProcedimiento ends up with
            ' Label68.Text, not Label13.Text.
            detAjustes.Rows(Me.Linea)("CodProcedimiento") = TextBox11.Tag
            detAjustes.Rows(Me.Linea)("NumProcedimiento") = TextBox11.Text
            detAjustes.Rows(Me.Linea)("DesProcedimiento") = Label13.Text

            ' There are five procedure-study slots. Each maps a text box and a label to the
            ' Cod/Num/Des columns that carry the slot suffix (none for the first, then 2 through
            ' 5).
            detAjustes.Rows(Me.Linea)("CodProceEstudio") = TextBox14.Tag
            detAjustes.Rows(Me.Linea)("NumProceEstudio") = TextBox14.Text
            detAjustes.Rows(Me.Linea)("DesProceEstudio") = Label18.Text

            detAjustes.Rows(Me.Linea)("CodProceEstudio2") = TextBox29.Tag
            detAjustes.Rows(Me.Linea)("NumProceEstudio2") = TextBox29.Text
            detAjustes.Rows(Me.Linea)("DesProceEstudio2") = Label48.Text

            detAjustes.Rows(Me.Linea)("CodProceEstudio3") = TextBox47.Tag
            detAjustes.Rows(Me.Linea)("NumProceEstudio3") = TextBox47.Text
            detAjustes.Rows(Me.Linea)("DesProceEstudio3") = Label81.Text

            detAjustes.Rows(Me.Linea)("CodProceEstudio4") = TextBox48.Tag
            detAjustes.Rows(Me.Linea)("NumProceEstudio4") = TextBox48.Text
            detAjustes.Rows(Me.Linea)("DesProceEstudio4") = Label82.Text

            detAjustes.Rows(Me.Linea)("CodProceEstudio5") = TextBox49.Tag
            detAjustes.Rows(Me.Linea)("NumProceEstudio5") = TextBox49.Text
            detAjustes.Rows(Me.Linea)("DesProceEstudio5") = Label86.Text

            ' There are six order-study slots, laid out like the procedure-study slots. The text
            ' box and label numbers do not follow the slot order, so check the pairing before
            ' moving a control.
            detAjustes.Rows(Me.Linea)("CodOrdenEstudio") = TextBox17.Tag
            detAjustes.Rows(Me.Linea)("NumOrdenEstudio") = TextBox17.Text
            detAjustes.Rows(Me.Linea)("DesOrdenEstudio") = Label23.Text

            detAjustes.Rows(Me.Linea)("CodOrdenEstudio2") = TextBox26.Tag
            detAjustes.Rows(Me.Linea)("NumOrdenEstudio2") = TextBox26.Text
            detAjustes.Rows(Me.Linea)("DesOrdenEstudio2") = Label43.Text

            detAjustes.Rows(Me.Linea)("CodOrdenEstudio3") = TextBox27.Tag
            detAjustes.Rows(Me.Linea)("NumOrdenEstudio3") = TextBox27.Text
            detAjustes.Rows(Me.Linea)("DesOrdenEstudio3") = Label45.Text

            detAjustes.Rows(Me.Linea)("CodOrdenEstudio4") = TextBox43.Tag
            detAjustes.Rows(Me.Linea)("NumOrdenEstudio4") = TextBox43.Text
            detAjustes.Rows(Me.Linea)("DesOrdenEstudio4") = Label78.Text

            detAjustes.Rows(Me.Linea)("CodOrdenEstudio5") = TextBox45.Tag
            detAjustes.Rows(Me.Linea)("NumOrdenEstudio5") = TextBox45.Text
            detAjustes.Rows(Me.Linea)("DesOrdenEstudio5") = Label79.Text

            detAjustes.Rows(Me.Linea)("CodOrdenEstudio6") = TextBox46.Tag
            detAjustes.Rows(Me.Linea)("NumOrdenEstudio6") = TextBox46.Text
            detAjustes.Rows(Me.Linea)("DesOrdenEstudio6") = Label80.Text

            ' The two inter-consultation slots use the same Tag/Text/label triple.
            detAjustes.Rows(Me.Linea)("CodInterConsultas") = TextBox19.Tag
            detAjustes.Rows(Me.Linea)("NumInterConsultas") = TextBox19.Text
            detAjustes.Rows(Me.Linea)("DesInterConsultas") = Label26.Text

            detAjustes.Rows(Me.Linea)("CodInterConsultas2") = TextBox24.Tag
            detAjustes.Rows(Me.Linea)("NumInterConsultas2") = TextBox24.Text
            detAjustes.Rows(Me.Linea)("DesInterConsultas2") = Label38.Text



            ' Diagnoses keep the Tag in CODDIAGNOSTICOn and the typed text in CODIGODIAGNOSTICOn.
            ' Spellings such as CodDIAGNOSTICO2 still resolve, because DataTable column lookup
            ' falls back to a case-insensitive match when there is no exact one.
            detAjustes.Rows(Me.Linea)("CODDIAGNOSTICO1") = TextBox20.Tag
            detAjustes.Rows(Me.Linea)("CODIGODIAGNOSTICO1") = TextBox20.Text
            detAjustes.Rows(Me.Linea)("DESDIAGNOSTICO1") = Label32.Text

            detAjustes.Rows(Me.Linea)("CodDIAGNOSTICO2") = TextBox21.Tag
            detAjustes.Rows(Me.Linea)("CODIGODIAGNOSTICO2") = TextBox21.Text
            detAjustes.Rows(Me.Linea)("DESDIAGNOSTICO2") = Label33.Text

            detAjustes.Rows(Me.Linea)("CODDIAGNOSTICO3") = TextBox22.Tag
            detAjustes.Rows(Me.Linea)("CODIGODIAGNOSTICO3") = TextBox22.Text
            detAjustes.Rows(Me.Linea)("DESDIAGNOSTICO3") = Label34.Text

            ' The disability entry follows the same triple pattern as the other lookups.
            detAjustes.Rows(Me.Linea)("CODDISCAPACIDAD") = TextBox30.Tag
            detAjustes.Rows(Me.Linea)("NUMDISCAPACIDAD") = TextBox30.Text
            detAjustes.Rows(Me.Linea)("DESDISCAPACIDAD") = Label51.Text

            ' These four fields are stored as plain text only, with no code or description column.
            detAjustes.Rows(Me.Linea)("FICHANUMERO") = TextBox28.Text
            detAjustes.Rows(Me.Linea)("REFRACCION") = TextBox38.Text
            detAjustes.Rows(Me.Linea)("CONTROL") = TextBox50.Text
            detAjustes.Rows(Me.Linea)("PLANQUIRURGICO") = TextBox23.Text

            ' This second write of the procedure triple decides the final DesProcedimiento value
            ' (Label68). Removing or reordering either block changes which label is kept.
            detAjustes.Rows(Me.Linea)("CodProcedimiento") = TextBox11.Tag
            detAjustes.Rows(Me.Linea)("NumProcedimiento") = TextBox11.Text
            detAjustes.Rows(Me.Linea)("DesProcedimiento") = Label68.Text

            ' Two extramural procedure slots, each stored as code, number and description.
            detAjustes.Rows(Me.Linea)("CODPROCEDIMIENTOEXTRAMURO1") = TextBox42.Tag
            detAjustes.Rows(Me.Linea)("NUMPROCEDIMIENTOEXTRAMURO1") = TextBox42.Text
            detAjustes.Rows(Me.Linea)("DESPROCEDIMIENTOEXTRAMURO1") = Label69.Text

            detAjustes.Rows(Me.Linea)("CODPROCEDIMIENTOEXTRAMURO2") = TextBox41.Tag
            detAjustes.Rows(Me.Linea)("NUMPROCEDIMIENTOEXTRAMURO2") = TextBox41.Text
            detAjustes.Rows(Me.Linea)("DESPROCEDIMIENTOEXTRAMURO2") = Label71.Text

            ' The hypertension and diabetes flags are copied as typed, without checking them.
            detAjustes.Rows(Me.Linea)("HIPERTENSION") = TextBox34.Text
            detAjustes.Rows(Me.Linea)("DIABETES") = TextBox31.Text
            Dim llaveIngreso, llaveIngreso2, llaveAtencion, llaveAtencion2
            llaveIngreso = TextBox32.Text
            llaveIngreso2 = TextBox33.Text
            ' INGRESO holds a single value taken from two boxes, and "S" takes priority over "R".
            ' For example, TextBox32 = "S" with TextBox33 = "R" stores "S". TextBox32 empty with
            ' TextBox33 = "R" stores "R". Any other combination stores an empty string.
            If llaveIngreso = "S" Then
                detAjustes.Rows(Me.Linea)("INGRESO") = llaveIngreso
            ElseIf llaveIngreso2 = "R" Then
                detAjustes.Rows(Me.Linea)("INGRESO") = llaveIngreso2
            Else
                detAjustes.Rows(Me.Linea)("INGRESO") = ""
            End If

            ' ATENCION follows the same rule, with "E" from TextBox44 taking priority over "C"
            ' from TextBox37, and an empty string when neither matches exactly.
            If TextBox44.Text = "E" Then
                detAjustes.Rows(Me.Linea)("ATENCION") = "E"
            ElseIf TextBox37.Text = "C" Then
                detAjustes.Rows(Me.Linea)("ATENCION") = "C"
            Else
                detAjustes.Rows(Me.Linea)("ATENCION") = ""
            End If

            ' The centre and specialist entries each store code, number and description.
            detAjustes.Rows(Me.Linea)("CODCENTRO1") = TextBox25.Tag
            detAjustes.Rows(Me.Linea)("NUMCENTRO1") = TextBox25.Text
            detAjustes.Rows(Me.Linea)("DESCENTRO1") = Label41.Text

            detAjustes.Rows(Me.Linea)("CODESPECIALISTA") = TextBox36.Tag
            detAjustes.Rows(Me.Linea)("NROESPECIALISTA") = TextBox36.Text
            detAjustes.Rows(Me.Linea)("DESESPECIALISTA") = Label42.Text

            ' Three doctor slots. The first uses the unsuffixed columns
            ' CODIGOMEDICO/NROMEDICO/MEDICO, and the next two add 2 and 3.
            detAjustes.Rows(Me.Linea)("CODIGOMEDICO") = TextBox3.Tag
            detAjustes.Rows(Me.Linea)("NROMEDICO") = TextBox3.Text
            detAjustes.Rows(Me.Linea)("MEDICO") = Label20.Text

            detAjustes.Rows(Me.Linea)("CODIGOMEDICO2") = TextBox51.Tag
            detAjustes.Rows(Me.Linea)("NROMEDICO2") = TextBox51.Text
            detAjustes.Rows(Me.Linea)("MEDICO2") = Label87.Text

            detAjustes.Rows(Me.Linea)("CODIGOMEDICO3") = TextBox52.Tag
            detAjustes.Rows(Me.Linea)("NROMEDICO3") = TextBox52.Text
            detAjustes.Rows(Me.Linea)("MEDICO3") = Label88.Text

            ' Three route slots. The suffixes run "", 1 and 2, unlike the doctor columns, which
            ' run "", 2 and 3.
            detAjustes.Rows(Me.Linea)("CODIGORUTA") = TextBox35.Tag
            detAjustes.Rows(Me.Linea)("NRORUTA") = TextBox35.Text
            detAjustes.Rows(Me.Linea)("RUTA") = Label63.Text

            detAjustes.Rows(Me.Linea)("CODIGORUTA1") = TextBox53.Tag
            detAjustes.Rows(Me.Linea)("NRORUTA1") = TextBox53.Text
            detAjustes.Rows(Me.Linea)("RUTA1") = Label90.Text

            detAjustes.Rows(Me.Linea)("CODIGORUTA2") = TextBox54.Tag
            detAjustes.Rows(Me.Linea)("NRORUTA2") = TextBox54.Text
            detAjustes.Rows(Me.Linea)("RUTA2") = Label92.Text

            ' The program entry is the last field written in both branches.
            detAjustes.Rows(Me.Linea)("CODIGOPROGRAMA") = TextBox16.Tag
            detAjustes.Rows(Me.Linea)("NROPROGRAMA") = TextBox16.Text
            detAjustes.Rows(Me.Linea)("PROGRAMA") = Label15.Text
            ' Clearing Linea and EstadoDetalle here sends the next call to the append branch
            ' unless the caller switches back to edit mode first.
            Me.Linea = 0

            EstadoDetalle = 0
        Else
            ' Append mode. The row is created, numbered, added, and then filled in place.
            Dim Fila As DataRow

            Dim I As Integer = detAjustes.Rows.Count + 1
            Fila = detAjustes.NewRow

            ' Lin is the only column set before the row joins the table. Every other column is
            ' assigned through Rows(I - 1) once the row is already in detAjustes.
            Fila("Lin") = I

            detAjustes.Rows.Add(Fila)
            detAjustes.Rows(I - 1)("NumCedula") = TextBox10.Text
            detAjustes.Rows(I - 1)("DescripcionPaciente") = TextBox9.Text

            detAjustes.Rows(I - 1)("CodSexo") = TextBox5.Tag
            detAjustes.Rows(I - 1)("NumSexo") = TextBox5.Text

            ' From here on, this branch mirrors the edit branch field for field, so changes to one
            ' should be copied to the other.
            detAjustes.Rows(I - 1)("FecNac") = Fecha2.FechaCadena
            detAjustes.Rows(I - 1)("Telef") = TextBox8.Text

            detAjustes.Rows(I - 1)("CODCIUDAD") = TextBox39.Tag
            detAjustes.Rows(I - 1)("NUMCIUDAD") = TextBox39.Text
            detAjustes.Rows(I - 1)("DESCIUDAD") = Label67.Text

            ' As in edit mode, this procedure triple is overwritten further down. The stored
            ' description is Label68.Text.
            detAjustes.Rows(I - 1)("CodProcedimiento") = TextBox11.Tag
            detAjustes.Rows(I - 1)("NumProcedimiento") = TextBox11.Text
            detAjustes.Rows(I - 1)("DesProcedimiento") = Label13.Text

            detAjustes.Rows(I - 1)("CodProceEstudio") = TextBox14.Tag
            detAjustes.Rows(I - 1)("NumProceEstudio") = TextBox14.Text
            detAjustes.Rows(I - 1)("DesProceEstudio") = Label18.Text


            ' This is the procedure-study block again, with the same control-to-column pairing as
            ' in edit mode.
            detAjustes.Rows(I - 1)("CodProceEstudio2") = TextBox29.Tag
            detAjustes.Rows(I - 1)("NumProceEstudio2") = TextBox29.Text
            detAjustes.Rows(I - 1)("DesProceEstudio2") = Label48.Text

            detAjustes.Rows(I - 1)("CodProceEstudio3") = TextBox47.Tag
            detAjustes.Rows(I - 1)("NumProceEstudio3") = TextBox47.Text
            detAjustes.Rows(I - 1)("DesProceEstudio3") = Label81.Text

            detAjustes.Rows(I - 1)("CodProceEstudio4") = TextBox48.Tag
            detAjustes.Rows(I - 1)("NumProceEstudio4") = TextBox48.Text
            detAjustes.Rows(I - 1)("DesProceEstudio4") = Label82.Text

            detAjustes.Rows(I - 1)("CodProceEstudio5") = TextBox49.Tag
            detAjustes.Rows(I - 1)("NumProceEstudio5") = TextBox49.Text
            detAjustes.Rows(I - 1)("DesProceEstudio5") = Label86.Text


            ' This is the order-study block again, with the same six slots and pairings.
            detAjustes.Rows(I - 1)("CodOrdenEstudio") = TextBox17.Tag
            detAjustes.Rows(I - 1)("NumOrdenEstudio") = TextBox17.Text
            detAjustes.Rows(I - 1)("DesOrdenEstudio") = Label23.Text

            detAjustes.Rows(I - 1)("CodOrdenEstudio2") = TextBox26.Tag
            detAjustes.Rows(I - 1)("NumOrdenEstudio2") = TextBox26.Text
            detAjustes.Rows(I - 1)("DesOrdenEstudio2") = Label43.Text

            detAjustes.Rows(I - 1)("CodOrdenEstudio3") = TextBox27.Tag
            detAjustes.Rows(I - 1)("NumOrdenEstudio3") = TextBox27.Text
            detAjustes.Rows(I - 1)("DesOrdenEstudio3") = Label45.Text

            detAjustes.Rows(I - 1)("CodOrdenEstudio4") = TextBox43.Tag
            detAjustes.Rows(I - 1)("NumOrdenEstudio4") = TextBox43.Text
            detAjustes.Rows(I - 1)("DesOrdenEstudio4") = Label78.Text

            detAjustes.Rows(I - 1)("CodOrdenEstudio5") = TextBox45.Tag
            detAjustes.Rows(I - 1)("NumOrdenEstudio5") = TextBox45.Text
            detAjustes.Rows(I - 1)("DesOrdenEstudio5") = Label79.Text

            detAjustes.Rows(I - 1)("CodOrdenEstudio6") = TextBox46.Tag
            detAjustes.Rows(I - 1)("NumOrdenEstudio6") = TextBox46.Text
            detAjustes.Rows(I - 1)("DesOrdenEstudio6") = Label80.Text


            ' These are the inter-consultation slots, followed by the diagnosis, disability and
            ' free-text blocks, all matching the edit branch.
            detAjustes.Rows(I - 1)("CodInterConsultas") = TextBox19.Tag
            detAjustes.Rows(I - 1)("NumInterConsultas") = TextBox19.Text
            detAjustes.Rows(I - 1)("DesInterConsultas") = Label26.Text

            detAjustes.Rows(I - 1)("CodInterConsultas2") = TextBox24.Tag
            detAjustes.Rows(I - 1)("NumInterConsultas2") = TextBox24.Text
            detAjustes.Rows(I - 1)("DesInterConsultas2") = Label38.Text

            detAjustes.Rows(I - 1)("CODDIAGNOSTICO1") = TextBox20.Tag
            detAjustes.Rows(I - 1)("CODIGODIAGNOSTICO1") = TextBox20.Text
            detAjustes.Rows(I - 1)("DESDIAGNOSTICO1") = Label32.Text

            detAjustes.Rows(I - 1)("CodDIAGNOSTICO2") = TextBox21.Tag
            detAjustes.Rows(I - 1)("CODIGODIAGNOSTICO2") = TextBox21.Text
            detAjustes.Rows(I - 1)("DESDIAGNOSTICO2") = Label33.Text

            detAjustes.Rows(I - 1)("CODDIAGNOSTICO3") = TextBox22.Tag
            detAjustes.Rows(I - 1)("CODIGODIAGNOSTICO3") = TextBox22.Text
            detAjustes.Rows(I - 1)("DESDIAGNOSTICO3") = Label34.Text

            detAjustes.Rows(I - 1)("CODDISCAPACIDAD") = TextBox30.Tag
            detAjustes.Rows(I - 1)("NUMDISCAPACIDAD") = TextBox30.Text
            detAjustes.Rows(I - 1)("DESDISCAPACIDAD") = Label51.Text

            detAjustes.Rows(I - 1)("FICHANUMERO") = TextBox28.Text
            detAjustes.Rows(I - 1)("REFRACCION") = TextBox38.Text
            detAjustes.Rows(I - 1)("CONTROL") = TextBox50.Text
            detAjustes.Rows(I - 1)("PLANQUIRURGICO") = TextBox23.Text

            ' This later write decides the final values of CodProcedimiento, NumProcedimiento and
            ' DesProcedimiento for the new row.
            detAjustes.Rows(I - 1)("CodProcedimiento") = TextBox11.Tag
            detAjustes.Rows(I - 1)("NumProcedimiento") = TextBox11.Text
            detAjustes.Rows(I - 1)("DesProcedimiento") = Label68.Text

            detAjustes.Rows(I - 1)("CODPROCEDIMIENTOEXTRAMURO1") = TextBox42.Tag
            detAjustes.Rows(I - 1)("NUMPROCEDIMIENTOEXTRAMURO1") = TextBox42.Text
            detAjustes.Rows(I - 1)("DESPROCEDIMIENTOEXTRAMURO1") = Label69.Text

            detAjustes.Rows(I - 1)("CODPROCEDIMIENTOEXTRAMURO2") = TextBox41.Tag
            detAjustes.Rows(I - 1)("NUMPROCEDIMIENTOEXTRAMURO2") = TextBox41.Text
            detAjustes.Rows(I - 1)("DESPROCEDIMIENTOEXTRAMURO2") = Label71.Text

            detAjustes.Rows(I - 1)("HIPERTENSION") = TextBox34.Text
            detAjustes.Rows(I - 1)("DIABETES") = TextBox31.Text
            ' This branch reads the text boxes directly instead of going through local variables,
            ' but it keeps the same "S"-before-"R" rule. The stored value is the box's own text,
            ' which can only be "S" or "R" at this point.
            If TextBox32.Text = "S" Then
                detAjustes.Rows(I - 1)("INGRESO") = TextBox32.Text
            ElseIf TextBox33.Text = "R" Then
                detAjustes.Rows(I - 1)("INGRESO") = TextBox33.Text
            Else
                detAjustes.Rows(I - 1)("INGRESO") = ""
            End If

            ' This uses the same "E"-before-"C" rule as in edit mode. If neither box matches, an
            ' empty string is stored.
            If TextBox44.Text = "E" Then
                detAjustes.Rows(I - 1)("ATENCION") = TextBox44.Text
            ElseIf TextBox37.Text = "C" Then
                detAjustes.Rows(I - 1)("ATENCION") = TextBox37.Text
            Else
                detAjustes.Rows(I - 1)("ATENCION") = ""
            End If



            ' The centre, specialist, doctor, route and program blocks repeat the edit branch's
            ' mapping.
            detAjustes.Rows(I - 1)("CODCENTRO1") = TextBox25.Tag
            detAjustes.Rows(I - 1)("NUMCENTRO1") = TextBox25.Text
            detAjustes.Rows(I - 1)("DESCENTRO1") = Label41.Text

            detAjustes.Rows(I - 1)("CODESPECIALISTA") = TextBox36.Tag
            detAjustes.Rows(I - 1)("NROESPECIALISTA") = TextBox36.Text
            detAjustes.Rows(I - 1)("DESESPECIALISTA") = Label42.Text

            detAjustes.Rows(I - 1)("CODIGOMEDICO") = TextBox3.Tag
            detAjustes.Rows(I - 1)("NROMEDICO") = TextBox3.Text
            detAjustes.Rows(I - 1)("MEDICO") = Label20.Text

            detAjustes.Rows(I - 1)("CODIGOMEDICO2") = TextBox51.Tag
            detAjustes.Rows(I - 1)("NROMEDICO2") = TextBox51.Text
            detAjustes.Rows(I - 1)("MEDICO2") = Label87.Text

            detAjustes.Rows(I - 1)("CODIGOMEDICO3") = TextBox52.Tag
            detAjustes.Rows(I - 1)("NROMEDICO3") = TextBox52.Text
            detAjustes.Rows(I - 1)("MEDICO3") = Label88.Text

            detAjustes.Rows(I - 1)("CODIGORUTA") = TextBox35.Tag
            detAjustes.Rows(I - 1)("NRORUTA") = TextBox35.Text
            detAjustes.Rows(I - 1)("RUTA") = Label63.Text

            detAjustes.Rows(I - 1)("CODIGORUTA1") = TextBox53.Tag
            detAjustes.Rows(I - 1)("NRORUTA1") = TextBox53.Text
            detAjustes.Rows(I - 1)("RUTA1") = Label90.Text

            detAjustes.Rows(I - 1)("CODIGORUTA2") = TextBox54.Tag
            detAjustes.Rows(I - 1)("NRORUTA2") = TextBox54.Text
            detAjustes.Rows(I - 1)("RUTA2") = Label92.Text

            ' The append branch ends without touching EstadoDetalle or Linea, so whatever mode the
            ' caller set stays in place for the next call.
            detAjustes.Rows(I - 1)("CODIGOPROGRAMA") = TextBox16.Tag
            detAjustes.Rows(I - 1)("NROPROGRAMA") = TextBox16.Text
            detAjustes.Rows(I - 1)("PROGRAMA") = Label15.Text
        End If

    End Sub
End Class
End Namespace
