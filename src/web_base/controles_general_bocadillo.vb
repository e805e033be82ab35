''' <summary>
''' Bocadillo de ayuda (controles/general/bocadillo.ascx): da a la página las funciones de cliente
''' s_mostrarBocadillo(event, texto) y ocultar_bocadillo().
''' </summary>
Public Class controles_general_bocadillo
    Inherits UserControl
End Class
