''' <summary>The site, started once for all tests by start.sh with a fresh seeded database.</summary>
Public Class Sitio
    Implements IDisposable

    ''' <summary>
    ''' Shared, so the search for start.sh runs once per test run, on first use of the class.
    ''' </summary>
    Public Shared ReadOnly Raiz As String = f_str_raiz()
    Public ReadOnly Puerto As Integer = f_int_puertoLibre()
    Private ReadOnly m_prc As Process

    Public Sub New()
        ' UseShellExecute must be False so that the environment variable set below reaches
        ' start.sh.
        Dim l_psi As New ProcessStartInfo("bash", "start.sh " & Puerto & " --nueva") With {.WorkingDirectory = Raiz, .UseShellExecute = False}
        ' A second free port, separate from Puerto, is handed to start.sh through PUERTO_FCGI.
        l_psi.EnvironmentVariables("PUERTO_FCGI") = CStr(f_int_puertoLibre())
        m_prc = Process.Start(l_psi)
        ' Polls every half second for up to 120 seconds. A WebException, such as a refused
        ' connection while the site starts, means try again. If the deadline passes, the
        ' constructor returns without error.
        Dim l_dat_limite As Date = Date.Now.AddSeconds(120)
        Do
            Threading.Thread.Sleep(500)
            Try
                If New Navegador(Me).Obtener("images/login_samm.aspx?k=0").Codigo = 200 Then Exit Do
            Catch ex As WebException
            End Try
        Loop While Date.Now < l_dat_limite
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Sends SIGTERM through the kill command and waits for that command. It then gives the
        ' site up to ten seconds to exit, and returns either way.
        Process.Start("kill", "-TERM " & m_prc.Id).WaitForExit()
        m_prc.WaitForExit(10000)
    End Sub

    Private Shared Function f_str_raiz() As String
        Dim l_str As String = AppDomain.CurrentDomain.BaseDirectory
        ' Climbs one folder at a time from the test binaries' folder to the first one holding
        ' start.sh. The trailing slash is trimmed so GetDirectoryName yields the parent, e.g.
        ' "/r/tests/bin/" gives "/r/tests".
        While Not File.Exists(Path.Combine(l_str, "start.sh"))
            l_str = Path.GetDirectoryName(l_str.TrimEnd("/"c))
        End While
        Return l_str
    End Function

    Private Shared Function f_int_puertoLibre() As Integer
        ' Binding port 0 lets the OS pick an unused port. The listener is stopped right after, so
        ' the port is free for the site.
        Dim l_lis As New TcpListener(IPAddress.Loopback, 0)
        l_lis.Start()
        Dim l_int As Integer = CType(l_lis.LocalEndpoint, IPEndPoint).Port
        l_lis.Stop()
        Return l_int
    End Function

    ''' <summary>A browser signed in as the seeded user p_str_usuario (its password is the user name).</summary>
    Public Function f_nav_ingresado(ByVal p_str_usuario As String) As Navegador
        Dim l_nav As New Navegador(Me)
        l_nav.Ingresar(p_str_usuario, p_str_usuario)
        Return l_nav
    End Function

    ''' <summary>Rows of a query on the site's database.</summary>
    Public Function Consultar(ByVal p_str_sql As String) As DataTable
        ' Each call opens its own connection to the site's database file. The SQL text runs
        ' exactly as given.
        Using l_cnn As New SqliteConnection("Data Source=" & Path.Combine(Raiz, "web/App_Data/samm.db"))
            l_cnn.Open()
            Dim l_dtt As New DataTable
            Using l_cmd As New SqliteCommand(p_str_sql, l_cnn), l_rdr = l_cmd.ExecuteReader()
                l_dtt.Load(l_rdr)
            End Using
            Return l_dtt
        End Using
    End Function

    Public Function Valor(ByVal p_str_sql As String) As Object
        Dim l_dtt As DataTable = Consultar(p_str_sql)
        ' Gives the first column of the first row, or Nothing when the query returns no rows.
        Return If(l_dtt.Rows.Count = 0, Nothing, l_dtt.Rows(0)(0))
    End Function

End Class

''' <summary>
''' xUnit gives every test class in collection "sitio" the same Sitio instance and disposes it after
''' their last test.
''' </summary>
<CollectionDefinition("sitio")>
Public Class ColeccionSitio
    Implements ICollectionFixture(Of Sitio)
End Class

