Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' One opening stock row as the entry screen sends it to PharmacyStoreBLL.SaveOpeningStock.
    ''' Quantity and rates are already converted to single units.
    ''' </summary>
    Public Class OpeningStockDTO
        Public Property ITC_DOCNO As String
        Public Property DocDate As Date
        Public Property DocType As Char
        Public Property SlNo As String
        Public Property ItemCode As String
        Public Property StoreCode As String
        Public Property HoCode As String
        Public Property SupplierCode As String
        Public Property BatchNo As String
        Public Property BatchReqd As Char
        Public Property ExpDate As Date
        Public Property Qty As Double
        Public Property PurType As Char
        Public Property PurRate As Double
        Public Property MrpType As Char
        Public Property OriginalMrp As Double
        Public Property Mrp As Double
        Public Property TaxCode As String
        Public Property ITN_STRIP As Integer
        Public Property ITN_PACK As Integer
        Public Property Saved As Boolean
        Public Property Removed As Boolean
    End Class

End Namespace
