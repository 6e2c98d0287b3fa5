''' <summary>
''' The special-price list's layout and queries, saved to SpecialPrice.xml by field name.
''' </summary>
<Serializable()>
Public Structure TypeSpecialPriceFormInfo
    Public aColumnInfo() As TypeSpecialPriceGridColumnInfo
    Public Sort As String
    Public SqlCreateTable As String
    Public SqlQuery As String
    Public DefaultSearchOption As String
    Public maxmized As Boolean
    Public FormWidth As Integer
    Public FormHeight As Integer
    Public Left As Integer
    Public Top As Integer
End Structure
