Namespace EvveRia.Landedor.Evrak
''' <summary>
''' Values come from declaration order, 0 to 8; inserting or reordering renumbers them.
''' </summary>
Public Enum EvrakTipi
    INVOICE_STANDARD '0	Standart e-Fatura
    INVOICE_E '1	e-Fatura
    INVOICE_E_ARCHIVE '2	e-Arşiv Fatura
    INVOICE_WAYBILL_E '3	e-İrsaliye
    INVOICE_WAYBILL_E_ARCHIVE '4	e-Arşiv İrsaliye
    INVOICE_COLLECTION '5	e-Tahsilat
    INVOICE_CURRENT_COLLECTION '6	e-Cari Tahsilat
    ADVANCE_COLLECTION '7	e-Avans Tahsilatı
    FOOD '8	e-Gıda
End Enum
End Namespace
