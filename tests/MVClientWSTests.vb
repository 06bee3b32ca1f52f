Imports Xunit

Public Class MVClientWSTests
    Const Address As String = "http://127.0.0.1:18080/smartweb/teste/integra.asmx"

    <Fact>
    Public Sub WSAddressTakesAValidAddressAndKeepsItOnAnUnparseableOne()
        Dim client As New Global.AlnoRa.MVClientWS
        client.WSAddress = Address
        Assert.Equal(Address, client.WSAddress)
        ' "porta" is not a numeric port, so the address cannot be parsed; the final assert
        ' requires both failed sets to keep the earlier value.
        Assert.ThrowsAny(Of Exception)(Sub() client.WSAddress = "http://127.0.0.1:porta/integra.asmx")
        Assert.ThrowsAny(Of Exception)(Sub() client.WSAddress = Nothing)
        Assert.Equal(Address, client.WSAddress)
    End Sub

    <Fact>
    Public Sub SendMessageReturnsTheServiceReply()
        Assert.Equal("<retorno><pedido id=""7"">ok</pedido></retorno>", SendThroughStandIn("<pedido id=""7"">ok</pedido>"))
    End Sub

    <Fact>
    Public Sub SendMessageReturnsTheErrorTextWithTheFaultMessage()
        Assert.StartsWith("A chamada ao WS resulto em erro com a seguinte mensagem: O xml recebido e invalido: ", SendThroughStandIn("<pedido>"))
    End Sub

    Private Function SendThroughStandIn(ByVal message As String) As String
        Using IntegraStub.Start(Address & "/")
            Dim client As New Global.AlnoRa.MVClientWS
            client.WSAddress = Address
            Return client.SendMessage(message)
        End Using
    End Function
End Class
