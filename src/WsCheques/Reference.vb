Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WsCheques
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WsChequesSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class WsCheques
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Only the base constructor runs in this body. Nothing here sets the endpoint Url, the
        ''' Timeout or the credentials, so they keep the base defaults until the code that creates
        ''' the object assigns them. Every call below blocks for up to Timeout, which defaults to
        ''' 100,000 milliseconds.
        ''' </summary>
        Public Sub New()
            ' The base SoapHttpClientProtocol constructor reads the SOAP attributes of this class,
            ' so the binding and each method's metadata are available to Invoke later.
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The attribute fixes the SOAPAction header, the request and response namespaces and the
        ''' document/literal wrapped style. Under the wrapped style the parameters are sent as child
        ''' elements of an element named after the method, and each child element takes its
        ''' parameter's name. Renaming a VB parameter here therefore changes the XML the service
        ''' receives. Every method in this class follows the same pattern.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicket(ByVal usuarioId As String, ByVal proyectoId As Integer) As IDTicket
            ' Invoke finds this method's metadata by the name string, so the string has to match
            ' the VB function name exactly. It serializes the array in declaration order, sends
            ' the request and waits for the reply. A SOAP fault comes back as SoapException, and a
            ' transport failure comes back as WebException. In both cases no results array is
            ' returned.
            Dim results() As Object = Me.Invoke("GetTicket", New Object() {usuarioId, proyectoId})
            ' Index 0 of the results holds the return value. This is the only method here that
            ' produces an IDTicket, and every other method takes one as its first argument.
            Return CType(results(0),IDTicket)
        End Function
        
        ''' <summary>
        ''' The service receives proyectoId twice: once as its own element and once inside the
        ''' ticket's ProyectoId. Nothing in this class checks that the two values agree.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSucursales", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSucursales(ByVal ticket As IDTicket, ByVal proyectoId As Integer) As System.Data.DataSet
            ' The array order must stay ticket then proyectoId, matching the signature. Invoke
            ' pairs array positions with the declared parameters, not with their names.
            Dim results() As Object = Me.Invoke("GetSucursales", New Object() {ticket, proyectoId})
            ' This is a reference conversion. A response with no DataSet yields Nothing rather
            ' than an empty DataSet, so check for Nothing before reading Tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' plazaSucursal is sent as text exactly as given. This class does no trimming or format
        ''' checks.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetInfoSucursal", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetInfoSucursal(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal plazaSucursal As String) As System.Data.DataSet
            ' Three elements: ticket, proyectoId and plazaSucursal, in declaration order.
            Dim results() As Object = Me.Invoke("GetInfoSucursal", New Object() {ticket, proyectoId, plazaSucursal})
            ' The DataSet is rebuilt from the response XML on every call. Two calls with the same
            ' arguments return two separate objects.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' This call takes the same two arguments as GetSucursales and differs only in the
        ''' operation name and SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMonedas", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMonedas(ByVal ticket As IDTicket, ByVal proyectoId As Integer) As System.Data.DataSet
            ' Invoke uses the name string both to look up the method metadata and as the wrapper
            ' element name in the request body.
            Dim results() As Object = Me.Invoke("GetMonedas", New Object() {ticket, proyectoId})
            ' Nothing in the response becomes Nothing here. Test for it before using the result.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' monedaId is an Integer, so its range is limited to a 32-bit signed value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FindMoneda", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FindMoneda(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal monedaId As Integer) As System.Data.DataSet
            ' The three values travel in the order ticket, proyectoId, monedaId. Reordering the
            ' array without reordering the signature sends values under the wrong element names.
            Dim results() As Object = Me.Invoke("FindMoneda", New Object() {ticket, proyectoId, monedaId})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' The lowercase initial is part of the SOAPAction and of the wrapper element name. XML
        ''' names are case-sensitive, so renaming this to GetTipoDocDesc would break the match with
        ''' the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getTipoDocDesc", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getTipoDocDesc(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal tipoDoc As Integer) As System.Data.DataSet
            ' The name string keeps the same lowercase spelling as the function, which is what
            ' lets Invoke find the metadata.
            Dim results() As Object = Me.Invoke("getTipoDocDesc", New Object() {ticket, proyectoId, tipoDoc})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' This call has the same parameter list as GetInfoSucursal, including the plazaSucursal
        ''' string. Only the operation differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetKeysPlazaSucursal", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetKeysPlazaSucursal(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal plazaSucursal As String) As System.Data.DataSet
            ' Invoke pairs the three values with the declared parameters by position.
            Dim results() As Object = Me.Invoke("GetKeysPlazaSucursal", New Object() {ticket, proyectoId, plazaSucursal})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' There are eleven parameters, so the array must hold eleven values in exactly this order.
        ''' Both date parameters are Date values, and XmlSerializer writes them as xs:dateTime. A
        ''' Local Kind adds the machine's UTC offset, Utc adds a Z, and Unspecified adds no offset,
        ''' so the same clock time can reach the service as different instants.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDocSucGenRem", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDocSucGenRem(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal tarea As Integer, ByVal plazaSucursalId As Integer, ByVal monedaId As Integer, ByVal fechaDesde As Date, ByVal fechaHasta As Date, ByVal loteId As Integer, ByVal estadoLote As Integer, ByVal sistemaId As Integer, ByVal destinoId As Integer) As System.Data.DataSet
            ' tarea through destinoId are all Integers sent as given. Nothing here checks that
            ' fechaDesde comes before fechaHasta.
            Dim results() As Object = Me.Invoke("GetDocSucGenRem", New Object() {ticket, proyectoId, tarea, plazaSucursalId, monedaId, fechaDesde, fechaHasta, loteId, estadoLote, sistemaId, destinoId})
            ' The result converts the same way as the other DataSet calls, so a missing value
            ' becomes Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' The signature matches GetDocSucGenRem with status inserted between sistemaId and
        ''' destinoId. Code that adapts a call from that method must put status in that position.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Get_RemesasXStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Get_RemesasXStatus(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal tarea As Integer, ByVal plazaSucursalId As Integer, ByVal monedaId As Integer, ByVal fechaDesde As Date, ByVal fechaHasta As Date, ByVal loteId As Integer, ByVal estadoLote As Integer, ByVal sistemaId As Integer, ByVal status As Integer, ByVal destinoId As Integer) As System.Data.DataSet
            ' Twelve values. status sits at index 10 and destinoId at index 11 of this array.
            Dim results() As Object = Me.Invoke("Get_RemesasXStatus", New Object() {ticket, proyectoId, tarea, plazaSucursalId, monedaId, fechaDesde, fechaHasta, loteId, estadoLote, sistemaId, status, destinoId})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' fechaProceso is a String, not a Date, so whatever text the caller formats is sent
        ''' unchanged. No date conversion or offset handling happens here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RutaImagenRemesaURLCheck21", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RutaImagenRemesaURLCheck21(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal rutaBase As String, ByVal rutaImagen As String, ByVal fechaProceso As String) As String
            ' rutaBase and rutaImagen are sent as plain strings. No path joining or separator
            ' handling is done on the client side.
            Dim results() As Object = Me.Invoke("RutaImagenRemesaURLCheck21", New Object() {ticket, proyectoId, rutaBase, rutaImagen, fechaProceso})
            ' Under Option Strict Off, a missing value comes back as Nothing rather than an empty
            ' string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The base64Binary data type makes the returned bytes travel as base64 text, which is
        ''' about four characters for every three bytes. A 3,000-byte image becomes 4,000 characters
        ''' in the response, and the whole image is held in memory at once.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ContestaImagenRemesaURLCheck21", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ContestaImagenRemesaURLCheck21(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal rutaImagen As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The single rutaImagen string identifies what is returned. The client sends it
            ' unchanged.
            Dim results() As Object = Me.Invoke("ContestaImagenRemesaURLCheck21", New Object() {ticket, proyectoId, rutaImagen})
            ' The cast returns the array that was deserialized from the response. If the response
            ' carries no element, the result is Nothing, so check before reading Length.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' This call sends two Integer identifiers along with the ticket and gets a Boolean back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateDestinoRemesas", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateDestinoRemesas(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal documentoId As Integer, ByVal destinoId As Integer) As Boolean
            ' documentoId and destinoId are sent in declaration order after ticket and proyectoId.
            Dim results() As Object = Me.Invoke("UpdateDestinoRemesas", New Object() {ticket, proyectoId, documentoId, destinoId})
            ' A Nothing value converts to False under Option Strict Off, so False can also mean
            ' the response had no value.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The service receives only the ticket, the project and one documentoId.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteDataImagesRemesas", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteDataImagesRemesas(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal documentoId As Integer) As Boolean
            ' Three values. A fault from the service surfaces as an exception and never as a False
            ' return.
            Dim results() As Object = Me.Invoke("DeleteDataImagesRemesas", New Object() {ticket, proyectoId, documentoId})
            ' As with the other Boolean calls, an empty result reads as False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' tamano is an Integer, so the largest size it can carry is 2,147,483,647. Converting a
        ''' Long file length above that throws OverflowException before the call is made. The return
        ''' type is Long.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsArchivosC21", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsArchivosC21(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal nombre As String, ByVal bancoId As Integer, ByVal tamano As Integer) As Long
            ' nombre, bancoId and tamano follow ticket and proyectoId in the array, in that order.
            Dim results() As Object = Me.Invoke("InsArchivosC21", New Object() {ticket, proyectoId, nombre, bancoId, tamano})
            ' A missing value converts to 0. Under Option Strict Off a value outside the Long
            ' range throws OverflowException.
            Return CType(results(0),Long)
        End Function
        
        ''' <summary>
        ''' regId is a Long, the same type that InsArchivosC21 returns. importe is a Decimal, which
        ''' XmlSerializer writes as xs:decimal without rounding it to any fixed number of places.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsArchTranC21_Detalle", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsArchTranC21_Detalle(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal regId As Long, ByVal secuencia As String, ByVal cashLetterId As Integer, ByVal bundleId As Integer, ByVal itemId As Integer, ByVal importe As Decimal) As Long
            ' Eight values. secuencia is a String, while cashLetterId, bundleId and itemId are
            ' Integers.
            Dim results() As Object = Me.Invoke("InsArchTranC21_Detalle", New Object() {ticket, proyectoId, regId, secuencia, cashLetterId, bundleId, itemId, importe})
            ' The Long result converts the same way as in InsArchivosC21.
            Return CType(results(0),Long)
        End Function
        
        ''' <summary>
        ''' This call takes a loteId and an estadoLote and returns an Integer rather than a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ModificaEstadoXLotePadreRemesa", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ModificaEstadoXLotePadreRemesa(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal loteId As Integer, ByVal estadoLote As Integer) As Integer
            ' The array order is ticket, proyectoId, loteId, estadoLote.
            Dim results() As Object = Me.Invoke("ModificaEstadoXLotePadreRemesa", New Object() {ticket, proyectoId, loteId, estadoLote})
            ' An empty result becomes 0, so 0 cannot be told apart from a real zero.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' The service receives only the file name string along with the ticket and project.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Update_RemesasStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Update_RemesasStatus(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal nombreArchivo As String) As Boolean
            ' nombreArchivo is sent unchanged. No path stripping happens here.
            Dim results() As Object = Me.Invoke("Update_RemesasStatus", New Object() {ticket, proyectoId, nombreArchivo})
            ' An empty value becomes False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Both dates serialize as xs:dateTime, and their Kind decides the offset written, as in
        ''' GetDocSucGenRem. estadoTransmision and bancoDestino are free text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GuardaLogConnectDirect", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GuardaLogConnectDirect(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal nombreArchivo As String, ByVal estadoTransmision As String, ByVal bancoDestino As String, ByVal fechaInicio As Date, ByVal fechaFin As Date, ByVal tipoLote As Integer) As Long
            ' Eight values in declaration order. tipoLote is the last Integer in the array.
            Dim results() As Object = Me.Invoke("GuardaLogConnectDirect", New Object() {ticket, proyectoId, nombreArchivo, estadoTransmision, bancoDestino, fechaInicio, fechaFin, tipoLote})
            ' A Long result, where an empty value becomes 0.
            Return CType(results(0),Long)
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class IDTicket
        
        ''' <summary>
        ''' This is the backing store for UsuarioId. XmlSerializer reads and writes the public
        ''' property, not this field, so the field name never appears in the XML.
        ''' </summary>
        Private usuarioIdField As String
        
        ''' <summary>
        ''' This defaults to 0 until it is set or filled from a response.
        ''' </summary>
        Private proyectoIdField As Integer
        
        ''' <summary>
        ''' This holds the Token value exactly as received or assigned. It is plain text in memory
        ''' and in the SOAP body.
        ''' </summary>
        Private tokenField As String
        
        ''' <summary>
        ''' The property name becomes the XML element name inside the ticket, under the type's XML
        ''' namespace. Renaming it changes what the service receives. Properties are written in
        ''' declaration order: UsuarioId, ProyectoId, Token.
        ''' </summary>
        Public Property UsuarioId() As String
            Get
                ' This returns the stored reference, which is Nothing on a new instance.
                Return Me.usuarioIdField
            End Get
            Set
                ' The value is stored without validation. Empty and Nothing are both accepted.
                Me.usuarioIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is an Integer element in the XML. It travels separately from the proyectoId
        ''' arguments that the client methods also send.
        ''' </summary>
        Public Property ProyectoId() As Integer
            Get
                Return Me.proyectoIdField
            End Get
            Set
                ' The value is assigned directly, with no range check.
                Me.proyectoIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like UsuarioId, the name of this property is the element name on the wire.
        ''' </summary>
        Public Property Token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                ' The value is assigned as given. Replacing the token on a ticket that is still in
                ' use changes what every later call sends with it.
                Me.tokenField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class InsColaTrabajoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Completion data for one InsColaTrabajo call. The results array holds the call's outputs
        ''' by position, and Result reads index 0, so the array needs at least one element and its
        ''' order must not change. Partial lets extra members of this class live in another file.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend keeps construction inside this assembly. The base class receives exception,
        ''' cancelled and userState and exposes them as Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' A VB constructor must call the base constructor first. When exception is Nothing and
            ' cancelled is False, the later RaiseExceptionIfNecessary checks pass and Result can
            ' reach the array.
            MyBase.New(exception, cancelled, userState)
            ' This keeps a reference to the array that was passed in, not a copy. Anything that
            ' later writes into that array changes what Result returns.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Every read checks Error and Cancelled again. A handler that reads Result without testing
        ''' e.Error first gets the exception here, not a default value.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' This call has to stay ahead of the index read. If the call failed, it throws a
                ' TargetInvocationException whose InnerException is the original error. If the
                ' call was cancelled, it throws InvalidOperationException. Either way, a failed or
                ' cancelled call never reaches the results array below.
                Me.RaiseExceptionIfNecessary
                ' With Option Strict Off this conversion goes through the runtime, and an index 0
                ' slot holding Nothing becomes False instead of throwing. So a False here cannot
                ' tell a false answer from an empty slot.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class BuscaColaTrabajoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same single-slot layout as InsColaTrabajoCompletedEventArgs, except index 0 carries a
        ''' DataSet.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The constructor is Friend, so only code in this assembly can build one. It keeps the
        ''' array reference it was given.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Each read returns the same DataSet instance. Changes one handler makes to its tables are
        ''' seen by any other code that reads Result afterwards.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' This check runs on every read, not once, so a failed or cancelled call throws
                ' each time Result is touched.
                Me.RaiseExceptionIfNecessary
                ' This is a reference conversion. Nothing passes through as Nothing, and a slot
                ' holding any other type throws InvalidCastException. Check the DataSet for
                ' Nothing before reading its tables.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ActualizaColaTrabajoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same single Boolean slot as InsColaTrabajoCompletedEventArgs. The same False-for-Nothing
        ''' rule applies to Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The base class stores the exception, cancellation flag and user state. This class adds
        ''' only the results array.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Boolean is a value type, so each read copies the current value of slot 0 at the time of
        ''' the read.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' If the call failed or was cancelled, this throws before slot 0 is looked at.
                Me.RaiseExceptionIfNecessary
                ' Index 0 must exist. An empty array throws IndexOutOfRangeException even when the
                ' call succeeded.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class SaveDataImagesChequesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots: the DataSet for Result at index 0 and the Integer for Rep at index 1. If the
        ''' array holds only one element, Rep throws IndexOutOfRangeException.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The results array is kept by reference, so slots 0 and 1 reflect whatever that array
        ''' holds when Result and Rep are read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Result reads slot 0 and works even when slot 1 is missing.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        ''' <summary>
        ''' Rep checks Error and Cancelled on its own as well. Reading it after catching the
        ''' exception from Result throws the same way again.
        ''' </summary>
        Public ReadOnly Property Rep() As Integer
            Get
                ' This repeats the error check so that Rep cannot return a value from a failed
                ' call.
                Me.RaiseExceptionIfNecessary
                ' A Nothing slot becomes 0 under Option Strict Off, so a Rep of 0 can also mean
                ' the slot was empty.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetReportsRemesasCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single DataSet slot at index 0. The Nothing and InvalidCastException rules of
        ''' BuscaColaTrabajoCompletedEventArgs apply.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Like the other constructors, this stores the array without copying it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A DataSet cast with the same Nothing behavior as the single-slot DataSet classes above.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetMicrCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single slot holding a String at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The string slot is stored as part of the array reference, not copied on its own.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Strings are immutable, so the value returned cannot be changed through the shared array.
        ''' Only replacing slot 0 changes later reads.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing in the slot comes back as Nothing, not as an empty string. Test for it
                ' before calling string members on the value.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class UpdateDataImagesRemesasCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three slots: a Boolean at 0 and Integers at 1 and 2. Result, Rep and ErroresDevol each
        ''' read one of them, so the array needs at least three elements.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The three properties all read the same array, so it must have at least three elements
        ''' for every property to work.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Result needs only slot 0. A failed call throws here before any slot is read.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        ''' <summary>
        ''' Rep reads slot 1. Under Option Strict Off, a slot holding a numeric string would also be
        ''' converted instead of throwing.
        ''' </summary>
        Public ReadOnly Property Rep() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' If slot 1 holds a Double such as 2.5, the runtime conversion rounds it to the
                ' nearest even Integer, 2, rather than throwing. A value outside the Integer range
                ' throws OverflowException.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
        
        Public ReadOnly Property ErroresDevol() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Index 2 is the last slot here. With a two-element array only this property
                ' throws IndexOutOfRangeException, while Result and Rep still read fine. A Nothing
                ' slot becomes 0, which looks the same as a count of zero.
                Return CType(Me.results(2),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class UpdateDataImagesChequesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Four slots, the widest layout in this file: a Boolean at 0, Integers at 1 and 2, and a
        ''' Double at 3.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' This has the same Friend construction and uncopied array as the other classes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Only slot 0 is read, so Result works with any array of one or more elements.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        ''' <summary>
        ''' Each property repeats the error check, so reading them in any order gives the same
        ''' behavior on failure.
        ''' </summary>
        Public ReadOnly Property Rep() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Like Rep in UpdateDataImagesRemesasCompletedEventArgs, a Nothing slot reads as
                ' 0.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
        
        ''' <summary>
        ''' ErroresDevol reads slot 2. A three-element array is enough for this property but not for
        ''' Importe.
        ''' </summary>
        Public ReadOnly Property ErroresDevol() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing slot reads as 0, the same value as a count of zero.
                Return CType(Me.results(2),Integer)
            End Get
        End Property
        
        Public ReadOnly Property Importe() As Double
            Get
                Me.RaiseExceptionIfNecessary
                ' Importe needs the array to hold at least four elements: Result at 0, Rep at 1,
                ' ErroresDevol at 2 and Importe at 3. With only three elements, the other three
                ' properties still read fine and only Importe throws IndexOutOfRangeException. A
                ' Nothing slot becomes 0.0.
                Return CType(Me.results(3),Double)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetDocumentosSucursalGeneracionRemesasCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single DataSet slot at index 0, read the same way as in
        ''' BuscaColaTrabajoCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The array reference is kept for Result to index later.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A DataSet cast where a missing value comes back as Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetDocumentosSucursalGeneracionRemesasXLoteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single DataSet slot at index 0, read the same way as in
        ''' BuscaColaTrabajoCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' This matches the previous class in layout and construction.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Each read returns the same DataSet object from slot 0.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class DeleteDataImagesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single Boolean slot at index 0. An empty slot reads as False.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The array reference is stored and no length check is made here. A short array fails only
        ''' when Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The error check comes first, then slot 0 is converted to Boolean.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class DeleteDataImagesRemesasCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single Boolean slot at index 0. An empty slot reads as False.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The constructor has the same shape as the other Boolean classes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A cancelled call throws InvalidOperationException here rather than returning False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class DeleteDataImagesXLoteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single Boolean slot at index 0. An empty slot reads as False.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The array is stored as passed, including a Nothing array. A Nothing array makes Result
        ''' throw NullReferenceException.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Result reads slot 0 after the error check, like the other Boolean classes.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetInfoLoteRemesaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single DataSet slot at index 0. Result may be Nothing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The results array is stored unchecked for later reads.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Callers must test for Nothing before using the DataSet.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetChequesXLoteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single DataSet slot at index 0. Result may be Nothing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Same single-slot construction as the other DataSet classes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The DataSet returned is the shared instance from slot 0, not a copy.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ModificaConfParametrosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single Boolean slot at index 0. An empty slot reads as False.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The constructor is Friend and stores the array as given.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A failed call throws here, so a False result is reached only after a call that
        ''' succeeded.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getTipoDocDescCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single DataSet slot at index 0. Result may be Nothing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The lowercase initial of this class name matches the getTipoDocDesc operation name.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Slot 0 is cast to DataSet after the error check.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class InsertaTEICompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots: a Boolean at 0 for Result and an Integer at 1 for Repetidos.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The array must hold two elements for Repetidos to work. Result needs only one.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Result reads only slot 0, so it works even if Repetidos would throw for a short array.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        Public ReadOnly Property Repetidos() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing slot becomes 0, so a Repetidos of 0 can also mean the slot was empty.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class Get_SucursalesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single DataSet slot at index 0. Result may be Nothing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The underscore in the class name follows the Get_Sucursales operation name.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A Nothing slot yields a Nothing DataSet.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class RepTEIvsDIGCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single DataSet slot at index 0. Result may be Nothing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The constructor stores the array without copying it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Each read checks for errors again and then returns slot 0.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class RepTEIvsDIG_ConCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single DataSet slot at index 0. Result may be Nothing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' This class has the same single DataSet slot as RepTEIvsDIGCompletedEventArgs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A slot holding a type other than DataSet throws InvalidCastException on this read.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class InsertaArchivosSFCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single Boolean slot at index 0. An empty slot reads as False.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The array is kept by reference for Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' An empty slot reads as False, which looks the same as a real False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ConsultaArchivosSFCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single DataSet slot at index 0. Result may be Nothing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Same single DataSet construction as the classes above.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The DataSet may be Nothing, and repeated reads return the same instance.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ActualizaArchivosSFCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single Boolean slot at index 0. An empty slot reads as False.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The constructor passes the exception, cancellation and user state to the base class and
        ''' keeps the array.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Cancellation and errors are checked before slot 0 is read.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class DelArchivosEnviadosSFCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single Boolean slot at index 0. An empty slot reads as False.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Same Boolean layout, so only slot 0 is needed.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Under Option Strict Off, a numeric slot converts too: 0 gives False and any other number
        ''' gives True.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetKeysPlazaSucursalCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single DataSet slot at index 0. Result may be Nothing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' This is the event args counterpart of the GetKeysPlazaSucursal client call, with one
        ''' DataSet slot.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The cast returns Nothing for an empty slot.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetKeysCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single DataSet slot at index 0. Result may be Nothing.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Single DataSet construction, with the array kept as given.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The error check runs before slot 0 is read.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class Consulta_DMRepSobDetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots: a DataSet at 0 for Result and a String at 1 for Resp. The Consulta_DMRep
        ''' classes that follow use the same layout and the same rules.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Both slots come from the same array reference, so Result and Resp always reflect the
        ''' same set of outputs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Result needs only slot 0 and does not depend on slot 1 being present.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        Public ReadOnly Property Resp() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Resp reads index 1 and returns Nothing when that slot is empty. If the array
                ' holds only the DataSet, Resp throws IndexOutOfRangeException while Result still
                ' works.
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class Consulta_DMRepFalCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same two-slot DataSet and String layout as Consulta_DMRepSobDetCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Same two-slot construction as Consulta_DMRepSobDetCompletedEventArgs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        ''' <summary>
        ''' Resp repeats the error check and then reads slot 1 as a String, which may be Nothing.
        ''' </summary>
        Public ReadOnly Property Resp() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class Consulta_DMRepFalDetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same two-slot DataSet and String layout as Consulta_DMRepSobDetCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The array is stored without a length check. A one-element array fails only when Resp is
        ''' read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        ''' <summary>
        ''' Slot 1 is cast to String. A non-string object there is converted under Option Strict
        ''' Off.
        ''' </summary>
        Public ReadOnly Property Resp() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class Consulta_DMRepRevCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same two-slot DataSet and String layout as Consulta_DMRepSobDetCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Same Friend constructor and uncopied array as the other Consulta_DMRep classes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        ''' <summary>
        ''' Resp throws IndexOutOfRangeException if the array has only the DataSet slot.
        ''' </summary>
        Public ReadOnly Property Resp() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class Consulta_DMRepRevDetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same two-slot DataSet and String layout as Consulta_DMRepSobDetCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The array reference is kept for both properties.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        ''' <summary>
        ''' This reads slot 1 after the error check and returns Nothing when the slot is empty.
        ''' </summary>
        Public ReadOnly Property Resp() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class Consulta_DMRepDetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same two-slot DataSet and String layout as Consulta_DMRepSobDetCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The two-slot layout is the same as in the other Consulta_DMRep classes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        ''' <summary>
        ''' Resp depends on slot 1 while Result depends only on slot 0.
        ''' </summary>
        Public ReadOnly Property Resp() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class Consulta_DMRepDet1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same two-slot DataSet and String layout as Consulta_DMRepSobDetCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The constructor is the same as in Consulta_DMRepDetCompletedEventArgs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
        
        ''' <summary>
        ''' Slot 1 is read as a String and may be Nothing.
        ''' </summary>
        Public ReadOnly Property Resp() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ConsultaDM_RepTotRemesaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single DataSet slot at index 0. Unlike the Consulta_DMRep classes above, there is no
        ''' Resp slot.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' This class keeps a single slot, so code moved over from a Consulta_DMRep class must not
        ''' read index 1.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' A DataSet cast that returns Nothing when slot 0 is empty.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class Consulta_DMRepRemesaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single DataSet slot at index 0, with no Resp slot.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The array is stored as passed, with one DataSet slot expected.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The error check runs first, then slot 0 is returned as a DataSet.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ConsultaDMRemesa_DetalleCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single DataSet slot at index 0, with no Resp slot.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Same single-slot construction as the two classes above.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Result returns the shared DataSet from slot 0, or Nothing, after checking Error and
        ''' Cancelled.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
End Namespace
