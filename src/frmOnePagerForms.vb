' The four one-pagers the market code opens by name (form1.Events, form1.PointsAndLabels, form1.TradeAreas, the trees). All
' are frmOnePager; only the outlet table differs.

' Chile Boliches: its outlets are in BOLICHES.
Public Class frmOnePagerOil
    Inherits frmOnePager

    Public Sub New()
        TableName = "BOLICHES"
    End Sub
End Class

' MODEL JPCST.
Public Class frmOnePAGER_JP
    Inherits frmOnePager
End Class

' MODEL HOCST.
Public Class OnePAGERHonduras
    Inherits frmOnePager
End Class

' MODEL LAGAS.
Public Class frmOnePAGERgasLat
    Inherits frmOnePager
End Class
