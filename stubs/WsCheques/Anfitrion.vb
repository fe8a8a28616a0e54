' Stand-in for the WsCheques web service, for the tests and the example only. This host serves
' WsCheques.asmx from this folder with Mono's System.Web, on 127.0.0.1 at the port given on the
' command line.
Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Web
Imports System.Web.Hosting

Public Module Anfitrion

    Public Sub Main(ByVal args() As String)
        Dim carpeta As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ".."))
        Dim aplicacion As Aplicacion = CType(ApplicationHost.CreateApplicationHost(GetType(Aplicacion), "/", carpeta), Aplicacion)
        Dim escucha As New HttpListener()
        escucha.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        escucha.Start()
        Console.WriteLine("WsCheques: http://127.0.0.1:" & args(0) & "/WsCheques.asmx")
        Do
            Dim contexto As HttpListenerContext = escucha.GetContext()
            Dim cuerpo As New MemoryStream()
            contexto.Request.InputStream.CopyTo(cuerpo)
            Dim nombres() As String = contexto.Request.Headers.AllKeys
            Dim valores() As String = nombres.Select(Function(n) contexto.Request.Headers(n)).ToArray()
            Dim respuesta As Respuesta = aplicacion.Atiende(contexto.Request.Url.AbsolutePath.TrimStart("/"c), contexto.Request.Url.Query.TrimStart("?"c), contexto.Request.HttpMethod, nombres, valores, cuerpo.ToArray())
            contexto.Response.StatusCode = respuesta.Estado
            contexto.Response.ContentType = respuesta.Tipo
            contexto.Response.OutputStream.Write(respuesta.Cuerpo, 0, respuesta.Cuerpo.Length)
            contexto.Response.Close()
        Loop
    End Sub

End Module

<Serializable()>
Public Class Respuesta
    Public Estado As Integer
    Public Tipo As String
    Public Cuerpo() As Byte
End Class

''' <summary>
''' Lives in the ASP.NET application domain and runs each request there.
''' </summary>
Public Class Aplicacion
    Inherits MarshalByRefObject

    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

    Public Function Atiende(ByVal pagina As String, ByVal consulta As String, ByVal verbo As String, ByVal nombres() As String, ByVal valores() As String, ByVal cuerpo() As Byte) As Respuesta
        Dim peticion As New Peticion(pagina, consulta, verbo, nombres, valores, cuerpo)
        HttpRuntime.ProcessRequest(peticion)
        peticion.Terminada.WaitOne()
        Return New Respuesta With {.Estado = peticion.Estado, .Tipo = peticion.Tipo, .Cuerpo = peticion.Salida.ToArray()}
    End Function

End Class

''' <summary>
''' A request as ASP.NET reads it: the verb, the headers and the body of the HttpListener request;
''' the status, the content type and the body of the answer are kept.
''' </summary>
Public Class Peticion
    Inherits SimpleWorkerRequest

    Private ReadOnly _verbo As String
    Private ReadOnly _nombres() As String
    Private ReadOnly _valores() As String
    Private ReadOnly _cuerpo() As Byte
    Public Estado As Integer = 200
    Public Tipo As String = "text/html"
    Public ReadOnly Salida As New MemoryStream()
    Public ReadOnly Terminada As New ManualResetEvent(False)

    Public Sub New(ByVal pagina As String, ByVal consulta As String, ByVal verbo As String, ByVal nombres() As String, ByVal valores() As String, ByVal cuerpo() As Byte)
        ' The base SimpleWorkerRequest writes its output to this writer; TextWriter.Null discards
        ' that, and SendResponseFromMemory below stores the body in Salida instead.
        MyBase.New(pagina, consulta, TextWriter.Null)
        _verbo = verbo
        _nombres = nombres
        _valores = valores
        _cuerpo = cuerpo
    End Sub

    ''' <summary>
    ''' By itself, SimpleWorkerRequest reports every request as GET. Returning the HttpListener verb
    ''' here lets the SOAP POSTs reach the web service as POSTs.
    ''' </summary>
    Public Overrides Function GetHttpVerbName() As String
        Return _verbo
    End Function

    Public Overrides Function GetUnknownRequestHeader(ByVal name As String) As String
        Dim i As Integer = Array.FindIndex(_nombres, Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
        Return If(i < 0, Nothing, _valores(i))
    End Function

    Public Overrides Function GetKnownRequestHeader(ByVal index As Integer) As String
        Return GetUnknownRequestHeader(GetKnownRequestHeaderName(index))
    End Function

    Public Overrides Function GetUnknownRequestHeaders() As String()()
        Return _nombres.Select(Function(n, i) New String() {n, _valores(i)}).ToArray()
    End Function

    Public Overrides Function GetPreloadedEntityBody() As Byte()
        Return _cuerpo
    End Function

    Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
        Return True
    End Function

    Public Overrides Sub SendStatus(ByVal statusCode As Integer, ByVal statusDescription As String)
        Estado = statusCode
    End Sub

    Public Overrides Sub SendKnownResponseHeader(ByVal index As Integer, ByVal value As String)
        If index = HeaderContentType Then Tipo = value
    End Sub

    Public Overrides Sub SendResponseFromMemory(ByVal data() As Byte, ByVal length As Integer)
        Salida.Write(data, 0, length)
    End Sub

    Public Overrides Sub EndOfRequest()
        Terminada.Set()
    End Sub

End Class
