' Provides the program's entry point, two ways of running text commands against a till device, and
' byte, hex, checksum and text-encoding helpers. Main creates the log folder and uses the first
' argument to pick the form to run; only in "gmp3" mode does it create the shared yazarkasa
' instance that __KodCalistir depends on. __KodCalistir parses a "name(a,b,...)" command and calls
' the matching yazarkasa method. On a dropped connection it reconnects with the settings that the
' last yazarkasayabagla command saved in module fields. __KodCalistir11000 instead sends the raw
' command text to a local TCP port through VeriGonder, and both command paths log through logla.
Imports System.Runtime.InteropServices

Namespace EvveRia
Public Module Mitatec
    Public indirim As Mitatec.indirimekle
    ''' <summary>
    ''' Declared without a type, so it holds an Object that starts as the string "0".
    ''' </summary>
    Public anlikdoviz = "0"
    ''' <summary>
    ''' Replaced by the fifth parameter of each yazarkasayabagla command, and passed again whenever
    ''' __KodCalistir reconnects.
    ''' </summary>
    Public yoneticisifre As String = "0000"

    Public cihazbaglistr As String

    ''' <summary>
    ''' The three okcbaglanti_* fields are filled by a yazarkasayabagla command and read back only
    ''' by the reconnect paths in __KodCalistir.
    ''' </summary>
    Public okcbaglanti_tip As String
    Public okcbaglanti_adres As String
    Public okcbaglanti_serino As String
    ''' <summary>
    ''' Kept as a string; VeriGonder converts it implicitly to the Integer port of its endpoint.
    ''' </summary>
    Public tcp_port As String = "11000"

    Public calismamodu As Boolean = False

    Public fisno As Integer = 0
    Public zno As Integer = 0
    Public deps As New List(Of Landedor.Departman)
    Public yazarkasa As OKC_Landedor
    Public timer As Timers.Timer
    ''' <summary>
    ''' Windows Forms needs the UI thread in a single-threaded apartment, so Main keeps this
    ''' attribute.
    ''' </summary>
    <STAThread()>
    Sub Main(ByVal args() As String)
        ' The folder must exist before logla runs, because logla appends to files inside it and
        ' does not create the folder.
        If Not New System.IO.DirectoryInfo(Application.StartupPath & "\log").Exists Then
            MkDir(Application.StartupPath & "\log")
        End If
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Try

            ' With no arguments, args(0) throws here before anything is logged, and the Catch
            ' below opens the test form instead.
            logla("UYGULAMA AÇILDI : " & args(0))
            ' Only this mode creates yazarkasa; in every other case the field stays Nothing.
            If args(0) = "gmp3" Then
                yazarkasa = New OKC_Landedor
                Application.Run(Frm_Ana)

            Else
                Application.Run(Frm_Gmp3Test)
            End If

        Catch ex As Exception
            ' Also reached when Frm_Ana's message loop ends with an exception, so the test form is
            ' the fallback for any failure.
            Application.Run(Frm_Gmp3Test)
        End Try

    End Sub
    Private [lock] As New Object
    ''' <summary>
    ''' The label is set at once on the calling thread. The file and console write happens on a
    ''' separate new thread for each message, so logla returns without waiting for disk I/O.
    ''' </summary>
    Public Sub logla(ByVal mesaj As String)
        Frm_Gmp3Test.lbl_sonuc.Text = mesaj
        Dim insertthread As New Threading.Thread(
             Sub()
                 ' Removes the "irem" suffix that VeriGonder appends to outgoing commands, so that
                 ' text never reaches the log.
                 mesaj = Replace(mesaj, "irem", "")
                 ' The lock keeps concurrent log threads from interleaving writes to the console
                 ' or the file. Each thread reads the clock itself, so line order follows when the
                 ' threads run, not the order of the calls.
                 SyncLock [lock]
                     Console.WriteLine(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & mesaj)
                     ' The file name carries the hour, so a new log file starts every hour, for
                     ' example log\2024_01_31_09.log. The final True argument appends rather than
                     ' overwrites.
                     My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\log\" & Now().ToString("yyyy_MM_dd_HH", System.Globalization.CultureInfo.InvariantCulture) & ".log", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & mesaj & vbNewLine, True)
                 End SyncLock


             End Sub)
        insertthread.Start()
    End Sub
    ''' <summary>
    ''' Converts only the first len bytes to uppercase two-digit hex, e.g. {&amp;H0A, &amp;HFF} with
    ''' len 2 gives "0AFF". A Nothing array gives "", and a len larger than the array throws.
    ''' </summary>
    Public Function ByteArrayToHexString(ByVal bytes As Byte(), ByVal len As Integer) As String
        Dim str As String = ""

        If bytes IsNot Nothing Then


            For i As Integer = 0 To len - 1
                str &= bytes(i).ToString("X2")
            Next
        End If

        Return str

    End Function

    ''' <summary>
    ''' Copies length bytes from the start and decodes them with Encoding.Default. A length of 0
    ''' gives an empty string.
    ''' </summary>
    Public Function ByteArrayToString(ByVal ba As Byte(), ByVal length As Integer) As String
        Dim data As Byte() = New Byte(length - 1) {}
        System.Buffer.BlockCopy(ba, 0, data, 0, length)
        Return System.Text.Encoding.Default.GetString(data)
    End Function

    ''' <summary>
    ''' Same as the overload above, but the copy starts at index. BlockCopy throws if index + length
    ''' runs past the end of ba.
    ''' </summary>
    Public Function ByteArrayToString(ByVal ba As Byte(), ByVal index As Integer, ByVal length As Integer) As String
        Dim data As Byte() = New Byte(length - 1) {}
        System.Buffer.BlockCopy(ba, index, data, 0, length)
        Return System.Text.Encoding.Default.GetString(data)
    End Function
    Public Function ByteArrayToString(byteArray() As Byte) As String
        Return System.Text.Encoding.Default.GetString(byteArray)

    End Function

    ''' <summary>
    ''' Encodes as UTF-8 while the ByteArrayToString overloads decode with Encoding.Default, so text
    ''' survives a round trip only where the two encodings agree on it.
    ''' </summary>
    Public Function StringToByteArray(ByVal mystring As String) As Byte()
        Return System.Text.UTF8Encoding.UTF8.GetBytes(mystring)
    End Function

    ''' <summary>
    ''' Hex of the whole array, the same format as ByteArrayToHexString; Nothing gives "".
    ''' </summary>
    Public Function ByteToHex(ByVal comByte As Byte()) As String
        Dim SetString As String = ""
        'loop through each byte in the array
        If comByte IsNot Nothing Then
            For i As Integer = 0 To comByte.Length - 1
                SetString &= comByte(i).ToString("X2")
            Next
            Return SetString
        End If

        Return SetString

    End Function

    ''' <summary>
    ''' This is the reflected CRC-16 with polynomial &amp;HA001 and a starting value of 0. Len 0
    ''' means "from offset_arg to the end of Buffer". A null or empty buffer, or a range past the
    ''' end, returns 0.
    ''' </summary>
    Public Function CalculateCRC16(ByVal [Buffer] As Byte(), ByVal Len As UInt16, ByVal offset_arg As UInt16) As UInt16
        'Verilen buffer üzerinde CRC16 hesaplaması yapar
        If [Buffer] Is Nothing OrElse [Buffer].Length = 0 Then
            Return 0
        End If
        If offset_arg < 0 Then
            Return 0
        End If

        If Len = 0 Then
            Len = [Buffer].Length - offset_arg
        End If

        ' UInt16 arithmetic, so offset plus length must stay within 65535.
        Dim end_index As UInt16 = offset_arg + Len
        If end_index > [Buffer].Length Then
            Return 0
        End If

        Dim uaCrc16 As UInt16 = 0
        ' Each byte is XORed into the low end of the register and then shifted out one bit at a
        ' time. Worked number: a buffer holding only &H01 yields &HC0C1 after the eight shifts.
        For ui8Index As Integer = offset_arg To end_index - 1
            uaCrc16 = uaCrc16 Xor [Buffer](ui8Index)

            For ui8CrcIndex As Integer = 0 To 7
                If (uaCrc16 And 1) > 0 Then
                    uaCrc16 = (uaCrc16 >> 1) Xor &HA001
                Else
                    uaCrc16 = uaCrc16 >> 1
                End If
            Next
        Next

        Return uaCrc16
    End Function
    ''' <summary>
    ''' Two's-complement LRC: the bytes in the range are summed mod 256 and the result is negated.
    ''' Len 0 covers from the offset to the end, and bad input returns 0.
    ''' </summary>
    Public Function CommUtil_CalcLRC(ByVal [byMessage] As Byte(), ByVal usLength As Integer, ByVal offset_arg As Byte) As Byte
        'Verilen mesajın LRC hesabını kendü.
        If [byMessage] Is Nothing OrElse [byMessage].Length = 0 Then
            Return 0
        End If
        If offset_arg < 0 Then
            Return 0
        End If

        If usLength = 0 Then
            usLength = [byMessage].Length - offset_arg
        End If

        Dim end_index As Integer = offset_arg + usLength
        If end_index > [byMessage].Length Then
            Return 0
        End If

        Dim byLRC As Byte = 0
        For uiIndex As Integer = offset_arg To end_index - 1
            ' Masking with &HFF keeps the running sum within a byte, e.g. &HF0 + &H20 = &H110
            ' becomes &H10.
            byLRC = CByte((CInt(byLRC) + [byMessage](uiIndex)) And &HFF)
        Next

        ' Negation mod 256 means that the message bytes plus the LRC sum to 0. For {&H10, &H20}
        ' the sum is &H30, XOR &HFF gives &HCF, and adding 1 gives &HD0; &H30 + &HD0 = &H100
        ' becomes 0. A sum of 0 gives an LRC of 0.
        byLRC = CByte(((byLRC Xor &HFF) + 1) And &HFF)
        Return byLRC
    End Function
    ''' <summary>
    ''' Both Nothing and "" return Nothing rather than an empty array, so callers must check for
    ''' Nothing.
    ''' </summary>
    Public Function GetByteArray(ByVal value As String) As Byte()
        If Not Equals(value, Nothing) AndAlso Not Equals(value, "") Then
            Return System.Text.Encoding.Default.GetBytes(value)

        End If

        Return Nothing
    End Function


    ''' <summary>
    ''' Returns Nothing for Nothing or "" input. Otherwise it produces ISO-8859-9 bytes.
    ''' </summary>
    Public Function GetByteArrayISO_8859_9(ByVal value As String) As Byte()
        If Not Equals(value, Nothing) AndAlso Not Equals(value, "") Then
            Dim iso8859 = System.Text.Encoding.GetEncoding("ISO-8859-9")
            Dim utf8 = System.Text.Encoding.UTF8
            Dim unicodeBytes = utf8.GetBytes(value)
            ' Converting the UTF-8 bytes gives the same result as encoding the string straight to
            ' ISO-8859-9. Characters the code page lacks go through that encoding's fallback.
            Dim asciiBytes = System.Text.Encoding.Convert(utf8, iso8859, unicodeBytes)
            Return asciiBytes

        End If

        Return Nothing
    End Function
    Public Function GetByteString(ByVal value As Byte()) As String
        Return System.Text.Encoding.Default.GetString(value)
    End Function

    ''' <summary>
    ''' Spaces are dropped and an odd-length string gets a leading zero, e.g. "A BC" becomes "0ABC",
    ''' which gives {&amp;H0A, &amp;HBC}. Nothing or "" returns Nothing.
    ''' </summary>
    Public Function HexStr2ByteArr(ByVal msg As String) As Byte()
        If Not Equals(msg, Nothing) AndAlso Not Equals(msg, "") Then
            msg = msg.Replace(" ", "")

            If msg.Length Mod 2 <> 0 Then
                msg = "0" & msg
            End If

            ' The length is even at this point, so the division is exact.
            Dim data(msg.Length / 2 - 1) As Byte

            For indexD As Integer = 0 To data.Length - 1
                ' A pair that is not hex makes Convert.ToByte throw a FormatException to the
                ' caller.
                data(indexD) = Convert.ToByte(msg.Substring(indexD * 2, 2), 16)

            Next
            Return data

        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' True only when the text is non-empty and IPAddress.TryParse accepts it; Nothing or "" gives
    ''' False.
    ''' </summary>
    Public Function IpParse(ByVal ipAddress As String) As Boolean

        'verilen bir ip stringinin format acisindan dogru olup olmadigini kontrol eder.
        Dim result As Boolean = False

        If Not Equals(ipAddress, Nothing) AndAlso Not Equals(ipAddress, "") Then
            Dim ip As System.Net.IPAddress

            If System.Net.IPAddress.TryParse(ipAddress, ip) Then
                result = True

            Else
                result = False
            End If

        End If
        Return result
    End Function

    ''' <summary>
    ''' True only for ports from 1024 to 65535. Anything outside that range, including 0 and the
    ''' well-known ports below 1024, gives False.
    ''' </summary>
    Public Function isValidPort(ByVal port As Integer) As Boolean
        Dim result As Boolean = True

        Dim portString As String = port.ToString

        Dim portInt As Integer

        If Equals(portString, "") Then

            result = False

        Else

            If Not Integer.TryParse(portString, portInt) Then

                result = False

            Else

                If port < 1024 OrElse port > 65535 Then
                    result = False
                Else
                    result = True

                End If

            End If

        End If


        Return result

    End Function
   
    ''' <summary>
    ''' The parameter has no type, so it arrives as an Object. Every failure is returned as
    ''' exception text rather than thrown, so a caller sees errors and replies through the same
    ''' string.
    ''' </summary>
    Public Function VeriGonder(gonderilecekveri)

        ' Receive the response from the remote device.
        Dim bytes As Byte() = New Byte(1023) {}
        Dim bytesReceived As Integer
        Dim message As [String]
        Dim returnmesaj = ""


        Try
            ' Establish the remote endpoint for the socket.
            ' This example uses port 11000 on the local computer.
            Dim ipHostInfo As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName())
            ' Always connects to the loopback address on tcp_port.
            Dim ipAddress As System.Net.IPAddress = System.Net.IPAddress.Parse("127.0.0.1")
            Dim remoteEP As New System.Net.IPEndPoint(ipAddress, tcp_port)

            ' Create a TCP/IP  socket.
            Dim sender As New System.Net.Sockets.Socket(ipAddress.AddressFamily, _
             System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)

            ' Connect the socket to the remote endpoint. Catch any errors.
            Try
                sender.Connect(remoteEP)
                ' Encode the data string into a byte array.
                Dim msg As Byte() = System.Text.Encoding.UTF8.GetBytes(Trim(gonderilecekveri) & "irem")

                ' Send the data through the socket.
                Dim bytesSent As Integer = sender.Send(msg)

                ' Receive the response from the remote device.
                bytesReceived = sender.Receive(bytes)
                message = System.Text.Encoding.UTF8.GetString(bytes, 0, bytesReceived)
                returnmesaj = message
                ' Close the socket.
                sender.Shutdown(System.Net.Sockets.SocketShutdown.Both)
                sender.Close()
            Catch e As ArgumentNullException
                returnmesaj = e.ToString()
            Catch e As System.Net.Sockets.SocketException
                returnmesaj = e.ToString
            Catch e As Exception

                returnmesaj = e.ToString
            End Try

        Catch e As Exception
            returnmesaj = e.ToString
        End Try


        Return returnmesaj
    End Function
    ''' <summary>
    ''' Sends the command to the local TCP service unparsed and logs both the request and the reply.
    ''' </summary>
    Public Function __KodCalistir11000(kod As String) As String


        Dim Donendeger = ""
        logla(" OKC Islem ==> " & kod)
        Donendeger = VeriGonder(kod)
        logla(" OKC Sonuc==> " & Donendeger)
        Return Donendeger
    End Function
    ''' <summary>
    ''' Commands look like "odeme_nakit(12.50,a,b,c,d)". The name is everything before the first
    ''' "(", and the parameters are the text between the first "(" and the first ")", split on
    ''' commas. A value therefore cannot itself contain a comma or a closing parenthesis. With the
    ''' example, fonksiyon is "odeme_nakit" and parametreler is {"12.50","a","b","c","d"}.
    ''' </summary>
    Public Function __KodCalistir(kod As String) As String
        ' Allows exactly one reconnect-and-retry after a NullReferenceException within one call.
        Dim yenidendenendi As Boolean = False
basla:
        logla("OKC Islem ==> " & kod)

        Dim Donendeger = ""
        Try


            Dim fonksiyon = kod.Split(New String() {"("}, StringSplitOptions.None)(0)
            ' Text with no "(" makes the (1) index throw. So do too few parameters when a branch
            ' reads them. Both errors end in the general Catch, which returns the exception
            ' message.
            Dim parametreler As String() = kod.Split(New String() {")"}, StringSplitOptions.None)(0).Split(New String() {"("}, StringSplitOptions.None)(1).Split(New String() {","}, StringSplitOptions.None)

            If fonksiyon = "yazarkasayabagla" Then
                ' The connection settings and yoneticisifre are saved before connecting, because
                ' the reconnect code in both Catch blocks reuses them.
                okcbaglanti_tip = parametreler(0)
                okcbaglanti_adres = parametreler(1)
                okcbaglanti_serino = parametreler(2)
                yoneticisifre = parametreler(4)
                Donendeger = yazarkasa.yazarkasabagla(parametreler(0), parametreler(1), parametreler(2), parametreler(3).ToLower, parametreler(4))

            ElseIf fonksiyon = "yazarkasakapat" Then
                Donendeger = yazarkasa.yazarkasakapat(parametreler(0))

            ElseIf fonksiyon = "yazarkasabilgial" Then
                Donendeger = yazarkasa.yazarkasabilgial()

            ElseIf fonksiyon = "cekmeceac" Then
                Donendeger = yazarkasa.cekmeceac()
            ElseIf fonksiyon = "okcmesaj" Then
                Donendeger = yazarkasa.okcmesaj(parametreler(0))
            ElseIf fonksiyon = "getzno" Then
                Donendeger = yazarkasa.getzno()
            ElseIf fonksiyon = "fiskopyasi" Then
                Donendeger = yazarkasa.fiskopyasi(parametreler(0), parametreler(1), parametreler(2))
            ElseIf fonksiyon = "getfisno" Then
                Donendeger = yazarkasa.getfisno()
            ElseIf fonksiyon = "programlama_fislimit" Then
                Donendeger = yazarkasa.programlama_fislimit()
            ElseIf fonksiyon = "programlama_fisbaslik" Then
                Donendeger = yazarkasa.programlama_fisbaslik()

            ElseIf fonksiyon = "tip_fis" Then
                Donendeger = yazarkasa.tip_fis()

            ElseIf fonksiyon = "tip_irsaliye" Then
                Donendeger = yazarkasa.tip_irsaliye(parametreler(0), parametreler(1), parametreler(2), parametreler(3))

            ElseIf fonksiyon = "tip_fatura" Then

                Donendeger = yazarkasa.tip_fatura(parametreler(0), parametreler(1), parametreler(2), parametreler(3), parametreler(4))

            ElseIf fonksiyon = "tip_efatura" Then
                Donendeger = yazarkasa.tip_efatura(parametreler(0), parametreler(1), parametreler(2), parametreler(3), parametreler(4))
                
            ElseIf fonksiyon = "tip_earsiv" Then
                Donendeger = yazarkasa.tip_earsiv(parametreler(0), parametreler(1), parametreler(2), parametreler(3), parametreler(4))

            ElseIf fonksiyon = "tip_tahsilat" Then
                ' Amounts have "." replaced with ",", e.g. "12.50" becomes "12,50", before they
                ' reach yazarkasa. The same is done for every amount parameter below.
                Donendeger = yazarkasa.tip_tahsilat(parametreler(0), parametreler(1), Replace(parametreler(2),".",","), parametreler(3), parametreler(4), parametreler(5))

            ElseIf fonksiyon = "tip_avansmakbuzu" Then
                Donendeger = yazarkasa.tip_avansmakbuzu(parametreler(0), parametreler(1), Replace(parametreler(2),".",","))
                
            ElseIf fonksiyon = "tip_yemekfisi" Then
                Donendeger = yazarkasa.tip_yemekfisi()

            ElseIf fonksiyon = "tip_giderpusulasi" Then
			    Donendeger = yazarkasa.tip_giderpusulasi()
			
			ElseIf fonksiyon = "tip_kurumfaturatahsilat" Then
                Donendeger = yazarkasa.tip_kurumfaturatahsilat(parametreler(0), parametreler(1), Replace(parametreler(2),".",","), parametreler(3), parametreler(4), parametreler(5))

            ElseIf fonksiyon = "tip_kasagiris" Then
                Donendeger = yazarkasa.tip_kasagiris(Replace(parametreler(0),".",","))

            ElseIf fonksiyon = "tip_kasacikis" Then
                Donendeger = yazarkasa.tip_kasacikis(Replace(parametreler(0),".",","))

            ElseIf fonksiyon = "evrak_satirsatis" Then
                ' The second argument is always passed as "", whatever parametreler(1) holds,
                ' while the indices that follow stay aligned with the command text.
                Donendeger = yazarkasa.evrak_satirsatis(parametreler(0), "", Replace(parametreler(2),".",","), parametreler(3), Replace(parametreler(4),".",","), parametreler(5), parametreler(6), Replace(parametreler(7),".",","), parametreler(8))

            ElseIf fonksiyon = "evrak_satirsatiskdv" Then
                Donendeger = yazarkasa.evrak_satirsatiskdv(parametreler(0), "", Replace(parametreler(2),".",","), parametreler(3), Replace(parametreler(4),".",","), parametreler(5), parametreler(6))

            ElseIf fonksiyon = "evrak_sepetyazdir" Then
                Donendeger = yazarkasa.evrak_sepetyazdir()
            ElseIf fonksiyon = "evrak_belgekapat" Then
                Donendeger = yazarkasa.evrak_belgekapat()
            ElseIf fonksiyon = "evrak_belgeiptal" Then
                Donendeger = yazarkasa.evrak_belgeiptal()
            ElseIf fonksiyon = "evrak_belgeodemekontrol" Then
                Donendeger = yazarkasa.evrak_belgeodemekontrol()
            ElseIf fonksiyon = "evrak_aratoplam" Then
                Donendeger = yazarkasa.evrak_aratoplam()
            ElseIf fonksiyon = "evrak_satiriptal" Then
                Donendeger = yazarkasa.evrak_satiriptal(parametreler(0))

            ElseIf fonksiyon = "indirim_satir_yuzde" Then
                Donendeger = yazarkasa.indirim_satir_yuzde(parametreler(0), parametreler(1))
            ElseIf fonksiyon = "indirim_yuzde" Then
                Donendeger = yazarkasa.indirim_yuzde(parametreler(0))
            ElseIf fonksiyon = "indirim_satir_tutar" Then
                Donendeger = yazarkasa.indirim_satir_tutar(Replace(parametreler(0),".",","), parametreler(1))
            ElseIf fonksiyon = "indirim_tutar" Then
                Donendeger = yazarkasa.indirim_tutar(Replace(parametreler(0),".",","))

            ElseIf fonksiyon = "odeme_iptal" Then
                Donendeger = yazarkasa.odeme_iptal(parametreler(0))
            ElseIf fonksiyon = "odeme_nakit" Then
                Donendeger = yazarkasa.odeme_nakit(Replace(parametreler(0),".",","), parametreler(1), parametreler(2), parametreler(3), parametreler(4))

            ElseIf fonksiyon = "odeme" Then
                ' The second and third arguments are fixed at 0, and command parameters 1 to 5
                ' fill the rest.
                Donendeger = yazarkasa.odeme(parametreler(0), 0, 0, Replace(parametreler(1),".",","), parametreler(2), parametreler(3), parametreler(4), parametreler(5))

            ElseIf fonksiyon = "odeme_kredi" Then
                Donendeger = yazarkasa.odeme_kredi(Replace(parametreler(0),".",","), parametreler(1), parametreler(2), parametreler(3), parametreler(4), parametreler(5), parametreler(6))

            ElseIf fonksiyon = "odeme_yemekceki" Then
                Donendeger = yazarkasa.odeme_yemekceki(Replace(parametreler(0),".",","), parametreler(1), parametreler(2), parametreler(3), parametreler(4), parametreler(5))

            ElseIf fonksiyon = "odeme_kapora" Then
                Donendeger = yazarkasa.odeme_kapora(Replace(parametreler(0),".",","), parametreler(1), parametreler(2), parametreler(3), parametreler(4))

            ElseIf fonksiyon = "odeme_carihesap" Then
                Donendeger = yazarkasa.odeme_carihesap(Replace(parametreler(0),".",","), parametreler(1), parametreler(2), parametreler(3), parametreler(4))

            ElseIf fonksiyon = "odeme_giderpusulasi" Then
                Donendeger = yazarkasa.odeme_giderpusulasi(Replace(parametreler(0),".",","), parametreler(1), parametreler(2), parametreler(3), parametreler(4))

            ElseIf fonksiyon = "odeme_ikram" Then
                Donendeger = yazarkasa.odeme_ikram(Replace(parametreler(0),".",","), parametreler(1), parametreler(2), parametreler(3), parametreler(4))

            ElseIf fonksiyon = "odeme_mobil" Then
                Donendeger = yazarkasa.odeme_mobil(Replace(parametreler(0),".",","), parametreler(1), parametreler(2), parametreler(3), parametreler(4))

            ElseIf fonksiyon = "odeme_odemesiz" Then
                Donendeger = yazarkasa.odeme_odemesiz(Replace(parametreler(0),".",","), parametreler(1), parametreler(2), parametreler(3), parametreler(4))

            ElseIf fonksiyon = "odeme_puan" Then
                Donendeger = yazarkasa.odeme_puan(Replace(parametreler(0),".",","), parametreler(1), parametreler(2), parametreler(3), parametreler(4))

            ElseIf fonksiyon = "odeme_hediyeceki" Then
                Donendeger = yazarkasa.odeme_hediyeceki(Replace(parametreler(0),".",","), parametreler(1), parametreler(2), parametreler(3), parametreler(4))

            ElseIf fonksiyon = "odeme_bankatransferi" Then
                Donendeger = yazarkasa.odeme_bankatransferi(Replace(parametreler(0),".",","), parametreler(1), parametreler(2), parametreler(3), parametreler(4))

            ElseIf fonksiyon = "rapor_x" Then
                Donendeger = yazarkasa.rapor_x()
            ElseIf fonksiyon = "rapor_z" Then
                Donendeger = yazarkasa.rapor_z()
            ElseIf fonksiyon = "rapor_ekudetay" Then
                Donendeger = yazarkasa.rapor_ekudetay()
            ElseIf fonksiyon = "rapor_gunsonu" Then
                Donendeger = yazarkasa.rapor_gunsonu(parametreler(0))
            ElseIf fonksiyon = "rapor_ekubelgeokumazno" Then
                Donendeger = yazarkasa.rapor_ekubelgeokumazno(parametreler(0), parametreler(1), parametreler(2), parametreler(3), parametreler(4))
            ElseIf fonksiyon = "rapor_ekubelgeokumafisno" Then
                Donendeger = yazarkasa.rapor_ekubelgeokumafisno(parametreler(0), parametreler(1), parametreler(2))
            ElseIf fonksiyon = "rapor_malibellekraporuz" Then
                Donendeger = yazarkasa.rapor_malibellekraporuz(parametreler(0), parametreler(1))
            ElseIf fonksiyon = "rapor_malibellekraporutarih" Then
                Donendeger = yazarkasa.rapor_malibellekraporutarih(parametreler(0), parametreler(1))
            ElseIf fonksiyon = "rapor_ekubelgeokumadonemsel" Then
                Donendeger = yazarkasa.rapor_ekubelgeokumadonemsel(parametreler(0), parametreler(1), parametreler(2))

            ElseIf fonksiyon = "programlama_doviz" Then
                Donendeger = yazarkasa.programlama_doviz(parametreler(0))
            ElseIf fonksiyon = "programlama_dovizyaz" Then
                Donendeger = yazarkasa.programlama_dovizyaz(parametreler(0), parametreler(1), parametreler(2), parametreler(3))
            ElseIf fonksiyon = "programlama_fislimityaz" Then
                Donendeger = yazarkasa.programlama_fislimityaz(parametreler(0))
            ElseIf fonksiyon = "programlama_fisbaslikyaz" Then
                Donendeger = yazarkasa.programlama_fisbaslikyaz(parametreler(0), parametreler(1), parametreler(2), parametreler(3), parametreler(4), parametreler(5), parametreler(6), parametreler(7), parametreler(8), parametreler(9))
            ElseIf fonksiyon = "programlama_bankalistesi" Then
                Donendeger = yazarkasa.programlama_bankalistesi()
            ElseIf fonksiyon = "programlama_yemekcekilistesi" Then
                Donendeger = yazarkasa.programlama_yemekcekilistesi()
            ElseIf fonksiyon = "programlama_kdvlistesi" Then
                Donendeger = yazarkasa.programlama_kdvlistesi()
            ElseIf fonksiyon = "programlama_departmanlistesi" Then
                Donendeger = yazarkasa.programlama_departmanlistesi
            ElseIf fonksiyon = "programlama_departmanyaz" Then
                Donendeger = yazarkasa.programlama_departmanyaz(parametreler(0))
            ElseIf fonksiyon = "kasiyerlogin" Then
                ' kasiyerlogin's result is turned into text with ToString, so it joins the same
                ' string return path as the other commands.
                Donendeger = yazarkasa.kasiyerlogin(parametreler(0), parametreler(1)).ToString()
            ElseIf fonksiyon = "kasiyerlogout" Then
                Donendeger = yazarkasa.kasiyerlogout()

            Else
                ' An unknown name is not an exception; it comes back as this text.
                Donendeger = "HATALI KOMUT : " & fonksiyon
            End If
            ' "OK" and "Success" are both mapped to "0", so callers get a single success value.
            If (Donendeger = "OK" Or Donendeger = "Success") Then
                Donendeger = "0"
            End If
                logla("OKC Sonuc==> " & Donendeger)
            Return Donendeger

        Catch ex1 As NullReferenceException
            ' A null reference that outlasts one reconnect is returned as text.
            If yenidendenendi Then
                logla("OKC Sonuc==> " & ex1.Message)
                Return ex1.Message
            End If
            ' The flag is set before reconnecting, so a second NullReferenceException after the
            ' retry returns its message instead of looping.
            yenidendenendi = True
            yazarkasa.yazarkasakapat(okcbaglanti_serino)
            ' The fourth argument is 0 here, where the first connect passed parametreler(3) in
            ' lower case.
            yazarkasa.yazarkasabagla(okcbaglanti_tip, okcbaglanti_adres, okcbaglanti_serino, 0, yoneticisifre)
            GoTo basla
        Catch ex As Exception

            ' These two exact exception messages are the only ones that start a reconnect. This
            ' path leaves yenidendenendi unchanged, so it retries for as long as one of these
            ' messages keeps occurring.
            If ex.Message = "Varolan bir bağlantı uzaktaki bir ana bilgisayar tarafından zorla kapatıldı" Or ex.Message = "Kurulan bir bağlantı, ana makinenizdeki yazılım tarafından iptal edildi" Then
                yazarkasa.yazarkasakapat(okcbaglanti_serino)
                yazarkasa.yazarkasabagla(okcbaglanti_tip, okcbaglanti_adres, okcbaglanti_serino, 0, yoneticisifre)
                GoTo basla
            Else
                logla("OKC Sonuc==> " & ex.Message)
                Return ex.Message
            End If
        End Try
    End Function
    ''' <summary>
    ''' Encodes with Encoding.Default and then decodes the bytes as UTF-8. Text comes back unchanged
    ''' only where Encoding.Default produces valid UTF-8 for it.
    ''' </summary>
    Public Function StringToISO_8859_9Str(ByVal myString As String) As String
        Dim ISO_8859_9Bytes As Byte() = System.Text.Encoding.Default.GetBytes(myString)

        Dim ISO_8859_9Str As String = System.Text.Encoding.UTF8.GetString(ISO_8859_9Bytes)
        Return ISO_8859_9Str

    End Function

    ''' <summary>
    ''' tip has no declared type, so it is an Object field; tutar is a Double amount.
    ''' </summary>
    Public Structure indirimekle
        Public tip
        Public tutar As Double
    End Structure

End Module

End Namespace
