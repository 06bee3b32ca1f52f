Imports AlnoRa.AlnoRa.Interop.GARVEBEX
Imports System.Runtime.InteropServices
Imports System.ServiceModel

''' <summary>
''' Registered COM clients bind to these fixed GUIDs, so changing them breaks existing callers.
''' </summary>
<ComClass(MVClientWS.ClassId, MVClientWS.InterfaceId, MVClientWS.EventsId)> _
Public Class MVClientWS

#Region "COM GUIDs"
    Public Const ClassId As String = "44b12fb6-5b1b-4ddf-87e7-836090017055"
    Public Const InterfaceId As String = "d64c0f77-ba5e-4e27-91c1-988cd12bf545"
    Public Const EventsId As String = "0b434723-b3de-4edc-9609-95d973191610"
#End Region
#Region "Variables"
    ''' <summary>
    ''' Default endpoint used until WSAddress is assigned; SendMessage reads this field on every
    ''' call, so a new address applies to the next request.
    ''' </summary>
    Dim url As String = "http://192.168.0.160/smartweb/teste/integra.asmx"
#End Region
#Region "Properties"
    Public Property WSAddress() As String
        Get
            Return url
        End Get
        Set(ByVal Value As String)
            Debug.Print("[MVClientWS.WSAddress] Entering")
            Debug.Print("[MVClientWS.WSAddress] New Value = " & Value)
            ' Throws on Nothing or an unparseable value before url is assigned, so the old address
            ' stays.
            Dim ub As New System.UriBuilder(Value)
            url = ub.Uri.AbsoluteUri
            Debug.Print("[MVClientWS.WSAddress] Exiting")
        End Set
    End Property
#End Region
#Region "Methods"
    ''' <summary>
    ''' Builds a fresh binding and client for each call and returns the service reply, or, if
    ''' anything fails, an error text instead of throwing, so COM callers must check the result for
    ''' the error prefix.
    ''' </summary>
    Public Function SendMessage(ByVal text As String) As String
        Dim client As IntegraSoapClient = Nothing
        Try
            Debug.Print("[MVClientWS.SendMessage] Entering")
            Debug.Print(String.Format("[MVClientWS.SendMessage] URL: {0} {1} XML In: {2} ", url, vbNewLine, text))
            Dim basic As New BasicHttpBinding
            Debug.Print("Usando 2 minutos de timeout")
            ' Bounds the whole request and reply; BasicHttpBinding defaults to one minute.
            basic.SendTimeout = New TimeSpan(0, 2, 0)
            client = New IntegraSoapClient(basic, New EndpointAddress(url))
            Dim xml As String = client.processar(text)
            ' Close is reached only after a successful reply; a faulted channel is aborted in the
            ' handler instead.
            client.Close()
            Debug.Print(String.Format("[MVClientWS.SendMessage] XML Out: {0} ", xml))
            Return xml
        Catch ex As Exception
            ' client is still Nothing when the failure happens before the client is constructed.
            If client IsNot Nothing Then client.Abort()
            Debug.Print(String.Format("[MVClientWS.SendMessage] Erro na chamada ao WS: {0} ", ex.Message))
            Return "A chamada ao WS resulto em erro com a seguinte mensagem: " & ex.Message
        End Try
    End Function
#End Region
End Class
