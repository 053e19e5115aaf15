Namespace Stock
''' <summary>
''' Anular Remisión and Inutilizar Remisión (MDIStock2.MenuRemisionYPendientes): the same screen; when it inutiliza, an
''' electronic note's number is voided with the tax authority (only a rejected document) instead
''' of the document being cancelled.
''' </summary>
Partial Class AnularRemision

    Private ReadOnly inutilizar As Boolean

    ''' <summary>inutilizar: True from Inutilizar Remisión, False from Anular Remisión.</summary>
    Public Sub New(ByVal inutilizar As Boolean)
        InitializeComponent()
        Me.inutilizar = inutilizar
        If inutilizar Then Text = "Inutilizar Remisión"
    End Sub

    Private Async Function InutilizarNumero() As Threading.Tasks.Task(Of Boolean)
        If funcion.Descripcion_Tabla_sin_Empresa("ISNULL(UPPER(ESTADOSET), '')", "REMISIONDE", "CODREMISION", Val(TextBox4.Tag)) <> "RECHAZADO" Then
            MsgBox("Comprobante no posee estado Rechazado por lo que no se puede inutilizar esta numeración", MsgBoxStyle.Information, "Inutilización")
            Return False
        End If
        Dim numero As String = TextBox4.Text.Trim
        Return Await New FacturacionElectronica.InutilizacionRangoComprobanteDE().InutilizarRangoComprobante(numero.Substring(0, 3), SucCodigo,
            CInt(Val(funcion.Descripcion_Tabla("NROTIMBRADO", "REMISION", "CODREMISION", Val(TextBox4.Tag), EmpCodigo))), numero.Substring(3, 3), numero.Substring(6), numero.Substring(6),
            funcion.Descripcion_Tabla("ISNULL(SERIE, '')", "REMISION", "CODREMISION", Val(TextBox4.Tag), EmpCodigo), Label1.Text,
            FacturacionElectronica.NotaRemisionDE.getDatosTabla(True).codComprobanteSet, CInt(TextBox3.Tag), EmpCodigo, UsuCodigo)
    End Function

End Class
End Namespace
