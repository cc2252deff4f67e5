''' <summary>
''' Pairs two Decimal values, FCSale and FCMargin, and has no behaviour of its own.
''' </summary>
Public Class clsSaleMargin

    Public Property FCSale As Decimal

    Public Property FCMargin As Decimal

End Class
