Namespace Resources

    ''' <summary>Imágenes del recurso global App_GlobalResources/res_imagenes.resx.</summary>
    Friend Class res_imagenes

        ''' <summary>
        ''' Shared lookup for every image property below: it reads the given key from res_imagenes
        ''' under the current UI culture.
        ''' </summary>
        Private Shared Function f_bmp(ByVal p_str_clave As String) As Bitmap
            ' CType raises InvalidCastException if the stored object is not a Bitmap; a lookup
            ' yielding Nothing returns Nothing.
            Return CType(HttpContext.GetGlobalResourceObject("res_imagenes", p_str_clave), Bitmap)
        End Function

        ''' <summary>
        ''' Each property passes its own key literal, which must match the resource entry exactly.
        ''' </summary>
        Public Shared ReadOnly Property login As Bitmap
            Get
                Return f_bmp("login")
            End Get
        End Property

        Public Shared ReadOnly Property home As Bitmap
            Get
                Return f_bmp("home")
            End Get
        End Property

        Public Shared ReadOnly Property samm As Bitmap
            Get
                Return f_bmp("samm")
            End Get
        End Property

        Public Shared ReadOnly Property blank As Bitmap
            Get
                Return f_bmp("blank")
            End Get
        End Property

    End Class

End Namespace
