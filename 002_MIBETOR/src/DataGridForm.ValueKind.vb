' Adds to DataGridForm a private enum with six integer-backed members.
Partial Class DataGridForm
    Inherits MainForm2

    ''' <summary>
    ''' Members hold consecutive values 0 through 5, matching declaration order.
    ''' </summary>
    Private Enum ValueKind As Integer
        Value0 = 0
        Value1 = 1
        Value2 = 2
        Value3 = 3
        Value4 = 4
        Value5 = 5
    End Enum
End Class
