' Serves one of four embedded bitmap resources as the response body, chosen by the numeric query
' parameter k. Page_Load casts k to enu_imagen and hands it to s_seleccionarImagen. That method
' picks the resource, encodes it into a byte array, sets the content type, and writes the bytes.
Imports System.Web.SessionState
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Drawing

Partial Class images_login_samm
    Inherits System.Web.UI.Page

    Private Enum enu_imagen
        blank = 0
        login = 1
        home = 2
        samm = 3
    End Enum

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim l_enu_imagen As enu_imagen
        ' The cast does not range-check the value, so a number outside 1–3, such as 7, reaches
        ' Case Else and serves blank.
        l_enu_imagen = CType(CInt(Request.QueryString("k")), enu_imagen)
        s_seleccionarImagen(l_enu_imagen)

    End Sub

    Private Sub s_seleccionarImagen(ByVal p_enu_imagen As enu_imagen)
        Dim objBitMap As Bitmap
        Select Case p_enu_imagen
            Case enu_imagen.login
                objBitMap = Resources.res_imagenes.login
            Case enu_imagen.home
                objBitMap = Resources.res_imagenes.home
            Case enu_imagen.samm
                objBitMap = Resources.res_imagenes.samm
            Case Else
                objBitMap = Resources.res_imagenes.blank
        End Select


        Dim arrImagen() As Byte
        Using oMemoryStream As New MemoryStream
            ' Saving with the bitmap's own RawFormat keeps the bytes in the format whose decoder
            ' MIME type is looked up below.
            objBitMap.Save(oMemoryStream, objBitMap.RawFormat)
            arrImagen = oMemoryStream.ToArray
        End Using

        Response.Buffer = True
        ' The media type of the encoding kept; each request gets its own bitmap, released here.
        Response.ContentType = ImageCodecInfo.GetImageDecoders().First(Function(c) c.FormatID = objBitMap.RawFormat.Guid).MimeType
        ' Disposal must come after the ContentType lookup, because that lookup still reads
        ' RawFormat.
        objBitMap.Dispose()
        Response.BinaryWrite(arrImagen)
    End Sub

End Class
