''' <summary>
''' Serializable record of one grid column's display settings (name, visibility, width, position,
''' caption, format, alignment), plus flags for the right menu and search bar.
''' </summary>
<Serializable(), Runtime.InteropServices.Guid("261191BA-B8F0-401A-8D8A-9470F4B4FFEF")> _
Public Structure TypeSpecialPriceGridColumnInfo
    Public Name As String
    Public Visible As Boolean
    Public Width As Integer
    Public AddToRightMenu As Boolean
    Public AddToSearchBar As Boolean
    Public DisplayIndex As Integer
    Public Caption As String
    Public Format As String
    ''' <summary>
    ''' A plain Integer, so nothing here limits it to the alignment values listed below.
    ''' </summary>
    Public TextAlignment As Integer
    '    AlignmentSimple, AlignmentNear, AlignmentCenter, AlignmentFar
End Structure
