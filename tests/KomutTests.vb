''' <summary>
''' Commands as Frm_Ana hands them to __KodCalistir, with the device object that gmp3 mode makes.
''' </summary>
Public Class KomutTests
    Sub New()
        IO.Directory.CreateDirectory("log")
        yazarkasa = New OKC_Landedor
    End Sub

    <Fact>
    Sub BilinmeyenKomut()
        Assert.Equal("HATALI KOMUT : yokkomut", __KodCalistir("yokkomut()"))
    End Sub

    <Fact>
    Sub CihazdaOlmayanUye()
        Assert.Equal("YOK", __KodCalistir("cekmeceac()"))
    End Sub

    <Fact>
    Sub BelgeBaslatilmadanSatis()
        Assert.Equal("Belge Başlatılmamış", __KodCalistir("evrak_satirsatis(ELMA,,1,1,10.00,0,0,0,949)"))
    End Sub

    <Fact>
    Sub BelgeBaslatilmadanIndirim()
        ' No basket to discount: after one reconnect and retry the error comes back as text.
        Dim yanit = Task.Run(Function() __KodCalistir("indirim_tutar(5)"))
        Assert.True(yanit.Wait(20000), "indirim_tutar gave no answer")
        Assert.StartsWith("Object reference not set to an instance of an object", yanit.Result)
    End Sub

    <Fact>
    Sub YardimciIslevler()
        Assert.Equal(&HBB3DUS, CalculateCRC16(Text.Encoding.ASCII.GetBytes("123456789"), 0, 0))
        Assert.True(isValidPort(11000))
        Assert.False(isValidPort(0))
        Assert.Equal(New Byte() {&HDE}, GetByteArrayISO_8859_9("Ş"))
        For Each mesaj In {Landedor.OKC.str_departmanekle, Landedor.OKC.str_satirsil, Landedor.OKC.str_satirsatis}
            Newtonsoft.Json.Linq.JObject.Parse(mesaj)
        Next
    End Sub
End Class
