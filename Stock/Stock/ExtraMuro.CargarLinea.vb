' Fills the form's detail controls from one row of detAjustes, the row at index Linea. Most
' columns come in triples. A code goes into a control's Tag, a number into its Text, and a
' description into a paired label. Single-letter flag columns are spelled out in labels or routed
' into one of two text boxes. The city's zone comes from one scalar query through
' Principal.funcion. The routine ends by rerunning the Fecha2 validation handler, focusing
' TextBox10 and setting EstadoDetalle to 2.
Namespace Stock
Partial Public Class ExtraMuro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index of the row in detAjustes.Rows that CargarLinea reads; it must be a valid row index
    ''' before each call, because every read uses it directly and nothing here checks its range.
    ''' </summary>
    Private Linea As Int32


    ''' <summary>
    ''' Every column is read by name from the same row, so each name listed here must exist in
    ''' detAjustes; the flag, attention and city steps branch on or reuse values loaded just before
    ''' them, so their order matters.
    ''' </summary>
    Private Sub CargarLinea()
        ' Cargar cada columna de la fila actual en los controles correspondientes

        TextBox10.Text = detAjustes.Rows(Linea)("NumCedula")
        TextBox9.Text = detAjustes.Rows(Linea)("DescripcionPaciente")
        ' The code goes into Tag, out of sight, while the number is what the user sees in Text;
        ' the same Tag/Text/label pattern repeats for studies, orders, consults, diagnoses,
        ' centres, doctors, routes and the programme below.
        TextBox5.Tag = detAjustes.Rows(Linea)("CodSexo")
        TextBox5.Text = detAjustes.Rows(Linea)("NumSexo")
        Fecha2.Text = detAjustes.Rows(Linea)("FecNac")
        TextBox8.Text = detAjustes.Rows(Linea)("Telef")
        TextBox14.Tag = detAjustes.Rows(Linea)("CodProceEstudio")
        TextBox14.Text = detAjustes.Rows(Linea)("NumProceEstudio")
        Label18.Text = detAjustes.Rows(Linea)("DesProceEstudio")

        TextBox29.Tag = detAjustes.Rows(Linea)("CodProceEstudio2")
        TextBox29.Text = detAjustes.Rows(Linea)("NumProceEstudio2")
        Label48.Text = detAjustes.Rows(Linea)("DesProceEstudio2")

        TextBox47.Tag = detAjustes.Rows(Linea)("CodProceEstudio3")
        TextBox47.Text = detAjustes.Rows(Linea)("NumProceEstudio3")
        Label81.Text = detAjustes.Rows(Linea)("DesProceEstudio3")

        TextBox48.Tag = detAjustes.Rows(Linea)("CodProceEstudio4")
        TextBox48.Text = detAjustes.Rows(Linea)("NumProceEstudio4")
        Label82.Text = detAjustes.Rows(Linea)("DesProceEstudio4")

        TextBox49.Tag = detAjustes.Rows(Linea)("CodProceEstudio5")
        TextBox49.Text = detAjustes.Rows(Linea)("NumProceEstudio5")
        Label86.Text = detAjustes.Rows(Linea)("DesProceEstudio5")

        TextBox17.Tag = detAjustes.Rows(Linea)("CodOrdenEstudio")
        TextBox17.Text = detAjustes.Rows(Linea)("NumOrdenEstudio")
        Label23.Text = detAjustes.Rows(Linea)("DesOrdenEstudio")

        TextBox26.Tag = detAjustes.Rows(Linea)("CodOrdenEstudio2")
        TextBox26.Text = detAjustes.Rows(Linea)("NumOrdenEstudio2")
        Label43.Text = detAjustes.Rows(Linea)("DesOrdenEstudio2")

        TextBox27.Tag = detAjustes.Rows(Linea)("CodOrdenEstudio3")
        TextBox27.Text = detAjustes.Rows(Linea)("NumOrdenEstudio3")
        Label45.Text = detAjustes.Rows(Linea)("DesOrdenEstudio3")

        TextBox43.Tag = detAjustes.Rows(Linea)("CodOrdenEstudio4")
        TextBox43.Text = detAjustes.Rows(Linea)("NumOrdenEstudio4")
        Label78.Text = detAjustes.Rows(Linea)("DesOrdenEstudio4")

        TextBox45.Tag = detAjustes.Rows(Linea)("CodOrdenEstudio5")
        TextBox45.Text = detAjustes.Rows(Linea)("NumOrdenEstudio5")
        Label79.Text = detAjustes.Rows(Linea)("DesOrdenEstudio5")

        TextBox46.Tag = detAjustes.Rows(Linea)("CodOrdenEstudio6")
        TextBox46.Text = detAjustes.Rows(Linea)("NumOrdenEstudio6")
        Label80.Text = detAjustes.Rows(Linea)("DesOrdenEstudio6")

        TextBox19.Tag = detAjustes.Rows(Linea)("CodInterConsultas")
        TextBox19.Text = detAjustes.Rows(Linea)("NumInterConsultas")
        Label26.Text = detAjustes.Rows(Linea)("DesInterConsultas")

        TextBox24.Tag = detAjustes.Rows(Linea)("CodInterConsultas2")
        TextBox24.Text = detAjustes.Rows(Linea)("NumInterConsultas2")
        Label38.Text = detAjustes.Rows(Linea)("DesInterConsultas2")

        TextBox20.Tag = detAjustes.Rows(Linea)("CODDIAGNOSTICO1")
        TextBox20.Text = detAjustes.Rows(Linea)("CODIGODIAGNOSTICO1")
        Label32.Text = detAjustes.Rows(Linea)("DESDIAGNOSTICO1")

        TextBox21.Tag = detAjustes.Rows(Linea)("CODDIAGNOSTICO2")
        TextBox21.Text = detAjustes.Rows(Linea)("CODIGODIAGNOSTICO2")
        Label33.Text = detAjustes.Rows(Linea)("DESDIAGNOSTICO2")

        TextBox22.Tag = detAjustes.Rows(Linea)("CODDIAGNOSTICO3")
        TextBox22.Text = detAjustes.Rows(Linea)("CODIGODIAGNOSTICO3")
        Label34.Text = detAjustes.Rows(Linea)("DESDIAGNOSTICO3")

        ' The text box keeps the raw letter and the label shows the matching word.
        TextBox34.Text = detAjustes.Rows(Linea)("HIPERTENSION")
        ' Only H or N set Label55; any other value, including empty, leaves the label holding
        ' whatever the previously loaded row put there.
        If TextBox34.Text = "H" Then
            Label55.Text = "HIPERTENSION"
        ElseIf TextBox34.Text = "N" Then
            Label55.Text = "NO"
        End If

        TextBox31.Text = detAjustes.Rows(Linea)("DIABETES")
        ' As with hypertension, only D or N change Label54, so other values keep the previous
        ' row's label text.
        If TextBox31.Text = "D" Then
            Label54.Text = "DIABETES"
        ElseIf TextBox31.Text = "N" Then
            Label54.Text = "NO"
        End If

        TextBox50.Text = detAjustes.Rows(Linea)("CONTROL")
        TextBox28.Text = detAjustes.Rows(Linea)("FICHANUMERO")
        TextBox23.Text = detAjustes.Rows(Linea)("PLANQUIRURGICO")
        ' S shows SI and N shows NO; any other letter leaves Label40 unchanged from the previous
        ' load.
        If TextBox23.Text = "S" Then
            Label40.Text = "SI"
        ElseIf TextBox23.Text = "N" Then
            Label40.Text = "NO"
        End If

        TextBox30.Tag = detAjustes.Rows(Linea)("CODDISCAPACIDAD")
        TextBox30.Text = detAjustes.Rows(Linea)("NUMDISCAPACIDAD")
        Label51.Text = detAjustes.Rows(Linea)("DESDISCAPACIDAD")

        TextBox38.Text = detAjustes.Rows(Linea)("REFRACCION")

        TextBox42.Tag = detAjustes.Rows(Linea)("CODPROCEDIMIENTOEXTRAMURO1")
        TextBox42.Text = detAjustes.Rows(Linea)("NUMPROCEDIMIENTOEXTRAMURO1")
        Label69.Text = detAjustes.Rows(Linea)("DESPROCEDIMIENTOEXTRAMURO1")

        TextBox11.Tag = detAjustes.Rows(Linea)("CodProcedimiento")
        TextBox11.Text = detAjustes.Rows(Linea)("NumProcedimiento")
        Label68.Text = detAjustes.Rows(Linea)("DesProcedimiento")

        TextBox41.Tag = detAjustes.Rows(Linea)("CODPROCEDIMIENTOEXTRAMURO2")
        TextBox41.Text = detAjustes.Rows(Linea)("NUMPROCEDIMIENTOEXTRAMURO2")
        Label71.Text = detAjustes.Rows(Linea)("DESPROCEDIMIENTOEXTRAMURO2")

        ' "S" goes to TextBox32 and any other value goes to TextBox33. The box that is not written
        ' is cleared.
        Dim xInterno = detAjustes.Rows(Linea)("INGRESO")
        If xInterno = "S" Then
            TextBox32.Text = xInterno
            TextBox33.Text = ""
        Else
            TextBox33.Text = xInterno
            TextBox32.Text = ""
        End If

        ' ATENCION fills at most one of two boxes: C goes to TextBox37 and E to TextBox44, the
        ' other box being emptied, while any other value empties both; for example E leaves
        ' TextBox37 blank and TextBox44 showing E.
        Dim xAtencion = detAjustes.Rows(Linea)("ATENCION")
        If xAtencion = "C" Then
            TextBox37.Text = xAtencion
        Else
            TextBox37.Text = ""
        End If
        If xAtencion = "E" Then
            TextBox44.Text = xAtencion
        Else
            TextBox44.Text = ""
        End If

        TextBox36.Tag = detAjustes.Rows(Linea)("CODESPECIALISTA")
        TextBox36.Text = detAjustes.Rows(Linea)("NROESPECIALISTA")
        Label42.Text = detAjustes.Rows(Linea)("DESESPECIALISTA")

        TextBox25.Tag = detAjustes.Rows(Linea)("CODCENTRO1")
        TextBox25.Text = detAjustes.Rows(Linea)("NUMCENTRO1")
        Label41.Text = detAjustes.Rows(Linea)("DESCENTRO1")

        TextBox39.Tag = detAjustes.Rows(Linea)("CODCIUDAD")
        TextBox39.Text = detAjustes.Rows(Linea)("NUMCIUDAD")
        ' Tag holds the raw column value, so converting it to text and parsing means a missing or
        ' non-numeric code leaves xCodCiudad at 0 instead of raising an error.
        Dim xCodCiudad As Long = 0
        Long.TryParse(Convert.ToString(TextBox39.Tag), xCodCiudad)
        ' Because the id is a Long, only digits are joined into the SQL text; ISNULL with the
        ' trims turns a null zone name into an empty string.
        Dim xZona As String = Principal.funcion.ExecuteScalar("SELECT ISNULL(LTRIM(RTRIM(DESZONA)),'') FROM ZONA Z " &
            "INNER JOIN CIUDAD C ON Z.CODZONA=C.CODZONA " &
            "WHERE C.CODCIUDAD=" & xCodCiudad & "")
        ' City and zone are joined with a hyphen, so a city Centro in zone Norte shows as
        ' Centro-Norte, and an empty zone leaves a trailing hyphen.
        Label67.Text = detAjustes.Rows(Linea)("DESCIUDAD") + "-" + xZona

        TextBox3.Tag = detAjustes.Rows(Linea)("CODIGOMEDICO")
        TextBox3.Text = detAjustes.Rows(Linea)("NROMEDICO")
        Label20.Text = detAjustes.Rows(Linea)("MEDICO")

        TextBox51.Tag = detAjustes.Rows(Linea)("CODIGOMEDICO2")
        TextBox51.Text = detAjustes.Rows(Linea)("NROMEDICO2")
        Label87.Text = detAjustes.Rows(Linea)("MEDICO2")

        TextBox52.Tag = detAjustes.Rows(Linea)("CODIGOMEDICO3")
        TextBox52.Text = detAjustes.Rows(Linea)("NROMEDICO3")
        Label88.Text = detAjustes.Rows(Linea)("MEDICO3")

        TextBox35.Tag = detAjustes.Rows(Linea)("CODIGORUTA")
        TextBox35.Text = detAjustes.Rows(Linea)("NRORUTA")
        Label63.Text = detAjustes.Rows(Linea)("RUTA")

        TextBox53.Tag = detAjustes.Rows(Linea)("CODIGORUTA1")
        TextBox53.Text = detAjustes.Rows(Linea)("NRORUTA1")
        Label90.Text = detAjustes.Rows(Linea)("RUTA1")

        TextBox54.Tag = detAjustes.Rows(Linea)("CODIGORUTA2")
        TextBox54.Text = detAjustes.Rows(Linea)("NRORUTA2")
        Label92.Text = detAjustes.Rows(Linea)("RUTA2")

        TextBox16.Tag = detAjustes.Rows(Linea)("CODIGOPROGRAMA")
        TextBox16.Text = detAjustes.Rows(Linea)("NROPROGRAMA")
        Label15.Text = detAjustes.Rows(Linea)("PROGRAMA")

        ' Calls the Validated handler of Fecha2 directly, with no sender or event arguments. The
        ' logic tied to that date then runs for the newly loaded value as it would after user
        ' entry, and every other field is already filled when it runs.
        Fecha2_Validated(Nothing, Nothing)

        ' Focus returns to TextBox10, the first field this routine loads.
        TextBox10.Focus()
        ' EstadoDetalle is set to 2 only at the very end, after every control holds this row's
        ' values.
        EstadoDetalle = 2
    End Sub


End Class
End Namespace
