Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

''' <summary>The Listados and Procesos job tests run on their own stand-in database.</summary>
<CollectionDefinition("ListadosYProcesos")>
Public Class ListadosYProcesosColeccion
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' For the Listados and Procesos job tests: SQL on the stand-in, a field's validation as the screens wire it, and a step that
''' answers Yes to each message box and question it shows (the questions go on to the work), keeping their text.
''' </summary>
Friend Module Pantallas

    Public ReadOnly Vistos As New List(Of String)

    Public Function Sql(ByVal db As SqlServerFixture, ByVal texto As String) As Object
        Using cnn As New SqlConnection(db.ConnectionString)
            cnn.Open()
            Return New SqlCommand(texto, cnn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>Raises the control's Validated, on which the screens look up what was typed.</summary>
    Public Sub Validar(ByVal control As Control, ByVal texto As String)
        control.Text = texto
        GetType(Control).GetMethod("OnValidated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    Public Sub Respondiendo(ByVal accion As Action)
        Vistos.Clear()
        Using reloj As New Timer With {.Interval = 150}
            AddHandler reloj.Tick,
                Sub()
                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToArray()
                        Dim texto = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        Vistos.Add(If(texto Is Nothing, f.Text, CStr(texto.GetValue(f))))
                        Dim si = f.GetType().GetMethod("YesClick", BindingFlags.NonPublic Or BindingFlags.Instance)
                        Dim boton = f.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control).Concat({c})).OfType(Of Button).
                            FirstOrDefault(Function(b) b.DialogResult = DialogResult.Yes OrElse b.DialogResult = DialogResult.OK)
                        If si IsNot Nothing Then
                            si.Invoke(f, {Nothing, EventArgs.Empty})
                        ElseIf boton IsNot Nothing Then
                            boton.PerformClick()
                        Else
                            f.Close()
                        End If
                    Next
                End Sub
            reloj.Start()
            accion()
            For i = 1 To 10 : Application.DoEvents() : Threading.Thread.Sleep(30) : Next
        End Using
    End Sub

End Module
