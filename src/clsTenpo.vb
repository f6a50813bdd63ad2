''' <summary>
''' Store lookup in the store master (columns KAISYA, CD, NM): set mintKAISYA and mintCD, then
''' fncTENPO_Check finds the store and sets mstrTENPO_Name.
''' </summary>
Public Class clsTenpo
    Public mdtTENPO As DataTable
    Public mintKAISYA As Integer
    Public mintCD As Integer
    Public mstrTENPO_Name As String

    ''' <summary>True with mstrTENPO_Name set when the company has the store; False otherwise.</summary>
    Public Function fncTENPO_Check() As Boolean
        For Each dr As DataRow In mdtTENPO.Rows
            If CInt(dr!KAISYA) = mintKAISYA AndAlso CInt(dr!CD) = mintCD Then
                mstrTENPO_Name = CStr(dr!NM)
                Return True
            End If
        Next
        Return False
    End Function
End Class
