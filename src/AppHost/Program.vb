Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.IO.Ports
Imports System.Threading
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Globalization
Imports EncodedStrings

Namespace AppHost
''' <summary>
''' Holds process-wide state for the entry point, the logging helper and the command dispatcher.
''' Every field is module-level, so all forms and threads read and write the same values.
''' </summary>
Module Program
    ''' <summary>
    ''' The okcbaglanti_* fields are filled by the connect command in DispatchCommand. Its
    ''' reconnect-and-retry paths later pass them back, so they must hold the last successful
    ''' connect parameters.
    ''' </summary>
    Public cihazbaglistr As String
    Public okcbaglanti_tip As String
    Public okcbaglanti_adres As String
    Public okcbaglanti_serino As String
    Public anlikdoviz = StringTable.Text029
    Public tcp_port As String = StringTable.Text139
    Public calismamodu As Boolean = False
    ''' <summary>
    ''' Shared by every LogWriter thread, so console and file lines from concurrent ShowStatusAsync
    ''' calls are written one at a time.
    ''' </summary>
    Dim lock As New Object()
    Public fisno As Integer = 0
    Public zno As Integer = 0
    Public deps As New List(Of EvveRia.Landedor.Departman)
    ''' <summary>
    ''' Overwritten by the connect command in DispatchCommand and passed again as the last argument
    ''' whenever the dispatcher reconnects.
    ''' </summary>
    Public yoneticisifre As String = StringTable.Text087
    Public timer As System.Timers.Timer
    Public indirim As Discount

    ''' <summary>
    ''' Makes sure the log folder exists before anything is logged, then picks the startup form from
    ''' the first command-line argument.
    ''' </summary>
    Sub Main(ByVal args As String())
        ' WriteLog appends to a file under this folder, so the folder is created first; without it
        ' the first background write would fail.
        Dim logDirectory As New System.IO.DirectoryInfo(Application.StartupPath & StringTable.Text140)
        If Not logDirectory.Exists Then
            MkDir(Application.StartupPath & StringTable.Text140)
        End If
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Try
            ' With no arguments, args(0) throws IndexOutOfRangeException here. The Catch below
            ' then opens the test form, so an empty command line falls through to that path.
            ShowStatusAsync(StringTable.Text141 & args(0))
            If args(0) = StringTable.Text142 Then
                ' Main assigns yazarkasa only in this branch. DispatchCommand forwards every
                ' command to that object.
                yazarkasa = New FiscalPrinterClient()
                Application.Run(My.Forms.Frm_Ana)
            Else
                Application.Run(My.Forms.Frm_Gmp3Test)
            End If
        Catch ex As Exception
            ' Any startup failure, including a missing argument, falls back to the same test form
            ' as the Else branch.
            Application.Run(My.Forms.Frm_Gmp3Test)
        End Try

    End Sub
    ''' <summary>
    ''' Updates the status label on the calling thread, then hands the file and console write to a
    ''' new thread so the caller is not held up by disk I/O. Each call gets its own LogWriter, so
    ''' the message is not shared between threads.
    ''' </summary>
    Sub ShowStatusAsync(ByVal mesaj As String)
        Dim writer As New LogWriter
        writer.Message = mesaj
        My.Forms.Frm_Gmp3Test.lbl_sonuc.Text = writer.Message
        Dim t As New Thread(AddressOf writer.WriteLog)
        t.Start()
    End Sub
    Friend NotInheritable Class LogWriter
        Public Message As String
        Friend Sub WriteLog()
            ' The substitution runs on the background thread before the lock is taken, so only the
            ' actual writes are serialized.
            Message = Replace(Message, StringTable.Text005, StringTable.Text004)
            SyncLock lock
                Console.WriteLine(Date.Now.ToString(StringTable.Text272) & StringTable.Text109 & Message)
                ' The True argument appends. The file name is built from the current time
                ' formatted with InvariantCulture, so a new file starts whenever that formatted
                ' stamp changes.
                My.Computer.FileSystem.WriteAllText(StringTable.Text273 & Now.ToString(StringTable.Text274, CultureInfo.InvariantCulture) & StringTable.Text275, Date.Now.ToString(StringTable.Text272) & StringTable.Text109 & Message & StringTable.Text228, True)
            End SyncLock
        End Sub
    End Class
    ''' <summary>
    ''' Formats the first boyut bytes one by one with the same format string as BytesToHexString. A
    ''' null array returns the initial value unchanged, and a boyut larger than the array throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Function BytesToHex(ByVal byteDizi() As Byte, ByVal boyut As Integer) As String
        Dim hex As String = StringTable.Text004
        If byteDizi IsNot Nothing Then

            For i As Integer = 0 To boyut - 1
                hex += byteDizi(i).ToString(StringTable.Text143)
            Next
        End If

        Return hex

    End Function

    ''' <summary>
    ''' Copies the first boyut bytes into a new array and decodes only that part with
    ''' Encoding.Default. Boyut 0 gives an empty array and an empty string; a boyut beyond the
    ''' source length makes BlockCopy throw ArgumentException.
    ''' </summary>
    Public Function BytesToDefaultText(ByVal gelen() As Byte, ByVal boyut As Integer) As String
        Dim out(boyut - 1) As Byte
        Buffer.BlockCopy(gelen, 0, out, 0, boyut)
        Return Encoding.Default.GetString(out)

    End Function
    ''' <summary>
    ''' Same as BytesToDefaultText, but the copy starts at startindex. For example, startindex 2 and
    ''' boyut 3 decode bytes 2, 3 and 4.
    ''' </summary>
    Public Function BytesRangeToText(ByVal gelen() As Byte, ByVal startindex As Integer, ByVal boyut As Integer) As String
        Dim out(boyut - 1) As Byte
        Buffer.BlockCopy(gelen, startindex, out, 0, boyut)
        Return Encoding.Default.GetString(out)

    End Function
    ''' <summary>
    ''' Decodes the whole array with the process default encoding, which is the ANSI code page on
    ''' .NET Framework and UTF-8 on .NET Core.
    ''' </summary>
    Public Function DecodeDefaultText(ByVal gelen() As Byte) As String
        Return Encoding.Default.GetString(gelen)
    End Function

    Function GetUtf8Bytes(ByVal text As String) As Byte()
        Return Encoding.UTF8.GetBytes(text)
    End Function
    ''' <summary>
    ''' Whole-array counterpart of BytesToHex, using the same per-byte format string.
    ''' </summary>
    Function BytesToHexString(ByVal arr() As Byte) As String
        Dim hex As String = StringTable.Text004
        If arr IsNot Nothing Then

            For i As Integer = 0 To arr.Length - 1

                hex += arr(i).ToString(StringTable.Text143)
            Next
        End If

        Return hex
    End Function
    ''' <summary>
    ''' Computes a reflected CRC-16 with polynomial 0xA001, initial value 0 and no final XOR. Each
    ''' byte is XORed into the low bits, then shifted out eight times, folding in 0xA001 whenever
    ''' the dropped bit is 1. For the single byte 0x01 the register goes 0001, A001, F001, D801,
    ''' CC01, C601, C301, C181, C0C1, giving 0xC0C1.
    ''' </summary>
    Public Function ComputeCrc16(ByVal buf() As Byte, ByVal len As UInt16, ByVal pos As UInt16) As UInt16
        If buf Is Nothing OrElse buf.Length = 0 Then Return 0
        If pos < 0 Then Return 0
        ' Len 0 means "from pos to the end". CUShort throws OverflowException if that remainder is
        ' over 65535 or negative (pos past the end).
        If len = 0 Then len = CUShort((buf.Length - pos))
        Dim lastIndex As UInt16 = CUShort(pos + len)
        ' A range running past the buffer returns 0, which is also a possible real CRC, so callers
        ' cannot tell the two apart by value.
        If lastIndex > buf.Length Then Return 0

        Dim crc As UInt16 = 0
        For i As Integer = pos To lastIndex - 1

            crc = CUShort(crc Xor buf(i))
            For j As Integer = 0 To 7

                If (crc And &H1US) > 0 Then

                    crc = CUShort((crc >> 1) Xor &HA001US)

                Else

                    crc = CUShort(crc >> 1)

                End If

            Next

        Next



        Return crc

    End Function
    ''' <summary>
    ''' Returns the two's complement of the byte sum, so the covered bytes plus the checksum add up
    ''' to 0 modulo 256. For bytes 0x10 and 0x20 the sum is 0x30; 0x30 Xor 0xFF is 0xCF, plus 1 is
    ''' 0xD0, and 0x30 + 0xD0 = 0x100 wraps to 0. Because pos is a Byte, the start can only be 0 to
    ''' 255.
    ''' </summary>
    Public Function ComputeLrc(ByVal buf() As Byte, ByVal len As Integer, ByVal pos As Byte) As Byte

        If buf Is Nothing OrElse buf.Length = 0 Then Return 0
        If pos < 0 Then Return 0
        If len = 0 Then len = buf.Length - pos

        Dim lastIndex As Integer = pos + len
        If lastIndex > buf.Length Then Return 0

        Dim checksum As Byte = 0
        For i As Integer = pos To lastIndex - 1

            ' The sum is done in Integer and masked, so CByte never sees a value above 255 and
            ' cannot overflow.
            checksum = CByte((CInt(checksum) + buf(i)) And &HFF) '255 i tutar yani

        Next
        ' For a sum of 0 this gives (0xFF + 1) And 0xFF = 0, so an all-zero range has checksum 0.
        checksum = CByte(((checksum Xor &HFF) + 1) And &HFF)
        Return checksum

    End Function

    ''' <summary>
    ''' Returns Nothing both for a null string and for one equal to StringTable.Text004. Callers
    ''' must handle a Nothing array in either case.
    ''' </summary>
    Public Function GetDefaultBytes(ByVal text As String) As Byte()
        If Not [Object].Equals(text, Nothing) AndAlso Not [Object].Equals(text, StringTable.Text004) Then
            Return Encoding.Default.GetBytes(text)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Encodes to UTF-8, then converts those bytes to the code page named by StringTable.Text144.
    ''' Characters missing from that code page are replaced by the encoding's default fallback.
    ''' </summary>
    Public Function ConvertEncoding(ByVal text As String) As Byte()

        If Not [Object].Equals(text, Nothing) AndAlso Not [Object].Equals(text, StringTable.Text004) Then
            Dim iso As Encoding = Encoding.GetEncoding(StringTable.Text144)
            Dim utf8 As Encoding = Encoding.UTF8

            Dim utfBytes As Byte() = utf8.GetBytes(text)
            Dim isoBytes As Byte() = Encoding.Convert(utf8, iso, utfBytes)

            Return isoBytes

        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Whole-array overload: unlike the sized overload, it decodes every byte of buf without
    ''' copying.
    ''' </summary>
    Public Function BytesToDefaultText(ByVal buf() As Byte) As String
        Return Encoding.Default.GetString(buf)
    End Function

    ''' <summary>
    ''' Removes every StringTable.Text109, pads an odd length by appending it, then parses each
    ''' two-character pair as base 16. For example, 0A1B with none of the removed characters becomes
    ''' {&amp;H0A, &amp;H1B}. A pair that is not hex makes Convert.ToByte throw FormatException.
    ''' </summary>
    Public Function HexStringToBytes(ByVal paymsg As String) As Byte()
        If Not [Object].Equals(paymsg, Nothing) AndAlso Not [Object].Equals(paymsg, StringTable.Text004) Then
            paymsg = paymsg.Replace(StringTable.Text109, StringTable.Text004)
            If paymsg.Length Mod 2 <> 0 Then paymsg += StringTable.Text109
            ' In VB, / is floating-point division, so this bound relies on the length being even
            ' after the padding step.
            Dim sonuc As Byte() = New Byte(paymsg.Length / 2 - 1) {}
            For i As Integer = 0 To sonuc.Length - 1
                sonuc(i) = Convert.ToByte(paymsg.Substring(i * 2, 2), 16)
            Next
            Return sonuc
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Accepts anything IPAddress.TryParse accepts, which covers IPv4 and IPv6 text and short
    ''' numeric forms such as 1, read as 0.0.0.1.
    ''' </summary>
    Public Function IsValidIpAddress(ByVal ipText As String) As Boolean
        Dim isValid As Boolean = False
        If Not Object.Equals(ipText, Nothing) AndAlso Not Object.Equals(ipText, StringTable.Text004) Then
            Dim address As IPAddress = Nothing
            If IPAddress.TryParse(ipText, address) Then
                isValid = True
            Else
                isValid = False
            End If
        End If
        Return isValid
    End Function
    ''' <summary>
    ''' Rejects ports below 1024 or above 65535. For example, 80 gives False and an in-range value
    ''' such as 9100 passes the range test.
    ''' </summary>
    Public Function IsValidPort(ByVal port As Integer) As Boolean
        Dim isValid As Boolean = True
        Dim sonuc As Integer
        Dim str = port.ToString
        If Object.Equals(str, StringTable.Text004) Then
            isValid = False
        ElseIf Integer.TryParse(str, sonuc) Then
            If port < 1024 OrElse port > 65535 Then
                isValid = False
            Else
                isValid = True
            End If

        Else
            isValid = False
        End If

        Return isValid
    End Function

    ''' <summary>
    ''' Each call opens a new TCP connection to the fixed address in StringTable.Text145 on
    ''' tcp_port. It sends the trimmed request followed by StringTable.Text005 and returns whatever
    ''' a single Receive yields. Errors are not thrown to the caller: the exception text becomes the
    ''' return value, so a failure and a device reply arrive the same way.
    ''' </summary>
    Public Function SendTcpRequest(ByVal ifclass As Object)

        Dim result As String = StringTable.Text004

        Dim out As Byte() = New Byte(1024 - 1) {}

        Try
            Dim hostEntry As IPHostEntry = Dns.GetHostEntry(Dns.GetHostName())
            Dim ipAddress As IPAddress = IPAddress.Parse(StringTable.Text145)
            ' tcp_port is a String and is converted to the Integer port here; a non-numeric value
            ' throws, and the outer Catch turns that into the result text.
            Dim endPoint As New IPEndPoint(ipAddress, tcp_port)

            Dim clientSocket As New Socket(ipAddress.AddressFamily, SocketType.Stream, ProtocolType.Tcp)

            Try
                clientSocket.Connect(endPoint)
                Dim msg As Byte() = Encoding.UTF8.GetBytes(Trim(ifclass) & StringTable.Text005)
                Dim sendedByteCount As Integer = clientSocket.[Send](msg)
                ' Only one Receive is made into the 1024-byte buffer, so a reply longer than that,
                ' or split across packets, is cut to what this call returns. A return of 0 means
                ' the peer closed, and the result is then empty.
                Dim receivedByteCount As Integer = clientSocket.Receive(out)
                result = Encoding.UTF8.GetString(out, 0, receivedByteCount)

                clientSocket.Shutdown(SocketShutdown.Both)
                clientSocket.Close()

            Catch ane As ArgumentNullException
                result = ane.ToString()
            Catch se As SocketException
                result = se.ToString()
            Catch e As Exception
                result = e.ToString()
            End Try

        Catch e As Exception
            result = e.ToString()
        End Try

        Return result


    End Function

    ''' <summary>
    ''' Logs the request, then the reply or error text, around SendTcpRequest, so every exchange
    ''' appears twice in the log.
    ''' </summary>
    Public Function SendAndLog(ByVal request As String) As String
        Dim result As String = StringTable.Text004
        ShowStatusAsync(StringTable.Text146 & request)
        result = SendTcpRequest(request)
        ShowStatusAsync(StringTable.Text147 & result)

        Return result
    End Function
    ''' <summary>
    ''' Parses a request into a header and a field list and routes it by header to the matching
    ''' yazarkasa method. The method's result is returned as text. The header is the text before the
    ''' first StringTable.Text149. The fields come from the part before StringTable.Text101, taking
    ''' the segment after the first Text149 and splitting it on StringTable.Text095.
    ''' </summary>
    Public Function DispatchCommand(ByVal request As String) As String
        Dim yenidendenendi As Boolean = False
