Imports System.Net.Mail
Imports Funcion
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports BD.ABD
Imports SentRangoComprobanteDetalle

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms

    Public Function DtDatosEmpresa(ByVal codempresa1 As Int64) As Data.DataTable
        dtEmpresa = New Data.DataTable
        dtEmpresa.Rows.Clear()

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir

        sql = ""
        ' ISNULL turns missing values into empty strings and style 103 formats the dates as
        ' dd/mm/yyyy text, so every column comes back as a string.
        sql = " SELECT isnull(RUCCONTRIBUYENTE, '') RUCCONTRIBUYENTE, isnull(NROTIMBRADO, '') NROTIMBRADO,
 isnull((CONVERT(VARCHAR(10),DESDEVALIDEZ,103)),'') DESDEVALIDEZ, 
 isnull((CONVERT(VARCHAR(10),HASTAVALIDEZ,103)),'') HASTAVALIDEZ 
 FROM EMPRESA 
 WHERE CODEMPRESA = @codempresa "

        Try
            cmd = New SqlClient.SqlCommand
            cmd.Connection = cnn
            cmd.CommandType = CommandType.Text
            ' In seconds: 150000 is about 41.7 hours.
            cmd.CommandTimeout() = 150000
            cmd.CommandText = sql
            ' BigInt matches the Int64 argument.
            cmd.Parameters.Add("@codempresa", SqlDbType.BigInt).Value = codempresa1
            da = New SqlClient.SqlDataAdapter(cmd)
            ' A code with no matching company leaves the table with its columns but zero rows.
            da.Fill(dtEmpresa)

            cnn.Close()
        Catch ex As Exception
            ' The error is only shown; the table is still returned, possibly empty.
            MsgBox(ex.ToString)
        Finally
            cnn.Close()
            ser.Cerrar(cnn)
        End Try

        Return dtEmpresa
    End Function

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        ' 
        ' Form1
        ' 
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 13.0F)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
    End Sub

End Class
