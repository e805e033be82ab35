Namespace samm_logica

    ''' <summary>Nombres de los parámetros generales (gen_config.config).</summary>
    Public Enum enu_config
        interfaceReporte
        rep_creacion
        cantidadRegistrosLista
        cerca_inicio_dia_evento_ots
    End Enum

    ''' <summary>Secciones del reporte técnico que se configuran en el parámetro interfaceReporte (el 3 es la lista de chequeo).</summary>
    Public Enum enu_interfaceReporte
        SinConfigurar = 0
        encabezado = 1
        tecnicos = 2
        temarios = 4
        variables = 5
        estado = 6
        horometro = 7
        gastos_viaticos = 8
        encuesta_satis = 9
        compromisos = 10
        recomendaciones = 11
        sugeridos = 12
        canal_servicio = 13
        codigo_seguimiento = 14
        comentario_notiflujo = 15
        diagnostico_reporte = 16
        tareas_ejecutadas = 17
        fallas = 18
    End Enum

    ''' <summary>Nombres de las preferencias de los usuarios.</summary>
    Public Enum enu_preferencias
        tecnicosReporteActvidad
        usarReportesDeSAMM
        pdf_reportes
    End Enum

    ''' <summary>Origen de una traza de equipo (equ_trazabilidad.id_tipoTrazabilidad; 0: montaje de componente).</summary>
    Public Enum enu_tipoTraza
        ort = 1
        actualizar_horometro_ofr = 2
    End Enum

    ''' <summary>Tipos de documento (doc_tipoDocumento.id).</summary>
    Public Enum enu_tipoDocumento
        ot = 1
        ordenTrabajo = ot
        cotizacion = 2
        solicitud = 3
        requisicion = 4
        documentoGasto = 7
    End Enum

    ''' <summary>
    ''' Estados de un formulario (formularioASCX). Las páginas nombran el mismo estado de varias
    ''' formas: buscar = lista, creando = nuevo; seleccionado muestra el registro sin editarlo.
    ''' </summary>
    Public Enum enu_estadoFormulario
        buscar = 0
        lista = buscar
        creando = 1
        nuevo = creando
        editar = 2
        duplicar = 3
        seleccionado = 4
    End Enum

    ''' <summary>Tipos de funcionalidad (gui_funcionalidad.id_tipoFuncionalidad).</summary>
    Public Enum enu_tipoFuncionalidad
        menu = 1
        comando = 2
        tab = 3
    End Enum

    ''' <summary>Tipos de catálogo (cat_tipoCatalogo.id).</summary>
    Public Enum enu_tipoCatalogo
        actividades = 3
        gastos = 4
    End Enum

End Namespace
