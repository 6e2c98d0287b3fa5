' Stand-in for NetOffice's enum namespaces (NetOffice.ExcelApi.Enums, NetOffice.OfficeApi.Enums):
' the members the MIBETOR add-in uses, with the numbers of Excel's/Office's object model.
Namespace NetOffice.ExcelApi.Enums
    Public Enum XlCellType
        xlCellTypeConstants = 2
        xlCellTypeBlanks = 4
        xlCellTypeLastCell = 11
        xlCellTypeFormulas = -4123
    End Enum
    Public Enum XlHAlign
        xlHAlignRight = -4152
        xlHAlignLeft = -4131
        xlHAlignCenter = -4108
        xlHAlignGeneral = 1
    End Enum
    Public Enum XlVAlign
        xlVAlignBottom = -4107
        xlVAlignCenter = -4108
        xlVAlignTop = -4160
    End Enum
    Public Enum XlFormControl
        xlButtonControl = 0
        xlCheckBox = 1
        xlDropDown = 2
        xlEditBox = 3
        xlGroupBox = 4
        xlLabel = 5
        xlListBox = 6
        xlOptionButton = 7
        xlScrollBar = 8
        xlSpinner = 9
    End Enum
    Public Enum XlCalculation
        xlCalculationAutomatic = -4105
        xlCalculationManual = -4135
        xlCalculationSemiautomatic = 2
    End Enum
    Public Enum XlMousePointer
        xlDefault = -4143
        xlIBeam = 3
        xlNorthwestArrow = 1
        xlWait = 2
    End Enum
    Public Enum XlFixedFormatType
        xlTypePDF = 0
        xlTypeXPS = 1
    End Enum
    Public Enum XlFixedFormatQuality
        xlQualityStandard = 0
        xlQualityMinimum = 1
    End Enum
    Public Enum XlReferenceStyle
        xlA1 = 1
        xlR1C1 = -4150
    End Enum
    Public Enum XlPictureAppearance
        xlScreen = 1
        xlPrinter = 2
    End Enum
    Public Enum XlCopyPictureFormat
        xlPicture = -4147
        xlBitmap = 2
    End Enum
    Public Enum XlEnableSelection
        xlNoRestrictions = 0
        xlUnlockedCells = 1
        xlNoSelection = -4142
    End Enum
    Public Enum XlFileFormat
        xlWorkbookNormal = -4143
        xlExcel8 = 56
        xlOpenXMLWorkbook = 51
        xlOpenXMLWorkbookMacroEnabled = 52
    End Enum
End Namespace

Namespace NetOffice.OfficeApi.Enums
    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
        msoCTrue = 1
        msoTriStateToggle = -3
        msoTriStateMixed = -2
    End Enum
    Public Enum MsoShapeType
        msoShapeTypeMixed = -2
        msoAutoShape = 1
        msoFormControl = 8
        msoGroup = 6
        msoOLEControlObject = 12
        msoPicture = 13
        msoTextBox = 17
    End Enum
    Public Enum MsoAutoShapeType
        msoShapeMixed = -2
        msoShapeRectangle = 1
        msoShapeRoundedRectangle = 5
        msoShapeOval = 9
    End Enum
    Public Enum MsoLineStyle
        msoLineStyleMixed = -2
        msoLineSingle = 1
        msoLineThinThin = 2
    End Enum
    Public Enum MsoLineDashStyle
        msoLineDashStyleMixed = -2
        msoLineSolid = 1
        msoLineSquareDot = 2
        msoLineRoundDot = 3
        msoLineDash = 4
    End Enum
    Public Enum MsoParagraphAlignment
        msoAlignMixed = -2
        msoAlignLeft = 1
        msoAlignCenter = 2
        msoAlignRight = 3
    End Enum
    Public Enum MsoShapeStyleIndex
        msoShapeStyleMixed = -2
        msoShapeStyleNotAPreset = 0
        msoShapeStylePreset1 = 1
        msoShapeStylePreset2 = 2
    End Enum
    Public Enum MsoTextOrientation
        msoTextOrientationMixed = -2
        msoTextOrientationHorizontal = 1
        msoTextOrientationUpward = 2
        msoTextOrientationDownward = 3
    End Enum
    Public Enum MsoVerticalAnchor
        msoVerticalAnchorMixed = -2
        msoAnchorTop = 1
        msoAnchorMiddle = 3
        msoAnchorBottom = 4
    End Enum
    Public Enum MsoButtonState
        msoButtonUp = 0
        msoButtonDown = -1
        msoButtonMixed = 2
    End Enum
    Public Enum MsoHyperlinkType
        msoHyperlinkRange = 0
        msoHyperlinkShape = 1
        msoHyperlinkInlineShape = 2
    End Enum
End Namespace
