Namespace FenvoVia.PackandShip
''' <summary>
''' The pack slip: the order's parameters and its line items (PackListLineItem) as data source.
''' </summary>
Public Class rptPackSlip

End Class
End Namespace
