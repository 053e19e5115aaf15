Namespace Stock
Partial Module Principal

    ''' <summary>The electronic documents' service address (VENTASCONFIG.URL_API), to which the manual sale screen sends its invoice.</summary>
    Public ReadOnly Property url_api As String
        Get
            Return funcion.ExecuteScalar("SELECT URL_API FROM VENTASCONFIG") & ""
        End Get
    End Property

End Module
End Namespace
