' Stand-in for the WsCheques web service, for the tests and the example only. It holds in memory
' the data of Datos.xml, which a restart brings back, and answers the operations that the control
' and ControlGenCheck21 reach.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Web.Hosting
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml

Public Class IDTicket
    Public Property UsuarioId As String
    Public Property ProyectoId As Integer
    Public Property Token As String
End Class

<WebService([Namespace]:="http://tempuri.org/")>
Public Class WsCheques
    Inherits WebService

    Private Shared ReadOnly Datos As DataSet = Carga()
    Private Shared ReadOnly Tickets As New List(Of String)

    Private Shared Function Carga() As DataSet
        Dim ds As New DataSet()
        ds.ReadXml(HostingEnvironment.MapPath("~/Datos.xml"))
        Return ds
    End Function

    Private Shared Sub Valida(ByVal ticket As IDTicket)
        If ticket Is Nothing OrElse Not Tickets.Contains(ticket.Token) Then
            Throw New SoapException("Ticket no válido", SoapException.ClientFaultCode)
        End If
    End Sub

    ''' <summary>
    ''' The rows of a table that pass the test, in a DataSet of their own.
    ''' </summary>
    Private Shared Function Filas(ByVal tabla As String, ByVal prueba As Func(Of DataRow, Boolean)) As DataSet
        Dim resultado As DataTable = Datos.Tables(tabla).Clone()
        For Each fila As DataRow In Datos.Tables(tabla).Select().Where(prueba)
            resultado.ImportRow(fila)
        Next
        Dim ds As New DataSet()
        ds.Tables.Add(resultado)
        Return ds
    End Function

    ''' <summary>
    ''' Adds a record, with its id given by the table, writes it to the output for whoever watches
    ''' the stand-in, and returns its id.
    ''' </summary>
    Private Shared Function Registra(ByVal tabla As String, ByVal ParamArray valores() As Object) As Long
        Dim fila As DataRow = Datos.Tables(tabla).Rows.Add(valores)
        Console.WriteLine(tabla & ": " & String.Join(" | ", fila.ItemArray))
        Return fila(0)
    End Function

    Private Shared Function SucursalDe(ByVal sucursalId As Object) As DataRow
        Return Datos.Tables("SUCURSALES").Rows.Find(sucursalId)
    End Function

    <WebMethod()>
    Public Function GetTicket(ByVal usuarioId As String, ByVal proyectoId As Integer) As IDTicket
        Dim ticket As New IDTicket With {.UsuarioId = usuarioId, .ProyectoId = proyectoId, .Token = Guid.NewGuid().ToString()}
        Tickets.Add(ticket.Token)
        Return ticket
    End Function

    <WebMethod()>
    Public Function GetSucursales(ByVal ticket As IDTicket, ByVal proyectoId As Integer) As DataSet
        Valida(ticket)
        Return Filas("SUCURSALES", Function(f) True)
    End Function

    <WebMethod()>
    Public Function GetInfoSucursal(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal plazaSucursal As String) As DataSet
        Valida(ticket)
        Return Filas("SUCURSALES", Function(f) f("PLAZAID") & f("SUCURSAL") = Trim(plazaSucursal))
    End Function

    <WebMethod()>
    Public Function FindMoneda(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal monedaId As Integer) As DataSet
        Valida(ticket)
        Return Filas("MONEDAS", Function(f) f("MONEDAID") = monedaId)
    End Function

    <WebMethod()>
    Public Function getTipoDocDesc(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal tipoDoc As Integer) As DataSet
        Valida(ticket)
        Return Filas("TIPOSDOC", Function(f) f("DOCTYPE") = tipoDoc)
    End Function

    <WebMethod()>
    Public Function GetKeysPlazaSucursal(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal plazaSucursal As String) As DataSet
        Valida(ticket)
        Return Filas("LLAVES", Function(f) f("PLAZASUC") = Trim(plazaSucursal))
    End Function

    <WebMethod()>
    Public Function GetDocSucGenRem(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal tarea As Integer, ByVal plazaSucursalId As Integer, ByVal monedaId As Integer, ByVal fechaDesde As Date, ByVal fechaHasta As Date, ByVal loteId As Integer, ByVal estadoLote As Integer, ByVal sistemaId As Integer, ByVal destinoId As Integer) As DataSet
        Valida(ticket)
        Return Documentos(plazaSucursalId, monedaId, fechaDesde, fechaHasta, loteId, estadoLote, sistemaId, -1, destinoId)
    End Function

    <WebMethod()>
    Public Function Get_RemesasXStatus(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal tarea As Integer, ByVal plazaSucursalId As Integer, ByVal monedaId As Integer, ByVal fechaDesde As Date, ByVal fechaHasta As Date, ByVal loteId As Integer, ByVal estadoLote As Integer, ByVal sistemaId As Integer, ByVal status As Integer, ByVal destinoId As Integer) As DataSet
        Valida(ticket)
        Return Documentos(plazaSucursalId, monedaId, fechaDesde, fechaHasta, loteId, estadoLote, sistemaId, status, destinoId)
    End Function

    ''' <summary>
    ''' The documents that pass the filters, with their branch. A 0 branch, currency, lot or
    ''' destination takes any; a status of -1 takes any.
    ''' </summary>
    Private Shared Function Documentos(ByVal plazaSucursalId As Integer, ByVal monedaId As Integer, ByVal fechaDesde As Date, ByVal fechaHasta As Date, ByVal loteId As Integer, ByVal estadoLote As Integer, ByVal sistemaId As Integer, ByVal status As Integer, ByVal destinoId As Integer) As DataSet
        Dim ds As DataSet = Filas("DOCUMENTOS", Function(f) (plazaSucursalId = 0 OrElse f("SUCURSALID") = plazaSucursalId) _
            AndAlso (monedaId = 0 OrElse f("MONEDAID") = monedaId) _
            AndAlso f("FECHAPROCESO") >= fechaDesde.ToString("yyyyMMdd") AndAlso f("FECHAPROCESO") <= fechaHasta.ToString("yyyyMMdd") _
            AndAlso (loteId = 0 OrElse f("LOTEID") = loteId) _
            AndAlso Datos.Tables("LOTES").Rows.Find(f("LOTEID"))("ESTADO") = estadoLote _
            AndAlso f("SISTEMAID") = sistemaId _
            AndAlso (status = -1 OrElse f("STATUS") = status) _
            AndAlso (destinoId = 0 OrElse f("DESTINOID") = destinoId))
        Dim tabla As DataTable = ds.Tables(0)
        For Each columna As String In New String() {"PLAZAID", "SUCURSAL", "PLAZA", "DESCSUC"}
            tabla.Columns.Add(columna)
            For Each fila As DataRow In tabla.Rows
                fila(columna) = SucursalDe(fila("SUCURSALID"))(columna)
            Next
        Next
        Return ds
    End Function

    ''' <summary>
    ''' Where the stored image lies, or "" when there is none.
    ''' </summary>
    <WebMethod()>
    Public Function RutaImagenRemesaURLCheck21(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal rutaBase As String, ByVal rutaImagen As String, ByVal fechaProceso As String) As String
        Valida(ticket)
        Dim archivo As String = HostingEnvironment.MapPath("~/Imagenes") & rutaImagen.Replace("\"c, "/"c) & ".tif"
        Return If(File.Exists(archivo), archivo, "")
    End Function

    ''' <summary>
    ''' The image, encrypted with the key of its document's branch: Rijndael with the first 32
    ''' characters of the public key's Modulus as IV and its first 16 as key.
    ''' </summary>
    <WebMethod()>
    Public Function ContestaImagenRemesaURLCheck21(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal rutaImagen As String) As Byte()
        Valida(ticket)
        Dim archivo As String = rutaImagen.Replace("\"c, "/"c)
        Dim documento As DataRow = Datos.Tables("DOCUMENTOS").Rows.Find(CLng(Path.GetFileName(archivo).Substring(0, 20)))
        Dim sucursal As DataRow = SucursalDe(documento("SUCURSALID"))
        Dim llave As New XmlDocument()
        llave.LoadXml(Datos.Tables("LLAVES").Rows.Find(sucursal("PLAZAID") & sucursal("SUCURSAL"))("PUBICKEY"))
        Dim modulo As String = llave.SelectSingleNode("RSAKeyValue/Modulus").InnerText
        Using rijndael As New RijndaelManaged() With {.BlockSize = 256, .KeySize = 128}
            Using cifrador As ICryptoTransform = rijndael.CreateEncryptor(Encoding.ASCII.GetBytes(modulo.Substring(0, 16)), Encoding.ASCII.GetBytes(modulo.Substring(0, 32)))
                Dim imagen() As Byte = File.ReadAllBytes(archivo)
                Return cifrador.TransformFinalBlock(imagen, 0, imagen.Length)
            End Using
        End Using
    End Function

    <WebMethod()>
    Public Function UpdateDestinoRemesas(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal documentoId As Integer, ByVal destinoId As Integer) As Boolean
        Valida(ticket)
        Datos.Tables("DOCUMENTOS").Rows.Find(documentoId)("DESTINOID") = destinoId
        Return True
    End Function

    ''' <summary>
    ''' Registers a generated file and returns its id.
    ''' </summary>
    <WebMethod()>
    Public Function InsArchivosC21(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal nombre As String, ByVal bancoId As Integer, ByVal tamano As Integer) As Long
        Valida(ticket)
        Return Registra("ARCHIVOS", Nothing, nombre, bancoId, tamano)
    End Function

    <WebMethod()>
    Public Function InsArchTranC21_Detalle(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal regId As Long, ByVal secuencia As String, ByVal cashLetterId As Integer, ByVal bundleId As Integer, ByVal itemId As Integer, ByVal importe As Decimal) As Long
        Valida(ticket)
        Return Registra("DETALLE", Nothing, regId, secuencia, cashLetterId, bundleId, itemId, importe)
    End Function

    ''' <summary>
    ''' Sets a lot's state and returns the number of lots changed.
    ''' </summary>
    <WebMethod()>
    Public Function ModificaEstadoXLotePadreRemesa(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal loteId As Integer, ByVal estadoLote As Integer) As Integer
        Valida(ticket)
        Dim lote As DataRow = Datos.Tables("LOTES").Rows.Find(loteId)
        If lote Is Nothing Then Return 0
        lote("ESTADO") = estadoLote
        Return 1
    End Function

    ''' <summary>
    ''' Marks the items of a registered file sent and their lots transmitted (14).
    ''' </summary>
    <WebMethod()>
    Public Function Update_RemesasStatus(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal nombreArchivo As String) As Boolean
        Valida(ticket)
        Dim archivo As DataRow = Datos.Tables("ARCHIVOS").Select().FirstOrDefault(Function(f) f("NOMBRE") = nombreArchivo)
        If archivo Is Nothing Then Return False
        For Each detalle As DataRow In Datos.Tables("DETALLE").Select().Where(Function(f) f("REGID") = archivo("REGID"))
            For Each documento As DataRow In Datos.Tables("DOCUMENTOS").Select().Where(Function(f) Format(f("LOTEID"), "0000000") & Format(f("CONS"), "00000000") = detalle("SECUENCIA"))
                documento("STATUS") = 1
                Datos.Tables("LOTES").Rows.Find(documento("LOTEID"))("ESTADO") = 14
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Adds a row to the transmission log and returns its id.
    ''' </summary>
    <WebMethod()>
    Public Function GuardaLogConnectDirect(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal nombreArchivo As String, ByVal estadoTransmision As String, ByVal bancoDestino As String, ByVal fechaInicio As Date, ByVal fechaFin As Date, ByVal tipoLote As Integer) As Long
        Valida(ticket)
        Return Registra("BITACORA", Nothing, nombreArchivo, estadoTransmision, bancoDestino, fechaInicio, fechaFin, tipoLote)
    End Function

End Class
