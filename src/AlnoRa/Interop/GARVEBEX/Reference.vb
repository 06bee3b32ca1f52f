' Gives callers a typed client for a SOAP service with one operation, processar, that sends one
' string named xml and gets one string back. A caller builds an IntegraSoapClient and calls
' processar(xml). That method wraps the text in processarRequest and processarRequestBody and
' sends it through the IntegraSoap contract on the channel that ClientBase supplies. It then
' unwraps processarResponseBody.processarResult. The message classes are unwrapped message
' contracts, so each Body object becomes the single SOAP body element, named processar or
' processarResponse, in the tempuri.org namespace.
Imports System.ServiceModel

Namespace AlnoRa.Interop.GARVEBEX
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class processarRequest
        
        ''' <summary>
        ''' Because the contract is unwrapped, this member itself is serialized as the body element
        ''' processar, so its name and namespace must match the service's schema.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="processar", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As processarRequestBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As processarRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class processarRequestBody
        
        ''' <summary>
        ''' With EmitDefaultValue false, an xml of Nothing is left out of the message rather than
        ''' sent as an explicit nil element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public xml As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal xml As String)
            MyBase.New
            Me.xml = xml
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class processarResponse
        
        ''' <summary>
        ''' The reply body is read from an element named processarResponse in the same namespace as
        ''' the request.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="processarResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As processarResponseBody
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Body As processarResponseBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class processarResponseBody
        
        ''' <summary>
        ''' As with the request, a result of Nothing is omitted when serialized, and a missing
        ''' element deserializes back to Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public processarResult As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal processarResult As String)
            MyBase.New
            Me.processarResult = processarResult
        End Sub
    End Class
    
    ''' <summary>
    ''' A client endpoint in configuration must name this contract through ConfigurationName for the
    ''' constructors that read configuration to find it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="AlnoRa.Interop.GARVEBEX.IntegraSoap")>  _
    Public Interface IntegraSoap
        
        ''' <summary>
        ''' Action is sent as the SOAPAction of each call, and a ReplyAction of "*" accepts a reply
        ''' carrying any action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/processar", ReplyAction:="*")>  _
        Function processar(ByVal request As processarRequest) As processarResponse
    End Interface
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
    Partial Public Class IntegraSoapClient
        Inherits System.ServiceModel.ClientBase(Of Global.AlnoRa.AlnoRa.Interop.GARVEBEX.IntegraSoap)
        Implements Global.AlnoRa.AlnoRa.Interop.GARVEBEX.IntegraSoap
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' endpointConfigurationName selects a named client endpoint from configuration, while the
        ''' parameterless constructor relies on a single default endpoint for this contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The given address replaces the configured address, and the binding still comes from the
        ''' named endpoint.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the endpoint wholly in code, without reading configuration.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Implements the contract and passes the message unchanged to the channel that ClientBase
        ''' creates and opens on first use.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function AlnoRa_Interop_GARVEBEX_IntegraSoap_processar(ByVal request As processarRequest) As processarResponse Implements Global.AlnoRa.AlnoRa.Interop.GARVEBEX.IntegraSoap.processar
            Return MyBase.Channel.processar(request)
        End Function
        
        ''' <summary>
        ''' For an xml of "&lt;a/&gt;", the service receives a processar element whose xml child
        ''' holds that text, and the caller gets back the processarResult string.
        ''' </summary>
        Public Function processar(ByVal xml As String) As String
            Dim inValue As processarRequest = New processarRequest()
            inValue.Body = New processarRequestBody()
            inValue.Body.xml = xml
            ' Calling through the IntegraSoap interface reaches the contract implementation above,
            ' which has a different public name.
            Dim retVal As processarResponse = CType(Me,Global.AlnoRa.AlnoRa.Interop.GARVEBEX.IntegraSoap).processar(inValue)
            Return retVal.Body.processarResult
        End Function
    End Class
End Namespace
