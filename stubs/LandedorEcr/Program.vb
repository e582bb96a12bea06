' Stand-in for the Landedor fiscal cash register (ÖKC), not the device: a WebSocket server on
' ws://127.0.0.1:PORT/orders that answers the messages OKC_Landedor sends, one text message back
' for each, and keeps a register's state: its departments and cashiers, the open receipt with its
' lines and payments, and receipt and Z numbers. It prints each message it receives as "<< text",
' each answer as ">> text" and each connection's end as "closed".
Imports System.Net
Imports System.Net.WebSockets
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Text.Encodings.Web
Imports System.Text.Json
Imports System.Text.Json.Nodes
Imports System.Threading

Module Program
    Class Belge
        Public satirlar As New JsonArray
        Public indirimler As New JsonArray
        Public odenen As Double
        Public no As Integer
    End Class

    ReadOnly kilit As New Object
    ReadOnly departmanlar As JsonArray = JsonNode.Parse("[
        {""id"":1,""name"":""GIDA"",""price"":0,""priceLimit"":0,""tax"":1},
        {""id"":2,""name"":""İÇECEK"",""price"":0,""priceLimit"":0,""tax"":10},
        {""id"":3,""name"":""TEMİZLİK"",""price"":0,""priceLimit"":0,""tax"":20},
        {""id"":4,""name"":""KIRTASİYE"",""price"":0,""priceLimit"":0,""tax"":20},
        {""id"":5,""name"":""TEKSTİL"",""price"":0,""priceLimit"":0,""tax"":10},
        {""id"":6,""name"":""ELEKTRONİK"",""price"":0,""priceLimit"":50000,""tax"":20}]")
    ReadOnly kasiyerler As New Dictionary(Of String, String) From {{"AHMET", "1234"}, {"AYŞE", "5678"}}
    Dim zNo As Integer = 1, fisNo As Integer = 0, ejNo As Integer = 0
    Dim acik As Belge
    Dim kasiyer As String
    Dim kokPem As String, adres As String

    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, Integer.Parse(args(0)), 3000)
        adres = "ws://127.0.0.1:" & port & "/orders"
        ' The root certificate that pairing hands to the client, made anew at each start.
        Using anahtar = RSA.Create(2048)
            Dim istek As New CertificateRequest("CN=Landedor stand-in Root CA", anahtar, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)
            istek.CertificateExtensions.Add(New X509BasicConstraintsExtension(True, False, 0, True))
            Dim kok = istek.CreateSelfSigned(DateTimeOffset.Now.AddDays(-1), DateTimeOffset.Now.AddYears(1))
            kokPem = kok.ExportCertificatePem()
            Console.WriteLine("root CA " & kok.Thumbprint)
        End Using
        Dim dinleyici As New HttpListener
        dinleyici.Prefixes.Add("http://127.0.0.1:" & port & "/")
        dinleyici.Start()
        Console.WriteLine("listening on " & adres)
        Do
            Dim baglam = dinleyici.GetContext()
            If baglam.Request.IsWebSocketRequest AndAlso baglam.Request.Url.AbsolutePath = "/orders" Then
                Task.Run(Function() Hizmet(baglam))
            Else
                baglam.Response.StatusCode = 404
                baglam.Response.Close()
            End If
        Loop
    End Sub

    Async Function Hizmet(baglam As HttpListenerContext) As Task
        Dim ws = (Await baglam.AcceptWebSocketAsync(Nothing)).WebSocket
        Dim tampon(65535) As Byte
        Try
            Do
                Dim gelen As New IO.MemoryStream
                Dim sonuc As WebSocketReceiveResult
                Do
                    sonuc = Await ws.ReceiveAsync(New ArraySegment(Of Byte)(tampon), CancellationToken.None)
                    gelen.Write(tampon, 0, sonuc.Count)
                Loop Until sonuc.EndOfMessage
                If sonuc.MessageType = WebSocketMessageType.Close Then Exit Do
                Dim ileti = Encoding.UTF8.GetString(gelen.ToArray())
                Console.WriteLine("<< " & ileti)
                Dim yanit = Cevapla(ileti)
                Console.WriteLine(">> " & yanit)
                Await ws.SendAsync(New ArraySegment(Of Byte)(Encoding.UTF8.GetBytes(yanit)), WebSocketMessageType.Text, True, CancellationToken.None)
            Loop
            Await ws.CloseOutputAsync(WebSocketCloseStatus.NormalClosure, "", CancellationToken.None)
        Catch ex As Exception
            ' The client went away without a close handshake.
        End Try
        ws.Dispose()
        baglam.Response.Close()
        Console.WriteLine("closed")
    End Function

    Function Cevapla(ileti As String) As String
        Dim mesaj As JsonNode, tip As String
        Try
            mesaj = JsonNode.Parse(ileti)
            tip = mesaj("type").GetValue(Of String)()
        Catch ex As Exception
            Return Hata("Geçersiz mesaj")
        End Try
        Dim data = mesaj("data")
        SyncLock kilit
            Select Case tip
                Case "pair"
                    Return Yanit("success", New JsonObject From {{"success", "true"}, {"rootCAPEM", kokPem}, {"reconnectUrl", adres}})
                Case "get_cashiers"
                    Dim liste As New JsonArray
                    For Each ad In kasiyerler.Keys
                        liste.Add(New JsonObject From {{"id", liste.Count + 1}, {"name", ad}})
                    Next
                    Return Yanit("success", liste)
                Case "cashier_login"
                    Dim ad = Metin(data?("name")), sifre As String = Nothing
                    If Not kasiyerler.TryGetValue(ad, sifre) OrElse sifre <> Metin(data?("password")) Then Return Hata("Kasiyer adı veya şifresi hatalı")
                    kasiyer = ad
                    Return Yanit("success", "OK")
                Case "get_departments"
                    Return Yanit("success", departmanlar.DeepClone())
                Case "get_vats"
                    Dim oranlar As New JsonArray
                    For Each oran In departmanlar.Select(Function(d) Sayi(d("tax"))).Distinct()
                        oranlar.Add(New JsonObject From {{"rate", oran}})
                    Next
                    Return Yanit("success", oranlar)
                Case "open_receipt", "batch_sale"
                    If acik IsNot Nothing Then Return Hata("Açık belge var")
                    BelgeAc()
                    SatirEkle(data)
                    Return Yanit("success", "OK")
                Case "add_item"
                    If acik Is Nothing Then BelgeAc()
                    SatirEkle(data)
                    Return Yanit("itemSuccess", "OK")
                Case "payment"
                    If acik Is Nothing Then Return Hata("Açık belge yok")
                    Dim belge = acik
                    For Each odeme In If(TryCast(data?("payments"), JsonArray), New JsonArray)
                        belge.odenen += Sayi(odeme("price"))
                    Next
                    ' The receipt closes once its payments cover its total.
                    If belge.odenen >= Toplam(belge) Then acik = Nothing
                    Return Yanit("paymentSuccess", New JsonObject From {{"receiptId", Guid.NewGuid().ToString()},
                        {"receipt", New JsonObject From {{"zNo", zNo}, {"receiptNo", belge.no}, {"ejNo", ejNo}, {"fiscalReceiptNo", belge.no}, {"nonFiscalReceiptNo", 0}}}})
                Case "cancel_receipt"
                    If acik Is Nothing Then Return Hata("Açık belge yok")
                    acik = Nothing
                    Return Yanit("success", "OK")
                Case "receipt_status"
                    Return Yanit("success", New JsonObject From {{"status", If(acik Is Nothing, "NOT_EXIST", "OPEN")}, {"cashierName", kasiyer}},
                                 If(acik Is Nothing, "Açık belge yok", "Açık belge var"))
                Case "x_report", "day_end"
                    Return Yanit("success", "OK")
                Case "z_report"
                    If acik IsNot Nothing Then Return Hata("Açık belge var")
                    zNo += 1
                    fisNo = 0
                    Return Yanit("success", "OK")
                Case Else
                    Return Hata("Bilinmeyen mesaj: " & tip)
            End Select
        End SyncLock
    End Function

    Sub BelgeAc()
        fisNo += 1
        ejNo += 1
        acik = New Belge With {.no = fisNo}
    End Sub

    Sub SatirEkle(data As JsonNode)
        For Each satir In If(TryCast(data?("item"), JsonArray), New JsonArray)
            acik.satirlar.Add(satir.DeepClone())
        Next
        For Each indirim In If(TryCast(data?("receiptOps"), JsonArray), New JsonArray)
            acik.indirimler.Add(indirim.DeepClone())
        Next
    End Sub

    Function Toplam(belge As Belge) As Double
        Dim tutar As Double = 0
        For Each satir In belge.satirlar
            tutar += Sayi(satir("price")) * Sayi(satir("quantity"))
        Next
        For Each indirim In belge.indirimler
            If Metin(indirim("operationType")) = "DISCOUNT_BY_AMOUNT" Then tutar -= Sayi(indirim("amount"))
            If Metin(indirim("operationType")) = "DISCOUNT_BY_PERCENT" Then tutar -= tutar * Sayi(indirim("amount")) / 100
        Next
        Return Math.Round(tutar)
    End Function

    Function Sayi(deger As JsonNode) As Double
        Return If(deger Is Nothing, 0, deger.GetValue(Of Double)())
    End Function

    Function Metin(deger As JsonNode) As String
        Return If(deger Is Nothing, "", deger.ToString())
    End Function

    Function Yanit(status As String, data As JsonNode, Optional message As String = "") As String
        Return New JsonObject From {{"status", status}, {"message", message}, {"data", data}}.ToJsonString(New JsonSerializerOptions With {.Encoder = JavaScriptEncoder.UnsafeRelaxedJsonEscaping})
    End Function

    Function Hata(message As String) As String
        Return Yanit("error", Nothing, message)
    End Function
End Module
