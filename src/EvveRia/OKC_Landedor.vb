Imports System.IO
Imports System.Net
Imports System.Net.WebSockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports EvveRia.Landedor
Imports EvveRia.Landedor.Evrak


Namespace EvveRia
Public Class OKC_Landedor
    Inherits OKC

    ''' <summary>
    ''' The single socket used for every request. yazarkasabagla replaces it with a newly connected
    ''' instance, and _islem and _sonucver send and receive on it one message at a time, so only one
    ''' request can be in flight.
    ''' </summary>
    Dim ws As New ClientWebSocket
    ''' <summary>
    ''' Set from the reconnect address in the pairing reply.
    ''' </summary>
    Dim wssurl As String = ""
    ''' <summary>
    ''' Receipt and Z numbers from the last "paymentSuccess" reply. They are shared by all
    ''' instances, and _islem resets both to 0 at the start of every request, so getfisno and getzno
    ''' only reflect the latest call.
    ''' </summary>
    Private Shared fisno As Integer = 0, zno As Integer = 0

    ''' <summary>
    ''' The request envelope: its type string selects the device operation and its data carries the
    ''' Belge being built.
    ''' </summary>
    Dim evrak As LandedorEvrak
    ''' <summary>
    ''' The document built by the tip_* methods and evrak_satirsatis. Nothing means no document has
    ''' been started, which evrak_satirsatis and evrak_aratoplam check before using it.
    ''' </summary>
    Dim sepet As Belge
    ''' <summary>
    ''' The last parsed reply. _sonucver writes it and _islem reads it; it is Nothing when receiving
    ''' or parsing failed.
    ''' </summary>
    Private Shared sonuc As Response
    ''' <summary>
    ''' The whole-receipt discount is remembered here by indirim_tutar or indirim_yuzde, because
    ''' odeme builds a fresh Belge and must add the discount again; odeme clears both fields after
    ''' sending.
    ''' </summary>
    Private sepetindirimtip As String
    Private sepetindirimfiyatoran As Integer

    ''' <summary>
    ''' Sends one JSON text request and waits for the reply, then shapes the result by which request
    ''' string was sent. Known query constants give formatted strings, "itemSuccess" gives "0", and
    ''' "paymentSuccess" stores the receipt and Z numbers and gives "0". Any other status returns
    ''' the device message, and a send failure returns the stack trace text.
    ''' </summary>
    Public Function _islem(islemim As String) As String

        fisno = 0
        zno = 0
        sonuc = Nothing

        ' Line breaks are removed before sending. The comparisons with the str_* constants below
        ' use this stripped text.
        islemim = islemim.Replace(vbCrLf, "")
        Try
            ' The request goes as one complete text frame (end of message True), and Wait makes
            ' the call block until it is sent.
            ws.SendAsync(New ArraySegment(Of Byte)(Encoding.UTF8.GetBytes(islemim)),
    WebSocketMessageType.Text, True,
    Nothing).Wait()
        Catch ex As Exception
            sonuc = Nothing
            Return ex.StackTrace
        End Try

        ' The whole reply is read into sonuc before any branch runs; all branches below depend on
        ' it.
        _sonucver().Wait()
        If sonuc.status = "success" Then
            ' For the department list, the whole response is serialized, because
            ' programlama_departmanlistesi deserializes it into DepartmanGenel and reads its data.
            If islemim = str_departmanal Then
                Return JsonConvert.SerializeObject(sonuc)
            ElseIf islemim = str_kdval Then
                ' For the VAT list, only the data part is returned.
                Return JsonConvert.SerializeObject(sonuc.data)
            ElseIf islemim = str_pair Then
                ' For pairing, the reply data carries a reconnect URL and a root certificate in
                ' PEM form.
                Try
                    Dim j As JObject = sonuc.data
                    Dim str As String = j.ToString
                    str = str.Replace(vbCrLf, "")
                    ' Removing spaces also removes the space inside the PEM marker lines, which is
                    ' why the marker replacements below search for the markers without spaces.
                    str = str.Replace(" ", "")
                    Dim sc As Response_Pair = JsonConvert.DeserializeObject(Of Response_Pair)(str)
                    wssurl = sc.reconnectUrl
                    Dim base64 As String = sc.rootCAPEM.ToString
                    base64 = base64.Replace("-----BEGINCERTIFICATE-----", "").Replace("-----ENDCERTIFICATE-----", "")
                    ' Both literal backslash-n sequences and real CR/LF characters are removed,
                    ' leaving only the base64 body for FromBase64String.
                    base64 = base64.Replace("\n", "")
                    base64 = base64.Replace(vbCr, "")
                    base64 = base64.Replace(vbLf, "")
                    Dim rootCertificate As New X509Certificate2(Convert.FromBase64String(base64))
                    ' The current user's trusted root store is opened for writing. The certificate
                    ' is added only when no certificate with that subject name is already present,
                    ' so repeated pairing does not add duplicates.
                    Dim store As New X509Store("Root", StoreLocation.CurrentUser)
                    store.Open(OpenFlags.ReadWrite)
                    Dim installedCerts = store.Certificates.Find(X509FindType.FindBySubjectName, "eData ECR Root CA", False)
                    If installedCerts.Count = 0 Then
                        store.Add(rootCertificate)
                    End If
                    store.Close()
                Catch ex As Exception
                    Return ex.ToString
                End Try
                ' "0" reports a successful pairing to yazarkasabagla.
                Return "0"
            ElseIf islemim = str_kasiyerlisteal Then

                ' For the cashier list, the reply data is a JSON array.
                Dim j As JArray = sonuc.data
                Dim str As String = j.ToString
                str = str.Replace(vbCrLf, "")
                Dim sc As Response_Kasiyer() = JsonConvert.DeserializeObject(Of Response_Kasiyer())(str)
                ' Builds "status~name|name|...", where every name is followed by "|". This branch
                ' only runs on "success", so the prefix is "0"; for example, cashiers A and B give
                ' "0~A|B|", which kasiyerlogin parses.
                Dim sonuckasiyer As String = IIf(sonuc.status = "success", "0", sonuc.status.ToString) & "~"
                For Each ks As Response_Kasiyer In sc
                    sonuckasiyer += ks.name & "|"
                Next
                logla(sonuckasiyer)
                Return sonuckasiyer
            ElseIf islemim = str_belgedurumsorgula Then
                ' For the document status query, any state other than NOT_EXIST cancels the open
                ' document through evrak_belgeiptal. That call runs _islem again and replaces
                ' sonuc, so the final Return gives the cancel reply's message; otherwise it gives
                ' the status reply's message.
                Dim j As JObject = sonuc.data
                Dim str As String = j.ToString
                str = str.Replace(vbCrLf, "")
                str = str.Replace(" ", "")
                Try
                    Dim sc As Response_Data = JsonConvert.DeserializeObject(Of Response_Data)(str)
                    If sc.status.ToString <> "NOT_EXIST" Then
                        evrak_belgeiptal()
                    End If
                Catch ex As Exception
                    Return ex.Message
                End Try
            ElseIf islemim = str_aratoplam Then
                ' Same open-document check for the subtotal request, but the user is warned with a
                ' message box before the cancel.
                Dim j As JObject = sonuc.data
                Dim str As String = j.ToString
                str = str.Replace(vbCrLf, "")
                str = str.Replace(" ", "")
                Try
                    Dim sc As Response_Data = JsonConvert.DeserializeObject(Of Response_Data)(str)
                    If sc.status.ToString <> "NOT_EXIST" Then
                        MsgBox("Açık Belge Var, İptal Edilecek")
                        evrak_belgeiptal()
                    End If
                Catch ex As Exception
                    Return ex.StackTrace
                End Try
            Else
                ' Any other successful request returns the raw data value.
                Return sonuc.data
            End If
        Else
            ' Statuses other than "success" are handled here.
            If sonuc.status = "itemSuccess" Then
                Return "0"
            ElseIf sonuc.status = "paymentSuccess" Then
                ' A round trip through JSON turns the loosely typed data into a ResponseBelge so
                ' the receipt fields can be read.
                Dim ac As Evrak.ResponseBelge = JsonConvert.DeserializeObject(Of Evrak.ResponseBelge)(JsonConvert.SerializeObject(sonuc.data))
                fisno = ac.receipt.receiptNo
                zno = ac.receipt.zNo
                Return "0"
            Else
                Return sonuc.message
            End If
        End If
        ' Reached after the document status and subtotal branches, which do not return on their
        ' own when no exception occurs.
        Return sonuc.message
    End Function
    ''' <summary>
    ''' Works in two modes. "seriport" runs pairing over the current socket and then starts closing
    ''' it. Any other type connects a new socket to adres, but only when sertifika.txt exists in the
    ''' application folder.
    ''' </summary>
    Public Overrides Function yazarkasabagla(tip As String, adres As String, serino As String, sepet As String, zsifre As String) As String
        If tip = "seriport" Then
            Try
                Dim str As String = _islem(str_pair)
                ws.CloseAsync(WebSocketCloseStatus.NormalClosure, "", CancellationToken.None)
                Return str
            Catch ex As Exception
                Debug.WriteLine(ex.StackTrace)
                Return ex.Message
            End Try
            Return "0"
        Else
            If File.Exists(Application.StartupPath & "\" & "sertifika.txt") Then
                Try
                    ' These are process-wide settings: TLS 1.2 is forced, and the callback accepts
                    ' a server certificate only when there are no SSL policy errors.
                    ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
                    ws = New ClientWebSocket()
                    ServicePointManager.ServerCertificateValidationCallback =
                    Function(sender, certificate, chain, sslPolicyErrors)
                        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
                    End Function

                    Dim uri As Uri = New Uri(adres)
                    Try
                        ' Connection errors come back as "Error: " plus the message instead of
                        ' being thrown.
                        ws.ConnectAsync(uri, CancellationToken.None).Wait()
                    Catch ex As Exception
                        Return "Error: " & ex.Message
                    End Try
                    Return "0"
                Catch ex As Exception
                    Return ex.Message
                End Try
            End If
        End If
    End Function
    ''' <summary>
    ''' The close is awaited. Failures are only written to debug output, and the method returns "0"
    ''' either way.
    ''' </summary>
    Public Overrides Function yazarkasakapat(serino As String) As String
        Try
            ws.CloseAsync(WebSocketCloseStatus.NormalClosure, "", CancellationToken.None).Wait()
        Catch ex As Exception
            Debug.WriteLine(ex.StackTrace)
        End Try
        Return "0"
    End Function
    ''' <summary>
    ''' Requests the cashier list first and discards its result, then returns the department list;
    ''' that call also fills deps, which evrak_satirsatis needs.
    ''' </summary>
    Public Overrides Function yazarkasabilgial() As String
        Try
            kasiyerlistele()
            Application.DoEvents()
            GC.Collect()
            Return programlama_departmanlistesi()
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    Public Overrides Function _hatakodlari(hata As String) As String
        Return hata
    End Function
    Public Overrides Function cekmeceac() As String
        Return "YOK"
    End Function
    Public Overrides Function getzno() As String
        Return zno
    End Function
    Public Overrides Function getfisno() As String
        Return fisno
    End Function
    Public Overrides Function fiskopyasi(zno As String, fisno As String, ekuno As String) As String
        Return "YOK"
    End Function
    ''' <summary>
    ''' Turns a numeric code into a cashier name, then sends a cashier_login request. Worked example
    ''' with the list "0~A|B|": KL becomes "A|B|", which splits into "A", "B" and "". Code "1"
    ''' matches i=1 and picks index 0, "A"; code "2" picks "B". A code that matches no index is sent
    ''' unchanged as the name.
    ''' </summary>
    Public Overrides Function kasiyerlogin(kod As String, sifre As String) As String
        Dim KL As String = kasiyerlistele()
        KL = KL.Split("~")(1)
        For i = 0 To KL.Split("|").Length - 1
            If kod = i.ToString Then
                kod = KL.Split("|")(i - 1)
            End If
        Next
        ' JsonConvert.ToString adds quotes and escapes the value, so names or passwords containing
        ' quotes still give valid JSON.
        Dim str As String = "{" & """type""" & ":" & """cashier_login""" & "," & """data""" & ":" & "{" & """name""" & ":" & JsonConvert.ToString(kod) & "," & """password""" & ":" & JsonConvert.ToString(sifre) & "}" & "}"

        Dim result = _islem(str)
        Return result
    End Function
    ''' <summary>
    ''' Returns the "0~name|..." string built by _islem.
    ''' </summary>
    Function kasiyerlistele()
        Return _islem(str_kasiyerlisteal)
    End Function
    Public Overrides Function kasiyerlogout() As String
        Return "0"
    End Function
    Public Overrides Function okcmesaj(mesaj As String) As String
        Return "0"
    End Function
    Public Overrides Function okcmesaj_persampos() As String
        Return "0"
    End Function

    ''' <summary>
    ''' Starts a plain receipt locally without contacting the device. The type that remains is
    ''' "batch_sale", so evrak_satirsatis only collects lines in sepet, and evrak_sepetyazdir sends
    ''' them together.
    ''' </summary>
    Public Overrides Function tip_fis() As String
        evrak = New LandedorEvrak
        evrak.type = "open_receipt"
        evrak.type = "batch_sale"
        sepet = New Belge
        evrak.data = sepet
        Return "0"
    End Function
    Public Overrides Function tip_irsaliye(vdtcno As String, seri As String, sirano As String, tarih As String) As String
        Return "YOK"
    End Function
    ''' <summary>
    ''' The invoice header is sent at once as open_receipt. The length of vdtcno chooses the field:
    ''' 11 characters fills nationalId, 10 fills taxId, and any other length fills neither.
    ''' </summary>
    Public Overrides Function tip_fatura(vdtcno As String, seri As String, sirano As String, tarih As String, doviz As String) As String
        evrak = New LandedorEvrak
        evrak.type = "open_receipt"
        sepet = New Belge()
        sepet.invoice = New DigerBelge()
        sepet.invoice.docType = "INVOICE_STANDARD"
        sepet.invoice.serialNo = seri
        sepet.invoice.subscriberNo = Val(sirano)
        If Len(Trim(vdtcno)) = 11 Then sepet.invoice.nationalId = vdtcno
        If Len(Trim(vdtcno)) = 10 Then sepet.invoice.taxId = vdtcno
        sepet.invoice.company = "."
        ' Reorders an 8-character tarih: characters 7-8, then 5-6, then 3-4. For example,
        ' "abcdefgh" becomes "ghefcd", so a year-month-day value becomes a two-digit day, month
        ' and year.
        sepet.invoice.invoiceDateTime = Mid(tarih, 7, 2) & Mid(tarih, 5, 2) & Mid(tarih, 3, 2)
        evrak.data = sepet
        Dim result = _islem(JsonConvert.SerializeObject(evrak))
        Return result
    End Function
    ''' <summary>
    ''' Same header as tip_fatura, but with the e-invoice document type and an order number as well.
    ''' </summary>
    Public Overrides Function tip_efatura(vdtcno As String, seri As String, sirano As String, tarih As String, doviz As String) As String
        evrak = New LandedorEvrak
        evrak.type = "open_receipt"
        sepet = New Belge()
        sepet.invoice = New DigerBelge()
        sepet.invoice.docType = "INVOICE_WAYBILL_E"
        sepet.invoice.serialNo = seri
        sepet.invoice.subscriberNo = Val(sirano)
        sepet.invoice.invoiceOrderNo = Format(sirano, "0000000")
        If Len(Trim(vdtcno)) = 11 Then sepet.invoice.nationalId = vdtcno
        If Len(Trim(vdtcno)) = 10 Then sepet.invoice.taxId = vdtcno
        sepet.invoice.company = "."
        sepet.invoice.invoiceDateTime = Mid(tarih, 7, 2) & Mid(tarih, 5, 2) & Mid(tarih, 3, 2)
        evrak.data = sepet
        Dim result = _islem(JsonConvert.SerializeObject(evrak))
        Return result
    End Function
    ''' <summary>
    ''' The e-archive document type; here both subscriberNo and invoiceOrderNo come from Format on
    ''' sirano.
    ''' </summary>
    Public Overrides Function tip_earsiv(vdtcno As String, seri As String, sirano As String, tarih As String, doviz As String) As String
        evrak = New LandedorEvrak
        evrak.type = "open_receipt"
        sepet = New Belge()
        sepet.invoice = New DigerBelge()
        sepet.invoice.docType = "INVOICE_WAYBILL_E_ARCHIVE"
        sepet.invoice.serialNo = seri
        sepet.invoice.subscriberNo = Format(sirano, "0000000")
        sepet.invoice.invoiceOrderNo = Format(sirano, "0000000")
        If Len(Trim(vdtcno)) = 11 Then sepet.invoice.nationalId = vdtcno
        If Len(Trim(vdtcno)) = 10 Then sepet.invoice.taxId = vdtcno
        sepet.invoice.company = "."
        sepet.invoice.invoiceDateTime = Mid(tarih, 7, 2) & Mid(tarih, 5, 2) & Mid(tarih, 3, 2)
        evrak.data = sepet
        Dim result = _islem(JsonConvert.SerializeObject(evrak))
        Return result
    End Function
    ''' <summary>
    ''' An advance receipt has no date. The amount is converted to minor units, for example "12.5"
    ''' becomes 1250.
    ''' </summary>
    Public Overrides Function tip_avansmakbuzu(isim As String, vdtcno As String, tutar As String) As String
        evrak = New LandedorEvrak
        evrak.type = "open_receipt"
        sepet = New Belge()
        sepet.invoice = New DigerBelge()
        sepet.invoice.docType = "ADVANCE_COLLECTION"
        If Len(Trim(vdtcno)) = 11 Then sepet.invoice.nationalId = vdtcno
        If Len(Trim(vdtcno)) = 10 Then sepet.invoice.taxId = vdtcno
        sepet.invoice.invoiceAmount = tutar * 100
        sepet.invoice.company = "."
        evrak.data = sepet
        Dim result = _islem(JsonConvert.SerializeObject(evrak))
        Return result
    End Function
    Public Overrides Function tip_otopark(plaka As String, tarih As String) As String

        evrak = New LandedorEvrak
        evrak.type = "open_receipt"
        sepet = New Belge()
        sepet.invoice = New DigerBelge()
        sepet.invoice.docType = sepet.invoice.company = "."
        sepet.invoice.invoiceDateTime = Mid(tarih, 7, 2) & Mid(tarih, 5, 2) & Mid(tarih, 3, 2)
        evrak.data = sepet
        Dim result = _islem(JsonConvert.SerializeObject(evrak))
        Return result
    End Function
    Public Overrides Function tip_giderpusulasi() As String
        Return "YOK"
    End Function
    Public Overrides Function tip_kasagiris(tutar As String) As String
        Return "YOK"
    End Function
    Public Overrides Function tip_kasacikis(tutar As String) As String
        Return "YOK"
    End Function
    ''' <summary>
    ''' A food document has only the type and the placeholder company set before it is sent.
    ''' </summary>
    Public Overrides Function tip_yemekfisi() As String
        evrak = New LandedorEvrak
        evrak.type = "open_receipt"
        sepet = New Belge()
        sepet.invoice = New DigerBelge()
        sepet.invoice.docType = "FOOD"
        sepet.invoice.company = "."
        evrak.data = sepet
        Dim result = _islem(JsonConvert.SerializeObject(evrak))
        Return result
    End Function
    Public Overrides Function tip_kurumfaturatahsilat(aboneno As String, faturano As String, tarih As String, tutar As String, firmaunvan As String, komisyon As String) As String

        evrak = New LandedorEvrak
        evrak.type = "open_receipt"
        sepet = New Belge()
        sepet.invoice = New DigerBelge()
        sepet.invoice.docType = "INVOICE_CURRENT_COLLECTION"
        sepet.invoice.company = "."
        ' Unlike the other invoice types, tarih is passed through unchanged here.
        sepet.invoice.invoiceDateTime = tarih
        evrak.data = sepet
        Dim result = _islem(JsonConvert.SerializeObject(evrak))
        Return result
    End Function

    ''' <summary>
    ''' Remaining amount = (sepet.calculate minus the sum of payment inputAmount) / 100. For
    ''' example, calculate 1500 with one payment of 1000 gives 5. Without a document it returns "0".
    ''' </summary>
    Public Overrides Function evrak_aratoplam() As String
        If sepet Is Nothing Then
            Return "0"
        Else
            Dim odenen As Double = 0, kalan As Double = 0
            For i = 0 To sepet.payments.Count - 1
                odenen += sepet.payments(i).inputAmount
            Next
            kalan = (sepet.calculate - odenen) / 100
            Return kalan
        End If
    End Function
    Public Overrides Function evrak_belgeiptal() As String
        Return _islem(str_fisiptal)
    End Function
    Public Overrides Function evrak_belgeodemekontrol() As String
        Return _islem(str_belgedurumsorgula)
    End Function
    ''' <summary>
    ''' Checks limits before adding a line. In batch mode a line is refused when the running total
    ''' would exceed 1200000 minor units; for example, 1150000 + 300 * 2 * 100 = 1210000 is refused.
    ''' When lines already exist, a 61st line is refused, and so is a unit price above a positive
    ''' department priceLimit. departman is a 1-based index into deps.
    ''' </summary>
    Public Overrides Function evrak_satirsatis(isim As String, barkod As String, miktar As String, departman As String, tutar As String, tartilabilir As String, indirimtipi As String, indirimmiktar As String, doviz As String) As String

        If sepet Is Nothing Then Return "Belge Başlatılmamış"
        If evrak.type = "batch_sale" Then
            If sepet.calculate + (tutar * miktar * 100) > 1200000 Then Return "Fiş Limiti Aşıldı"
        End If
        If sepet.item IsNot Nothing Then
            If sepet.item.Count > 59 Then
                Return "Satır Sayısı Aşıldı"
            End If
            If deps(departman - 1).priceLimit > 0 And tutar * 100 > deps(departman - 1).priceLimit Then
                Return "Departman Limiti Aşıldı"
            End If
        End If

        ' This local variable hides the shared sonuc field inside this method.
        Dim sonuc As String = ""
        Try
            ' Documents opened with open_receipt send each line at once as add_item, using a fresh
            ' Belge that holds only that line; sepet is replaced by it. In batch mode the line is
            ' only stored, and an empty string is returned.
            If evrak.type <> "batch_sale" Then

                evrak.type = "add_item"
                sepet = New Belge
                sepet.item.Add(New Satir With {
                    .quantity = miktar,
                    .name = isim,
                    .quantityUnit = IIf(tartilabilir = 0, 1, 2),
                    .price = tutar * 100,
                    .vat = deps(CInt(departman) - 1).tax,
                    .departmentNo = departman
                    })

                evrak.data = sepet
                Dim str As String = JsonConvert.SerializeObject(evrak)
                sonuc = _islem(str)
            Else

                sepet.item.Add(New Satir With {
                    .quantity = miktar,
                    .name = isim,
                    .quantityUnit = IIf(tartilabilir = 0, 1, 2),
                    .price = tutar * 100,
                    .vat = deps(CInt(departman) - 1).tax,
                    .departmentNo = departman
                    })
            End If
            Return sonuc
        Catch ex As Exception
            Return "Ürün Eklenemedi"
        End Try
    End Function

    ''' <summary>
    ''' Sends the whole envelope; in batch mode this delivers every collected line in one message.
    ''' </summary>
    Public Overrides Function evrak_sepetyazdir() As String
        Return _islem(JsonConvert.SerializeObject(evrak))
    End Function
    Public Overrides Function evrak_satiriptal(satirno As String) As String
        Return "YOK"
    End Function
    Public Overrides Function evrak_belgekapat() As String
        Return "YOK"
    End Function
    Public Overrides Function evrak_satirsatiskdv(isim As String, barkod As String, miktar As String, kdv As String, tutar As String, tartilabilir As String, doviz As String) As String
        Return "YOK"
    End Function

    ''' <summary>
    ''' The amount is converted to minor units, for example "2.5" becomes 250. It is added to the
    ''' current document and also remembered for odeme.
    ''' </summary>
    Public Overrides Function indirim_tutar(fiyat_oran As String) As String
        fiyat_oran = Val(fiyat_oran * 100)
        sepet.receiptOps.Add(New Evrak.Indirim With {.operationType = "DISCOUNT_BY_AMOUNT", .amount = fiyat_oran})
        sepetindirimfiyatoran = fiyat_oran
        sepetindirimtip = "DISCOUNT_BY_AMOUNT"
        Return "0"
    End Function
    ''' <summary>
    ''' The percentage is kept as the given number, not scaled.
    ''' </summary>
    Public Overrides Function indirim_yuzde(fiyat_oran As String) As String
        fiyat_oran = Val(fiyat_oran)
        sepet.receiptOps.Add(New Evrak.Indirim With {.operationType = "DISCOUNT_BY_PERCENGE", .amount = fiyat_oran})
        sepetindirimfiyatoran = fiyat_oran
        sepetindirimtip = "DISCOUNT_BY_PERCENGE"
        Return "0"
    End Function
    Public Overrides Function indirim_satir_yuzde(fiyat_oran As String, satirno As String) As String
        Return "YOK"
    End Function
    Public Overrides Function indirim_satir_tutar(fiyat_oran As String, satirno As String) As String
        Return "YOK"
    End Function
    ''' <summary>
    ''' Each report method sends a fixed request constant and returns whatever _islem makes of the
    ''' reply.
    ''' </summary>
    Public Overrides Function rapor_x() As String
        Return _islem(str_xraporu)
    End Function
    Public Overrides Function rapor_z() As String
        Return _islem(str_zraporu)
    End Function
    Public Overrides Function rapor_gunsonu(banka As String) As String
        Return _islem(str_gunsonu)
    End Function
    Public Overrides Function rapor_ekubelgeokumadonemsel(baslangictarih As String, bitistarih As String, tip As String) As String
        Return "YOK"
    End Function
    Public Overrides Function rapor_ekubelgeokumazno(zno As String, fisno1 As String, fisno2 As String, tarih As String, tip As String) As String
        Return "YOK"
    End Function
    Public Overrides Function rapor_ekubelgeokumafisno(zno As String, fisno As String, tip As String) As String
        Return "YOK"
    End Function
    Public Overrides Function rapor_malibellekraporutarih(baslangictarih As String, bitistarih As String) As String
        Return "YOK"
    End Function
    Public Overrides Function rapor_malibellekraporuz(zno1 As String, zno2 As String) As String
        Return "YOK"
    End Function
    Public Overrides Function rapor_ekudetay() As String
        Return "YOK"
    End Function

    ''' <summary>
    ''' Builds the payment on a fresh Belge with no items. Any remembered discount is added back,
    ''' and one payment is added with a new Guid, the amount in minor units as both price and
    ''' inputAmount, and the same receiptOps list. Fixed footer lines are then set, the request is
    ''' sent, and the remembered discount is cleared whatever the result.
    ''' </summary>
    Public Overrides Function odeme(odemetipi As String, taksit As String, banka_firma_id As String, tutar As String, doviz As String, mesaj1 As String, mesaj2 As String, mesaj3 As String) As String

        evrak = New LandedorEvrak
        evrak.type = "payment"
        sepet = New Belge
        sepet.item = Nothing
        If sepetindirimfiyatoran > 0 And sepetindirimtip <> "" Then
            sepet.receiptOps.Add(New Indirim With {.operationType = sepetindirimtip, .amount = sepetindirimfiyatoran})
        End If
        sepet.payments.Add(New Odeme() With {
            .id = Guid.NewGuid(),
            .price = tutar * 100,
            .acquireId = "ACQ",
            .inputAmount = .price,
            .receiptOps = sepet.receiptOps,
            .type = odemetipi
            })
        evrak.data = sepet
        ' evrak.data is sepet, so this sets the order number on the document being sent.
        evrak.data.orderNo = ""
        sepet.footerMessages = {"--------------------------------", "~~~ MITATEC POS ~~~", "--------------------------------"}
        Dim str = JsonConvert.SerializeObject(evrak)
        Dim res = _islem(str)
        sepetindirimtip = ""
        sepetindirimfiyatoran = 0
        Return res
    End Function
    ''' <summary>
    ''' The first argument of odeme becomes the payment type: 0 for cash and 3 for credit card.
    ''' </summary>
    Public Overrides Function odeme_nakit(tutar As String, doviz As String, mesaj1 As String, mesaj2 As String, mesaj3 As String) As String
        Return odeme(0, 0, "", tutar, doviz, "", "", "")
    End Function
    Public Overrides Function odeme_kredi(tutar As String, taksit As String, bankaid As String, doviz As String, mesaj1 As String, mesaj2 As String, mesaj3 As String) As String
        Return odeme(3, taksit, bankaid, tutar, doviz, "", "", "")
    End Function
    ''' <summary>
    ''' For food vouchers, the firm id itself is passed as the payment type.
    ''' </summary>
    Public Overrides Function odeme_yemekceki(tutar As String, firmaid As String, doviz As String, mesaj1 As String, mesaj2 As String, mesaj3 As String) As String
        Return odeme(firmaid, 0, firmaid, tutar, doviz, "", "", "")
    End Function
    Public Overrides Function odeme_puan(tutar As String, doviz As String, mesaj1 As String, mesaj2 As String, mesaj3 As String) As String
        Return "YOK"
    End Function
    Public Overrides Function odeme_mobil(tutar As String, doviz As String, mesaj1 As String, mesaj2 As String, mesaj3 As String) As String
        Return "YOK"
    End Function
    Public Overrides Function odeme_giderpusulasi(tutar As String, doviz As String, mesaj1 As String, mesaj2 As String, mesaj3 As String) As String
        Return "YOK"
    End Function
    Public Overrides Function odeme_carihesap(tutar As String, doviz As String, mesaj1 As String, mesaj2 As String, mesaj3 As String) As String
        Return "YOK"
    End Function
    Public Overrides Function odeme_odemesiz(tutar As String, doviz As String, mesaj1 As String, mesaj2 As String, mesaj3 As String) As String
        Return "YOK"
    End Function
    Public Overrides Function odeme_kapora(tutar As String, doviz As String, mesaj1 As String, mesaj2 As String, mesaj3 As String) As String
        Return "YOK"
    End Function
    Public Overrides Function odeme_ikram(tutar As String, doviz As String, mesaj1 As String, mesaj2 As String, mesaj3 As String) As String
        Return "YOK"
    End Function
    Public Overrides Function odeme_bankatransferi(tutar As String, doviz As String, mesaj1 As String, mesaj2 As String, mesaj3 As String) As String
        Return "YOK"
    End Function
    Public Overrides Function odeme_hediyeceki(tutar As String, doviz As String, mesaj1 As String, mesaj2 As String, mesaj3 As String) As String
        Return "YOK"
    End Function
    Public Overrides Function odeme_iptal(odemeno As String) As String
        Return "YOK"
    End Function

    ''' <summary>
    ''' The VAT data is prefixed with "KDV Listesi--" and logged; an exception gives its message
    ''' instead.
    ''' </summary>
    Public Overrides Function programlama_kdvlistesi() As String
        Dim str As String
        Try
            Dim kdvlistesi = _islem(str_kdval)
            str = "KDV Listesi" & "--" & kdvlistesi
            logla(str)
        Catch ex As Exception
            str = ex.Message
            logla(str)
            Return str
        End Try

        Return str
    End Function
    ''' <summary>
    ''' Parses the department reply into "Departmanlar--" followed by one
    ''' "id|tax|name|priceLimit|0~" entry per department. deps is set to the parsed list, and
    ''' evrak_satirsatis later uses it for VAT and price limits. If parsing fails, the raw reply is
    ''' returned.
    ''' </summary>
    Public Overrides Function programlama_departmanlistesi() As String
        Dim depstr = _islem(str_departmanal)

        Dim str As String = "Departmanlar" & "--"
        Dim i As Integer = 0
        Try
            Dim sc As Object = JsonConvert.DeserializeObject(Of DepartmanGenel)(depstr)
            Dim ls As List(Of Departman) = sc.data
            For i = 0 To ls.Count - 1
                ' deps is assigned inside the loop, so an empty list leaves deps unchanged.
                deps = ls
                str += deps(i).id & "|" & deps(i).tax & "|" & deps(i).name & "|" & deps(i).priceLimit & "|0" & "~"
            Next
        Catch ex As Exception
            str = depstr
        End Try
        logla(str)
        Return str
    End Function
    Public Overrides Function programlama_fislimityaz(limit As String) As String
        Return "YOK"
    End Function
    Public Overrides Function programlama_fislimit() As String
        Return "YOK"
    End Function
    Public Overrides Function programlama_fisbaslik() As String
        Return "YOK"
    End Function
    Public Overrides Function programlama_fisbaslikyaz(satir1 As String, satir2 As String, satir3 As String, satir4 As String, satir5 As String, satir6 As String, satir7 As String, satir8 As String, satir9 As String, satir10 As String) As String
        Return "YOK"
    End Function
    Public Overrides Function programlama_bankalistesi() As String
        Return "YOK"
    End Function
    Public Overrides Function programlama_yemekcekilistesi() As String
        Return "YOK"
    End Function
    Public Overrides Function programlama_departmanyaz(departman As String) As String
        Return "YOK"
    End Function
    Public Overrides Function programlama_doviz(doviz As String) As String
        Return "YOK"
    End Function
    Public Overrides Function programlama_dovizyaz(doviz As String, kod As String, kur As String, isim As String) As String
        Return "YOK"
    End Function
    ''' <summary>
    ''' A collection document carries the whole amount as one line: quantity 1, department 1, VAT
    ''' value 1, and the price in minor units, the same as invoiceAmount.
    ''' </summary>
    Public Overrides Function tip_tahsilat(isim As String, vdtcno As String, tutar As String, seri As String, sirano As String, tarih As String) As String
        evrak = New LandedorEvrak
        evrak.type = "open_receipt"
        sepet = New Belge()
        sepet.invoice = New DigerBelge()
        sepet.invoice.docType = "INVOICE_CURRENT_COLLECTION"
        If Len(Trim(vdtcno)) = 11 Then sepet.invoice.nationalId = vdtcno
        If Len(Trim(vdtcno)) = 10 Then sepet.invoice.taxId = vdtcno
        sepet.invoice.invoiceAmount = tutar * 100
        sepet.invoice.company = "."
        sepet.invoice.invoiceDateTime = tarih
        sepet.item.Add(New Satir With {
                .quantity = 1,
                .name = "",
                .quantityUnit = 1,
                .price = tutar * 100,
                .vat = 1,
                .departmentNo = 1
                    })
        evrak.data = sepet
        Dim result = _islem(JsonConvert.SerializeObject(evrak))
        Return result

    End Function

    ''' <summary>
    ''' Reads frames until EndOfMessage, joins them in a MemoryStream, and parses the UTF-8 text as
    ''' a Response into sonuc. Any failure leaves sonuc as Nothing. Logging sonuc.ToString then
    ''' throws, and the handler logs either the socket state (when it is not open) or the saved
    ''' receive error.
    ''' </summary>
    Private Async Function _sonucver() As Task
        Dim result As Byte()
        Dim ex1 As Exception
        Try
            ' A VB array bound is the upper index, so this buffer holds 4097 bytes. Each frame is
            ' written using only the count actually received.
            result = New Byte(4096) {}
            Dim gelen As New MemoryStream
            Dim alinan As WebSocketReceiveResult
            Do
                ' Each receive blocks on Result until a frame arrives; there is no cancellation
                ' token.
                alinan = ws.ReceiveAsync(New ArraySegment(Of Byte)(result),
        Nothing).Result
                gelen.Write(result, 0, alinan.Count)
            Loop Until alinan.EndOfMessage
            sonuc = JsonConvert.DeserializeObject(Of Response)(Encoding.UTF8.GetString(gelen.ToArray()))

        Catch ex As Exception
            ex1 = ex
            sonuc = Nothing
        End Try
        Try
            logla("sonuc : " & sonuc.ToString)
        Catch ex As Exception
            If ws.State <> WebSocketState.Open Then
                logla("Hata : " & "Bağlantı Durumu" & ws.State.ToString)
            Else
                logla("Hata : " & ex1?.Message)
            End If
        End Try

    End Function

End Class


End Namespace
