''' <summary>Common print settings: the SEQ number printed in the page header.</summary>
Public Class clsCommDB
    Public mintPrintSEQ_999 As Integer
End Class
