Imports Newtonsoft.Json
Imports System.Net.WebSockets
Imports System.Net
Imports System.Threading
Imports EncodedStrings
Imports EvveRia

Namespace AppHost
''' <summary>
''' Drives a fiscal device over one ClientWebSocket. Document methods fill evrak and sepet,
''' serialize evrak with JsonConvert and pass it to SendRequest. Command methods pass fixed OKC
''' strings to SendRequest. SendRequest blocks until RecieveAsync has stored the parsed reply in
''' sonuc.
''' </summary>
Public Class FiscalPrinterClient
    Inherits CommandBase

    ''' <summary>
    ''' Shared, so every instance sees the receipt and Z numbers of the latest document reply.
    ''' SendRequest resets both to 0 before each send, so getfisno and getzno return "0" unless the
    ''' most recent reply was a Text239 receipt.
    ''' </summary>
    Private Shared fisno As Integer = 0
    Private Shared zno As Integer = 0
    ''' <summary>
    ''' The last reply parsed by RecieveAsync. It is set to Nothing before each send, on a send
    ''' failure, and on any receive or JSON failure.
    ''' </summary>
    Private Shared sonuc As Landedor.Response
    ''' <summary>
    ''' The socket in use. yazarkasabagla replaces it on each connect, and every send and receive
    ''' afterwards goes through the replacement.
    ''' </summary>
    Private ws As ClientWebSocket = New ClientWebSocket()
    ''' <summary>
    ''' Overwritten with the reconnectUrl from a successful pair reply.
    ''' </summary>
    Private wssurl As String = StringTable.Text004
    ''' <summary>
    ''' The document being built. tip_* and odeme replace it, and evrak_sepetyazdir sends it as it
    ''' stands.
    ''' </summary>
    Private evrak As Landedor.Evrak.LandedorEvrak
    ''' <summary>
    ''' The basket inside evrak. evrak_satirsatis appends lines to it, and indirim_tutar and
    ''' indirim_yuzde append receipt operations.
    ''' </summary>
    Private sepet As Landedor.Evrak.Belge
    ''' <summary>
    ''' Amount or percentage of the last discount, kept so odeme can re-add it to the fresh basket
    ''' it builds. odeme resets it to 0 after sending.
    ''' </summary>
    Private sepetindirimfiyatoran As Integer
    Private sepetindirimtip As String

    ''' <summary>
    ''' Sends cmd as one UTF-8 text frame and waits for the reply. It then branches on sonuc.status.
    ''' On Text221, certain OKC commands get extra processing. On any other status, Text238 and
    ''' Text239 map to Text029, and everything else returns the reply message.
    ''' </summary>
    Public Function SendRequest(ByVal cmd As String) As String
        ' Reset before sending, so a failed request leaves no receipt numbers or reply from an
        ' earlier call.
        fisno = 0
        zno = 0
        sonuc = Nothing
        ' The cleaned cmd is also what the OKC constants are compared against below.
        cmd = cmd.Replace(StringTable.Text228, StringTable.Text004).Replace(StringTable.Text109, StringTable.Text004)
        Try
            ' Wait blocks the caller until the frame is out. Passing True for endOfMessage sends
            ' the whole command as a single message.
            ws.SendAsync(New ArraySegment(Of Byte)(System.Text.Encoding.UTF8.GetBytes(cmd)), System.Net.WebSockets.WebSocketMessageType.Text, True, System.Threading.CancellationToken.None).Wait()
        Catch ex As Exception
            sonuc = Nothing

            ' A send failure returns the stack trace text instead of throwing, so callers always
            ' get a String.
            Return ex.StackTrace
        End Try
        ' Runs the receive synchronously. Afterwards sonuc holds the parsed reply or Nothing.
        RecieveAsync().Wait()
        If sonuc.status = StringTable.Text221 Then
            If cmd = Landedor.OKC.str_departmanal Then
                ' Returns the whole response re-serialized, which is the shape
                ' programlama_departmanlistesi deserializes as DepartmanGenel.
                Return JsonConvert.SerializeObject(sonuc)
            ElseIf cmd = Landedor.OKC.str_kdval Then
                ' For the VAT list, only the data part of the reply is returned.
                Return JsonConvert.SerializeObject(sonuc.data)
            ElseIf cmd = Landedor.OKC.str_pair Then ' kdvlerini çekiyor ve verileri bölüyor 
                Try

                    ' data arrives as a JObject. It is turned back into text, the same substrings
                    ' are stripped, and the result is parsed as Response_Pair.
                    Dim x_data As Newtonsoft.Json.Linq.JObject = sonuc.data
                    Dim data_okclist As String = x_data.ToString.Replace(StringTable.Text228, StringTable.Text004).Replace(StringTable.Text109, StringTable.Text004)
                    Dim okcresult = JsonConvert.DeserializeObject(Of Landedor.Response_Pair)(data_okclist)

                    wssurl = okcresult.reconnectUrl

                    ' Several StringTable substrings are stripped from the PEM text. What remains
                    ' must be pure base64, otherwise FromBase64String throws and the Catch returns
                    ' the exception text.
                    Dim cert_root As String = okcresult.rootCAPEM.ToString.Replace(StringTable.Text229, StringTable.Text004).Replace(StringTable.Text230, StringTable.Text004).Replace(StringTable.Text231, StringTable.Text004).Replace(StringTable.Text120, StringTable.Text004).Replace(StringTable.Text232, StringTable.Text004)
                    Dim rootcert As New System.Security.Cryptography.X509Certificates.X509Certificate2(System.Convert.FromBase64String(cert_root))
                    ' Opens the CurrentUser store named by Text233 for writing. Find with
                    ' validOnly False also matches expired or untrusted certificates, so the root
                    ' is added only when no certificate with subject Text234 exists at all.
                    Dim certStore As New System.Security.Cryptography.X509Certificates.X509Store(StringTable.Text233, System.Security.Cryptography.X509Certificates.StoreLocation.CurrentUser)
                    certStore.Open(System.Security.Cryptography.X509Certificates.OpenFlags.ReadWrite)
                    Dim cearray As System.Security.Cryptography.X509Certificates.X509Certificate2Collection = certStore.Certificates.Find(System.Security.Cryptography.X509Certificates.X509FindType.FindBySubjectName, StringTable.Text234, False)
                    If cearray.Count = 0 Then certStore.Add(rootcert)
                    certStore.Close()

                Catch ex As Exception
                    Return ex.ToString
                End Try
                ' Text029 is the general success string returned across this class.
                Return StringTable.Text029
            ElseIf cmd = Landedor.OKC.str_kasiyerlisteal Then
                ' The cashier list arrives as a JArray and is parsed as an array of
                ' Response_Kasiyer.
                Dim x_data As Newtonsoft.Json.Linq.JArray = sonuc.data
                Dim data_okclist As String = x_data.ToString.Replace(StringTable.Text228, StringTable.Text004).Replace(StringTable.Text109, StringTable.Text004)
                Dim okcresult = JsonConvert.DeserializeObject(Of Landedor.Response_Kasiyer())(data_okclist)
                ' The status is already Text221 here, so IIf always picks Text029. The result is
                ' Text029 & Text119, then each name followed by Text235. For names A and B this
                ' gives Text029+Text119+"A"+Text235+"B"+Text235, the layout kasiyerlogin splits
                ' apart.
                Dim result As String = IIf(sonuc.status = StringTable.Text221, StringTable.Text029, sonuc.status.ToString) & StringTable.Text119
                For Each key In okcresult
                    result &= key.name & StringTable.Text235
                Next
                Program.ShowStatusAsync(result)
                Return result
            ElseIf cmd = Landedor.OKC.str_belgedurumsorgula Then
                ' If the document's inner status differs from Text236, evrak_belgeiptal sends
                ' str_fisiptal through a nested SendRequest. That nested call overwrites sonuc,
                ' fisno and zno, so the message returned at the end belongs to the cancel reply.
                Dim x_data As Newtonsoft.Json.Linq.JObject = sonuc.data
                Dim data_okclist As String = x_data.ToString.Replace(StringTable.Text228, StringTable.Text004).Replace(StringTable.Text109, StringTable.Text004)
                Try
                    Dim okcresult = JsonConvert.DeserializeObject(Of Landedor.Response_Data)(data_okclist)
                    If okcresult.status.ToString <> StringTable.Text236 Then
                        evrak_belgeiptal()
                    End If
                Catch ex As Exception
                    Return ex.Message
                End Try
            ElseIf cmd = Landedor.OKC.str_aratoplam Then
                Dim x_data As Newtonsoft.Json.Linq.JObject = sonuc.data
                Dim data_okclist As String = x_data.ToString.Replace(StringTable.Text228, StringTable.Text004).Replace(StringTable.Text109, StringTable.Text004)
                Try
                    Dim okcresult = JsonConvert.DeserializeObject(Of Landedor.Response_Data)(data_okclist)
                    If okcresult.status.ToString <> StringTable.Text236 Then
                        ' Same check as the document status query, but the user sees the Text237
                        ' message box before the cancel is sent.
                        MsgBox(StringTable.Text237)
                        evrak_belgeiptal()
                    End If
                Catch ex As Exception
                    Return ex.StackTrace
                End Try
            Else
                ' Any other successful command returns the bare status string.
                Return sonuc.status
            End If
        Else
            If sonuc.status = StringTable.Text238 Then
                Return StringTable.Text029
            ElseIf sonuc.status = StringTable.Text239 Then
                ' data is round-tripped through JSON to turn the untyped payload into a
                ' ResponseBelge.
                Dim okcresult = JsonConvert.DeserializeObject(Of Landedor.Evrak.ResponseBelge)(JsonConvert.SerializeObject(sonuc.data))
                fisno = okcresult.receipt.receiptNo
                zno = okcresult.receipt.zNo
                Return StringTable.Text029
            Else
                Return sonuc.message
            End If
        End If
        ' Reached by the status-query and subtotal branches when nothing throws.
        Return sonuc.message
    End Function
    ''' <summary>
    ''' Reads frames into one buffer until EndOfMessage, appending each chunk to a MemoryStream. It
    ''' then decodes the whole as UTF-8 and parses it as Response. Although declared Async, it
    ''' blocks on Result, so it finishes before returning its Task.
    ''' </summary>
    Private Async Function RecieveAsync() As Task
        Dim buffer() As Byte
        Try
            ' VB gives the upper bound, so the buffer holds 4097 bytes. Longer messages simply
            ' take more loop passes.
            buffer = New Byte(4096) {}
            Dim gelen As New System.IO.MemoryStream
            Dim alinan As WebSocketReceiveResult
            Do
                alinan = ws.ReceiveAsync(New System.ArraySegment(Of Byte)(buffer), System.Threading.CancellationToken.None).Result
                ' Only the Count bytes actually received in this frame are appended.
                gelen.Write(buffer, 0, alinan.Count)
            Loop Until alinan.EndOfMessage
            sonuc = JsonConvert.DeserializeObject(Of Landedor.Response)(System.Text.Encoding.UTF8.GetString(gelen.ToArray()))
        Catch ex As Exception
            ' A closed socket, a receive error or malformed JSON all end up here with sonuc as
            ' Nothing.
            sonuc = Nothing
        End Try
        Try
            ' When sonuc is Nothing, ToString throws and control moves to the Catch, which reports
            ' the socket state instead.
            Program.ShowStatusAsync(StringTable.Text276 & sonuc.ToString)
        Catch ex As Exception
            ' A non-open socket is reported by its state. Otherwise the reply text is shown
            ' through the null-conditional.
            If ws.State <> WebSocketState.Open Then
                Program.ShowStatusAsync(StringTable.Text277 & ws.State.ToString)
            Else
                Program.ShowStatusAsync(StringTable.Text278 & sonuc?.ToString)
            End If
        End Try

    End Function


    ''' <summary>
    ''' str_command picks the mode. Text240 connects with system-default protocols and keep-alive
    ''' off. Text241 pairs over the already open socket, then closes it. Any other value connects
    ''' over TLS 1.2 with certificate checking.
    ''' </summary>
    Public Overrides Function yazarkasabagla(ByVal str_command As String, ByVal surl As String, ByVal ssid As String, ByVal spass As String, ByVal sparam As String) As String
        If str_command = StringTable.Text240 Then
            ServicePointManager.SecurityProtocol = SecurityProtocolType.SystemDefault
            ' A fresh ClientWebSocket is needed because one instance can only be connected once.
            ws = New ClientWebSocket()
            ' TimeSpan.Zero turns off keep-alive pings.
            ws.Options.KeepAliveInterval = TimeSpan.Zero
            Dim url As New System.Uri(surl)
            ' Exceptions from this connect are not caught here and reach the caller.
            ws.ConnectAsync(url, CancellationToken.None).Wait()
            Return StringTable.Text029
        ElseIf str_command = StringTable.Text241 Then
            Try
                Dim deger = SendRequest(Landedor.OKC.str_pair)
                ' CloseAsync is started but not awaited, so the pairing result returns at once.
                ws.CloseAsync(WebSocketCloseStatus.NormalClosure, StringTable.Text004, CancellationToken.None)
                Return deger
            Catch ex As Exception
                Return ex.StackTrace
            End Try
        Else
            Try
                ' ServicePointManager settings apply to the whole process. The callback accepts a
                ' server certificate only when there are no policy errors, so the chain must
                ' validate, for example against the root stored during pairing.
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
                ws = New ClientWebSocket()
                ServicePointManager.ServerCertificateValidationCallback =
                    Function(ByVal sender As Object,
                             ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate,
                             ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain,
                             ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
                Dim url As New System.Uri(surl)
                Try
                    ws.ConnectAsync(url, CancellationToken.None).Wait()
                    ' CStr on the enum yields its number, so an open socket shows as "2".
                    Program.ShowStatusAsync(CStr(ws.State))
                    Return StringTable.Text029
                Catch ex As Exception
                    Program.ShowStatusAsync(ex.Message)
                    ' Connection failures are prefixed with Text242 so callers can tell them from
                    ' other messages.
                    Return StringTable.Text242 & ex.Message
                End Try
            Catch ex As Exception
                Program.ShowStatusAsync(ex.Message)
                Return ex.Message
            End Try
        End If
    End Function
    ''' <summary>
    ''' The empty body returns Nothing.
    ''' </summary>
    Public Overrides Function yazarkasakapat(ByVal str As String) As String

    End Function

    ''' <summary>
    ''' Fetches cashiers, then departments, and returns the department text. DoEvents lets the UI
    ''' process pending messages between the two blocking calls.
    ''' </summary>
    Public Overrides Function yazarkasabilgial() As String
        Try
            ListCashiers()
            ' Gives queued UI messages a turn before the department request starts.
            System.Windows.Forms.Application.DoEvents()
            GC.Collect()

            Return programlama_departmanlistesi()
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    Public Overrides Function _hatakodlari(ByVal zdr As String) As String
        Return zdr
    End Function

    Public Overrides Function getzno() As String
        ' The Integer is converted to String, giving "0" when the last reply carried no receipt.
        Return zno
    End Function

    Public Overrides Function getfisno() As String
        Return fisno
    End Function
    Public Overrides Function fiskopyasi(ByVal hizmet As String, ByVal aciklama As String, ByVal fiyat As String) As String
        ' Text243 is the common answer for operations this device does not support.
        Return StringTable.Text243
    End Function
    ''' <summary>
    ''' Treats xadet as a 1-based position in the cashier list. Splitting on Text235 leaves a
    ''' trailing empty element. For names A and B the parts are A, B and "", so xadet "1" becomes
    ''' "A" and "2" becomes "B".
    ''' </summary>
    Public Overrides Function kasiyerlogin(ByVal xadet As String, ByVal xaciklama As String) As String
        Dim str As String = ListCashiers()
        ' Element 1 is everything after the Text029 and Text119 prefix that SendRequest puts on
        ' the cashier list.
        str = str.Split({StringTable.Text119}, StringSplitOptions.None)(1)
        Dim kasiyer As String
        For cksay = 0 To str.Split({StringTable.Text235}, StringSplitOptions.None).Length - 1
            If xadet = cksay.ToString Then
                xadet = str.Split({StringTable.Text235}, StringSplitOptions.None)(cksay - 1)
            End If
        Next
        ' The login command is built by plain concatenation of the chosen name and xaciklama
        ' between fixed fragments.
        kasiyer = StringTable.Text244 & xadet & StringTable.Text245 & xaciklama & StringTable.Text246 ' Kasiyerler
        Return SendRequest(kasiyer)
    End Function
    ''' <summary>
    ''' Returns the formatted cashier text as Object. SendRequest also shows it on the status line.
    ''' </summary>
    Public Function ListCashiers() As Object
        Return SendRequest(Landedor.OKC.str_kasiyerlisteal)
    End Function

    Public Overrides Function kasiyerlogout() As String
        Return StringTable.Text029
    End Function
    Public Overrides Function okcmesaj(ByVal ssid As String) As String
        Return StringTable.Text029
    End Function
    Public Overrides Function okcmesaj_persampos() As String
        Return StringTable.Text029
    End Function
    Public Overrides Function tip_fis() As String
        ' Starts a sale without contacting the device. The second assignment wins, leaving type as
        ' Text248, the value evrak_satirsatis checks to collect lines locally until
        ' evrak_sepetyazdir.
        evrak = New Landedor.Evrak.LandedorEvrak
        evrak.type = StringTable.Text247
        evrak.type = StringTable.Text248
        sepet = New Landedor.Evrak.Belge
        evrak.data = sepet
        Return StringTable.Text029
    End Function
    Public Overrides Function tip_irsaliye(ByVal belgeno As String, ByVal okcno As String, ByVal sdf As String, ByVal vergino As String) As String
        Return StringTable.Text243
    End Function

    Public Overrides Function tip_fatura(ByVal belgeno As String, ByVal okcno As String, ByVal hesapno As String, ByVal vergino As String, ByVal saldf As String) As String
        ' Builds an invoice header and sends it immediately. Each tip_* document method follows
        ' this same pattern.
        evrak = New Landedor.Evrak.LandedorEvrak
        evrak.type = StringTable.Text247

        sepet = New Landedor.Evrak.Belge
        sepet.invoice = New Landedor.Evrak.DigerBelge
        sepet.invoice.docType = StringTable.Text249

        sepet.invoice.serialNo = okcno
        ' Val reads only the leading numeric part, so "12ab" gives 12 and "" gives 0.
        sepet.invoice.subscriberNo = Val(hesapno)
        ' An 11-character belgeno is treated as a national ID and a 10-character one as a tax ID.
        ' Any other length sets neither. Only the length check trims; the stored value does not.
        If Len(Trim(belgeno)) = 11 Then
            sepet.invoice.nationalId = belgeno
        End If
        If Len(Trim(belgeno)) = 10 Then
            sepet.invoice.taxId = belgeno
        End If
        sepet.invoice.company = StringTable.Text096
        ' Takes characters 7-8, 5-6 and 3-4 of vergino with 1-based Mid, so "ABCDEFGH" becomes
        ' "GHEFCD". Short input yields shorter or empty pieces rather than an error.
        sepet.invoice.invoiceDateTime = Mid(vergino, 7, 2) & Mid(vergino, 5, 2) & Mid(vergino, 3, 2)
        evrak.data = sepet
        Dim result As String = SendRequest(JsonConvert.SerializeObject(evrak))
        Return result
    End Function

    Public Overrides Function tip_efatura(ByVal belgeno As String, ByVal okcno As String, ByVal hesapno As String, ByVal vergino As String, ByVal faturano As String) As String
        evrak = New Landedor.Evrak.LandedorEvrak
        evrak.type = StringTable.Text247

        sepet = New Landedor.Evrak.Belge
        sepet.invoice = New Landedor.Evrak.DigerBelge
        sepet.invoice.docType = StringTable.Text250

        sepet.invoice.serialNo = okcno
        sepet.invoice.subscriberNo = Val(hesapno)

        ' The order number is hesapno run through the Text251 format string.
        sepet.invoice.invoiceOrderNo = Strings.Format(hesapno, StringTable.Text251)
        If Len(Trim(belgeno)) = 11 Then
            sepet.invoice.nationalId = belgeno
        End If
        If Len(Trim(belgeno)) = 10 Then
            sepet.invoice.taxId = belgeno
        End If
        sepet.invoice.company = StringTable.Text096
        sepet.invoice.invoiceDateTime = Mid(vergino, 7, 2) & Mid(vergino, 5, 2) & Mid(vergino, 3, 2)
        evrak.data = sepet
        Dim result As String = SendRequest(JsonConvert.SerializeObject(evrak))
        Return result
    End Function
    Public Overrides Function tip_earsiv(ByVal belgeno As String, ByVal okcno As String, ByVal hesapno As String, ByVal vergino As String, ByVal faturano As String) As String
        evrak = New Landedor.Evrak.LandedorEvrak
        evrak.type = StringTable.Text247

        sepet = New Landedor.Evrak.Belge
        sepet.invoice = New Landedor.Evrak.DigerBelge
        sepet.invoice.docType = StringTable.Text252

        sepet.invoice.serialNo = okcno
        ' Unlike the other invoice types, subscriberNo here is formatted with Text251 rather than
        ' passed through Val.
        sepet.invoice.subscriberNo = Strings.Format(hesapno, StringTable.Text251)
        sepet.invoice.invoiceOrderNo = Strings.Format(hesapno, StringTable.Text251)

        If Len(Trim(belgeno)) = 11 Then
            sepet.invoice.nationalId = belgeno
        End If
        If Len(Trim(belgeno)) = 10 Then
            sepet.invoice.taxId = belgeno
        End If
        sepet.invoice.company = StringTable.Text096
        sepet.invoice.invoiceDateTime = Mid(vergino, 7, 2) & Mid(vergino, 5, 2) & Mid(vergino, 3, 2)
        evrak.data = sepet
        Dim result As String = SendRequest(JsonConvert.SerializeObject(evrak))
        Return result
    End Function
    Public Overrides Function tip_avansmakbuzu(ByVal okcno As String, ByVal belgeno As String, ByVal saldf As String) As String
        evrak = New Landedor.Evrak.LandedorEvrak
        evrak.type = StringTable.Text247

        sepet = New Landedor.Evrak.Belge
        sepet.invoice = New Landedor.Evrak.DigerBelge
        sepet.invoice.docType = StringTable.Text253

        If Len(Trim(belgeno)) = 11 Then
            sepet.invoice.nationalId = belgeno
        End If
        If Len(Trim(belgeno)) = 10 Then
            sepet.invoice.taxId = belgeno
        End If
        ' The amount is scaled by 100 after implicit string-to-number conversion in the current
        ' culture. For example, "12.5" becomes 1250 where "." is the decimal separator.
        sepet.invoice.invoiceAmount = saldf * 100
        sepet.invoice.company = StringTable.Text096

        evrak.data = sepet
        Dim result As String = SendRequest(JsonConvert.SerializeObject(evrak))
        Return result
    End Function
    Public Overrides Function tip_otopark(ByVal belgeno As String, ByVal vergino As String) As String
        evrak = New Landedor.Evrak.LandedorEvrak
        evrak.type = StringTable.Text247

        sepet = New Landedor.Evrak.Belge
        sepet.invoice = New Landedor.Evrak.DigerBelge
        sepet.invoice.docType = sepet.invoice.company = StringTable.Text096

        ' Same character reordering of vergino as tip_fatura.
        sepet.invoice.invoiceDateTime = Mid(vergino, 7, 2) & Mid(vergino, 5, 2) & Mid(vergino, 3, 2)
        evrak.data = sepet
        Dim result As String = SendRequest(JsonConvert.SerializeObject(evrak))
        Return result
    End Function
    Public Overrides Function tip_giderpusulasi() As String
        Return StringTable.Text243
    End Function
    Public Overrides Function tip_kasagiris(ByVal belgeno As String) As String
        Return StringTable.Text243
    End Function
    Public Overrides Function tip_kasacikis(ByVal belgeno As String) As String
        Return StringTable.Text243
    End Function
    Public Overrides Function tip_yemekfisi() As String
        evrak = New Landedor.Evrak.LandedorEvrak
        evrak.type = StringTable.Text247
        sepet = New Landedor.Evrak.Belge
        sepet.invoice = New Landedor.Evrak.DigerBelge
        ' A meal-ticket style document that carries only the type and company.
        sepet.invoice.docType = StringTable.Text254
        sepet.invoice.company = StringTable.Text096
        evrak.data = sepet
        Dim result As String = SendRequest(JsonConvert.SerializeObject(evrak))
        Return result
    End Function
    Public Overrides Function tip_kurumfaturatahsilat(ByVal belgeno As String, ByVal vergino As String, ByVal vtarih As String, ByVal sevrak As String, ByVal saldf As String, ByVal oevrak As String) As String
        evrak = New Landedor.Evrak.LandedorEvrak
        evrak.type = StringTable.Text247
        sepet = New Landedor.Evrak.Belge
        sepet.invoice = New Landedor.Evrak.DigerBelge
        sepet.invoice.docType = StringTable.Text255
        sepet.invoice.company = StringTable.Text096
        ' vtarih is passed through unchanged, with none of the reordering the other invoice types
        ' apply.
        sepet.invoice.invoiceDateTime = vtarih
        evrak.data = sepet
        Dim result As String = SendRequest(JsonConvert.SerializeObject(evrak))
        Return result
    End Function
    ''' <summary>
    ''' Adds up inputAmount over all payments, subtracts the total from sepet.calculate and divides
    ''' by 100. For example, calculate 1500 with payments of 1000 gives 5. With no basket it returns
    ''' Text029.
    ''' </summary>
    Public Overrides Function evrak_aratoplam() As String
        If sepet Is Nothing Then Return StringTable.Text029
        Dim toplamodenen As Double = 0
        Dim kalan As Double = 0
        For i = 0 To sepet.payments.Count - 1
            toplamodenen += sepet.payments(i).inputAmount
        Next
        kalan = (sepet.calculate - toplamodenen) / 100
        Return kalan
    End Function

    Public Overrides Function evrak_belgeiptal() As String
        ' Sends the cancel command. The status-query and subtotal branches of SendRequest also
        ' call this.
        Return SendRequest(Landedor.OKC.str_fisiptal)
    End Function
    Public Overrides Function evrak_belgeodemekontrol() As String
        Return SendRequest(Landedor.OKC.str_belgedurumsorgula)
    End Function
    ''' <summary>
    ''' Runs several checks before adding a line. With no basket it returns Text256. For a tip_fis
    ''' sale, it rejects a line that would push calculate past 1200000; price 100 and quantity 3 add
    ''' 30000. Once sepet.item exists, 60 lines is the maximum, and a price over the department's
    ''' priceLimit is rejected, where 0 means no limit.
    ''' </summary>
    Public Overrides Function evrak_satirsatis(ByVal hizmet As String, ByVal aciklama As String, ByVal adet As String, ByVal id As String, ByVal fiyat As String, ByVal birim As String, ByVal indirimadi As String, ByVal indirim As String, ByVal belgedurum As String) As String

        If sepet Is Nothing Then Return StringTable.Text256
        If evrak.type = StringTable.Text248 Then
            If sepet.calculate + (fiyat * adet * 100) > 1200000 Then
                Return StringTable.Text257
            End If
        End If
        If sepet.item IsNot Nothing Then
            If sepet.item.Count > 59 Then Return StringTable.Text258
            ' id is a 1-based index into Program.deps, which programlama_departmanlistesi fills.
            ' And does not short-circuit, so the price comparison runs even when priceLimit is 0.
            If Program.deps(id - 1).priceLimit > 0 And fiyat * 100 > Program.deps(id - 1).priceLimit Then
                Return StringTable.Text259
            End If

        End If
        ' put here as kurus
        Dim result As String = StringTable.Text004
        Try
            ' Outside a tip_fis sale, each line goes out at once as a Text260 document holding a
            ' fresh basket with only that line. Inside one, the line is only appended and result
            ' stays Text004.
            If evrak.type <> StringTable.Text248 Then
                evrak.type = StringTable.Text260
                sepet = New Landedor.Evrak.Belge

                ' quantityUnit is 1 when birim is 0 and 2 otherwise. Price is scaled by 100, and
                ' VAT comes from the chosen department.
                sepet.item.Add(New Landedor.Evrak.Satir With {.quantity = adet, .name = hizmet, .quantityUnit = IIf(birim = 0, 1, 2), .price = fiyat * 100, .vat = Program.deps(CInt(id) - 1).tax, .departmentNo = id})

                evrak.data = sepet
                Dim cmd As String = JsonConvert.SerializeObject(evrak)
                result = SendRequest(cmd)

            Else

                sepet.item.Add(New Landedor.Evrak.Satir With {.quantity = adet, .name = hizmet, .quantityUnit = IIf(birim = 0, 1, 2), .price = fiyat * 100, .vat = Program.deps(CInt(id) - 1).tax, .departmentNo = id})


            End If
            Return result
        Catch ex As Exception
            ' Any conversion or lookup failure, such as a non-numeric amount or an id outside
            ' Program.deps, returns Text261.
            Return StringTable.Text261
        End Try
    End Function
    Public Overrides Function evrak_sepetyazdir() As String

        ' Sends the document exactly as accumulated by tip_fis and evrak_satirsatis.
        Return SendRequest(JsonConvert.SerializeObject(evrak))

    End Function

    Public Overrides Function indirim_tutar(ByVal tutar As String) As String
        ' The amount is scaled by 100, so "2.5" becomes 250. It is also remembered so odeme can
        ' re-add it to its new basket. sepet must already exist.
        tutar = Val(tutar * 100)
        sepet.receiptOps.Add(New Landedor.Evrak.Indirim With {.operationType = StringTable.Text262, .amount = tutar})
        sepetindirimfiyatoran = tutar
        sepetindirimtip = StringTable.Text262
        Return StringTable.Text029

    End Function

    Public Overrides Function indirim_yuzde(ByVal tutar As String) As String
        ' Percentage discounts are stored unscaled.
        tutar = Val(tutar)
        sepet.receiptOps.Add(New Landedor.Evrak.Indirim With {.operationType = StringTable.Text263, .amount = tutar})
        sepetindirimfiyatoran = tutar
        sepetindirimtip = StringTable.Text263

        Return StringTable.Text029
    End Function
    Public Overrides Function rapor_x() As String
        Return SendRequest(Landedor.OKC.str_xraporu)
    End Function
    Public Overrides Function rapor_z() As String
        Return SendRequest(Landedor.OKC.str_zraporu)
    End Function
    Public Overrides Function rapor_gunsonu(ByVal xgoksonu As String) As String
        Return SendRequest(Landedor.OKC.str_gunsonu)
    End Function
    Public Overrides Function odeme(ByVal belgedurum As String, ByVal belgeno As String, ByVal okcno As String, ByVal iz As String, ByVal hizmet As String, ByVal aciklama As String, ByVal indirimadi As String, ByVal indirim As String) As String
        ' Builds a fresh payment document with no items. It re-adds the remembered discount only
        ' when the amount is above 0 and the type is not Text004, the cleared value.
        evrak = New Landedor.Evrak.LandedorEvrak
        evrak.type = StringTable.Text264
        sepet = New Landedor.Evrak.Belge
        sepet.item = Nothing
        If sepetindirimfiyatoran > 0 And sepetindirimtip <> StringTable.Text004 Then 'indirim toplamla alakalı
            sepet.receiptOps.Add(New Landedor.Evrak.Indirim With {.operationType = sepetindirimtip, .amount = sepetindirimfiyatoran})
        End If


        ' In the object initializer, .price refers to the new payment, so inputAmount equals iz
        ' times 100. The payment shares the same receiptOps list as the basket.
        sepet.payments.Add(New Landedor.Evrak.Odeme With {
                   .id = Guid.NewGuid,
                   .price = iz * 100,
                   .acquireId = StringTable.Text265,
                   .inputAmount = .price,
                   .receiptOps = sepet.receiptOps,
                   .type = belgedurum})
        evrak.data = sepet
        ' evrak.data is the same object as sepet, so this sets the basket's order number.
        evrak.data.orderNo = StringTable.Text004
        sepet.footerMessages = {StringTable.Text266, StringTable.Text267, StringTable.Text266}

        Dim cmd As String = JsonConvert.SerializeObject(evrak)
        Dim result As String = SendRequest(cmd)
        ' The remembered discount is cleared whether or not the device accepted the payment.
        sepetindirimtip = StringTable.Text004
        sepetindirimfiyatoran = 0

        Return result
    End Function

    Public Overrides Function odeme_nakit(ByVal fiyat As String, ByVal hizmet As String, ByVal aciklama As String, ByVal belgedurum As String, ByVal indirimadi As String) As String
        ' Cash payments are payment type 0, and credit payments below are type 3. The numeric
        ' literals are converted to the String parameters.
        Return odeme(0, 0, StringTable.Text004, fiyat, hizmet, StringTable.Text004, StringTable.Text004, StringTable.Text004)
    End Function
    Public Overrides Function odeme_kredi(ByVal fiyat As String, ByVal belgeno As String, ByVal okcno As String, ByVal hizmet As String, ByVal aciklama As String, ByVal belgedurum As String, ByVal indirimadi As String) As String
        Return odeme(3, belgeno, okcno, fiyat, hizmet, StringTable.Text004, StringTable.Text004, StringTable.Text004)
    End Function
    Public Overrides Function odeme_yemekceki(ByVal fiyat As String, ByVal belgedurum As String, ByVal hizmet As String, ByVal aciklama As String, ByVal indirimadi As String, ByVal indirim As String) As String
        ' belgedurum is passed both as the payment type and as okcno.
        Return odeme(belgedurum, 0, belgedurum, fiyat, hizmet, StringTable.Text004, StringTable.Text004, StringTable.Text004)

    End Function
    Public Overrides Function programlama_kdvlistesi() As String
        Dim deger As String
        Try

            Dim kdvs = SendRequest(Landedor.OKC.str_kdval)
            ' The VAT list is prefixed with Text268, shown on the status line and returned.
            deger = StringTable.Text268 & kdvs
            Program.ShowStatusAsync(deger)
        Catch ex As Exception
            deger = ex.Message
            Program.ShowStatusAsync(deger)
            Return deger
        End Try
        Return deger
    End Function
    ''' <summary>
    ''' Parses the department reply as DepartmanGenel and stores the list in Program.deps. Each
    ''' department is formatted as id, tax, name and priceLimit separated by Text235 and ended by
    ''' Text271. If parsing fails, such as when SendRequest returned an error string, the raw reply
    ''' is shown and returned.
    ''' </summary>
    Public Overrides Function programlama_departmanlistesi() As String
        Dim departmanlar As String = SendRequest(Landedor.OKC.str_departmanal)
        ' This local shadows the shared sonuc field within this method.
        Dim sonuc As String = StringTable.Text269
        Dim i As Integer = 0
        Try
            Dim okcresult As Object = JsonConvert.DeserializeObject(Of Landedor.DepartmanGenel)(departmanlar)
            Dim _deplist As List(Of Landedor.Departman) = okcresult.data
            For i = 0 To _deplist.Count - 1
                ' Assigning inside the loop means an empty list leaves Program.deps unchanged and
                ' returns only Text269.
                Program.deps = _deplist
                sonuc &= Program.deps(i).id & StringTable.Text235 & Program.deps(i).tax & StringTable.Text235 & Program.deps(i).name & StringTable.Text235 & Program.deps(i).priceLimit & StringTable.Text271
            Next
        Catch ex As Exception
            sonuc = departmanlar
        End Try
        Program.ShowStatusAsync(sonuc)
        Return sonuc
    End Function
    Public Overrides Function tip_tahsilat(ByVal okcno As String, ByVal belgeno As String, ByVal aciklama As String, ByVal iz As String, ByVal hizmet As String, ByVal ddz As String) As String
        evrak = New Landedor.Evrak.LandedorEvrak
        evrak.type = StringTable.Text247

        sepet = New Landedor.Evrak.Belge
        sepet.invoice = New Landedor.Evrak.DigerBelge

        ' A collection document whose amount comes from aciklama, scaled by 100, and whose date
        ' ddz is used unchanged.
        sepet.invoice.docType = StringTable.Text255
        If Len(Trim(belgeno)) = 11 Then
            sepet.invoice.nationalId = belgeno
        End If
        If Len(Trim(belgeno)) = 10 Then
            sepet.invoice.taxId = belgeno
        End If
        sepet.invoice.invoiceAmount = aciklama * 100
        sepet.invoice.company = StringTable.Text096
        sepet.invoice.invoiceDateTime = ddz
        ' The collected amount is also entered as a single line: quantity 1, VAT 1 and department
        ' 1.
        sepet.item.Add(New Landedor.Evrak.Satir With {.quantity = 1, .name = StringTable.Text004, .quantityUnit = 1, .price = aciklama * 100, .vat = 1, .departmentNo = 1})
        evrak.data = sepet

        Dim result As String = SendRequest(JsonConvert.SerializeObject(evrak))
        Return result
    End Function
End Class
End Namespace
