Namespace Resources

    ''' <summary>Textos del recurso global App_GlobalResources/res_metadata.resx.</summary>
    Friend Class res_metadata

        ''' <summary>
        ''' Every property here maps onto a res_metadata key spelled exactly as its name; the
        ''' literal, not the name, drives the lookup.
        ''' </summary>
        Public Shared ReadOnly Property cat_subtipocatalogo_subtipocatalogo As String
            Get
                ' Looked up on each read through the ASP.NET resource provider for the current UI
                ' culture; the class caches nothing.
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "cat_subtipocatalogo_subtipocatalogo"))
            End Get
        End Property

        Public Shared ReadOnly Property doc_documento_documento As String
            Get
                ' If the entry is missing in every culture the lookup yields Nothing, which CStr
                ' returns unchanged.
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_documento"))
            End Get
        End Property

        ''' <summary>
        ''' A non-string entry under this key would be converted by CStr, or raise
        ''' InvalidCastException if it cannot be.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_trm As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_trm"))
            End Get
        End Property

        ''' <summary>
        ''' Properties whose keys start with doc_documento_salida_ follow; each reads only its own
        ''' key, with no shared state between them.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_salida_documento_salida As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_salida_documento_salida"))
            End Get
        End Property

        ''' <summary>
        ''' Renaming this property leaves the key literal untouched, so the text read stays the
        ''' same.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_salida_telefonoentrega As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_salida_telefonoentrega"))
            End Get
        End Property

        ''' <summary>
        ''' Two properties sharing one key would return the same text; here each literal is
        ''' distinct.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_salida_direccionentrega As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_salida_direccionentrega"))
            End Get
        End Property

        ''' <summary>
        ''' Read-only and Shared, so callers reach it through the class name.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_salida_asunto As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_salida_asunto"))
            End Get
        End Property

        ''' <summary>
        ''' The value is fetched again on every call, so reading it twice costs two lookups.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_salida_observaciones As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_salida_observaciones"))
            End Get
        End Property

        ''' <summary>
        ''' The result depends on the thread's UI culture at the moment of the read.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_salida_solicitante As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_salida_solicitante"))
            End Get
        End Property

        ''' <summary>
        ''' The id_ segment is part of the key as the resx entry must spell it; a change on either
        ''' side makes the lookup yield Nothing.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_salida_id_usuario_recibe As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_salida_id_usuario_recibe"))
            End Get
        End Property

        ''' <summary>
        ''' Same single lookup; Nothing from the provider stays Nothing after CStr.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_salida_id_tercero_transportador As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_salida_id_tercero_transportador"))
            End Get
        End Property

        ''' <summary>
        ''' Last key with the doc_documento_salida_ prefix; the doc_documento_entrada_ keys below
        ''' repeat this set of suffixes.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_salida_id_sucursal As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_salida_id_sucursal"))
            End Get
        End Property

        ''' <summary>
        ''' One property per suffix of the salida set follows, so a key added to one group has no
        ''' counterpart in the other unless added there too.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_entrada_documento_entrada As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_entrada_documento_entrada"))
            End Get
        End Property

        ''' <summary>
        ''' Distinct key from doc_documento_salida_telefonoentrega, so the two can hold different
        ''' text.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_entrada_telefonoentrega As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_entrada_telefonoentrega"))
            End Get
        End Property

        ''' <summary>
        ''' Reads its own entry; it never falls back to the salida key of the same suffix.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_entrada_direccionentrega As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_entrada_direccionentrega"))
            End Get
        End Property

        ''' <summary>
        ''' Resolved per read under the current UI culture, like every property here.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_entrada_asunto As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_entrada_asunto"))
            End Get
        End Property

        ''' <summary>
        ''' A missing entry yields Nothing rather than an empty string after CStr.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_entrada_observaciones As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_entrada_observaciones"))
            End Get
        End Property

        ''' <summary>
        ''' Key literal and property name agree here; keep both in step with the resx entry when
        ''' either changes.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_entrada_solicitante As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_entrada_solicitante"))
            End Get
        End Property

        ''' <summary>
        ''' Same uncached lookup; culture is taken from the calling thread.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_entrada_id_usuario_recibe As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_entrada_id_usuario_recibe"))
            End Get
        End Property

        ''' <summary>
        ''' Same form as the salida property of this suffix, but reads a separate key.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_entrada_id_tercero_transportador As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_entrada_id_tercero_transportador"))
            End Get
        End Property

        ''' <summary>
        ''' Last of the doc_documento_entrada_ keys; the following properties read keys with only
        ''' the doc_documento_ prefix.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_entrada_id_sucursal As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_entrada_id_sucursal"))
            End Get
        End Property

        ''' <summary>
        ''' Key doc_documento_documento_codigo differs from doc_documento_documento read above; each
        ''' returns its own entry.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_documento_codigo As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_documento_codigo"))
            End Get
        End Property

        ''' <summary>
        ''' Returns text only; no number is computed or formatted here.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_subtotal As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_subtotal"))
            End Get
        End Property

        ''' <summary>
        ''' Looked up on each read, so a culture change between two reads gives two different
        ''' strings.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_descuento As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_descuento"))
            End Get
        End Property

        ''' <summary>
        ''' CStr converts a non-string entry or raises InvalidCastException; a Nothing result stays
        ''' Nothing.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_iva As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_iva"))
            End Get
        End Property

        ''' <summary>
        ''' One property per key; nothing links this entry to the subtotal, descuento or iva keys in
        ''' code.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_total As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_total"))
            End Get
        End Property

        Public Shared ReadOnly Property doc_documento_costo As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_costo"))
            End Get
        End Property

        ''' <summary>
        ''' If the entry is missing in every culture, it comes back as Nothing.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_rentabilidad As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_rentabilidad"))
            End Get
        End Property

        ''' <summary>
        ''' The _fh suffix is part of the key literal and must appear in the resx entry as written.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_fecha_fh As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_fecha_fh"))
            End Get
        End Property

        ''' <summary>
        ''' Key differs from doc_documento_fecha_fh only by its middle segment; each is read
        ''' separately.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_fechasugerida_fh As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_fechasugerida_fh"))
            End Get
        End Property

        ''' <summary>
        ''' This key ends in _ff, not _fh; the literal must match the resx entry exactly, suffix
        ''' included.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_fechacierre_ff As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_fechacierre_ff"))
            End Get
        End Property

        ''' <summary>
        ''' Read under the UI culture current at call time.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_fechalimite_fh As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_fechalimite_fh"))
            End Get
        End Property

        ''' <summary>
        ''' The id_ keys from here on are read one by one with no shared state.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_id_subtipodocumento As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_id_subtipodocumento"))
            End Get
        End Property

        ''' <summary>
        ''' Renaming the property does not change the key the lookup uses.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_id_tercero_cliente As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_id_tercero_cliente"))
            End Get
        End Property

        Public Shared ReadOnly Property doc_documento_id_documento As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_id_documento"))
            End Get
        End Property

        ''' <summary>
        ''' Same uncached lookup; Nothing passes through CStr unchanged.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_id_tercero_proveedor As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_id_tercero_proveedor"))
            End Get
        End Property

        Public Shared ReadOnly Property doc_documento_id_prioridaddocumento As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_id_prioridaddocumento"))
            End Get
        End Property

        ''' <summary>
        ''' The key literal must match the resx entry exactly.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_id_moneda As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_id_moneda"))
            End Get
        End Property

        ''' <summary>
        ''' Culture is taken from the calling thread at each read.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_id_estadotipodocumento As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_id_estadotipodocumento"))
            End Get
        End Property

        ''' <summary>
        ''' Last doc_documento_ key; a missing entry yields Nothing.
        ''' </summary>
        Public Shared ReadOnly Property doc_documento_id_motivoestado As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_id_motivoestado"))
            End Get
        End Property

        ''' <summary>
        ''' Only key in this class outside the cat_ and doc_ prefixes; it is read the same way as
        ''' the others.
        ''' </summary>
        Public Shared ReadOnly Property dis_evento_evento As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "dis_evento_evento"))
            End Get
        End Property

    End Class

End Namespace
