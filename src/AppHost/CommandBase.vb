Namespace AppHost
''' <summary>
''' Abstract base with no fields and no method bodies: it cannot be instantiated, and a concrete
''' subclass must override every member below before it compiles. Callers holding a CommandBase
''' reference can then call any member without knowing which subclass answers.
''' </summary>
Public MustInherit Class CommandBase
    ''' <summary>
    ''' Takes five positional String arguments with no defaults or Optional markers, so every caller
    ''' must pass all five in order. The base does no parsing or null checks, so handling of Nothing
    ''' or empty text is left to the override.
    ''' </summary>
    Public MustOverride Function yazarkasabagla(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    ''' <summary>
    ''' Like every member here, this returns a String, so any success or failure signal must be
    ''' encoded in that text by the override and read back by the caller.
    ''' </summary>
    Public MustOverride Function yazarkasakapat(value1 As String) As String
    ''' <summary>
    ''' Parameterless members like this one declare no input, so whatever they need must come from
    ''' state held by the implementing subclass.
    ''' </summary>
    Public MustOverride Function yazarkasabilgial() As String
    ''' <summary>
    ''' The leading underscore is part of the public name, and the override must match it exactly.
    ''' </summary>
    Public MustOverride Function _hatakodlari(value1 As String) As String
    Public MustOverride Function cekmeceac() As String
    Public MustOverride Function getzno() As String
    ''' <summary>
    ''' Each name is declared once, with no overloads, so a call resolves by name alone. Changing a
    ''' parameter count here breaks every subclass and every caller at the same time.
    ''' </summary>
    Public MustOverride Function getfisno() As String
    Public MustOverride Function fiskopyasi(value1 As String, value2 As String, value3 As String) As String
    Public MustOverride Function kasiyerlogin(value1 As String, value2 As String) As String
    Public MustOverride Function kasiyerlogout() As String
    Public MustOverride Function okcmesaj(value1 As String) As String
    Public MustOverride Function okcmesaj_persampos() As String
    ''' <summary>
    ''' The tip_ members take between zero and six String arguments. Parameter names value1 onward
    ''' carry no meaning the compiler can check, so implementers and callers must agree on the
    ''' position of each value.
    ''' </summary>
    Public MustOverride Function tip_fis() As String
    Public MustOverride Function tip_irsaliye(value1 As String, value2 As String, value3 As String, value4 As String) As String
    ''' <summary>
    ''' This member and the two after it share an identical five-String signature, so passing
    ''' arguments to the wrong one of the three still compiles.
    ''' </summary>
    Public MustOverride Function tip_fatura(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function tip_efatura(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function tip_earsiv(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function tip_avansmakbuzu(value1 As String, value2 As String, value3 As String) As String
    Public MustOverride Function tip_otopark(value1 As String, value2 As String) As String
    Public MustOverride Function tip_giderpusulasi() As String
    Public MustOverride Function tip_kasagiris(value1 As String) As String
    Public MustOverride Function tip_kasacikis(value1 As String) As String
    Public MustOverride Function tip_yemekfisi() As String
    Public MustOverride Function tip_tahsilat(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String, value6 As String) As String
    Public MustOverride Function tip_kurumfaturatahsilat(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String, value6 As String) As String
    ''' <summary>
    ''' The evrak_ members share a prefix, but the base imposes no call order among them; any
    ''' required sequence must be enforced by the implementation.
    ''' </summary>
    Public MustOverride Function evrak_aratoplam() As String
    Public MustOverride Function evrak_satiriptal(value1 As String) As String
    Public MustOverride Function evrak_belgeiptal() As String
    Public MustOverride Function evrak_belgeodemekontrol() As String
    Public MustOverride Function evrak_belgekapat() As String
    ''' <summary>
    ''' All nine arguments arrive as text. Any numeric values among them stay text here, so
    ''' conversion and culture-dependent parsing belong to the override.
    ''' </summary>
    Public MustOverride Function evrak_satirsatis(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String, value6 As String, value7 As String, value8 As String, value9 As String) As String
    Public MustOverride Function evrak_sepetyazdir() As String
    Public MustOverride Function evrak_satirsatiskdv(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String, value6 As String, value7 As String) As String
    ''' <summary>
    ''' Within the indirim_ group, signatures come in matching pairs: the two satir members each
    ''' take two Strings, and the other two each take one. Swapping the paired names at a call site
    ''' therefore compiles without error.
    ''' </summary>
    Public MustOverride Function indirim_satir_yuzde(value1 As String, value2 As String) As String
    Public MustOverride Function indirim_satir_tutar(value1 As String, value2 As String) As String
    Public MustOverride Function indirim_tutar(value1 As String) As String
    Public MustOverride Function indirim_yuzde(value1 As String) As String
    Public MustOverride Function rapor_x() As String
    Public MustOverride Function rapor_z() As String
    Public MustOverride Function rapor_gunsonu(value1 As String) As String
    ''' <summary>
    ''' The three rapor_ekubelgeokuma members take three, five and three arguments respectively, so
    ''' they cannot be substituted for one another without changing the argument list.
    ''' </summary>
    Public MustOverride Function rapor_ekubelgeokumadonemsel(value1 As String, value2 As String, value3 As String) As String
    Public MustOverride Function rapor_ekubelgeokumazno(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function rapor_ekubelgeokumafisno(value1 As String, value2 As String, value3 As String) As String
    Public MustOverride Function rapor_malibellekraporutarih(value1 As String, value2 As String) As String
    Public MustOverride Function rapor_malibellekraporuz(value1 As String, value2 As String) As String
    Public MustOverride Function rapor_ekudetay() As String
    ''' <summary>
    ''' odeme takes eight arguments, while most odeme_ variants take five. A variant's arguments
    ''' cannot be forwarded to odeme as they stand without filling the extra positions.
    ''' </summary>
    Public MustOverride Function odeme(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String, value6 As String, value7 As String, value8 As String) As String
    Public MustOverride Function odeme_nakit(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function odeme_kredi(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String, value6 As String, value7 As String) As String
    Public MustOverride Function odeme_puan(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function odeme_yemekceki(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String, value6 As String) As String
    Public MustOverride Function odeme_mobil(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function odeme_giderpusulasi(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function odeme_carihesap(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function odeme_odemesiz(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function odeme_kapora(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function odeme_ikram(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function odeme_bankatransferi(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function odeme_hediyeceki(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    ''' <summary>
    ''' Unlike the other odeme_ members, this takes a single argument.
    ''' </summary>
    Public MustOverride Function odeme_iptal(value1 As String) As String
    ''' <summary>
    ''' The members here ending in yaz take arguments, while their counterparts without that suffix
    ''' take none.
    ''' </summary>
    Public MustOverride Function programlama_fislimityaz(value1 As String) As String
    Public MustOverride Function programlama_fislimit() As String
    Public MustOverride Function programlama_fisbaslik() As String
    ''' <summary>
    ''' With ten String arguments, this is the widest signature in the class and the easiest to
    ''' misorder at a call site.
    ''' </summary>
    Public MustOverride Function programlama_fisbaslikyaz(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String, value6 As String, value7 As String, value8 As String, value9 As String, value10 As String) As String
    Public MustOverride Function programlama_bankalistesi() As String
    Public MustOverride Function programlama_yemekcekilistesi() As String
    Public MustOverride Function programlama_kdvlistesi() As String
    Public MustOverride Function programlama_departmanlistesi() As String
    Public MustOverride Function programlama_departmanyaz(value1 As String) As String
    Public MustOverride Function programlama_doviz(value1 As String) As String
    ''' <summary>
    ''' Last abstract member. Adding another MustOverride after it forces every existing subclass to
    ''' implement the new member before the project compiles again.
    ''' </summary>
    Public MustOverride Function programlama_dovizyaz(value1 As String, value2 As String, value3 As String, value4 As String) As String
End Class
End Namespace
