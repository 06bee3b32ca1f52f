' Uses MVClientWS as its COM callers do: example.exe <service address> <xml message>
Module Example
    Sub Main(ByVal args As String())
        Dim client As Object = CreateObject("AlnoRa.MVClientWS")
        client.WSAddress = args(0)
        Console.WriteLine(client.SendMessage(args(1)))
    End Sub
End Module
