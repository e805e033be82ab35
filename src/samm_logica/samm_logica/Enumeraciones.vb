Namespace samm_logica

    ''' <summary>
    ''' Estados de un formulario (formularioASCX). Las páginas nombran el mismo estado de varias
    ''' formas: buscar = lista, creando = nuevo.
    ''' </summary>
    Public Enum enu_estadoFormulario
        buscar = 0
        lista = buscar
        creando = 1
        nuevo = creando
        editar = 2
        duplicar = 3
    End Enum

    ''' <summary>Tipos de documento (doc_tipoDocumento.id).</summary>
    Public Enum enu_tipoDocumento
        ordenTrabajo = 1
        documentoGasto = 2
        cotizacion = 3
    End Enum

    ''' <summary>Tipos de funcionalidad (gui_funcionalidad.id_tipoFuncionalidad).</summary>
    Public Enum enu_tipoFuncionalidad
        menu = 1
        comando = 2
        tab = 3
    End Enum

    ''' <summary>Nombres de las preferencias del usuario (seg_preferencia.preferencia).</summary>
    Public Enum enu_preferencias
        usarReportesDeSAMM
        pdf_reportes
    End Enum

End Namespace
