''' <summary>
''' Exposes a price with its unit, PO number, PPO_ID and grade-from-PO flag.
''' </summary>
Public Class frmGrade

    Public Property Price As Double
    Public Property PriceUOM As String
    Public Property bGradeFromPO As Boolean
    Public Property PONo As String
    Public Property PPO_ID As String
End Class
