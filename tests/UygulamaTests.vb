''' <summary>
''' The two starts against the register stand-in: the command service as a separate App.exe gmp3
''' process, and the test screen driven by its buttons.
''' </summary>
Public Class UygulamaTests
    Inherits Ecr

    <Fact>
    Sub KomutServisi()
        ' Started from another folder, as another program would start it.
        Dim servis = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(Application.StartupPath, "App.exe") & """ gmp3") With {.WorkingDirectory = IO.Path.GetTempPath(), .UseShellExecute = False})
        Try
            Assert.True(Bekle(Function()
                                  Try
                                      Using deneme As New Net.Sockets.TcpClient("127.0.0.1", 11000)
                                      End Using
                                      Return True
                                  Catch ex As Net.Sockets.SocketException
                                      Return False
                                  End Try
                              End Function), "the service did not listen on 11000")
            ' A client that drops its connection mid-request does not stop the service.
            Dim kopan As New Net.Sockets.TcpClient("127.0.0.1", 11000)
            kopan.GetStream().Write(Text.Encoding.UTF8.GetBytes("tip_fis("), 0, 8)
            kopan.Client.LingerState = New Net.Sockets.LingerOption(True, 0)
            kopan.Client.Close()
            ' A request the service never sees the end of would wait for ever: each gets 20 seconds.
            Dim gonder = Function(komut As String)
                             Dim yanit = Task.Run(Function() __KodCalistir11000(komut))
                             Assert.True(yanit.Wait(20000), "no answer to " & komut)
                             Return yanit.Result
                         End Function
            Assert.Equal("0", gonder("yazarkasayabagla(ws," & Adres & ",0,0,0000)"))
            Assert.StartsWith("Departmanlar--1|1|GIDA|0|0~", gonder("yazarkasabilgial()"))
        Finally
            servis.Kill()
        End Try
    End Sub

    <Fact>
    Sub TestEkrani()
        Using ekran As New Frm_Gmp3Test
            ekran.Show()
            Dim dugme = Function(ad As String) CType(ekran.Controls(ad), Button)
            ekran.Controls("TextBox1").Text = Adres
            dugme("Button10").PerformClick()
            dugme("Button9").PerformClick()
            Assert.True(dugme("dep6").Visible)
            Assert.Equal("ELEKTRONİK", dugme("dep6").Text)
            dugme("btn_fis").PerformClick()
            ekran.Controls("txt_tutardepartman").Text = "12,50"
            dugme("dep2").PerformClick()
            dugme("btn_sepet").PerformClick()
            Dim satir = Alinan("batch_sale")("data")("item")(0)
            Assert.Equal("İÇECEK", satir("name").ToString())
            Assert.Equal(1250, CInt(satir("price")))
            Assert.Equal("12,50", ekran.Controls("txt_tutarodeme").Text)
            dugme("btn_nakit").PerformClick()
            Assert.Equal(1250, CInt(Alinan("payment")("data")("payments")(0)("price")))
            dugme("btn_avans").PerformClick()
            Assert.Equal(1250, CInt(Alinan("open_receipt")("data")("invoice")("invoiceAmount")))
        End Using
    End Sub
End Class
