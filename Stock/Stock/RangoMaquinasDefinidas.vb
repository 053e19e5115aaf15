' A form that shows a Crystal report of defined machines, filtered by whether each machine has
' rows in MAQUINACLIENTE. When the user clicks Mostrar, ArmarCondicion turns the radio-button
' choice into an SQL fragment and a caption, and infRangoMaquinasDefinidas passes both to
' informe.InfRangoMaquinasDefinidas and shows the result in a new maximized VerInformes window. On
' load, the window state and two gradient colours are read from ElriVo.xml in the assembly's
' folder, and on closing they are written back to it. The background is a diagonal gradient that
' is redrawn whenever either colour picker changes or the form is resized.
Imports System.Data
Imports Reportes.infMaquinasDefinidas
Imports CrystalDecisions.CrystalReports.Engine
Imports sentMonedas.Monedas
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Namespace Stock
Partial Public Class RangoMaquinasDefinidas

    ' -----------CLASES------------
    Dim Moneda As New sentMonedas.Monedas
    ' --------CONJUNTOS------------
    Dim ds1, ds2 As DataSet
    ' ---------FILAS Y TABLAS
    Dim newRow1 As DataRow

    ' --------VARIABLES------------
    Dim i As Integer
    ''' <summary>
    ''' Either empty, meaning no extra filter, or an SQL fragment starting with " AND" built by
    ''' ArmarCondicion; opcion is the matching caption, and both are read only by
    ''' infRangoMaquinasDefinidas.
    ''' </summary>
    Dim condicion As String 'La establece el usuario
    Dim opcion As String 'La establece el usuario


    ''' <summary>
    ''' Colour names taken from the two pickers in ColorChanged, which _Closing writes back to
    ''' ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' Refresh forces OnPaintBackground to run again, so the gradient picks up the new colours at
    ''' once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' The gradient depends on ClientRectangle, which is why _Resize repaints; any exception while
    ''' building or filling the brush is swallowed, leaving the background unpainted.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush

        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' Paint the Brush object covering the form's entire client area.
            e.Graphics.FillRectangle(b, Me.ClientRectangle)

        Catch
            ' Do nothing
        Finally
            ' b stays Nothing if the brush constructor throws, so Dispose is called only when a
            ' brush was actually created.
            If (Not (b Is Nothing)) Then b.Dispose()
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Only add elements under configuration/Usuario are read: a key equal to the form name sets
    ''' Maximized when the value is "1" and Normal otherwise, while keys such as
    ''' "RangoMaquinasDefinidasColor1" set a picker through Funcion.AColor.
    ''' </summary>
    Private Sub Configuraciones()

        Dim executingAssembly As System.Reflection.Assembly = _
System.Reflection.Assembly.GetExecutingAssembly()
        Dim applicationPath As String = executingAssembly.Location
        Dim path As String = applicationPath
        path = System.IO.Path.GetDirectoryName(applicationPath)

        Dim fi As New FileInfo(path & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(fi.FullName)


        Dim Nodo As XmlNode
        For Each Nodo In doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else : Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
            End If

        Next

    End Sub

#End Region

    ''' <summary>
    ''' This mirrors Configuraciones over the same keys, but it only overwrites add entries that
    ''' already exist in the file and never creates missing ones.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing


        Dim executingAssembly As System.Reflection.Assembly = _
 System.Reflection.Assembly.GetExecutingAssembly()
        Dim applicationPath As String = executingAssembly.Location
        Dim path As String = applicationPath
        path = System.IO.Path.GetDirectoryName(applicationPath)

        Dim fi As New FileInfo(path & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument()
        doc.Load(fi.FullName)


        Dim Nodo As XmlNode
        For Each Nodo In doc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else : Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then Nodo.Attributes.GetNamedItem("value").Value = Color1
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then Nodo.Attributes.GetNamedItem("value").Value = Color2
            End If

        Next
        ' The whole document is rewritten in place, replacing the file that Configuraciones reads
        ' on the next load.
        doc.Save(fi.FullName)

    End Sub
    ''' <summary>
    ''' Texto attaches this handler to the form's KeyPress, so pressing Escape closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' A blank entry is appended after the currencies from ComBoMonedas; for example, with 3 rows i
    ''' becomes 4, and Rows(3) is the newly added row, whose CODMONEDA is set to "0".
    ''' </summary>
    Public Sub CargarMoneda()
        ds1 = Moneda.ComBoMonedas(EmpCodigo)
        i = ds1.Tables("Table").Rows.Count + 1

        newRow1 = ds1.Tables("Table").NewRow()
        ds1.Tables("Table").Rows.Add(newRow1)

        ds1.Tables("Table").Rows(i - 1)("NUMMONEDA") = ""
        ds1.Tables("Table").Rows(i - 1)("DESMONEDA") = ""
        ds1.Tables("Table").Rows(i - 1)("CODMONEDA") = "0"


    End Sub
    Private Sub Limpiar()
        condicion = ""
        CargarMoneda()
    End Sub
    Private Sub Texto()

        ds1 = New DataSet("MONEDA")
        ds2 = New DataSet("MONEDA")

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Me.Tool1.SetToolTip(Me.cmdMostrar, "Muestra el informe")
        Me.Tool1.SetToolTip(Me.cmdLimpiar, "Limpia los criterios del informe")
        ' Texto runs only from _Load, so Salir is attached once per form instance.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Limpiar runs before Texto, so the DataSet that Texto then assigns to ds1 replaces the one
    ''' CargarMoneda filled; Configuraciones comes last and can override the designer's window state
    ''' and colours.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)

        Call Limpiar()
        Call Texto()
        Call Configuraciones()

    End Sub

    ''' <summary>
    ''' ArmarCondicion must run first so that condicion and opcion match the radio buttons at the
    ''' moment of the click.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ArmarCondicion()
        Call infRangoMaquinasDefinidas()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub


    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim key As Short = Asc(e.KeyChar)
        If key = Windows.Forms.Keys.Enter Then

        End If
        If key = 42 Then

        End If


    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim key As Short = Asc(e.KeyChar)
        If key = Windows.Forms.Keys.Enter Then
            ' Enter in the second date moves focus to Mostrar, so the report can be run from the
            ' keyboard.
            cmdMostrar.Focus()
        End If
        If key = 42 Then

        End If

    End Sub
    Private Sub FlatComboBox1_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
        Catch ex As Exception

        End Try

    End Sub

    Private Sub FlatComboBox2_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Marking Up and Down as handled stops the control from acting on those arrow keys.
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                e.Handled = True
            Case Windows.Forms.Keys.Down
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                e.Handled = True
            Case Windows.Forms.Keys.Down
                e.Handled = True
        End Select

    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Each click creates a new viewer and a new report, so earlier report windows stay open
    ''' alongside the new one.
    ''' </summary>
    Private Sub infRangoMaquinasDefinidas()
        Ver = New VerInformes

        reporte = New Reportes.infMaquinasDefinidas


        reporte.SetDataSource(informe.InfRangoMaquinasDefinidas(condicion, opcion))

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte

        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' The cases are checked in order: FlatRadioButton4 means all machines with no filter;
    ''' otherwise FlatRadioButton5 selects machines with no client, and any other state selects
    ''' machines with at least one client.
    ''' </summary>
    Private Sub ArmarCondicion()

        condicion = ""
        opcion = ""

        If FlatRadioButton4.Checked = True Then
            condicion = ""
            opcion = "Todas las máquinas definidas por carga"
            Exit Sub
        End If

        If FlatRadioButton5.Checked = True Then
            ' The fragment begins with AND and refers to alias m, so it only works when appended
            ' to a query that already has a WHERE clause and aliases the machine table as m; for
            ' example, a machine with two MAQUINACLIENTE rows has a count of 2, which fails this
            ' test and passes the one in the Else branch.
            condicion = condicion & " AND (select count(*) from MAQUINACLIENTE mc where mc.CODMAQUINA = m.CODMAQUINA)=0 "
            opcion = "Máquinas definidas SIN Cliente asociado "
        Else
            condicion = condicion & " AND (select count(*) from MAQUINACLIENTE mc where mc.CODMAQUINA = m.CODMAQUINA)>0 "
            opcion = "Máquinas definidas CON Cliente asociado "
        End If


    End Sub

End Class
End Namespace