' Both retry paths below jump back here, so parsing and dispatch run again from scratch after a
' reconnect.
detry:

        Dim result As String = StringTable.Text004

        ShowStatusAsync(StringTable.Text148 & request)
        Try
            ' A request without StringTable.Text149 fails on the field parsing just below with
            ' IndexOutOfRangeException. So does a command with fewer fields than its branch reads.
            ' The general Catch then returns the exception message.
            Dim baslikOzeti As String = request.Split(New String() {StringTable.Text149}, StringSplitOptions.None)(0)

            Dim mesaj As String() = request.Split(New String() {StringTable.Text101}, StringSplitOptions.None)(0).Split(New String() {StringTable.Text149}, StringSplitOptions.None)(1).Split(New String() {StringTable.Text095}, StringSplitOptions.None)

            If baslikOzeti = StringTable.Text150 Then
                ' The connection parameters are stored before connecting, so the reconnect paths
                ' in the Catch blocks reuse them.
                okcbaglanti_tip = mesaj(0)
                okcbaglanti_adres = mesaj(1)
                okcbaglanti_serino = mesaj(2)
                yoneticisifre = mesaj(4)
                result = yazarkasa.yazarkasabagla(mesaj(0), mesaj(1), mesaj(2), mesaj(3).ToLower, mesaj(4))

            ElseIf baslikOzeti = StringTable.Text151 Then
                result = yazarkasa.yazarkasakapat(mesaj(0))

            ElseIf baslikOzeti = StringTable.Text152 Then
                result = yazarkasa.yazarkasabilgial()

            ElseIf baslikOzeti = StringTable.Text153 Then
                result = yazarkasa.cekmeceac()
            ElseIf baslikOzeti = StringTable.Text154 Then
                result = yazarkasa.okcmesaj(mesaj(0))
            ElseIf baslikOzeti = StringTable.Text155 Then
                result = yazarkasa.getzno()

            ElseIf baslikOzeti = StringTable.Text156 Then
                result = yazarkasa.fiskopyasi(mesaj(0), mesaj(1), mesaj(2))

            ElseIf baslikOzeti = StringTable.Text157 Then
                result = yazarkasa.getfisno()
            ElseIf baslikOzeti = StringTable.Text158 Then
                result = yazarkasa.programlama_fislimit()
            ElseIf baslikOzeti = StringTable.Text159 Then
                result = yazarkasa.programlama_fisbaslik()
            ElseIf baslikOzeti = StringTable.Text160 Then
                result = yazarkasa.tip_fis()
            ElseIf baslikOzeti = StringTable.Text161 Then
                result = yazarkasa.tip_irsaliye(mesaj(0), mesaj(1), mesaj(2), mesaj(3))
            ElseIf baslikOzeti = StringTable.Text162 Then
                result = yazarkasa.tip_fatura(mesaj(0), mesaj(1), mesaj(2), mesaj(3), mesaj(4))
            ElseIf baslikOzeti = StringTable.Text163 Then
                result = yazarkasa.tip_efatura(mesaj(0), mesaj(1), mesaj(2), mesaj(3), mesaj(4))
            ElseIf baslikOzeti = StringTable.Text164 Then
                result = yazarkasa.tip_earsiv(mesaj(0), mesaj(1), mesaj(2), mesaj(3), mesaj(4))

            ElseIf baslikOzeti = StringTable.Text165 Then
                result = yazarkasa.tip_tahsilat(mesaj(0), mesaj(1), mesaj(2), mesaj(3), mesaj(4), mesaj(5))

            ElseIf baslikOzeti = StringTable.Text166 Then
                ' Amount fields are split on StringTable.Text095, so that character cannot travel
                ' inside a field; it arrives as StringTable.Text096 and is turned back after
                ' splitting.
                result = yazarkasa.tip_avansmakbuzu(mesaj(0), mesaj(1), Replace(mesaj(2), StringTable.Text096, StringTable.Text095))

            ElseIf baslikOzeti = StringTable.Text167 Then
                result = yazarkasa.tip_yemekfisi()

            ElseIf baslikOzeti = StringTable.Text168 Then
                result = yazarkasa.tip_giderpusulasi()


            ElseIf baslikOzeti = StringTable.Text169 Then
                result = yazarkasa.tip_kurumfaturatahsilat(mesaj(0), mesaj(1), Replace(mesaj(2), StringTable.Text096, StringTable.Text095), mesaj(3), mesaj(4), mesaj(5))

            ElseIf baslikOzeti = StringTable.Text170 Then
                result = yazarkasa.tip_kasagiris(Replace(mesaj(0), StringTable.Text096, StringTable.Text095))
            ElseIf baslikOzeti = StringTable.Text171 Then
                result = yazarkasa.tip_kasacikis(Replace(mesaj(0), StringTable.Text096, StringTable.Text095))

            ElseIf baslikOzeti = StringTable.Text172 Then
                ' mesaj(1) is not forwarded; the second parameter always receives
                ' StringTable.Text004.
                result = yazarkasa.evrak_satirsatis(mesaj(0), StringTable.Text004, Replace(mesaj(2), StringTable.Text096, StringTable.Text095), mesaj(3), Replace(mesaj(4), StringTable.Text096, StringTable.Text095), mesaj(5), mesaj(6), Replace(mesaj(7), StringTable.Text096, StringTable.Text095), mesaj(8))
            ElseIf baslikOzeti = StringTable.Text173 Then
                result = yazarkasa.evrak_satirsatiskdv(mesaj(0), StringTable.Text004, Replace(mesaj(2), StringTable.Text096, StringTable.Text095), mesaj(3), Replace(mesaj(4), StringTable.Text096, StringTable.Text095), mesaj(5), mesaj(6))
            ElseIf baslikOzeti = StringTable.Text174 Then
                result = yazarkasa.evrak_sepetyazdir()
            ElseIf baslikOzeti = StringTable.Text175 Then
                result = yazarkasa.evrak_belgekapat()
            ElseIf baslikOzeti = StringTable.Text176 Then
                result = yazarkasa.evrak_belgeiptal()
            ElseIf baslikOzeti = StringTable.Text177 Then
                result = yazarkasa.evrak_belgeodemekontrol()
            ElseIf baslikOzeti = StringTable.Text178 Then
                result = yazarkasa.evrak_aratoplam()
            ElseIf baslikOzeti = StringTable.Text179 Then
                result = yazarkasa.evrak_satiriptal(mesaj(0))
            ElseIf baslikOzeti = StringTable.Text180 Then
                result = yazarkasa.indirim_satir_yuzde(mesaj(0), mesaj(1))
            ElseIf baslikOzeti = StringTable.Text181 Then
                result = yazarkasa.indirim_yuzde(mesaj(0))
            ElseIf baslikOzeti = StringTable.Text182 Then
                result = yazarkasa.indirim_satir_tutar(Replace(mesaj(0), StringTable.Text096, StringTable.Text095), mesaj(1))


            ElseIf baslikOzeti = StringTable.Text183 Then
                result = yazarkasa.indirim_tutar(Replace(mesaj(0), StringTable.Text096, StringTable.Text095))


            ElseIf baslikOzeti = StringTable.Text184 Then
                result = yazarkasa.odeme_iptal(mesaj(0))


            ElseIf baslikOzeti = StringTable.Text185 Then
                result = yazarkasa.odeme_nakit(Replace(mesaj(0), StringTable.Text096, StringTable.Text095), mesaj(1), mesaj(2), mesaj(3), mesaj(4)) 'tektip_toplu

            ElseIf baslikOzeti = StringTable.Text186 Then
                ' Two literal zeros fill the second and third parameters. The amount comes from
                ' mesaj(1), not mesaj(0).
                result = yazarkasa.odeme(mesaj(0), 0, 0, Replace(mesaj(1), StringTable.Text096, StringTable.Text095), mesaj(2), mesaj(3), mesaj(4), mesaj(5))

            ElseIf baslikOzeti = StringTable.Text187 Then
                result = yazarkasa.odeme_kredi(Replace(mesaj(0), StringTable.Text096, StringTable.Text095), mesaj(1), mesaj(2), mesaj(3), mesaj(4), mesaj(5), mesaj(6))

            ElseIf baslikOzeti = StringTable.Text188 Then
                result = yazarkasa.odeme_yemekceki(Replace(mesaj(0), StringTable.Text096, StringTable.Text095), mesaj(1), mesaj(2), mesaj(3), mesaj(4), mesaj(5))

            ElseIf baslikOzeti = StringTable.Text189 Then
                result = yazarkasa.odeme_kapora(Replace(mesaj(0), StringTable.Text096, StringTable.Text095), mesaj(1), mesaj(2), mesaj(3), mesaj(4))


            ElseIf baslikOzeti = StringTable.Text190 Then
                result = yazarkasa.odeme_carihesap(Replace(mesaj(0), StringTable.Text096, StringTable.Text095), mesaj(1), mesaj(2), mesaj(3), mesaj(4))

            ElseIf baslikOzeti = StringTable.Text191 Then
                result = yazarkasa.odeme_giderpusulasi(Replace(mesaj(0), StringTable.Text096, StringTable.Text095), mesaj(1), mesaj(2), mesaj(3), mesaj(4))
            ElseIf baslikOzeti = StringTable.Text192 Then
                result = yazarkasa.odeme_ikram(Replace(mesaj(0), StringTable.Text096, StringTable.Text095), mesaj(1), mesaj(2), mesaj(3), mesaj(4))


            ElseIf baslikOzeti = StringTable.Text193 Then
                result = yazarkasa.odeme_mobil(Replace(mesaj(0), StringTable.Text096, StringTable.Text095), mesaj(1), mesaj(2), mesaj(3), mesaj(4))

            ElseIf baslikOzeti = StringTable.Text194 Then
                result = yazarkasa.odeme_odemesiz(Replace(mesaj(0), StringTable.Text096, StringTable.Text095), mesaj(1), mesaj(2), mesaj(3), mesaj(4))
            ElseIf baslikOzeti = StringTable.Text195 Then
                result = yazarkasa.odeme_puan(Replace(mesaj(0), StringTable.Text096, StringTable.Text095), mesaj(1), mesaj(2), mesaj(3), mesaj(4))
            ElseIf baslikOzeti = StringTable.Text196 Then
                result = yazarkasa.odeme_hediyeceki(Replace(mesaj(0), StringTable.Text096, StringTable.Text095), mesaj(1), mesaj(2), mesaj(3), mesaj(4))

            ElseIf baslikOzeti = StringTable.Text197 Then
                result = yazarkasa.odeme_bankatransferi(Replace(mesaj(0), StringTable.Text096, StringTable.Text095), mesaj(1), mesaj(2), mesaj(3), mesaj(4))

            ElseIf baslikOzeti = StringTable.Text198 Then
                result = yazarkasa.rapor_x()

            ElseIf baslikOzeti = StringTable.Text199 Then
                result = yazarkasa.rapor_z()

            ElseIf baslikOzeti = StringTable.Text200 Then
                result = yazarkasa.rapor_ekudetay()
            ElseIf baslikOzeti = StringTable.Text201 Then
                result = yazarkasa.rapor_gunsonu(mesaj(0))
            ElseIf baslikOzeti = StringTable.Text202 Then
                result = yazarkasa.rapor_ekubelgeokumazno(mesaj(0), mesaj(1), mesaj(2), mesaj(3), mesaj(4))
            ElseIf baslikOzeti = StringTable.Text203 Then
                result = yazarkasa.rapor_ekubelgeokumafisno(mesaj(0), mesaj(1), mesaj(2))
            ElseIf baslikOzeti = StringTable.Text204 Then
                result = yazarkasa.rapor_malibellekraporuz(mesaj(0), mesaj(1))
            ElseIf baslikOzeti = StringTable.Text205 Then
                result = yazarkasa.rapor_malibellekraporutarih(mesaj(0), mesaj(1))
            ElseIf baslikOzeti = StringTable.Text206 Then
                result = yazarkasa.rapor_ekubelgeokumadonemsel(mesaj(0), mesaj(1), mesaj(2))
            ElseIf baslikOzeti = StringTable.Text207 Then
                result = yazarkasa.programlama_doviz(mesaj(0))
            ElseIf baslikOzeti = StringTable.Text208 Then
                result = yazarkasa.programlama_dovizyaz(mesaj(0), mesaj(1), mesaj(2), mesaj(3))
            ElseIf baslikOzeti = StringTable.Text209 Then
                result = yazarkasa.programlama_fislimityaz(mesaj(0))

            ElseIf baslikOzeti = StringTable.Text210 Then
                result = yazarkasa.programlama_fisbaslikyaz(mesaj(0), mesaj(1), mesaj(2), mesaj(3), mesaj(4), mesaj(5), mesaj(6), mesaj(7), mesaj(8), mesaj(9))
            ElseIf baslikOzeti = StringTable.Text211 Then
                result = yazarkasa.programlama_bankalistesi()
            ElseIf baslikOzeti = StringTable.Text212 Then
                result = yazarkasa.programlama_yemekcekilistesi()
            ElseIf baslikOzeti = StringTable.Text213 Then
                result = yazarkasa.programlama_kdvlistesi()
            ElseIf baslikOzeti = StringTable.Text214 Then
                result = yazarkasa.programlama_departmanlistesi()
            ElseIf baslikOzeti = StringTable.Text215 Then
                result = yazarkasa.programlama_departmanyaz(mesaj(0))
            ElseIf baslikOzeti = StringTable.Text216 Then
                ' ToString is applied because this is the one branch whose call result is
                ' converted explicitly before being stored in the String result.
                result = yazarkasa.kasiyerlogin(mesaj(0), mesaj(1)).ToString
            ElseIf baslikOzeti = StringTable.Text217 Then
                result = yazarkasa.kasiyerlogout()
            Else
                ' Unknown headers are not errors: the reply is StringTable.Text218 followed by the
                ' header that was received.
                result = StringTable.Text218 & baslikOzeti
            End If

            ' Three specific device replies are replaced by StringTable.Text029, so callers see a
            ' single value for all three.
            If result = StringTable.Text219 Or result = StringTable.Text220 Or result = StringTable.Text221 Then
                result = StringTable.Text029 'cihaza ulaşma olayı için
            End If


            ShowStatusAsync(StringTable.Text222 & result)

            Return result
        Catch nullEx As NullReferenceException
            ' A NullReferenceException gets one reconnect and retry. The flag survives the GoTo
            ' because it is declared above the label, so a second one returns its message.
            If yenidendenendi Then
                ShowStatusAsync(StringTable.Text222 & nullEx.Message)
                Return nullEx.Message
            End If
            yenidendenendi = True
            yazarkasa.yazarkasakapat(okcbaglanti_serino)
            ' The fourth argument is 0 here rather than the lowercased value from the original
            ' connect command.
            yazarkasa.yazarkasabagla(okcbaglanti_tip, okcbaglanti_adres, okcbaglanti_serino, 0, yoneticisifre)

            GoTo detry

        Catch ex As Exception

            ' Only these two exception messages trigger a reconnect. This path does not set
            ' yenidendenendi, so it repeats for as long as one of them keeps occurring.
            If ex.Message = StringTable.Text223 Or ex.Message = StringTable.Text224 Then
                yazarkasa.yazarkasakapat(okcbaglanti_serino)
                yazarkasa.yazarkasabagla(okcbaglanti_tip, okcbaglanti_adres, okcbaglanti_serino, 0, yoneticisifre)

                GoTo detry
            End If
            ' Any other exception is logged and its message becomes the command result, in the
            ' same form as a device reply.
            ShowStatusAsync(StringTable.Text222 & ex.Message)
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Takes the bytes the string has in Encoding.Default and reads them back as UTF-8. When
    ''' Default is a single-byte code page, the text changes unless it is plain ASCII.
    ''' </summary>
    Public Function ReencodeToUtf8(ByVal text As String) As String
        Dim rrr As Byte() = System.Text.Encoding.Default.GetBytes(text)
        Dim strr = System.Text.Encoding.UTF8.GetString(rrr)
        Return strr
    End Function

    ''' <summary>
    ''' Pairs an untyped kind value with a Double amount; the module keeps one instance in the
    ''' shared indirim field.
    ''' </summary>
    Structure Discount

        Dim tip As Object
        Dim tutar As Double
    End Structure
End Module
End Namespace
