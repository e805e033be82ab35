' Takes a text parameter, parses it as an integer origin id for the embedded unification control,
' and then has that control bind.
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpApplication
Imports System.Web.Profile

Imports samm_logica
Imports samm_controles

''' <summary>
''' Clase que representa el componente controles_cat_pop_unificarEquipos
''' </summary>
Public Class controles_cat_pop_unificarEquipos
    Inherits Componente

    'PROPIEDADES
    Protected WithEvents uni_unificar As controles_general_unificar

    'PROPIEDADES ASP

    Protected ReadOnly Property Profile() As DefaultProfile
        Get
            Return CType(Context.Profile, DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As HttpApplication
        Get
            Return Context.ApplicationInstance
        End Get
    End Property

    Public Overrides Sub s_establecerParametro(ByVal p_str As String)
        MyBase.s_establecerParametro(p_str)
        ' Integer.Parse throws on empty, non-numeric or out-of-range text, after the base call has
        ' already run; the id must be set before s_enlazar binds.
        uni_unificar.a_int_idOrigen = Integer.Parse(p_str)
        uni_unificar.s_enlazar()

    End Sub
End Class
