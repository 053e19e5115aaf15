' Builds the display layout for the dgDetalle grid on the ExtraMuro form and prepares the form for
' entering another detail row. MakeDataStyle creates one table style for rows from a table named
' "detAjustes" and fills it with text columns in the order they should appear. Most coded fields
' come as a pair: a zero-width code column holding the key, followed by a visible description
' column. Finally it replaces whatever styles the grid already had with this one and makes the
' grid read-only. agregarNuevoDetalle resets the entry controls and puts the cursor back at the
' start of input.
#Region "Imports"
#End Region

Namespace Stock
Partial Public Class ExtraMuro
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds the grid layout from scratch on every call, using fresh column objects, and installs
    ''' it as the grid's only table style. The visible widths add up to 3975 pixels: 465 for the
    ''' patient block, 1700 for seventeen 100-wide description columns, and 1810 for the rest. That
    ''' is far wider than a normal form, so the grid scrolls horizontally.
    ''' </summary>
    Private Sub MakeDataStyle()
        ' A new style object is needed on each call, because a column style that belongs to one
        ' table style cannot be added to another.
        Dim ts1 As New DataGridTableStyle()
        ' The style only takes effect when the grid's bound table has exactly this name. If the
        ' table is renamed, the grid falls back to its default layout with every column visible.
        ts1.MappingName = "detAjustes"
        ' Every other row is painted light gray so that long rows stay readable when the user
        ' scrolls sideways.
        ts1.AlternatingBackColor = Color.LightGray
        ' Sorting by clicking a header is turned off. Rows therefore stay in their source order,
        ' which keeps each row in line with its "Lin" number.
        ts1.AllowSorting = False
        '============================================================================
        ' crear colimnas de la grilla detalle
        '============================================================================
        Dim TextCol As DataGridTextBoxColumn
        ' Comenzar a crear las columnas.

        TextCol = New DataGridTextBoxColumn()
        ' The first column is the row's line number. Its 25-pixel width fits only a few digits.
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Nº"
        TextCol.Width = 25
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn()
        ' Each MappingName must match a column name in the detAjustes table. The HeaderText is
        ' only the caption the user sees.
        TextCol.MappingName = "Numcedula"
        TextCol.HeaderText = "NºDocumento"
        TextCol.Width = 60
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DescripcionPaciente"
        TextCol.HeaderText = "Nombre y Apellido"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NumSexo"
        TextCol.HeaderText = "Sexo"
        ' Only this column overrides the default alignment, centering the short sex value in its
        ' narrow 40-pixel cell.
        TextCol.Alignment = HorizontalAlignment.Center
        TextCol.Width = 40
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        ' The birth date is squeezed into 40 pixels. Anything longer than a few characters is cut
        ' off visually, but the full value is still in the cell.
        TextCol.MappingName = "FecNac"
        TextCol.HeaderText = "Fecha Nac."
        TextCol.Width = 40
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "FICHANUMERO"
        TextCol.HeaderText = "N° de Ficha"
        TextCol.Width = 80
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Telef"
        TextCol.HeaderText = "Telef/Celular"
        TextCol.Width = 60
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CODCIUDAD"
        TextCol.HeaderText = "NUMCIUDAD"
        ' Width zero hides the city code from view while it stays in the style and bound to the
        ' row. The readable name appears in the next column, and that pattern repeats for the
        ' pairs below.
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        ' This visible city name sits right after its hidden code, so the grid shows a description
        ' where the data holds a key.
        TextCol.MappingName = "CIUDAD"
        TextCol.HeaderText = "CIUDAD"
        TextCol.Width = 60
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NumProceEstudio"
        TextCol.HeaderText = "Nº Procedimiento"
        ' First of the procedure pairs. The number column is hidden and the description column
        ' next to it is 100 pixels wide.
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)


        ' The header is captioned "Procedimiento1" although the mapped field has no numeric
        ' suffix. The mapping name decides which data appears, not the caption.
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DesProceEstudio"
        TextCol.HeaderText = "Procedimiento1"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NumProceEstudio2"
        TextCol.HeaderText = "Nº Procedimiento2"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DesProceEstudio2"
        TextCol.HeaderText = "Procedimiento2"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        ' The order-study pairs are added in the order 4, 5, 6, then the unnumbered one and 2 and
        ' 3. That is the left-to-right order the user will see, whatever the numbering suggests.
        TextCol.MappingName = "NumOrdenEstudio4"
        TextCol.HeaderText = "Nº OrdenEstudio4"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DesOrdenEstudio4"
        TextCol.HeaderText = "OrdenEstudio4"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NumOrdenEstudio5"
        TextCol.HeaderText = "Nº OrdenEstudio5"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)
        ' A new column object is created at the end of each hidden-code block here. The following
        ' MappingName and HeaderText lines configure that new object, not the one just added.
        TextCol = New DataGridTextBoxColumn()

        TextCol.MappingName = "DesOrdenEstudio5"
        TextCol.HeaderText = "OrdenEstudio5"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NumOrdenEstudio6"
        TextCol.HeaderText = "Nº OrdenEstudio6"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()

        TextCol.MappingName = "DesOrdenEstudio6"
        TextCol.HeaderText = "OrdenEstudio6"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NumOrdenEstudio"
        TextCol.HeaderText = "Nº OrdenEstudio"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()

        TextCol.MappingName = "DesOrdenEstudio"
        TextCol.HeaderText = "OrdenEstudio1"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NumOrdenEstudio2"
        TextCol.HeaderText = "Nº OrdenEstudio2"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()

        TextCol.MappingName = "DesOrdenEstudio2"
        TextCol.HeaderText = "OrdenEstudio2"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NumOrdenEstudio3"
        TextCol.HeaderText = "Nº OrdenEstudio3"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn()

        TextCol.MappingName = "DesOrdenEstudio3"
        TextCol.HeaderText = "OrdenEstudio3"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NumProceEstudio3"
        TextCol.HeaderText = "Nº Procedimiento3"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DesProceEstudio3"
        TextCol.HeaderText = "Procedimiento3"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NumProceEstudio4"
        TextCol.HeaderText = "Nº Procedimiento4"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DesProceEstudio4"
        TextCol.HeaderText = "Procedimiento4"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NumProceEstudio5"
        TextCol.HeaderText = "Nº Procedimiento5"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DesProceEstudio5"
        TextCol.HeaderText = "Procedimiento5"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        ' Two interconsultation pairs follow, with the same hidden-number and visible-description
        ' layout as the procedure pairs above.
        TextCol.MappingName = "NumInterConsultas"
        TextCol.HeaderText = "Nº InterConsultas1"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DesInterConsultas"
        TextCol.HeaderText = "InterConsultas1"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NumInterConsultas2"
        TextCol.HeaderText = "Nº InterConsultas2"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DesInterConsultas2"
        TextCol.HeaderText = "InterConsultas2"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)

        ' The three diagnosis pairs and the disability pair below also hide their numeric key and
        ' show a 100-pixel description.
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NUMDIAGNOSTICO1"
        TextCol.HeaderText = "NºDiagnóstico1"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DESDIAGNOSTICO1"
        TextCol.HeaderText = "Dignostico1"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NUMDIAGNOSTICO2"""
        TextCol.HeaderText = "NºDiagnóstico2"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DESDIAGNOSTICO2"
        TextCol.HeaderText = "Diagnostico2"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NUMDIAGNOSTICO3"
        TextCol.HeaderText = "NºDiagnóstico3"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DESDIAGNOSTICO3"
        TextCol.HeaderText = "Diagnostico3"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NUMDISCAPACIDAD"
        TextCol.HeaderText = "NºDiscapacidad"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)


        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DESDISCAPACIDAD"
        TextCol.HeaderText = "Discapacidad"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)


        ' This control column has no hidden code partner and is given a wider 125-pixel cell.
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CONTROL"
        TextCol.HeaderText = "Control"
        TextCol.Width = 125
        ts1.GridColumnStyles.Add(TextCol)

        ' The three surgery pairs that follow use 120-pixel description columns, wider than the
        ' 100-pixel ones above.
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NumProcedimiento"
        TextCol.HeaderText = "N° Cx.Cataratas"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DesProcedimiento"
        TextCol.HeaderText = "Cx.Cataratas"
        TextCol.Width = 120
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NUMPROCEDIMIENTOEXTRAMURO1"
        TextCol.HeaderText = "N° Cx.Retina"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DESPROCEDIMIENTOEXTRAMURO1"
        TextCol.HeaderText = "Cx.Retina"
        TextCol.Width = 120
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NUMPROCEDIMIENTOEXTRAMURO2"
        TextCol.HeaderText = "N° Otras Cx."
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DESPROCEDIMIENTOEXTRAMURO2"
        TextCol.HeaderText = "Otras Cx."
        TextCol.Width = 120
        ts1.GridColumnStyles.Add(TextCol)

        ' From here the columns are mostly plain visible fields with no hidden partner: surgical
        ' plan, record number and the three 60-pixel condition columns.
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "PLANQUIRURGICO"
        TextCol.HeaderText = "Plan Quirurgico"
        TextCol.Width = 60
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "NRONUMERO"
        TextCol.HeaderText = "NºFicha"
        TextCol.Width = 80
        ts1.GridColumnStyles.Add(TextCol)

        ' The hypertension, diabetes and refraction columns share a 60-pixel width.
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "HIPERTENSION"
        TextCol.HeaderText = "Hipertension"
        TextCol.Width = 60
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DIABETES"
        TextCol.HeaderText = "Diabetes"
        TextCol.Width = 60
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "REFRACCION"
        TextCol.HeaderText = "Refraccion"
        TextCol.Width = 60
        ts1.GridColumnStyles.Add(TextCol)

        ' The attention column is kept at 40 pixels like the other short flag-style columns such
        ' as Ingreso.
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "ATENCION"
        TextCol.HeaderText = "Atención"
        TextCol.Width = 40
        ts1.GridColumnStyles.Add(TextCol)

        ' The doctor, route, specialist, program and center columns below go back to the
        ' hidden-code/visible-name pairing. Their captions are "Medico1", "Turno1" and so on
        ' rather than the mapped field names.
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CODMEDICO"
        TextCol.HeaderText = "NUMMEDICO"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "MEDICO"
        TextCol.HeaderText = "Medico1"
        TextCol.Width = 120
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CODRUTA"
        TextCol.HeaderText = "NUMRUTA"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "RUTA"
        TextCol.HeaderText = "Turno1"
        TextCol.Width = 60
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "INGRESO"
        TextCol.HeaderText = "Ingreso"
        TextCol.Width = 40
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CODESPECIALISTA"
        TextCol.HeaderText = "NROESPECIALISTA"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DESESPECIALISTA"
        TextCol.HeaderText = "Consult.Especialista"
        TextCol.Width = 120
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CODMEDICO2"
        TextCol.HeaderText = "NUMMEDICO2"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "MEDICO2"
        TextCol.HeaderText = "Medico2"
        TextCol.Width = 120
        ts1.GridColumnStyles.Add(TextCol)

        ' The second route pair is captioned "Turno2" and is 70 pixels wide, 10 pixels wider than
        ' "Turno1".
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CODRUTA1"
        TextCol.HeaderText = "NUMRUTA1"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "RUTA1"
        TextCol.HeaderText = "Turno2"
        TextCol.Width = 70
        ts1.GridColumnStyles.Add(TextCol)

        ' This hidden route code is not followed by its description. The matching "RUTA2" column
        ' is added at the end, after the third doctor, so the two are not next to each other.
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CODRUTA2"
        TextCol.HeaderText = "NUMRUTA2"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        ' The program code is hidden and its name gets 125 pixels, the widest cell in the grid
        ' along with Control.
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CODIGOPROGRAMA"
        TextCol.HeaderText = "NUMPROGRAMA"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "PROGRAMA"
        TextCol.HeaderText = "Programa"
        TextCol.Width = 125
        ts1.GridColumnStyles.Add(TextCol)

        ' The center code is hidden. Its description is shown under the caption "Ser.Otros
        ' Programas".
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CODCENTRO"
        TextCol.HeaderText = "NUMCENTRO1"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "DESCENTRO1"
        TextCol.HeaderText = "Ser.Otros Programas"
        TextCol.Width = 120
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "CODMEDICO3"
        TextCol.HeaderText = "NUMMEDICO3"
        TextCol.Width = 0
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "MEDICO3"
        TextCol.HeaderText = "Medico3"
        TextCol.Width = 120
        ts1.GridColumnStyles.Add(TextCol)

        ' The last visible column is "Turno3". It is separated from its hidden code, which sits
        ' earlier in the layout.
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "RUTA2"
        TextCol.HeaderText = "Turno3"
        TextCol.Width = 70
        ts1.GridColumnStyles.Add(TextCol)


        ' The selection color is set on the style rather than the grid, so it applies only while
        ' this style is active.
        ts1.SelectionBackColor = Color.LightSteelBlue
        ' Read-only mode stops users from typing into cells. Rows are meant to change only through
        ' the form's own controls.
        dgDetalle.ReadOnly = True
        ' Clearing first avoids adding a second style with the same "detAjustes" mapping name,
        ' which the style collection rejects. Repeated calls therefore replace the layout instead
        ' of failing.
        dgDetalle.TableStyles.Clear()
        ' Once added, the style applies immediately if the grid is already showing a table named
        ' detAjustes. Otherwise it applies as soon as such a table is bound.
        dgDetalle.TableStyles.Add(ts1)

    End Sub

    ''' <summary>
    ''' Resets entry for a new detail row. It does not touch the grid layout, so MakeDataStyle does
    ''' not need to run again.
    ''' </summary>
    Sub agregarNuevoDetalle()
        ' Clearing happens first, so any focus or value changes made inside limpiarDetalle are
        ' settled before focus moves.
        limpiarDetalle()
        ' Focus goes to TextBox9 last, so the user can start typing the new row there right away.
        TextBox9.Focus()

    End Sub

End Class
End Namespace