''' <summary>One answer of the site.</summary>
Public Class Respuesta
    Public Codigo As Integer
    Public Ubicacion As String
    Public Tipo As String
    Public Bytes As Byte()
    ''' <summary>The path that Location leads to.</summary>
    Public ReadOnly Property RutaUbicacion As String
        Get
            Return New Uri(New Uri("http://127.0.0.1/"), Ubicacion).AbsolutePath
        End Get
    End Property
    Public ReadOnly Property Texto As String
        Get
            ' Always decodes as UTF-8, whatever Tipo says.
            Return Text.Encoding.UTF8.GetString(Bytes)
        End Get
    End Property
End Class

''' <summary>A browser: keeps the session cookie, sends GETs and postbacks with the page's hidden fields.</summary>
Public Class Navegador

    Private ReadOnly m_sit As Sitio
    ''' <summary>
    ''' All requests of one browser share this container, so cookies set at sign-in go with later
    ''' requests.
    ''' </summary>
    Private ReadOnly m_cookies As New CookieContainer
    ''' <summary>The User-Agent header the browser sends.</summary>
    Public AgenteUsuario As String = "Mozilla/5.0 (X11; Linux x86_64)"

    Public Sub New(ByVal p_sit As Sitio)
        m_sit = p_sit
    End Sub

    Public Function Obtener(ByVal p_str_ruta As String) As Respuesta
        Return f_res_pedir(p_str_ruta, Nothing)
    End Function

    ''' <summary>Posts the form of p_str_html back to p_str_ruta, its hidden fields with the given "name=value" fields.</summary>
    Public Function Postback(ByVal p_str_ruta As String, ByVal p_str_html As String, ByVal ParamArray p_arr_campos() As String) As Respuesta
        Dim l_dic As New Dictionary(Of String, String)
        ' Matches only hidden inputs written as type, then name, then value, in double quotes.
        ' Values are HTML-decoded because the markup holds them encoded.
        For Each l_mat As Match In Regex.Matches(p_str_html, "<input type=""hidden"" name=""([^""]+)""[^>]*?value=""([^""]*)""")
            l_dic(l_mat.Groups(1).Value) = Web.HttpUtility.HtmlDecode(l_mat.Groups(2).Value)
        Next
        For Each l_str As String In p_arr_campos
            ' Given fields replace hidden fields of the same name. Each one is split at its first
            ' "=", so a value may itself contain "=".
            l_dic(l_str.Substring(0, l_str.IndexOf("="c))) = l_str.Substring(l_str.IndexOf("="c) + 1)
        Next
        Return f_res_pedir(p_str_ruta, String.Join("&", l_dic.Select(Function(p) Uri.EscapeDataString(p.Key) & "=" & Uri.EscapeDataString(p.Value))))
    End Function

    Private Function f_res_pedir(ByVal p_str_ruta As String, ByVal p_str_cuerpo As String) As Respuesta
        Dim l_req As HttpWebRequest = CType(WebRequest.Create("http://127.0.0.1:" & m_sit.Puerto & "/" & p_str_ruta), HttpWebRequest)
        l_req.CookieContainer = m_cookies
        ' Redirects are not followed, so callers see the status and Location themselves.
        l_req.AllowAutoRedirect = False
        l_req.UserAgent = AgenteUsuario
        l_req.Timeout = 120000
        If p_str_cuerpo IsNot Nothing Then
            l_req.Method = "POST"
            l_req.ContentType = "application/x-www-form-urlencoded"
            Dim l_arr As Byte() = Text.Encoding.UTF8.GetBytes(p_str_cuerpo)
            Using l_stm = l_req.GetRequestStream()
                l_stm.Write(l_arr, 0, l_arr.Length)
            End Using
        End If
        Dim l_rsp As HttpWebResponse
        Try
            l_rsp = CType(l_req.GetResponse(), HttpWebResponse)
        Catch ex As WebException When ex.Response IsNot Nothing
            l_rsp = CType(ex.Response, HttpWebResponse)
        End Try
        Using l_rsp
            Dim l_mem As New MemoryStream
            l_rsp.GetResponseStream().CopyTo(l_mem)
            Return New Respuesta With {.Codigo = CInt(l_rsp.StatusCode), .Ubicacion = l_rsp.Headers("Location"), .Tipo = l_rsp.ContentType, .Bytes = l_mem.ToArray()}
        End Using
    End Function

    ''' <summary>Signs in on the start page; returns the answer to the postback.</summary>
    Public Function Ingresar(ByVal p_str_usuario As String, ByVal p_str_clave As String) As Respuesta
        ' Loads the page first so the postback carries its current hidden fields.
        Return Postback("default.aspx", Obtener("default.aspx").Texto, "ctl00$cph_general$txt_usuario=" & p_str_usuario,
                        "ctl00$cph_general$txt_clave=" & p_str_clave, "ctl00$cph_general$btn_ingresar=Ingresar")
    End Function

End Class
