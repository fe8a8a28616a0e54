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
        ''' The endpoint URL is not set here; GCheck21 sets the proxy's Url from the address given
        ''' to its constructor before any call is made.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The call is document/literal and wrapped, so the request is an element named after the
        ''' operation in the tempuri.org namespace, with one child element per parameter, named as
        ''' the parameter; renaming a parameter therefore changes the message the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RutaImagenRemesaURLCheck21", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RutaImagenRemesaURLCheck21(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal rutaBase As String, ByVal rutaImagen As String, ByVal fechaProceso As String) As String
            ' The argument array must keep the order of the parameter list. results(0) is the
            ' single value in the response element. GCheck21 passes the string returned here
            ' straight to ContestaImagenRemesaURLCheck21.
            Dim results() As Object = Me.Invoke("RutaImagenRemesaURLCheck21", New Object() {ticket, proyectoId, rutaBase, rutaImagen, fechaProceso})
            Return CType(results(0),String)
        End Function
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ContestaImagenRemesaURLCheck21", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ContestaImagenRemesaURLCheck21(ByVal ticket As IDTicket, ByVal proyectoId As Integer, ByVal rutaImagen As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("ContestaImagenRemesaURLCheck21", New Object() {ticket, proyectoId, rutaImagen})
            ' The bytes returned are still encrypted; GCheck21.Imagen decrypts them with the AES
            ' class before writing them into a type 52 record.
            Return CType(results(0),Byte())
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class IDTicket
        
        ''' <summary>
        ''' These three fields back the properties that the XML serializer writes as the UsuarioId,
        ''' ProyectoId and Token elements of the ticket sent with every call.
        ''' </summary>
        Private usuarioIdField As String
        
        Private proyectoIdField As Integer
        
        Private tokenField As String
        
        Public Property UsuarioId() As String
            Get
                Return Me.usuarioIdField
            End Get
            Set
                Me.usuarioIdField = value
            End Set
        End Property
        
        Public Property ProyectoId() As Integer
            Get
                Return Me.proyectoIdField
            End Get
            Set
                Me.proyectoIdField = value
            End Set
        End Property
        
        Public Property Token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
    End Class
    
End Namespace
