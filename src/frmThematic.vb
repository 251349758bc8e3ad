''' <summary>
''' Legend of the thematic labels: form1 writes the five class bounds into lbl1 (highest class)
''' to lbl5 (lowest) before Show.
''' </summary>
Public Class frmThematic

End Class
