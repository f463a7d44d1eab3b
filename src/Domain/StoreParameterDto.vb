Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' The common parameters of a pharmacy store.
    ''' </summary>
    Public Class StoreParameterDto
        Public Property PSC_CESS As Decimal
    End Class

End Namespace
