' Stand-in for NetOffice.ExcelApi's Names and Name: the defined names of an in-memory workbook,
' workbook-level or sheet-level, each referring to a range (or to a constant) by its RefersTo text.
Imports System.Text.RegularExpressions

Namespace NetOffice.ExcelApi

    Partial Public Class _Workbook
        ''' <summary>
        ''' The name as Workbook.Range/Worksheet.Range see it: "Sheet1!X" is X of Sheet1; a plain name
        ''' is the sheet-level one of fromSheet first, then the workbook-level one.
        ''' </summary>
        Friend Function LookupName(text As String, fromSheet As Worksheet) As Name
            If text Is Nothing Then Return Nothing
            Dim sheetName As String = Nothing, local As String = Nothing
            Addressing.SplitSheet(text, sheetName, local)
            If sheetName IsNot Nothing Then
                Dim ws As Worksheet = FindSheet(sheetName)
                If ws Is Nothing Then Return Nothing
                Return NameList.FirstOrDefault(Function(n) Object.ReferenceEquals(n.Scope, ws) AndAlso String.Equals(n.LocalName, local, StringComparison.OrdinalIgnoreCase))
            End If
            If fromSheet IsNot Nothing Then
                Dim own As Name = NameList.FirstOrDefault(Function(n) Object.ReferenceEquals(n.Scope, fromSheet) AndAlso String.Equals(n.LocalName, local, StringComparison.OrdinalIgnoreCase))
                If own IsNot Nothing Then Return own
            End If
            Return NameList.FirstOrDefault(Function(n) n.Scope Is Nothing AndAlso String.Equals(n.LocalName, local, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>The name that refers to exactly this range (its sheet's own names first).</summary>
        Friend Function NameForRange(target As Range) As Name
            Dim refText As String = "=" & QuoteSheet(target.Worksheet.Name) & "!" & target.Address
            Dim matches = NameList.Where(Function(n) String.Equals(CStr(n.RefersTo), refText, StringComparison.OrdinalIgnoreCase)).ToList()
            Dim own As Name = matches.FirstOrDefault(Function(n) Object.ReferenceEquals(n.Scope, target.Worksheet))
            If own IsNot Nothing Then Return own
            Return matches.FirstOrDefault(Function(n) n.Scope Is Nothing)
        End Function
    End Class

    ''' <summary>A defined name.</summary>
    Public Class Name
        Inherits COMObject

        Private ReadOnly _workbook As Workbook
        Private _scope As Worksheet
        Private _localName As String
        Private _refersTo As String
        Private _visible As Boolean

        Friend Sub New(wb As Workbook, scope As Worksheet, localName As String, refersTo As String, visible As Boolean)
            MyBase.New(wb)
            _workbook = wb
            _scope = scope
            _localName = localName
            _refersTo = refersTo
            _visible = visible
        End Sub

        Friend ReadOnly Property Scope As Worksheet
            Get
                Return _scope
            End Get
        End Property

        Friend ReadOnly Property LocalName As String
            Get
                Return _localName
            End Get
        End Property

        ''' <summary>RefersTo text of a Range or of a typed text ("=..." kept, anything else becomes a text constant).</summary>
        Friend Shared Function RefersToText(value As Object) As String
            Dim rng As Range = TryCast(value, Range)
            If rng IsNot Nothing Then Return "=" & QuoteSheet(rng.Worksheet.Name) & "!" & rng.Address
            Dim text As String = If(value Is Nothing, "", CStr(value))
            If text.StartsWith("=") Then Return text
            ' Any value that is neither a Range nor text starting with "=" is stored as a quoted
            ' text constant, so a number such as 5 gives ="5" here, whereas Excel stores a number
            ' passed as RefersTo as =5.
            Return "=""" & text.Replace("""", """""") & """"
        End Function

        Friend Function ReplacedReference(oldRef As String, newRef As String) As String
            Return Strings.Replace(_refersTo, oldRef, newRef, 1, -1, CompareMethod.Text)
        End Function

        Friend Sub RenameSheetReference(oldRef As String, newRef As String)
            _refersTo = ReplacedReference(oldRef, newRef)
        End Sub

        Friend Function RefersToSheet(ws As Worksheet) As Boolean
            Return InStr(1, _refersTo, QuoteSheet(ws.Name) & "!", CompareMethod.Text) > 0
        End Function

        Public ReadOnly Property Parent As Object
            Get
                Return _workbook
            End Get
        End Property

        ''' <summary>"Sheet1!X" for a sheet-level name, "X" for a workbook-level one.</summary>
        Public Property Name As String
            Get
                If _scope Is Nothing Then Return _localName
                Return QuoteSheet(_scope.Name) & "!" & _localName
            End Get
            Set(value As String)
                Dim sheetName As String = Nothing, local As String = Nothing
                Addressing.SplitSheet(value, sheetName, local)
                Names.CheckName(local)
                _localName = local
                _workbook.MarkChanged()
            End Set
        End Property

        Public Property NameLocal As String
            Get
                Return Name
            End Get
            Set(value As String)
                Name = value
            End Set
        End Property

        Public Property RefersTo As Object
            Get
                Return _refersTo
            End Get
            Set(value As Object)
                _refersTo = RefersToText(value)
                _workbook.MarkChanged()
            End Set
        End Property

        Public Property Value As String
            Get
                Return _refersTo
            End Get
            Set(value As String)
                RefersTo = value
            End Set
        End Property

        ''' <summary>The range referred to; a name that refers to no range fails as in Excel.</summary>
        Public ReadOnly Property RefersToRange As Range
            Get
                Dim baseSheet As Worksheet = _scope
                If baseSheet Is Nothing Then baseSheet = TryCast(_workbook.ActiveSheet, Worksheet)
                If baseSheet Is Nothing AndAlso _workbook.SheetList.Count > 0 Then baseSheet = _workbook.SheetList(0)
                Dim text As String = _refersTo.Substring(1).Trim()
                Dim area As CellArea
                Dim sheetName As String = Nothing, address As String = Nothing
                For Each piece As String In text.Split(","c)
                    Addressing.SplitSheet(piece.Trim(), sheetName, address)
                    If Not Addressing.TryParseArea(address, area) Then Throw Addressing.ExcelError("Application-defined or object-defined error")
                Next
                Dim target As Worksheet = Nothing
                Dim areas As List(Of CellArea) = Addressing.Resolve(baseSheet, text, target)
                Return New Range(target, areas, RangeMode.Cells)
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                _workbook.MarkChanged()
            End Set
        End Property

        Public Sub Delete()
            _workbook.NameList.Remove(Me)
            _workbook.MarkChanged()
        End Sub
    End Class

    ''' <summary>The names of a workbook (all of them) or of one sheet (its sheet-level names).</summary>
    Public Class Names
        Inherits COMObject
        Implements IEnumerable(Of Name)

        Private ReadOnly _workbook As Workbook
        Private ReadOnly _sheet As Worksheet

        Friend Sub New(parentObject As ICOMObject, wb As Workbook, sheet As Worksheet)
            MyBase.New(parentObject)
            _workbook = wb
            _sheet = sheet
        End Sub

        Private ReadOnly Property Items As List(Of Name)
            Get
                If _sheet Is Nothing Then Return _workbook.NameList.ToList()
                Return _workbook.NameList.Where(Function(n) Object.ReferenceEquals(n.Scope, _sheet)).ToList()
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Friend Shared Sub CheckName(text As String)
            Dim a As CellArea
            ' No length is checked here, whereas Excel rejects a name longer than 255 characters.
            If String.IsNullOrEmpty(text) OrElse Not Regex.IsMatch(text, "^[\p{L}_\\][\p{L}\p{N}_.\\]*$") OrElse Addressing.TryParseArea(text, a) _
               OrElse Regex.IsMatch(text, "^[RrCc]$") Then
                Throw Addressing.ExcelError("The syntax of this name isn't correct.")
            End If
        End Sub

        ''' <summary>By position, by name or (index Nothing) by RefersTo text; a missing name fails as in Excel.</summary>
        Default Public ReadOnly Property Item(index As Object, Optional indexLocal As Object = Nothing, Optional refersTo As Object = Nothing) As Name
            Get
                If index Is Nothing Then index = indexLocal
                Dim found As Name = Nothing
                If index IsNot Nothing Then
                    If TypeOf index Is String Then
                        If _sheet Is Nothing Then
                            found = _workbook.LookupName(CStr(index), Nothing)
                            If found Is Nothing Then found = _workbook.LookupName(CStr(index), TryCast(_workbook.ActiveSheet, Worksheet))
                        Else
                            Dim sheetName As String = Nothing, local As String = Nothing
                            Addressing.SplitSheet(CStr(index), sheetName, local)
                            found = Items.FirstOrDefault(Function(n) String.Equals(n.LocalName, local, StringComparison.OrdinalIgnoreCase))
                        End If
                    Else
                        Dim i As Integer = CInt(index)
                        Dim list As List(Of Name) = Items
                        If i >= 1 AndAlso i <= list.Count Then found = list(i - 1)
                    End If
                ElseIf refersTo IsNot Nothing Then
                    Dim wanted As String = CStr(refersTo)
                    If Not wanted.StartsWith("=") Then wanted = "=" & wanted
                    found = Items.FirstOrDefault(Function(n) String.Equals(CStr(n.RefersTo), wanted, StringComparison.OrdinalIgnoreCase))
                End If
                If found Is Nothing Then Throw Addressing.ExcelError("Application-defined or object-defined error")
                Return found
            End Get
        End Property

        ''' <summary>Defines (or redefines) a name; "Sheet1!X" or the Names of a sheet make a sheet-level name.</summary>
        Public Function Add(Optional name As Object = Nothing, Optional refersTo As Object = Nothing, Optional visible As Object = Nothing,
                            Optional macroType As Object = Nothing, Optional shortcutKey As Object = Nothing,
                            Optional category As Object = Nothing, Optional nameLocal As Object = Nothing,
                            Optional refersToLocal As Object = Nothing, Optional categoryLocal As Object = Nothing,
                            Optional refersToR1C1 As Object = Nothing, Optional refersToR1C1Local As Object = Nothing) As Name
            ' The macroType, shortcutKey and category arguments and both R1C1 forms are ignored
            ' here. In Excel, RefersToR1C1 supplies the reference when RefersTo is omitted; here
            ' an omitted RefersTo becomes the empty text constant ="".
            If name Is Nothing Then name = nameLocal
            If refersTo Is Nothing Then refersTo = refersToLocal
            Dim sheetName As String = Nothing, local As String = Nothing
            Addressing.SplitSheet(If(name Is Nothing, "", CStr(name)), sheetName, local)
            CheckName(local)
            Dim scope As Worksheet = _sheet
            If sheetName IsNot Nothing Then
                scope = _workbook.FindSheet(sheetName)
                If scope Is Nothing Then Throw Addressing.ExcelError("The syntax of this name isn't correct.")
            End If
            Dim text As String = Global.NetOffice.ExcelApi.Name.RefersToText(refersTo)
            Dim isVisible As Boolean = visible Is Nothing OrElse CBool(visible)
            Dim existing As Name = _workbook.NameList.FirstOrDefault(Function(n) Object.ReferenceEquals(n.Scope, scope) AndAlso String.Equals(n.LocalName, local, StringComparison.OrdinalIgnoreCase))
            If existing IsNot Nothing Then
                existing.RefersTo = text
                existing.Visible = isVisible
                Return existing
            End If
            Dim created As New Global.NetOffice.ExcelApi.Name(_workbook, scope, local, text, isVisible)
            _workbook.NameList.Add(created)
            _workbook.MarkChanged()
            Return created
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Name) Implements IEnumerable(Of Name).GetEnumerator
            Return Items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

End Namespace
