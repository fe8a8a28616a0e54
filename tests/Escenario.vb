Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What each test starts from: the WsCheques stand-in (and, when asked, the FTP server) on free
''' ports, the example's Lector file pointed at them and at a new work folder, and GridConsultaC21
''' shown in a form with it, as the example host does. Without the FTP server its port is one where
''' nothing answers. A timer answers the message boxes of the control affirmatively and keeps their
''' texts.
''' </summary>
Public Class Escenario
    Implements IDisposable

    Public Shared ReadOnly Raiz As String = BuscaRaiz(AppDomain.CurrentDomain.BaseDirectory)
    Public Shared ReadOnly Desde As New Date(2026, 12, 1)
    Public ReadOnly Trabajo As String = Path.Combine(Path.GetTempPath(), "ac21-" & Guid.NewGuid().ToString("N")) & "/"
    Public ReadOnly Control As New GridConsultaC21()
    Public ReadOnly Ventana As New Form()
    Public ReadOnly Mensajes As New List(Of String)
    Private ReadOnly _salida As New StringBuilder()
    Private ReadOnly _procesos As New List(Of Process)
    Private WithEvents _reloj As New Timer With {.Interval = 50}
    Private ReadOnly _relevo As New HttpListener()

    ''' <param name="falla">An operation of the service that fails: the control then reaches the
    ''' stand-in through a relay that answers that one with a server error.</param>
    Public Sub New(Optional ByVal ftp As Boolean = False, Optional ByVal claveFtp As String = "fargo", Optional ByVal falla As String = Nothing)
        Dim lector As String = File.ReadAllText(Path.Combine(Raiz, "examples/Lector.xml")).Replace("/tmp/AutorizaCheck21/", Trabajo)
        Dim puerto As Integer = PuertoLibre()
        Inicia("mono", Path.Combine(Raiz, "stubs/WsCheques/bin/WsChequesStub.exe") & " " & puerto, "WsCheques:")
        If falla IsNot Nothing Then
            Dim servicio As String = "http://127.0.0.1:" & puerto
            puerto = PuertoLibre()
            _relevo.Prefixes.Add("http://127.0.0.1:" & puerto & "/")
            _relevo.Start()
            Dim hilo As New Threading.Thread(Sub() Releva(servicio, falla)) With {.IsBackground = True}
            hilo.Start()
        End If
        lector = lector.Replace("8087", puerto).Replace(">fargo<", ">" & claveFtp & "<")
        Directory.CreateDirectory(Trabajo & "ftp")
        puerto = PuertoLibre()
        If ftp Then
            Inicia("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -w -p " & puerto & " -d " & Trabajo & "ftp -u wells -P fargo", "starting FTP server")
        End If
        lector = lector.Replace("2121", puerto)
        Directory.CreateDirectory(Trabajo & "bofa/icl")
        Directory.CreateDirectory(Trabajo & "bofa/con")
        Control.AtributoXml = lector
        _reloj.Start()
        Ventana.ClientSize = Control.Size
        Ventana.Controls.Add(Control)
        Ventana.Show()
    End Sub

    ''' <summary>
    ''' What the stand-ins have written, the records of the WsCheques one among it.
    ''' </summary>
    Public ReadOnly Property Salida As String
        Get
            SyncLock _salida
                Return _salida.ToString()
            End SyncLock
        End Get
    End Property

    Public Function Busca(Of T As Control)(ByVal nombre As String) As T
        Return CType(Control.Controls.Find(nombre, True)(0), T)
    End Function

    Public ReadOnly Property Grid As DataGrid
        Get
            Return Busca(Of DataGrid)("DgridCW")
        End Get
    End Property

    Public ReadOnly Property Filas As DataTable
        Get
            Return CType(Grid.DataSource, DataTable)
        End Get
    End Property

    ''' <summary>
    ''' The column of the shown rows, in their order.
    ''' </summary>
    Public Function Columna(ByVal nombre As String) As String()
        Return Filas.Rows.Cast(Of DataRow)().Select(Function(f) CStr(f(nombre))).ToArray()
    End Function

    Public Shared Function Lista(ByVal combo As ComboBox) As String()
        Return combo.Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToArray()
    End Function

    ''' <summary>
    ''' Makes a cell of the grid the current one, as a click on it does.
    ''' </summary>
    Public Sub Selecciona(ByVal fila As Integer, Optional ByVal columna As Integer = 2)
        Grid.CurrentCell = New DataGridCell(fila, columna)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A click of the mouse on a cell of the grid that is in view.
    ''' </summary>
    Public Sub Clic(ByVal fila As Integer, ByVal columna As Integer)
        Dim celda As Rectangle = Grid.GetCellBounds(fila, columna)
        Dim raton As New MouseEventArgs(MouseButtons.Left, 1, celda.X + celda.Width \ 2, celda.Y + celda.Height \ 2, 0)
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Grid, New Object() {raton})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The stand-in's stored image of a document: its front (A) or back (R).
    ''' </summary>
    Public Shared Function Tiff(ByVal lote As Integer, ByVal documento As Integer, ByVal lado As String) As String
        Return Path.Combine(Raiz, "stubs/WsCheques/Imagenes/Remesa", lote.ToString("0000000000"), documento.ToString("D20") & lado & ".tif")
    End Function

    Public Sub Pulsa(ByVal boton As String)
        Busca(Of Button)(boton).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Queries the state with the dates of the seed, a destination (0 BOfA, 1 WELLS FARGO, 2 all)
    ''' and a branch (0 all).
    ''' </summary>
    Public Sub Consulta(ByVal estado As String, Optional ByVal destino As Integer = 0, Optional ByVal sucursal As Integer = 0, Optional ByVal hasta As Date = #12/31/2026#)
        Busca(Of DateTimePicker)("Fdesde").Value = Desde
        Busca(Of DateTimePicker)("Fhasta").Value = hasta
        Busca(Of ComboBox)("CatDestinoC21").SelectedIndex = destino
        Busca(Of ComboBox)("sucursales").SelectedIndex = sucursal
        Busca(Of ComboBox)("Filtro").SelectedItem = estado
        Pulsa("reload")
    End Sub

    Private Sub Responde(ByVal sender As Object, ByVal e As EventArgs) Handles _reloj.Tick
        For Each ventana As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If ventana.GetType().Name = "MessageBoxForm" AndAlso ventana.DialogResult = DialogResult.None Then
                Dim tipo As Type = ventana.GetType()
                Mensajes.Add(CStr(tipo.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ventana)))
                Dim botones As MessageBoxButtons = tipo.GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ventana)
                ventana.DialogResult = If(botones = MessageBoxButtons.YesNo, DialogResult.Yes, DialogResult.OK)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Passes each call on to the service and its answer back, but for the operation that fails.
    ''' </summary>
    Private Sub Releva(ByVal servicio As String, ByVal falla As String)
        Do While _relevo.IsListening
            Dim llamada As HttpListenerContext = Nothing
            Try
                llamada = _relevo.GetContext()
                Dim accion As String = llamada.Request.Headers("SOAPAction")
                Dim cuerpo As New MemoryStream()
                llamada.Request.InputStream.CopyTo(cuerpo)
                If accion.Contains(falla) Then
                    llamada.Response.StatusCode = 500
                Else
                    Using cliente As New WebClient()
                        cliente.Headers("SOAPAction") = accion
                        cliente.Headers("Content-Type") = llamada.Request.ContentType
                        Dim respuesta() As Byte = cliente.UploadData(servicio & llamada.Request.RawUrl, cuerpo.ToArray())
                        llamada.Response.ContentType = cliente.ResponseHeaders("Content-Type")
                        llamada.Response.OutputStream.Write(respuesta, 0, respuesta.Length)
                    End Using
                End If
                llamada.Response.Close()
            Catch ex As Exception
                If llamada IsNot Nothing Then llamada.Response.Abort()
            End Try
        Loop
    End Sub

    Private Sub Inicia(ByVal programa As String, ByVal argumentos As String, ByVal listo As String)
        Dim proceso As New Process()
        proceso.StartInfo = New ProcessStartInfo(programa, argumentos) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        AddHandler proceso.OutputDataReceived, AddressOf Escribe
        AddHandler proceso.ErrorDataReceived, AddressOf Escribe
        proceso.Start()
        proceso.BeginOutputReadLine()
        proceso.BeginErrorReadLine()
        _procesos.Add(proceso)
        Dim limite As Date = Date.Now.AddSeconds(30)
        Do Until Salida.Contains(listo)
            If Date.Now > limite Then Throw New TimeoutException(programa & " no arrancó: " & Salida)
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Private Sub Escribe(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        SyncLock _salida
            _salida.AppendLine(e.Data)
        End SyncLock
    End Sub

    Private Shared Function PuertoLibre() As Integer
        Dim escucha As New TcpListener(IPAddress.Loopback, 0)
        escucha.Start()
        PuertoLibre = CType(escucha.LocalEndpoint, IPEndPoint).Port
        escucha.Stop()
    End Function

    Private Shared Function BuscaRaiz(ByVal carpeta As String) As String
        Do Until File.Exists(Path.Combine(carpeta, "AutorizaCheck21.sln"))
            carpeta = Path.GetDirectoryName(carpeta.TrimEnd("/"c))
        Loop
        Return carpeta
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _reloj.Stop()
        ' Mono's Close leaves IsListening true, which would keep the relay looping; Stop ends it.
        If _relevo.IsListening Then _relevo.Stop()
        _relevo.Close()
        Ventana.Dispose()
        For Each proceso As Process In _procesos
            proceso.Kill()
            proceso.WaitForExit()
        Next
        Directory.Delete(Trabajo, True)
    End Sub

End Class
