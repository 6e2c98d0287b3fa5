Option Compare Text
Option Explicit On

Imports System.IO
Imports System.Security.Cryptography
Imports NetOffice
Imports NetOffice.ExcelApi
Imports NetOffice.ExcelApi.Enums
Imports NetOffice.OfficeApi.Enums

Partial Friend Class CaseInsensitiveMatchers    '  ********   Partial class file

    Friend Shared Function GetSheetName(ByVal sheet As _Worksheet) As String
        Return sheet.Name
    End Function

    Friend Shared Function IsWorkbookSaved(ByVal workbook As _Workbook) As Boolean
        Return workbook.Saved
    End Function

    Friend Shared Sub SaveWorkbook(ByVal workbook As _Workbook)
        workbook.Save()
    End Sub

    Friend Shared Function IsStructureProtected(ByVal workbook As _Workbook) As Boolean
        Return workbook.ProtectStructure
    End Function

    Friend Shared Sub UnprotectWorkbook(ByVal workbook As _Workbook)
        workbook.Unprotect()
    End Sub

    Friend Shared Sub SetSheetName(ByVal sheet As _Worksheet, ByVal newName As String)
        sheet.Name = newName
    End Sub

    Friend Shared Sub RecalculateAll(ByVal application As _Application)
        application.Calculate()
    End Sub

    Friend Shared Function GetUsedRange(ByVal sheet As _Worksheet) As Range
        Return sheet.UsedRange
    End Function

    ''' <summary>
    ''' When no cell of the requested type exists, Excel raises an error instead of returning an
    ''' empty range, so callers must expect an exception here.
    ''' </summary>
    Friend Shared Function GetSpecialCells(ByVal target As Range, ByVal cellType As XlCellType) As Range
        Return target.SpecialCells(cellType)
    End Function

    ''' <summary>
    ''' Enumerating a Range yields one single-cell Range per cell, moving across each row before
    ''' going down to the next.
    ''' </summary>
    Friend Shared Function GetRangeEnumerator(ByVal target As Range) As IEnumerator(Of Range)
        Return target.GetEnumerator()
    End Function

    Friend Shared Sub UnmergeRange(ByVal target As Range)
        target.UnMerge()
    End Sub

    Friend Shared Function HasArray(ByVal target As Range) As Object
        Return target.HasArray
    End Function

    Friend Shared Function GetFormulaArray(ByVal target As Range) As Object
        Return target.FormulaArray
    End Function

    ''' <summary>
    ''' Assigning FormulaArray enters the formula as one array formula over the entire target range,
    ''' not cell by cell.
    ''' </summary>
    Friend Shared Sub SetFormulaArray(ByVal target As Range, ByVal value As Object)
        target.FormulaArray = value
    End Sub

    ''' <summary>
    ''' For a single cell this is the formula text or constant; for a multi-cell range Excel returns
    ''' a two-dimensional array, which is why the result is Object.
    ''' </summary>
    Friend Shared Function GetFormula(ByVal target As Range) As Object
        Return target.Formula
    End Function

    ''' <summary>
    ''' OnAction holds the name of the macro Excel runs when the shape is clicked.
    ''' </summary>
    Friend Shared Function GetShapeOnAction(ByVal item As Shape) As String
        Return item.OnAction
    End Function

    ''' <summary>
    ''' Returns the same string. A Nothing argument throws NullReferenceException rather than
    ''' passing Nothing through.
    ''' </summary>
    Friend Shared Function ConvertToText(ByVal text As String) As String
        Return text.ToString()
    End Function

    Friend Shared Sub SetShapeOnAction(ByVal item As Shape, ByVal action As String)
        item.OnAction = action
    End Sub

    Friend Shared Function GetShapeHyperlink(ByVal item As Shape) As Hyperlink
        Return item.Hyperlink
    End Function

    Friend Shared Function GetHyperlinkType(ByVal link As Hyperlink) As Integer
        Return link.Type
    End Function

    Friend Shared Function GetHyperlinkAddress(ByVal link As Hyperlink) As String
        Return link.Address
    End Function

    Friend Shared Sub DeleteHyperlink(ByVal link As Hyperlink)
        link.Delete()
    End Sub

    ''' <summary>
    ''' Looks up a key in a Microsoft.VisualBasic.Collection, where key matching ignores letter
    ''' case.
    ''' </summary>
    Friend Shared Function CollectionContains(ByVal items As Collection, ByVal key As String) As Boolean
        Return items.Contains(key)
    End Function

    ''' <summary>
    ''' Indexing a Collection by a key it does not hold throws ArgumentException, so check with
    ''' CollectionContains first.
    ''' </summary>
    Friend Shared Function GetCollectionItem(ByVal items As Collection, ByVal key As String) As Object
        Return items(key)
    End Function

    Friend Shared Function GetSheetHyperlinks(ByVal sheet As _Worksheet) As Hyperlinks
        Return sheet.Hyperlinks
    End Function

    ''' <summary>
    ''' Arguments map by position to Anchor, Address, SubAddress and ScreenTip; SubAddress names a
    ''' location inside the target document, such as a sheet and cell.
    ''' </summary>
    Friend Shared Function AddHyperlink(ByVal links As Hyperlinks, ByVal anchor As Object, ByVal address As String, ByVal subAddress As Object, ByVal screenTip As Object) As Object
        Return links.Add(anchor, address, subAddress, screenTip)
    End Function

    ''' <summary>
    ''' The index may be a 1-based position or the shape's name; an unknown name or an out-of-range
    ''' position raises a COM error.
    ''' </summary>
    Friend Shared Function GetShapeByIndex(ByVal items As Shapes, ByVal index As Object) As Shape
        Return items(index)
    End Function

    ''' <summary>
    ''' Uses the = operator that NetOffice's COMObject defines, since VB cannot apply = to plain
    ''' reference types; Is would instead compare the wrapper instances themselves.
    ''' </summary>
    Friend Shared Function AreSameObject(ByVal first As COMObject, ByVal second As COMObject) As Boolean
        Return first = second
    End Function

    Friend Shared Sub SetShapeName(ByVal item As Shape, ByVal newName As String)
        item.Name = newName
    End Sub

    Friend Shared Function IsNameVisible(ByVal item As Name) As Boolean
        Return item.Visible
    End Function

    Friend Shared Sub SetNameVisible(ByVal item As Name, ByVal visible As Boolean)
        item.Visible = visible
    End Sub

    ''' <summary>
    ''' GetSetting reads the current user's registry store under VB and VBA Program Settings and
    ''' returns defaultValue when the app, section or key is absent.
    ''' </summary>
    Friend Shared Function ReadSetting(ByVal appName As String, ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
        Return GetSetting(appName, section, key, defaultValue)
    End Function

    ''' <summary>
    ''' Items come back as Object because a Sheets collection can hold chart sheets as well as
    ''' worksheets.
    ''' </summary>
    Friend Shared Function GetSheetEnumerator(ByVal items As Sheets) As IEnumerator(Of Object)
        Return items.GetEnumerator()
    End Function

    Friend Shared Function GetOleObjects(ByVal sheet As _Worksheet) As Object
        Return sheet.OLEObjects()
    End Function

    Friend Shared Function GetUntypedEnumerator(ByVal items As IEnumerable) As IEnumerator
        Return items.GetEnumerator()
    End Function

    ''' <summary>
    ''' Current is only valid after MoveNext has returned True on the same enumerator.
    ''' </summary>
    Friend Shared Function GetCurrentItem(ByVal enumerator As IEnumerator) As Object
        Return enumerator.Current
    End Function

    Friend Shared Function GetOleObjectName(ByVal oleObject As _OLEObject) As String
        Return oleObject.Name
    End Function

    Friend Shared Function GetOleProgId(ByVal oleObject As _OLEObject) As String
        Return oleObject.ProgId
    End Function

    ''' <summary>
    ''' UnderlyingObject is the raw COM proxy behind the NetOffice wrapper, the form needed for
    ''' late-bound calls such as InvokeByName.
    ''' </summary>
    Friend Shared Function GetUnderlyingObject(ByVal item As COMObject) As Object
        Return item.UnderlyingObject
    End Function

    ''' <summary>
    ''' Position and size are in points as Double, while AddLabelShape takes Single, so these values
    ''' narrow when passed to it.
    ''' </summary>
    Friend Shared Function GetOleLeft(ByVal oleObject As _OLEObject) As Double
        Return oleObject.Left
    End Function

    Friend Shared Function GetOleTop(ByVal oleObject As _OLEObject) As Double
        Return oleObject.Top
    End Function

    Friend Shared Function GetOleWidth(ByVal oleObject As _OLEObject) As Double
        Return oleObject.Width
    End Function

    Friend Shared Function GetOleHeight(ByVal oleObject As _OLEObject) As Double
        Return oleObject.Height
    End Function

    ''' <summary>
    ''' Coordinates are in points, measured from the top-left corner of the sheet.
    ''' </summary>
    Friend Shared Function AddLabelShape(ByVal items As Shapes, ByVal orientation As MsoTextOrientation, ByVal left As Single, ByVal top As Single, ByVal width As Single, ByVal height As Single) As Shape
        Return items.AddLabel(orientation, left, top, width, height)
    End Function

    Friend Shared Function GetOleFormat(ByVal item As Shape) As OLEFormat
        Return item.OLEFormat
    End Function

    ''' <summary>
    ''' OLEFormat.Object is the late-bound object behind an embedded shape; its members are reached
    ''' through InvokeByName.
    ''' </summary>
    Friend Shared Function GetOleFormatObject(ByVal format As OLEFormat) As Object
        Return format.Object
    End Function

    ''' <summary>
    ''' CallByName resolves the member at run time and passes the arguments array as its parameters;
    ''' a member that does not exist throws MissingMemberException.
    ''' </summary>
    Friend Shared Function InvokeByName(ByVal target As Object, ByVal procedureName As String, ByVal useCallType As CallType, ByVal arguments As Object()) As Object
        Return CallByName(target, procedureName, useCallType, arguments)
    End Function

    Friend Shared Sub SetShapeStyle(ByVal item As Shape, ByVal style As MsoShapeStyleIndex)
        item.ShapeStyle = style
    End Sub

    ''' <summary>
    ''' TextFrame2 with its TextRange2, Font2 and ParagraphFormat2 children belongs to the Office
    ''' text model, while TextFrame, Characters and Font further down use the older Excel one; both
    ''' address the same shape text.
    ''' </summary>
    Friend Shared Function GetTextFrame2(ByVal item As Shape) As NetOffice.ExcelApi.TextFrame2
        Return item.TextFrame2
    End Function

    Friend Shared Function GetTextRange2(ByVal frame As NetOffice.ExcelApi.TextFrame2) As NetOffice.OfficeApi.TextRange2
        Return frame.TextRange
    End Function

    Friend Shared Function GetFont2(ByVal textRange As NetOffice.OfficeApi.TextRange2) As NetOffice.OfficeApi.Font2
        Return textRange.Font
    End Function

    Friend Shared Sub SetFont2Name(ByVal font As NetOffice.OfficeApi.Font2, ByVal fontName As String)
        font.Name = fontName
    End Sub

    Friend Shared Sub SetFont2Size(ByVal font As NetOffice.OfficeApi.Font2, ByVal size As Single)
        font.Size = size
    End Sub

    Friend Shared Sub SetVerticalAnchor(ByVal frame As NetOffice.ExcelApi.TextFrame2, ByVal anchor As MsoVerticalAnchor)
        frame.VerticalAnchor = anchor
    End Sub

    Friend Shared Function GetParagraphFormat(ByVal textRange As NetOffice.OfficeApi.TextRange2) As NetOffice.OfficeApi.ParagraphFormat2
        Return textRange.ParagraphFormat
    End Function

    Friend Shared Sub SetParagraphAlignment(ByVal format As NetOffice.OfficeApi.ParagraphFormat2, ByVal alignment As MsoParagraphAlignment)
        format.Alignment = alignment
    End Sub

    ''' <summary>
    ''' Characters with no arguments covers the whole text, so assigning Text through it replaces
    ''' the entire content.
    ''' </summary>
    Friend Shared Function GetCharacters2(ByVal textRange As NetOffice.OfficeApi.TextRange2) As NetOffice.OfficeApi.TextRange2
        Return textRange.Characters
    End Function

    Friend Shared Sub SetTextRange2Text(ByVal textRange As NetOffice.OfficeApi.TextRange2, ByVal text As String)
        textRange.Text = text
    End Sub

    Friend Shared Function GetTextFrame(ByVal item As Shape) As TextFrame
        Return item.TextFrame
    End Function

    Friend Shared Sub SetTextFrameVerticalAlignment(ByVal frame As TextFrame, ByVal alignment As XlVAlign)
        frame.VerticalAlignment = alignment
    End Sub

    Friend Shared Sub SetTextFrameHorizontalAlignment(ByVal frame As TextFrame, ByVal alignment As XlHAlign)
        frame.HorizontalAlignment = alignment
    End Sub

    ''' <summary>
    ''' The alignment is typed Object because TextBox exposes these properties as variants; pass an
    ''' XlVAlign or XlHAlign value.
    ''' </summary>
    Friend Shared Sub SetTextBoxVerticalAlignment(ByVal box As NetOffice.ExcelApi.TextBox, ByVal alignment As Object)
        box.VerticalAlignment = alignment
    End Sub

    Friend Shared Sub SetTextBoxHorizontalAlignment(ByVal box As NetOffice.ExcelApi.TextBox, ByVal alignment As Object)
        box.HorizontalAlignment = alignment
    End Sub

    Friend Shared Function GetTextBoxFont(ByVal box As NetOffice.ExcelApi.TextBox) As NetOffice.ExcelApi.Font
        Return box.Font
    End Function

    ''' <summary>
    ''' Font name and size are variants on the Excel Font, hence Object parameters.
    ''' </summary>
    Friend Shared Sub SetFontName(ByVal font As NetOffice.ExcelApi.Font, ByVal fontName As Object)
        font.Name = fontName
    End Sub

    Friend Shared Sub SetFontSize(ByVal font As NetOffice.ExcelApi.Font, ByVal size As Object)
        font.Size = size
    End Sub

    Friend Shared Function GetFill(ByVal item As Shape) As FillFormat
        Return item.Fill
    End Function

    Friend Shared Function GetFillForeColor(ByVal fill As FillFormat) As ColorFormat
        Return fill.ForeColor
    End Function

    Friend Shared Sub SetSchemeColor(ByVal color As ColorFormat, ByVal schemeColor As Integer)
        color.SchemeColor = schemeColor
    End Sub

    ''' <summary>
    ''' msoTrue shows the fill and msoFalse hides it.
    ''' </summary>
    Friend Shared Sub SetFillVisible(ByVal fill As FillFormat, ByVal visible As MsoTriState)
        fill.Visible = visible
    End Sub

    Friend Shared Function GetLine(ByVal item As Shape) As LineFormat
        Return item.Line
    End Function

    Friend Shared Sub SetLineDashStyle(ByVal line As LineFormat, ByVal dashStyle As MsoLineDashStyle)
        line.DashStyle = dashStyle
    End Sub

    Friend Shared Sub SetLineStyle(ByVal line As LineFormat, ByVal style As MsoLineStyle)
        line.Style = style
    End Sub

    Friend Shared Function GetLineForeColor(ByVal line As LineFormat) As ColorFormat
        Return line.ForeColor
    End Function

    Friend Shared Function GetLineBackColor(ByVal line As LineFormat) As ColorFormat
        Return line.BackColor
    End Function

    ''' <summary>
    ''' RGB packs red + green*256 + blue*65536: RGB(255, 0, 0) is 255 and RGB(0, 0, 255) is
    ''' 16711680. A component above 255 is taken as 255, and a negative one throws
    ''' ArgumentException.
    ''' </summary>
    Friend Shared Function ToRgbColor(ByVal red As Integer, ByVal green As Integer, ByVal blue As Integer) As Integer
        Return RGB(red, green, blue)
    End Function

    Friend Shared Sub SetColorRgb(ByVal color As ColorFormat, ByVal rgbValue As Integer)
        color.RGB = rgbValue
    End Sub

    Friend Shared Function GetTextFrameCharacters(ByVal frame As TextFrame) As Characters
        Return frame.Characters()
    End Function

    Friend Shared Sub SetCharactersText(ByVal chars As Characters, ByVal text As String)
        chars.Text = text
    End Sub

    Friend Shared Function DeleteOleObject(ByVal oleObject As _OLEObject) As Object
        Return oleObject.Delete()
    End Function

    Friend Shared Function GetHyperlinkSubAddress(ByVal link As Hyperlink) As String
        Return link.SubAddress
    End Function

    ''' <summary>
    ''' As with GetShapeByIndex, the index is either a name or a 1-based position.
    ''' </summary>
    Friend Shared Function GetNamedItem(ByVal items As Names, ByVal index As Object) As Name
        Return items(index)
    End Function

    Friend Shared Function GetShapeType(ByVal item As Shape) As MsoShapeType
        Return item.Type
    End Function

    Friend Shared Function GetShapeCount(ByVal items As Shapes) As Integer
        Return items.Count
    End Function

    Friend Shared Function GetRangeRows(ByVal target As Range) As Range
        Return target.Rows
    End Function

    ''' <summary>
    ''' Count of a Range counts its cells, so applied to the result of GetRangeRows it counts rows
    ''' instead.
    ''' </summary>
    Friend Shared Function GetRangeCount(ByVal target As Range) As Integer
        Return target.Count
    End Function

    ''' <summary>
    ''' Now is local time, not UTC.
    ''' </summary>
    Friend Shared Function GetCurrentDateTime() As DateTime
        Return Now
    End Function

    ''' <summary>
    ''' When True, copying or sorting cells also carries the shapes anchored to them.
    ''' </summary>
    Friend Shared Sub SetCopyObjectsWithCells(ByVal application As _Application, ByVal value As Boolean)
        application.CopyObjectsWithCells = value
    End Sub

    ''' <summary>
    ''' The copy is placed before the given sheet.
    ''' </summary>
    Friend Shared Sub CopySheet(ByVal sheet As _Worksheet, ByVal before As Object)
        sheet.Copy(before)
    End Sub

    Friend Shared Function GetSheetNames(ByVal sheet As _Worksheet) As Names
        Return sheet.Names
    End Function

    ''' <summary>
    ''' Clear removes values, formulas and formatting together.
    ''' </summary>
    Friend Shared Function ClearRange(ByVal target As Range) As Object
        Return target.Clear()
    End Function

    ''' <summary>
    ''' RefersTo expects a formula-style reference that begins with an equals sign.
    ''' </summary>
    Friend Shared Sub SetNameRefersTo(ByVal item As Name, ByVal refersTo As Object)
        item.RefersTo = refersTo
    End Sub

    ''' <summary>
    ''' With only What and Replacement given, Replace reuses Excel's remembered find options, so
    ''' match-case and whole-cell behaviour follow whatever search ran last.
    ''' </summary>
    Friend Shared Function ReplaceInRange(ByVal target As Range, ByVal what As Object, ByVal replacement As Object) As Boolean
        Return target.Replace(what, replacement)
    End Function

    Friend Shared Sub DeleteShape(ByVal item As Shape)
        item.Delete()
    End Sub

    ''' <summary>
    ''' Invalidating makes Excel call the control's ribbon callbacks again the next time it is
    ''' shown, which refreshes its label, state or image.
    ''' </summary>
    Friend Shared Sub InvalidateRibbonControl(ByVal ribbon As NetOffice.OfficeApi.Native.IRibbonUI, ByVal controlId As String)
        ribbon.InvalidateControl(controlId)
    End Sub

    Friend Shared Function GetGroupItems(ByVal item As Shape) As GroupShapes
        Return item.GroupItems
    End Function

    Friend Shared Function GetGroupShapeEnumerator(ByVal items As GroupShapes) As IEnumerator(Of Shape)
        Return items.GetEnumerator()
    End Function

    ''' <summary>
    ''' FormControlType only applies to form controls; for other shapes Excel raises an error, so
    ''' check GetShapeType first.
    ''' </summary>
    Friend Shared Function GetFormControlType(ByVal item As Shape) As XlFormControl
        Return item.FormControlType
    End Function

    Friend Shared Function GetControlFormat(ByVal item As Shape) As ControlFormat
        Return item.ControlFormat
    End Function

    ''' <summary>
    ''' LinkedCell is A1-style reference text, possibly with a sheet prefix.
    ''' </summary>
    Friend Shared Function GetLinkedCell(ByVal format As ControlFormat) As String
        Return format.LinkedCell
    End Function

    Friend Shared Sub SetLinkedCell(ByVal format As ControlFormat, ByVal linkedCell As String)
        format.LinkedCell = linkedCell
    End Sub

    ''' <summary>
    ''' With CallType.Let, CallByName assigns the last element of arguments as the property value
    ''' and passes any earlier elements as indexes.
    ''' </summary>
    Friend Shared Sub InvokeLateSetComplex(ByVal instance As Object, ByVal instanceType As Type, ByVal memberName As String, ByVal arguments As Object(), ByVal argumentNames As String(), ByVal typeArguments As Type(), ByVal optimisticSet As Boolean, ByVal rValueBase As Boolean)
        CallByName(instance, memberName, CallType.Let, arguments)
    End Sub

    Friend Shared Sub DeleteFile(ByVal fileSystem As Microsoft.VisualBasic.MyServices.FileSystemProxy, ByVal path As String)
        fileSystem.DeleteFile(path)
    End Sub

    ''' <summary>
    ''' When append is False, any existing file at path is overwritten.
    ''' </summary>
    Friend Shared Sub WriteBytesToFile(ByVal fileSystem As Microsoft.VisualBasic.MyServices.FileSystemProxy, ByVal path As String, ByVal data As Byte(), ByVal append As Boolean)
        fileSystem.WriteAllBytes(path, data, append)
    End Sub

    ''' <summary>
    ''' updateLinks and readOnly go to Workbooks.Open as its second and third arguments.
    ''' </summary>
    Friend Shared Function OpenWorkbook(ByVal books As Workbooks, ByVal fileName As String, ByVal updateLinks As Object, ByVal [readOnly] As Object) As Workbook
        Return books.Open(fileName, updateLinks, [readOnly])
    End Function

    Friend Shared Function GetSheetCount(ByVal items As Sheets) As Integer
        Return items.Count
    End Function

    ''' <summary>
    ''' A saveChanges value of True saves before closing and False discards changes.
    ''' </summary>
    Friend Shared Sub CloseWorkbook(ByVal workbook As _Workbook, ByVal saveChanges As Object)
        workbook.Close(saveChanges)
    End Sub

    Friend Shared Function GetActiveWorkbook(ByVal application As _Application) As Workbook
        Return application.ActiveWorkbook
    End Function

    Friend Shared Function GetDisplayAlerts(ByVal application As _Application) As Boolean
        Return application.DisplayAlerts
    End Function

    ''' <summary>
    ''' Setting Saved to True marks the workbook clean, so closing it does not prompt to save,
    ''' without writing anything to disk.
    ''' </summary>
    Friend Shared Sub SetWorkbookSaved(ByVal workbook As _Workbook, ByVal saved As Boolean)
        workbook.Saved = saved
    End Sub

    Friend Shared Function GetWindowCaption(ByVal excelWindow As Window) As Object
        Return excelWindow.Caption
    End Function

    ''' <summary>
    ''' The factory creates an instance of userControlType inside a new custom task pane with the
    ''' given title.
    ''' </summary>
    Friend Shared Function CreateTaskPane(ByVal userControlType As Type, ByVal title As String) As ExcelDna.Integration.CustomUI.CustomTaskPane
        Return ExcelDna.Integration.CustomUI.CustomTaskPaneFactory.CreateCustomTaskPane(userControlType, title)
    End Function

    Friend Shared Sub SetDockPosition(ByVal pane As ExcelDna.Integration.CustomUI.ICustomTaskPane, ByVal position As ExcelDna.Integration.CustomUI.MsoCTPDockPosition)
        pane.DockPosition = position
    End Sub

    Friend Shared Sub SetDockPositionRestrict(ByVal pane As ExcelDna.Integration.CustomUI.ICustomTaskPane, ByVal restriction As ExcelDna.Integration.CustomUI.MsoCTPDockPositionRestrict)
        pane.DockPositionRestrict = restriction
    End Sub

    Friend Shared Sub SetTaskPaneWidth(ByVal pane As ExcelDna.Integration.CustomUI.ICustomTaskPane, ByVal width As Integer)
        pane.Width = width
    End Sub

    ''' <summary>
    ''' The handler stays attached for the life of the events object; nothing here removes it.
    ''' </summary>
    Friend Shared Sub SubscribeVisibleStateChange(ByVal paneEvents As ExcelDna.Integration.CustomUI.ICustomTaskPaneEvents, ByVal handler As ExcelDna.Integration.CustomUI.CustomTaskPaneEvents_VisibleStateChangeEventHandler)
        AddHandler paneEvents.VisibleStateChange, handler
    End Sub

    ''' <summary>
    ''' Encrypts and decrypts strings with TripleDES keyed from a passphrase; Base64 output from
    ''' Encrypt only round-trips through Decrypt on an instance built with the same key string.
    ''' </summary>
    Friend Class Decryptor
        Public Sub New(ByVal key As String)
            ' KeySize and BlockSize are the provider's defaults of 192 and 64 bits, so the \ 8
            ' divisions ask DeriveKeyBytes for 24 key bytes and 8 IV bytes.
            _cipher = CreateTripleDes()
            SetKey(_cipher, DeriveKeyBytes(key, GetKeySize(_cipher) \ 8))
            SetIV(_cipher, DeriveKeyBytes("", GetBlockSize(_cipher) \ 8))
        End Sub
        ''' <summary>
        ''' Hashes the UTF-16 bytes of text with SHA-1, giving 20 bytes, then resizes with ReDim
        ''' Preserve: for a length of 24 the last 4 bytes are zeros, and for 8 only the first 8 hash
        ''' bytes remain.
        ''' </summary>
        Private Function DeriveKeyBytes(ByVal text As String, ByVal length As Integer) As Byte()
            Dim sha As SHA1CryptoServiceProvider = CreateSha1()
            Dim bytes As Byte() = EncodeText(GetUnicodeEncoding(), text)
            Dim hash As Byte() = ComputeHash(sha, bytes)
            ReDim Preserve hash(length - 1)
            Return hash
        End Function
        Private _cipher As TripleDESCryptoServiceProvider
        ''' <summary>
        ''' Turns the text into UTF-16 bytes, writes them through an encrypting CryptoStream into
        ''' memory and returns that buffer as Base64.
        ''' </summary>
        Public Function Encrypt(ByVal text As String) As String ' Encrypt a string.
            Dim stream As MemoryStream
            Dim bytes() As Byte = EncodeText(GetUnicodeEncoding(), text)
            stream = CreateMemoryStream()
            Dim crypto As CryptoStream = CreateCryptoStream(stream, CreateEncryptor(_cipher), CryptoStreamMode.Write)
            WriteToStream(crypto, bytes, 0, bytes.Length)
            ' FlushFinalBlock writes the padded last block; reading the memory stream before it
            ' would drop the end of the ciphertext.
            FlushCryptoStream(crypto)
            Return ToBase64(ToByteArray(stream))
        End Function
        ''' <summary>
        ''' Text that is not valid Base64 throws FormatException, and a wrong key or altered input
        ''' can fail in FlushFinalBlock with CryptographicException or else decode to garbled text.
        ''' </summary>
        Public Function Decrypt(ByVal text As String) As String    ' Decrypt a string.
            Dim stream As MemoryStream
            Dim bytes() As Byte = FromBase64(text)
            stream = CreateMemoryStream()
            Dim crypto As CryptoStream = CreateCryptoStream(stream, CreateDecryptor(_cipher), CryptoStreamMode.Write)
            WriteToStream(crypto, bytes, 0, bytes.Length)
            FlushCryptoStream(crypto)
            ' Decoding must use the same UTF-16 encoding that Encrypt used, or the characters will
            ' not match.
            Return DecodeText(GetUnicodeEncoding(), ToByteArray(stream))
        End Function

        Friend Shared Function CreateSha1() As SHA1CryptoServiceProvider
            Return New SHA1CryptoServiceProvider
        End Function

        Friend Shared Function GetUnicodeEncoding() As Text.Encoding
            Return Text.Encoding.Unicode
        End Function

        Friend Shared Function EncodeText(ByVal encoding As Text.Encoding, ByVal text As String) As Byte()
            Return encoding.GetBytes(text)
        End Function

        Friend Shared Function ComputeHash(ByVal algorithm As HashAlgorithm, ByVal data As Byte()) As Byte()
            Return algorithm.ComputeHash(data)
        End Function

        Friend Shared Function CreateTripleDes() As TripleDESCryptoServiceProvider
            Return New TripleDESCryptoServiceProvider
        End Function

        Friend Shared Function GetKeySize(ByVal algorithm As SymmetricAlgorithm) As Integer
            Return algorithm.KeySize
        End Function

        Friend Shared Sub SetKey(ByVal algorithm As TripleDES, ByVal key() As Byte)
            algorithm.Key = key
        End Sub

        Friend Shared Function GetBlockSize(ByVal algorithm As SymmetricAlgorithm) As Integer
            Return algorithm.BlockSize
        End Function

        Friend Shared Sub SetIV(ByVal algorithm As SymmetricAlgorithm, ByVal iv() As Byte)
            algorithm.IV = iv
        End Sub

        Friend Shared Function CreateMemoryStream() As MemoryStream
            Return New MemoryStream
        End Function

        Friend Shared Function CreateEncryptor(ByVal algorithm As SymmetricAlgorithm) As ICryptoTransform
            Return algorithm.CreateEncryptor
        End Function

        Friend Shared Function CreateCryptoStream(ByVal target As Stream, ByVal transform As ICryptoTransform, ByVal mode As CryptoStreamMode) As CryptoStream
            Return New CryptoStream(target, transform, mode)
        End Function

        Friend Shared Sub WriteToStream(ByVal crypto As CryptoStream, ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
            crypto.Write(buffer, offset, count)
        End Sub

        Friend Shared Sub FlushCryptoStream(ByVal crypto As CryptoStream)
            crypto.FlushFinalBlock()
        End Sub

        Friend Shared Function ToByteArray(ByVal stream As MemoryStream) As Byte()
            Return stream.ToArray
        End Function

        Friend Shared Function ToBase64(ByVal data() As Byte) As String
            Return Convert.ToBase64String(data)
        End Function

        Friend Shared Function FromBase64(ByVal text As String) As Byte()
            Return Convert.FromBase64String(text)
        End Function

        Friend Shared Function CreateDecryptor(ByVal algorithm As SymmetricAlgorithm) As ICryptoTransform
            Return algorithm.CreateDecryptor
        End Function

        Friend Shared Function DecodeText(ByVal encoding As Text.Encoding, ByVal data() As Byte) As String
            Return encoding.GetString(data)
        End Function

    End Class

    ''' <summary>
    ''' Holds one set of export options and, in Execute, writes them to stored settings through
    ''' Context.
    ''' </summary>
    Friend NotInheritable Class ExportJob
        Public Stage As AppConstants.StorageMode
        Public FilePath As String
        Public ShouldSkip As Boolean
        Public Title As String
        Public Author As String
        Public IsSaved As Boolean
        Public Notes As String
        Public Description As String
        ''' <summary>
        ''' The copy constructor does not copy Context, so it must be assigned before Execute is
        ''' called.
        ''' </summary>
        Public Context As CaseInsensitiveMatchers

        ''' <summary>
        ''' Copies every field except Context; a Nothing source leaves all fields at their defaults.
        ''' </summary>
        Public Sub New(ByVal source As ExportJob)
            If source IsNot Nothing Then
                With Me
                    .Stage = source.Stage
                    .FilePath = source.FilePath
                    .ShouldSkip = source.ShouldSkip
                    .Title = source.Title
                    .Author = source.Author
                    .IsSaved = source.IsSaved
                    .Notes = source.Notes
                    .Description = source.Description
                End With
            End If
        End Sub

        Friend Sub Execute()
            Dim fileName As String
            Dim items As ComInteropHelpers()
            Try
                ' In the _MF stage the _Uq setting gets the event source's full file path, and
                ' control then falls through to saving the full option set.
                If Me.Stage = AppConstants.StorageMode._MF Then
                    Me.Context.SaveValue(AppConstants.SettingKey2._Uq, ConcatPaths("", Me.Context.EventSource.FilePath))
                Else
                    ' In other stages only the bare file name is kept: C:\Data\Report.xlsx gives
                    ' Report.
                    fileName = GetFileNameWithoutExtension(Me.FilePath)
                    Me.Context.SaveValue(AppConstants.SettingKey2._Uq, fileName)
                    ' Each command item reloads its tag lookup from the event source before
                    ' anything else is stored; an empty array skips the loop.
                    items = Me.Context._commandItems
                    For index As Integer = 0 To items.Length - 1
                        items(index).LoadTagLookup(Me.Context.EventSource)
                    Next
                    ' Execution continues past here only when ShouldSkip is True; when it is
                    ' False, only _Uq has been written.
                    If Not Me.ShouldSkip Then
                        Return
                    End If
                    ' The stage is stored as its integer value.
                    Me.Context.SaveValue(AppConstants.SettingKey2._FD, IntToString(CInt(Me.Stage)))
                    ' The _mCA stage stores only a path under _qCA and returns without saving
                    ' title, author, notes or description.
                    If Me.Stage = AppConstants.StorageMode._mCA Then
                        If FindIndex(1, Me.FilePath, "", CompareMethod.Text) <> 0 Then
                            ' When FilePath starts with the workbook's folder, compared ignoring
                            ' case, the folder and the separator after it are removed: with folder
                            ' C:\Data (7 characters) and C:\Data\out.csv, Mid from position 9
                            ' gives out.csv.
                            If CompareText(GetLeft(Me.FilePath, GetLength(GetWorkbookPath(Me.Context._workbook))), GetWorkbookPath(Me.Context._workbook), CompareMethod.Text) = 0 Then
                                Me.FilePath = GetSubstringFrom(Me.FilePath, GetLength(GetWorkbookPath(Me.Context._workbook)) + 2)
                            End If
                        End If
                        ' The setting is written only when it differs, and the comparison ignores
                        ' case, so a change in letter case alone is not saved.
                        If CompareText(ObjectToString(Me.Context.LoadValue(AppConstants.SettingKey2._qCA)), Me.FilePath, CompareMethod.Text) <> 0 Then
                            Me.Context.SaveValue(AppConstants.SettingKey2._qCA, Me.FilePath)
                        End If
                        Return
                    End If
                End If

                ' Shared tail, reached in the _MF stage and in other stages except _mCA when
                ' ShouldSkip is True.
                Me.Context.SaveValue(AppConstants.SettingKey2._qCA, Me.FilePath)
                Me.Context.SaveValue(AppConstants.SettingKey2._cL, Me.Title)
                Me.Context.SaveValue(AppConstants.SettingKey2._qM, Me.Author)
                Me.Context.SaveValue(AppConstants.SettingKey2._u3, BoolToString(Me.IsSaved))
                ' Notes and Description are kept only when IsSaved is True; otherwise both
                ' settings are blanked so earlier values do not linger.
                If Me.IsSaved Then
                    Me.Context.SaveValue(AppConstants.SettingKey2._cY, Me.Notes)
                    Me.Context.SaveValue(AppConstants.SettingKey2._taA, Me.Description)
                Else
                    Me.Context.SaveValue(AppConstants.SettingKey2._cY, "")
                    Me.Context.SaveValue(AppConstants.SettingKey2._taA, "")
                End If

            Catch ex As Exception
                Throw
            End Try
        End Sub

        Friend Shared Function ConcatPaths(ByVal first As String, ByVal second As String) As String
            Return first & second
        End Function

        Friend Shared Function GetFileNameWithoutExtension(ByVal fullPath As String) As String
            Return Path.GetFileNameWithoutExtension(fullPath)
        End Function

        Friend Shared Function IntToString(ByVal value As Integer) As String
            Return CStr(value)
        End Function

        ''' <summary>
        ''' InStr returns a 1-based position, or 0 when the search text is not found.
        ''' </summary>
        Friend Shared Function FindIndex(ByVal start As Integer, ByVal text As String, ByVal search As String, ByVal compare As CompareMethod) As Integer
            Return InStr(start, text, search, compare)
        End Function

        Friend Shared Function GetWorkbookPath(ByVal workbook As _Workbook) As String
            Return workbook.Path
        End Function

        Friend Shared Function GetLength(ByVal text As String) As Integer
            Return Len(text)
        End Function

        ''' <summary>
        ''' Left returns the whole string when length exceeds it, so a path shorter than the
        ''' workbook folder just fails the comparison.
        ''' </summary>
        Friend Shared Function GetLeft(ByVal text As String, ByVal length As Integer) As String
            Return Left(text, length)
        End Function

        Friend Shared Function CompareText(ByVal first As String, ByVal second As String, ByVal compare As CompareMethod) As Integer
            Return StrComp(first, second, compare)
        End Function

        ''' <summary>
        ''' Mid with a start past the end of the text returns an empty string.
        ''' </summary>
        Friend Shared Function GetSubstringFrom(ByVal text As String, ByVal start As Integer) As String
            Return Mid(text, start)
        End Function

        Friend Shared Function ObjectToString(ByVal value As Object) As String
            Return CStr(value)
        End Function

        ''' <summary>
        ''' CStr of a Boolean gives True or False as text.
        ''' </summary>
        Friend Shared Function BoolToString(ByVal value As Boolean) As String
            Return CStr(value)
        End Function

    End Class

    ''' <summary>
    ''' Holds one pattern string and tests values for equality with it, ignoring case; no wildcard
    ''' matching is done.
    ''' </summary>
    Friend NotInheritable Class ExportContext
        Public Pattern As String

        Public Sub New(ByVal source As ExportContext)
            If source IsNot Nothing Then
                With Me
                    .Pattern = source.Pattern
                End With
            End If
        End Sub

        Friend Function MatchesPattern(ByVal value As String) As Boolean
            ' Both sides are lowercased and then compared as text, so Sheet1 matches SHEET1. A
            ' Nothing value or Pattern throws NullReferenceException in ToLower.
            Return CompareNormalized(ToLowerCase(value), ToLowerCase(Me.Pattern), True) = 0
        End Function

        Friend Shared Function ToLowerCase(ByVal text As String) As String
            Return text.ToLower
        End Function

        Friend Shared Function CompareNormalized(ByVal first As String, ByVal second As String, ByVal textCompare As Boolean) As Integer
            Return StrComp(first, second, If(textCompare, CompareMethod.Text, CompareMethod.Binary))
        End Function
    End Class

    ''' <summary>
    ''' Holds a worksheet and tests names against it; Sheet must be set before MatchesSheetName is
    ''' called.
    ''' </summary>
    Friend NotInheritable Class RangeContext
        Public Sheet As Worksheet

        Public Sub New(ByVal source As RangeContext)
            If source IsNot Nothing Then
                With Me
                    .Sheet = source.Sheet
                End With
            End If
        End Sub

        Friend Function MatchesSheetName(ByVal value As String) As Boolean
            ' Reads the sheet name on every call, so a rename is seen at once; equality ignores
            ' case, as in ExportContext.
            Return CompareSheetNames(ToLowerSheetName(value), ToLowerSheetName(GetWorksheetName(Me.Sheet)), True) = 0
        End Function

        Friend Shared Function ToLowerSheetName(ByVal text As String) As String
            Return text.ToLower
        End Function

        Friend Shared Function GetWorksheetName(ByVal worksheet As _Worksheet) As String
            Return worksheet.Name
        End Function

        Friend Shared Function CompareSheetNames(ByVal first As String, ByVal second As String, ByVal textCompare As Boolean) As Integer
            Return StrComp(first, second, If(textCompare, CompareMethod.Text, CompareMethod.Binary))
        End Function

    End Class

End Class
