' Stand-in for NetOffice (ExcelApi/OfficeApi): type names (temporary skeleton, filled in by the model files).
Namespace NetOffice
    Public Interface ICOMObject
        Inherits IDisposable
    End Interface
    Public Class COMObject
        Implements ICOMObject
        Public Overridable Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
Namespace NetOffice.CollectionsGeneric
    Friend Module Placeholder
    End Module
End Namespace
Namespace NetOffice.ExcelApi
    Public Class _Application : Inherits Global.NetOffice.COMObject : End Class
    Public Class Application : Inherits _Application : End Class
    Public Class _Workbook : Inherits Global.NetOffice.COMObject : End Class
    Public Delegate Sub Workbook_SheetActivateEventHandler(Sh As Global.NetOffice.ICOMObject)
    Public Class Workbook : Inherits _Workbook
        Public Event SheetActivateEvent As Workbook_SheetActivateEventHandler
    End Class
    Public Class Workbooks : Inherits Global.NetOffice.COMObject : End Class
    Public Class _Worksheet : Inherits Global.NetOffice.COMObject : End Class
    Public Class Worksheet : Inherits _Worksheet : End Class
    Public Class Sheets : Inherits Global.NetOffice.COMObject : End Class
    Public Class Range : Inherits Global.NetOffice.COMObject : End Class
    Public Class Name : Inherits Global.NetOffice.COMObject : End Class
    Public Class Names : Inherits Global.NetOffice.COMObject : End Class
    Public Class Shape : Inherits Global.NetOffice.COMObject : End Class
    Public Class Shapes : Inherits Global.NetOffice.COMObject : End Class
    Public Class GroupShapes : Inherits Global.NetOffice.COMObject : End Class
    Public Class TextFrame : Inherits Global.NetOffice.COMObject : End Class
    Public Class TextFrame2 : Inherits Global.NetOffice.COMObject : End Class
    Public Class TextBox : Inherits Global.NetOffice.COMObject : End Class
    Public Class Font : Inherits Global.NetOffice.COMObject : End Class
    Public Class Characters : Inherits Global.NetOffice.COMObject : End Class
    Public Class Hyperlink : Inherits Global.NetOffice.COMObject : End Class
    Public Class Hyperlinks : Inherits Global.NetOffice.COMObject : End Class
    Public Class OLEFormat : Inherits Global.NetOffice.COMObject : End Class
    Public Class _OLEObject : Inherits Global.NetOffice.COMObject : End Class
    Public Class ControlFormat : Inherits Global.NetOffice.COMObject : End Class
    Public Class FillFormat : Inherits Global.NetOffice.COMObject : End Class
    Public Class LineFormat : Inherits Global.NetOffice.COMObject : End Class
    Public Class ColorFormat : Inherits Global.NetOffice.COMObject : End Class
    Public Class Window : Inherits Global.NetOffice.COMObject : End Class
End Namespace
Namespace NetOffice.ExcelApi.Enums
    Public Enum XlCellType
        xlCellTypeFormulas = -4123
        xlCellTypeConstants = 2
    End Enum
    Public Enum XlHAlign
        xlHAlignLeft = -4131
    End Enum
    Public Enum XlVAlign
        xlVAlignCenter = -4108
    End Enum
    Public Enum XlFormControl
        xlCheckBox = 1
    End Enum
    Public Enum XlCalculation
        xlCalculationAutomatic = -4105
        xlCalculationManual = -4135
    End Enum
    Public Enum XlMousePointer
        xlDefault = -4143
        xlWait = 2
    End Enum
    Public Enum XlFixedFormatType
        xlTypePDF = 0
    End Enum
    Public Enum XlReferenceStyle
        xlA1 = 1
        xlR1C1 = -4150
    End Enum
    Public Enum XlPictureAppearance
        xlScreen = 1
    End Enum
    Public Enum XlCopyPictureFormat
        xlBitmap = 2
    End Enum
    Public Enum XlEnableSelection
        xlUnlockedCells = 1
    End Enum
End Namespace
Namespace NetOffice.OfficeApi
    Public Class TextRange2 : Inherits Global.NetOffice.COMObject : End Class
    Public Class Font2 : Inherits Global.NetOffice.COMObject : End Class
    Public Class ParagraphFormat2 : Inherits Global.NetOffice.COMObject : End Class
    Public Class CommandBarButton : Inherits Global.NetOffice.COMObject : End Class
    Public Interface IRibbonControl
    End Interface
End Namespace
Namespace NetOffice.OfficeApi.Native
    Public Interface IRibbonUI
    End Interface
End Namespace
Namespace NetOffice.OfficeApi.Enums
    Public Enum MsoTriState
        msoFalse = 0
        msoTrue = -1
    End Enum
    Public Enum MsoShapeType
        msoFormControl = 8
        msoGroup = 6
        msoOLEControlObject = 12
    End Enum
    Public Enum MsoLineStyle
        msoLineSingle = 1
    End Enum
    Public Enum MsoLineDashStyle
        msoLineSolid = 1
    End Enum
    Public Enum MsoParagraphAlignment
        msoAlignCenter = 2
    End Enum
    Public Enum MsoShapeStyleIndex
        msoShapeStylePreset1 = 10001
        msoShapeStylePreset2 = 10002
    End Enum
    Public Enum MsoTextOrientation
        msoTextOrientationHorizontal = 1
    End Enum
    Public Enum MsoVerticalAnchor
        msoAnchorMiddle = 3
    End Enum
    Public Enum MsoButtonState
        msoButtonUp = 0
        msoButtonDown = -1
    End Enum
    Public Enum MsoHyperlinkType
        msoHyperlinkShape = 1
    End Enum
    Public Enum MsoAutoShapeType
        msoShapeRectangle = 1
    End Enum
End Namespace
