' A DataGridView that builds its own eight columns instead of generating them from the data
' source. The columns are bound by DataPropertyName to SELECCION, CODIGO, NUMCODIGO, DESCRIPCION
' and CAMPO1 to CAMPO4. OnPaint calls MakeDGStyle once the grid paints with a parent and no
' columns, so the layout appears after the control is placed on a form. Errors raised while
' painting go to MsgBoxAsync.
Imports System.Threading
Imports Funcion

Namespace Stock
Public Class GrillaTabla
    Inherits DataGridView

    ''' <summary>
    ''' The column objects are created once with the grid, and every MakeDGStyle call reuses them;
    ''' positions 0, 4 and 6 are checkbox columns.
    ''' </summary>
    Public col0 As New DataGridViewCheckBoxColumn
    Public col1 As New DataGridViewTextBoxColumn
    Public col2 As New DataGridViewTextBoxColumn
    Public col3 As New DataGridViewTextBoxColumn
    Public col4 As New DataGridViewCheckBoxColumn
    Public col5 As New DataGridViewTextBoxColumn
    Public col6 As New DataGridViewCheckBoxColumn
    Public col7 As New DataGridViewTextBoxColumn

    Dim tablas As New Hashtable


    Public Shared Sub MsgBoxAsync(ByVal Mensaje As String,
                      ByVal msgBoxStyle As MsgBoxStyle)

        ' The message box runs on a new thread, so OnPaint returns without waiting for the user to
        ' close it.
        Dim th As Thread = New Thread(Sub() MsgBox(Mensaje, msgBoxStyle))
        th.Start()
    End Sub
    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)

        Try
            MyBase.OnPaint(e)

            If Not Me.Parent Is Nothing Then

                Try
                    ' Only a grid with no columns gets the layout, so later paints skip this;
                    ' errors thrown while building it are dropped here and not shown.
                    If Me.Columns.GetColumnCount(DataGridViewElementStates.None) = 0 Then
                        Me.MakeDGStyle()
                    End If
                Catch ex As Exception
                End Try

            End If

        Catch ex As Exception
            MsgBoxAsync(ex.Message, vbCritical)
        End Try

    End Sub

    Public Sub MakeDGStyle()
        ' Clearing first means a repeated call does not add the same column objects a second time.
        Me.Columns.Clear()

        Me.AllowUserToAddRows = False
        Me.AllowUserToDeleteRows = False
        Me.AllowUserToOrderColumns = False
        Me.AllowUserToResizeColumns = False
        Me.AllowUserToResizeRows = False


        col0.DataPropertyName = "SELECCION"
        ' All eight columns are frozen, so they stay fixed when the grid scrolls sideways.
        col0.Frozen = True
        col0.HeaderText = ""
        col0.Name = ""
        col0.Visible = True

        col1.DataPropertyName = "CODIGO"
        col1.Frozen = True
        col1.HeaderText = ""
        col1.Name = ""
        col1.Visible = True

        col2.DataPropertyName = "NUMCODIGO"
        col2.Frozen = True
        col2.HeaderText = ""
        col2.Name = ""
        col2.Visible = True

        col3.DataPropertyName = "DESCRIPCION"
        col3.Frozen = True
        col3.HeaderText = ""
        col3.Name = ""
        col3.Visible = True

        col4.DataPropertyName = "CAMPO1"
        col4.Frozen = True
        col4.HeaderText = ""
        col4.Name = ""
        col4.Visible = True

        col5.DataPropertyName = "CAMPO2"
        col5.Frozen = True
        col5.HeaderText = ""
        col5.Name = ""
        col5.Visible = True

        col6.DataPropertyName = "CAMPO3"
        col6.Frozen = True
        col6.HeaderText = ""
        col6.Name = ""
        col6.Visible = True

        col7.DataPropertyName = "CAMPO4"
        col7.Frozen = True
        col7.HeaderText = ""
        col7.Name = ""
        col7.Visible = True

        Me.Columns.AddRange(col0, col1, col2, col3, col4, col5, col6, col7)

    End Sub

    Function DevuelveDT() As DataTable

    End Function
End Class

End Namespace
