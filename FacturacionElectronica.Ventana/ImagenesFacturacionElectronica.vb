Namespace My.Resources

    ''' <summary>The window's pictures: blank placeholders, as the program's missing images are.</summary>
    Friend Module ImagenesFacturacionElectronica

        Friend ReadOnly Property FondoNandeTkuatia As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(1, 1)
            End Get
        End Property

    End Module

End Namespace
