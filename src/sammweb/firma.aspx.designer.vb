Option Strict On
Option Explicit On


Partial Public Class forms_general_firma

    '''<summary>
    '''Control Firma1.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo de diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents Firma1 As Global.obtetor.controles_general_Firma
End Class
