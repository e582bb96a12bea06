Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' The device jobs, run through __KodCalistir as Frm_Ana calls it, against the register stand-in.
''' </summary>
Public Class CihazTests
    Inherits Ecr

    <Fact>
    Sub BaglanVeEslestir()
        Baglan()
        Assert.Equal("0", __KodCalistir("yazarkasayabagla(seriport," & Adres & ",0,0,0000)"))
        Alinan("pair")
        Using depo As New X509Store("Root", StoreLocation.CurrentUser)
            depo.Open(OpenFlags.ReadWrite)
            Dim kurulan = depo.Certificates.Find(X509FindType.FindByThumbprint, KokParmakIzi, False)
            Assert.Equal(1, kurulan.Count)
            depo.Remove(kurulan(0))
        End Using
    End Sub

    <Fact>
    Sub BosPortaBaglanti()
        ' BosPort frees its port at once, so nothing listens there; the failure must come back as
        ' text starting "Error: " rather than as an exception.
        Assert.StartsWith("Error: ", __KodCalistir("yazarkasayabagla(ws,ws://127.0.0.1:" & BosPort() & "/orders,0,0,0000)"))
    End Sub

    <Fact>
    Sub BaglantiyiKapat()
        Baglan()
        Assert.Equal("0", __KodCalistir("yazarkasakapat(0)"))
        Assert.True(Bekle(Function() Satir("closed") IsNot Nothing))
        ' A socket already closed must not throw out of it either.
        Assert.Equal("0", __KodCalistir("yazarkasakapat(0)"))
    End Sub

    <Fact>
    Sub BilgiVeListeler()
        Baglan()
        ' Each department is id|tax|name|priceLimit|price followed by "~". For example, id 6 with
        ' tax 20 and priceLimit 50000 gives "6|20|ELEKTRONİK|50000|0~".
        Assert.Equal("Departmanlar--1|1|GIDA|0|0~2|10|İÇECEK|0|0~3|20|TEMİZLİK|0|0~4|20|KIRTASİYE|0|0~5|10|TEKSTİL|0|0~6|20|ELEKTRONİK|50000|0~",
                     __KodCalistir("yazarkasabilgial()"))
        ' yazarkasabilgial also asks for the cashier list, after the departments.
        Alinan("get_cashiers")
        Assert.Equal({"GIDA", "İÇECEK", "TEMİZLİK", "KIRTASİYE", "TEKSTİL", "ELEKTRONİK"}, deps.Select(Function(d) d.name))
        Assert.Equal(50000, deps(5).priceLimit)
        Dim kdv = __KodCalistir("programlama_kdvlistesi()")
        Assert.StartsWith("KDV Listesi--[", kdv)
        Assert.Contains("{""rate"":10}", kdv)
    End Sub

    <Fact>
    Sub KasiyerGirisCikis()
        Baglan()
        Assert.Equal("0", __KodCalistir("kasiyerlogin(1,1234)"))
        Dim giris = Alinan("cashier_login")("data")
        Assert.Equal("AHMET", giris("name").ToString())
        Assert.Equal("1234", giris("password").ToString())
        Assert.Equal("Kasiyer adı veya şifresi hatalı", __KodCalistir("kasiyerlogin(2,1234)"))
        Assert.Equal("0", __KodCalistir("kasiyerlogout()"))
    End Sub

    <Fact>
    Sub FisSepeti()
        Baglan()
        __KodCalistir("yazarkasabilgial()")
        Assert.Equal("0", __KodCalistir("tip_fis()"))
        ' Lines of a receipt wait in the basket: nothing is sent, and the answer is empty.
        Assert.Equal("", __KodCalistir("evrak_satirsatis(ELMA,,1,1,12.25,0,0,0,949)"))
        Assert.Equal("", __KodCalistir("evrak_satirsatis(MADEN SUYU,,2,2,7.50,0,0,0,949)"))
        ' 12.25 × 1 + 7.50 × 2 = 27.25, printed with a comma as the decimal mark. So the third
        ' argument is the quantity and the fourth is the department.
        Assert.Equal("27,25", __KodCalistir("evrak_aratoplam()"))
        Assert.Equal("0", __KodCalistir("evrak_sepetyazdir()"))
        Dim satirlar = Alinan("batch_sale")("data")("item")
        Assert.Equal(2, satirlar.Count())
        Assert.Equal({"ELMA", "MADEN SUYU"}, satirlar.Select(Function(s) s("name").ToString()))
        ' Prices are sent in hundredths: 12.25 becomes 1225 and 7.50 becomes 750.
        Assert.Equal({1225, 750}, satirlar.Select(Function(s) CInt(s("price"))))
        ' Each line's vat is its department's tax from the table: department 1 gives 1, department
        ' 2 gives 10.
        Assert.Equal({1, 10}, satirlar.Select(Function(s) CInt(s("vat"))))
        Assert.Equal(2.0, CDbl(satirlar(1)("quantity")))
    End Sub

    <Fact>
    Sub BelgeTipleri()
        Baglan()
        __KodCalistir("yazarkasabilgial()")
        Dim belgeler = {
            ("tip_fatura(12345678901,PRS,1,20261215,949)", "INVOICE_STANDARD"),
            ("tip_efatura(12345678901,PRS,1,20261215,949)", "INVOICE_WAYBILL_E"),
            ("tip_earsiv(12345678901,PRS,1,20261215,949)", "INVOICE_WAYBILL_E_ARCHIVE"),
            ("tip_avansmakbuzu(MITATEC TEST,11111111111,100.50)", "ADVANCE_COLLECTION"),
            ("tip_yemekfisi()", "FOOD"),
            ("tip_kurumfaturatahsilat(123,456,20261215,100,FIRMA,0)", "INVOICE_CURRENT_COLLECTION"),
            ("tip_tahsilat(MITATEC GRUP,11111111111,100.50,PRS,1234,15102024)", "INVOICE_CURRENT_COLLECTION")}
        Dim fatura As Newtonsoft.Json.Linq.JToken = Nothing
        For Each belge In belgeler
            Assert.Equal("0", __KodCalistir(belge.Item1))
            fatura = Alinan("open_receipt")("data")("invoice")
            Assert.Equal(belge.Item2, fatura("docType").ToString())
            Assert.Equal("0", __KodCalistir("evrak_belgeiptal()"))
        Next
        ' tip_tahsilat's amount, like every other, is read with "." as the decimal mark.
        Assert.Equal(10050, CInt(fatura("invoiceAmount")))
        Assert.Equal("0", __KodCalistir("tip_fatura(12345678901,PRS,1,20261215,949)"))
        ' Outside a basket each line goes to the register at once.
        Assert.Equal("0", __KodCalistir("evrak_satirsatis(KALEM,,2,3,5.00,0,0,0,949)"))
        Dim satir = Alinan("add_item")("data")("item")(0)
        Assert.Equal("KALEM", satir("name").ToString())
        Assert.Equal(500, CInt(satir("price")))
        Assert.Equal(3, CInt(satir("departmentNo")))
        Assert.Equal(20, CInt(satir("vat")))
    End Sub

    <Fact>
    Sub SatisLimitleri()
        Baglan()
        __KodCalistir("yazarkasabilgial()")
        __KodCalistir("tip_fis()")
        ' 12000.01 is refused on the receipt limit before any department check.
        Assert.Equal("Fiş Limiti Aşıldı", __KodCalistir("evrak_satirsatis(ALTIN,,1,1,12000.01,0,0,0,949)"))
        ' Department 6's priceLimit of 50000 is in hundredths: 500.01 gives 50001, which is over
        ' the limit, while 500.00 gives exactly 50000 and is accepted.
        Assert.Equal("Departman Limiti Aşıldı", __KodCalistir("evrak_satirsatis(TELEFON,,1,6,500.01,0,0,0,949)"))
        Assert.Equal("", __KodCalistir("evrak_satirsatis(KABLO,,1,6,500.00,0,0,0,949)"))
        For i = 2 To 60
            Assert.Equal("", __KodCalistir("evrak_satirsatis(KALEM,,1,1,1.00,0,0,0,949)"))
        Next
        Assert.Equal("Satır Sayısı Aşıldı", __KodCalistir("evrak_satirsatis(KALEM,,1,1,1.00,0,0,0,949)"))
    End Sub

    <Fact>
    Sub Indirimler()
        Baglan()
        __KodCalistir("yazarkasabilgial()")
        __KodCalistir("tip_fis()")
        __KodCalistir("evrak_satirsatis(ELMA,,1,1,100.00,0,0,0,949)")
        Assert.Equal("0", __KodCalistir("indirim_tutar(10.50)"))
        ' 100.00 − 10.50 = 89.50, shown without its trailing zero as "89,5".
        Assert.Equal("89,5", __KodCalistir("evrak_aratoplam()"))
        Assert.Equal("0", __KodCalistir("indirim_yuzde(5)"))
        Assert.Equal("0", __KodCalistir("evrak_sepetyazdir()"))
        Dim indirimler = Alinan("batch_sale")("data")("receiptOps")
        Assert.Equal("DISCOUNT_BY_AMOUNT", indirimler(0)("operationType").ToString())
        ' The amount discount is sent in hundredths (10.50 becomes 1050), but the percentage is
        ' sent as is (5).
        Assert.Equal({1050, 5}, indirimler.Select(Function(i) CInt(i("amount"))))
        ' The discount set last rides on the payment too.
        Assert.Equal("0", __KodCalistir("odeme_nakit(89.50,949,m1,m2,m3)"))
        Assert.Equal(5, CInt(Alinan("payment")("data")("payments")(0)("receiptOps")(0)("amount")))
    End Sub

    <Fact>
    Sub OdemelerVeNumaralar()
        Baglan()
        __KodCalistir("yazarkasabilgial()")
        Assert.Equal("0", __KodCalistir("rapor_z()"))
        __KodCalistir("tip_fis()")
        __KodCalistir("evrak_satirsatis(ELMA,,1,1,100.00,0,0,0,949)")
        __KodCalistir("evrak_sepetyazdir()")
        ' Each entry is a command, the payment type code it must send, and the price in
        ' hundredths. 10 + 20 + 30 + 40 = 100 covers the 100.00 line, so the fourth payment closes
        ' the receipt.
        Dim odemeler = {("odeme_nakit(10.00,949,m1,m2,m3)", 0, 1000), ("odeme_kredi(20.00,1,2,949,m1,m2,m3)", 3, 2000),
                        ("odeme_yemekceki(30.00,5,949,m1,m2,m3)", 5, 3000), ("odeme(1,40.00,949,m1,m2,m3)", 1, 4000)}
        For Each odeme In odemeler
            Assert.Equal("0", __KodCalistir(odeme.Item1))
            Dim gonderilen = Alinan("payment")("data")("payments")(0)
            Assert.Equal(odeme.Item2, CInt(gonderilen("type")))
            Assert.Equal(odeme.Item3, CInt(gonderilen("price")))
        Next
        ' The register numbered this receipt 1 in Z 2, after the Z report above.
        Assert.Equal("1", __KodCalistir("getfisno()"))
        Assert.Equal("2", __KodCalistir("getzno()"))
        Assert.Equal("Açık belge yok", __KodCalistir("odeme_nakit(1.00,949,m1,m2,m3)"))
    End Sub

    <Fact>
    Sub BelgeIptalVeKontrol()
        Baglan()
        __KodCalistir("tip_yemekfisi()")
        Assert.Equal("0", __KodCalistir("evrak_belgeiptal()"))
        Alinan("cancel_receipt")
        ' An open receipt found by the check is cancelled; with none open nothing is cancelled.
        __KodCalistir("tip_yemekfisi()")
        __KodCalistir("evrak_belgeodemekontrol()")
        Alinan("receipt_status")
        Alinan("cancel_receipt")
        __KodCalistir("evrak_belgeodemekontrol()")
        Alinan("receipt_status")
        Assert.Equal({"open_receipt", "cancel_receipt", "open_receipt", "receipt_status", "cancel_receipt", "receipt_status"}, Tipler())
    End Sub

    <Fact>
    Sub Raporlar()
        Baglan()
        ' Each report command sends the message type paired with it and answers "0".
        For Each rapor In {("rapor_x()", "x_report"), ("rapor_z()", "z_report"), ("rapor_gunsonu()", "day_end")}
            Assert.Equal("0", __KodCalistir(rapor.Item1))
            Alinan(rapor.Item2)
        Next
    End Sub
End Class
