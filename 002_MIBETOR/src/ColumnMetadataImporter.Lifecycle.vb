' Sets up, uses and tears down an importer that works over an OleDb connection. The constructor
' stores the page size and source path, creates an empty history stack, and fills a keyed
' Collection with string arrays, each stored under a key from ExcelExportHelper._gz. AppendEntry
' reads a text prefix and a counter for an index, queries the index's table until the formatted
' candidate is not found, returns that candidate, and writes the next counter value back through a
' second command. The read-only properties expose the selection clause, storage mode, data path
' and connection. ReleaseResources disposes the dataset and connection and clears the collections,
' so AppendEntry cannot run against the instance afterwards.
Imports System.Data.OleDb

Partial Friend Class ColumnMetadataImporter
    ''' <summary>
    ''' Returned by the Title property; nothing in this file assigns it.
    ''' </summary>
    Dim _selectClause As String
    ''' <summary>
    ''' Returned by the FilePath property.
    ''' </summary>
    Dim _dataPath As String
    ''' <summary>
    ''' These ten fields take ExcelExportHelper._gz values at indices 1 through 10, in order, when
    ''' the instance is created.
    ''' </summary>
    Dim LabelColumn As String = ExcelExportHelper._gz(1)
    Dim UpperBoundColumn As String = ExcelExportHelper._gz(2)
    Dim LowerBoundColumn As String = ExcelExportHelper._gz(3)
    Dim _dateColumn As String = ExcelExportHelper._gz(4)
    Dim _nullableKey As String = ExcelExportHelper._gz(5)
    Dim KeyName As String = ExcelExportHelper._gz(6)
    Dim _captionKey As String = ExcelExportHelper._gz(7)
    Dim _groupColumn As String = ExcelExportHelper._gz(8)
    Dim _indexColumns As String = ExcelExportHelper._gz(9)
    Dim _keyColumns As String = ExcelExportHelper._gz(10)

    ''' <summary>
    ''' Returns through value a prefix-plus-counter string that is not yet present in the key column
    ''' of the index's table, then stores counter + 1. It returns True on success. Any failure,
    ''' including a failed lookup, is rethrown as a new Exception whose message ends with the
    ''' original message, so the function never returns False.
    ''' </summary>
    Public Function AppendEntry(index As Short, ByRef value As String) As Boolean
        Dim count As Integer
        Dim tableName As String
        Dim columnName As String
        Dim digits As Integer
        Dim existing As Integer
        Dim key As String
        Dim text As String
        Try
            text = ""
            ' Both the table and its key column are derived from the index, so the uniqueness
            ' check below runs against that table only.
            tableName = GetTableNameAt(index)
            columnName = GetKeyColumnName(tableName)
            ' RowCount sets how many times the format character is repeated, so the width of the
            ' counter pattern follows RowCount.
            digits = RowCount
            ' TryGetRecord supplies the starting counter and the text prefix through its ByRef
            ' arguments. A False result raises an exception that the Catch below wraps.
            If Not TryGetRecord(index, count, text) Then
                Throw New ApplicationException(ExcelExportHelper._gz(226))
            End If
            ' The connection is opened only if it is not already open, and it stays open when the
            ' method returns.
            If _connection.State <> ConnectionState.Open Then _connection.Open()
            ' Each pass builds a candidate and counts matching rows. A nonzero count bumps the
            ' counter and retries, so the loop ends only when the query returns zero. Example: the
            ' counter starts at 5 and the values for 5 and 6 already exist; value then ends with
            ' the formatted 7, and 8 is written back.
            Do
                value = Trim(text) & Format(count, StrDup(digits, ExcelExportHelper._gz(225)))
                ' The SQL is built by concatenation around the table name, the key column name and
                ' the candidate formatted by FormatCellValue. The third FormatCellValue argument
                ' is True only when _mode is StorageMode._MF.
                Dim checkCommand As New OleDbCommand(ExcelExportHelper._gz(222) & tableName & ExcelExportHelper._gz(223) &
                                                     columnName & ExcelExportHelper._gz(224) &
                                                     ExcelExportHelper.FormatCellValue(value, 0, _mode = AppConstants.StorageMode._MF, False))
                checkCommand.Connection = _connection
                ' ExecuteScalar's first-column result is converted with CInt, so the count query
                ' must yield a number.
                existing = CInt(checkCommand.ExecuteScalar())
                checkCommand.Dispose()
                If existing > 0 Then
                    count += 1
                Else
                    Exit Do
                End If
            Loop
            ' _detailValues is looked up by the index as text, for example index 4 becomes the key
            ' "4". The value found there is spliced into the update statement.
            key = CStr(_detailValues(CStr(CInt(index))))
            ' The stored value is count + 1, one past the counter just used, so the next call
            ' starts from an unused number.
            Dim updateCommand As New OleDbCommand(ExcelExportHelper._gz(227) & key & ExcelExportHelper._gz(228) &
                                                  ExcelExportHelper.FormatCellValue(count + 1, 0, _mode = AppConstants.StorageMode._MF, False))
            updateCommand.Connection = _connection
            updateCommand.ExecuteNonQuery()
            updateCommand.Dispose()
            Return True
        Catch ex As Exception
            ' The original exception's message is kept, but the original exception is not attached
            ' as the inner exception.
            Throw New Exception(ExcelExportHelper._gz(229) & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds a fresh instance with an empty history stack and a fully populated column map. No
    ''' connection or dataset is created here.
    ''' </summary>
    Public Sub New(pageSize As Integer, sourcePath As String)
        _pageSize = pageSize
        _sourcePath = sourcePath
        _history = New Stack
        ' _columnMap is a Visual Basic Collection keyed by strings. Adding an entry under a key
        ' that is already present raises an ArgumentException, so every key passed below must be
        ' distinct.
        _columnMap = New Collection
        ' The first array holds fifteen entries and is stored under the key at index 26. Each
        ' later Add follows the same pattern: a string array, then its key.
        _columnMap.Add(
            New String() {
                ExcelExportHelper._gz(11), ExcelExportHelper._gz(12), ExcelExportHelper._gz(13), ExcelExportHelper._gz(14),
                ExcelExportHelper._gz(15), ExcelExportHelper._gz(16), ExcelExportHelper._gz(17), ExcelExportHelper._gz(18),
                ExcelExportHelper._gz(19), ExcelExportHelper._gz(20), ExcelExportHelper._gz(21), ExcelExportHelper._gz(22),
                ExcelExportHelper._gz(23), ExcelExportHelper._gz(24), ExcelExportHelper._gz(25)
            }, ExcelExportHelper._gz(26))
        _columnMap.Add(New String() {ExcelExportHelper._gz(27), ExcelExportHelper._gz(28)}, ExcelExportHelper._gz(29))
        _columnMap.Add(
            New String() {
                ExcelExportHelper._gz(30), ExcelExportHelper._gz(31), ExcelExportHelper._gz(32), ExcelExportHelper._gz(33),
                ExcelExportHelper._gz(34), ExcelExportHelper._gz(35), ExcelExportHelper._gz(36), ExcelExportHelper._gz(37)
            }, ExcelExportHelper._gz(38))
        _columnMap.Add(
            New String() {
                ExcelExportHelper._gz(39), ExcelExportHelper._gz(40), ExcelExportHelper._gz(41), ExcelExportHelper._gz(42),
                ExcelExportHelper._gz(43), ExcelExportHelper._gz(44), ExcelExportHelper._gz(45), ExcelExportHelper._gz(46),
                ExcelExportHelper._gz(47)
            }, ExcelExportHelper._gz(48))
        _columnMap.Add(
            New String() {
                ExcelExportHelper._gz(49), ExcelExportHelper._gz(50), ExcelExportHelper._gz(51), ExcelExportHelper._gz(52),
                ExcelExportHelper._gz(53), ExcelExportHelper._gz(54), ExcelExportHelper._gz(55), ExcelExportHelper._gz(56),
                ExcelExportHelper._gz(57), ExcelExportHelper._gz(58), ExcelExportHelper._gz(59), ExcelExportHelper._gz(60),
                ExcelExportHelper._gz(61), ExcelExportHelper._gz(62), ExcelExportHelper._gz(63), ExcelExportHelper._gz(64),
                ExcelExportHelper._gz(65), ExcelExportHelper._gz(66), ExcelExportHelper._gz(67), ExcelExportHelper._gz(68),
                ExcelExportHelper._gz(69), ExcelExportHelper._gz(70), ExcelExportHelper._gz(71), ExcelExportHelper._gz(72),
                ExcelExportHelper._gz(73), ExcelExportHelper._gz(74), ExcelExportHelper._gz(75), ExcelExportHelper._gz(76),
                ExcelExportHelper._gz(77), ExcelExportHelper._gz(78), ExcelExportHelper._gz(79), ExcelExportHelper._gz(80),
                ExcelExportHelper._gz(81), ExcelExportHelper._gz(82), ExcelExportHelper._gz(83), ExcelExportHelper._gz(84),
                ExcelExportHelper._gz(85), ExcelExportHelper._gz(86), ExcelExportHelper._gz(87)
            }, ExcelExportHelper._gz(88))
        _columnMap.Add(
            New String() {
                ExcelExportHelper._gz(89), ExcelExportHelper._gz(90), ExcelExportHelper._gz(91), ExcelExportHelper._gz(92),
                ExcelExportHelper._gz(93), ExcelExportHelper._gz(94), ExcelExportHelper._gz(95), ExcelExportHelper._gz(96),
                ExcelExportHelper._gz(97), ExcelExportHelper._gz(98), ExcelExportHelper._gz(99), ExcelExportHelper._gz(100)
            }, ExcelExportHelper._gz(101))
        ' Some entries, such as indices 35, 41 and 5, recur across several arrays, so an entry
        ' value is not unique to one key.
        _columnMap.Add(
            New String() {
                ExcelExportHelper._gz(102), ExcelExportHelper._gz(103), ExcelExportHelper._gz(104), ExcelExportHelper._gz(35),
                ExcelExportHelper._gz(41), ExcelExportHelper._gz(5), ExcelExportHelper._gz(105), ExcelExportHelper._gz(106),
                ExcelExportHelper._gz(107), ExcelExportHelper._gz(108)
            }, ExcelExportHelper._gz(109))
        _columnMap.Add(New String() {ExcelExportHelper._gz(110), ExcelExportHelper._gz(111)}, ExcelExportHelper._gz(112))
        _columnMap.Add(
            New String() {
                ExcelExportHelper._gz(113), ExcelExportHelper._gz(114), ExcelExportHelper._gz(115), ExcelExportHelper._gz(116),
                ExcelExportHelper._gz(117), ExcelExportHelper._gz(118), ExcelExportHelper._gz(119), ExcelExportHelper._gz(120),
                ExcelExportHelper._gz(121), ExcelExportHelper._gz(122)
            }, ExcelExportHelper._gz(123))
        _columnMap.Add(New String() {ExcelExportHelper._gz(35), ExcelExportHelper._gz(124)}, ExcelExportHelper._gz(125))
        _columnMap.Add(New String() {ExcelExportHelper._gz(126), ExcelExportHelper._gz(127)}, ExcelExportHelper._gz(128))
        ' This array has the same two entries as the one added just before it, but it is stored
        ' under a different key. The two arrays are separate instances.
        _columnMap.Add(New String() {ExcelExportHelper._gz(126), ExcelExportHelper._gz(127)}, ExcelExportHelper._gz(129))
        _columnMap.Add(
            New String() {
                ExcelExportHelper._gz(130), ExcelExportHelper._gz(126), ExcelExportHelper._gz(131), ExcelExportHelper._gz(132),
                ExcelExportHelper._gz(117), ExcelExportHelper._gz(133), ExcelExportHelper._gz(134), ExcelExportHelper._gz(46),
                ExcelExportHelper._gz(135)
            }, ExcelExportHelper._gz(136))
        _columnMap.Add(
            New String() {
                ExcelExportHelper._gz(137), ExcelExportHelper._gz(138), ExcelExportHelper._gz(139), ExcelExportHelper._gz(140),
                ExcelExportHelper._gz(5), ExcelExportHelper._gz(141), ExcelExportHelper._gz(142), ExcelExportHelper._gz(143),
                ExcelExportHelper._gz(144), ExcelExportHelper._gz(145), ExcelExportHelper._gz(146), ExcelExportHelper._gz(147),
                ExcelExportHelper._gz(62), ExcelExportHelper._gz(148), ExcelExportHelper._gz(149), ExcelExportHelper._gz(65),
                ExcelExportHelper._gz(150), ExcelExportHelper._gz(151), ExcelExportHelper._gz(23), ExcelExportHelper._gz(152),
                ExcelExportHelper._gz(153), ExcelExportHelper._gz(154), ExcelExportHelper._gz(155), ExcelExportHelper._gz(156),
                ExcelExportHelper._gz(157), ExcelExportHelper._gz(158), ExcelExportHelper._gz(159), ExcelExportHelper._gz(160),
                ExcelExportHelper._gz(78), ExcelExportHelper._gz(161), ExcelExportHelper._gz(162), ExcelExportHelper._gz(163),
                ExcelExportHelper._gz(164), ExcelExportHelper._gz(165), ExcelExportHelper._gz(84), ExcelExportHelper._gz(166),
                ExcelExportHelper._gz(167), ExcelExportHelper._gz(168)
            }, ExcelExportHelper._gz(169))
        _columnMap.Add(
            New String() {
                ExcelExportHelper._gz(126), ExcelExportHelper._gz(170), ExcelExportHelper._gz(33), ExcelExportHelper._gz(37),
                ExcelExportHelper._gz(171), ExcelExportHelper._gz(124), ExcelExportHelper._gz(172)
            }, ExcelExportHelper._gz(173))
        _columnMap.Add(
            New String() {
                ExcelExportHelper._gz(174), ExcelExportHelper._gz(175), ExcelExportHelper._gz(176), ExcelExportHelper._gz(177),
                ExcelExportHelper._gz(178), ExcelExportHelper._gz(22), ExcelExportHelper._gz(179), ExcelExportHelper._gz(180),
                ExcelExportHelper._gz(181), ExcelExportHelper._gz(182), ExcelExportHelper._gz(183), ExcelExportHelper._gz(184)
            }, ExcelExportHelper._gz(185))
        _columnMap.Add(
            New String() {
                ExcelExportHelper._gz(186), ExcelExportHelper._gz(187), ExcelExportHelper._gz(188), ExcelExportHelper._gz(132),
                ExcelExportHelper._gz(189), ExcelExportHelper._gz(44), ExcelExportHelper._gz(190), ExcelExportHelper._gz(191),
                ExcelExportHelper._gz(192)
            }, ExcelExportHelper._gz(193))
        _columnMap.Add(
            New String() {
                ExcelExportHelper._gz(194), ExcelExportHelper._gz(195), ExcelExportHelper._gz(196), ExcelExportHelper._gz(197),
                ExcelExportHelper._gz(198), ExcelExportHelper._gz(144), ExcelExportHelper._gz(199), ExcelExportHelper._gz(146),
                ExcelExportHelper._gz(200), ExcelExportHelper._gz(201), ExcelExportHelper._gz(202), ExcelExportHelper._gz(203),
                ExcelExportHelper._gz(204), ExcelExportHelper._gz(205), ExcelExportHelper._gz(151), ExcelExportHelper._gz(68),
                ExcelExportHelper._gz(206), ExcelExportHelper._gz(207), ExcelExportHelper._gz(208), ExcelExportHelper._gz(209),
                ExcelExportHelper._gz(210), ExcelExportHelper._gz(211), ExcelExportHelper._gz(212), ExcelExportHelper._gz(213),
                ExcelExportHelper._gz(214), ExcelExportHelper._gz(78), ExcelExportHelper._gz(215), ExcelExportHelper._gz(80),
                ExcelExportHelper._gz(81), ExcelExportHelper._gz(216), ExcelExportHelper._gz(217), ExcelExportHelper._gz(218),
                ExcelExportHelper._gz(85), ExcelExportHelper._gz(219), ExcelExportHelper._gz(220)
            }, ExcelExportHelper._gz(221))
    End Sub

    ''' <summary>
    ''' Title exposes _selectClause, not a field of its own.
    ''' </summary>
    Public ReadOnly Property Title As String
        Get
            Return _selectClause
        End Get
    End Property

    ''' <summary>
    ''' Returns _mode, the same value that AppendEntry compares with StorageMode._MF.
    ''' </summary>
    Public ReadOnly Property Mode As AppConstants.StorageMode
        Get
            Return _mode
        End Get
    End Property

    Public ReadOnly Property FilePath As String
        Get
            Return _dataPath
        End Get
    End Property

    ''' <summary>
    ''' Returns the live connection, which is Nothing once ReleaseResources has run.
    ''' </summary>
    Public ReadOnly Property Connection As OleDbConnection
        Get
            Return _connection
        End Get
    End Property

    ''' <summary>
    ''' SuspendRowEvents is called before anything is disposed. If disposing the dataset or
    ''' connection throws, the function returns False at once and the four collection fields keep
    ''' their references.
    ''' </summary>
    Public Function ReleaseResources() As Boolean
        SuspendRowEvents()
        Try
            If _dataSet IsNot Nothing Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If
            If _connection IsNot Nothing Then
                ' State is tested with a bitwise And, so Close is called whenever the Open flag is
                ' set, even if other flags are set with it.
                If (_connection.State And ConnectionState.Open) = ConnectionState.Open Then _connection.Close()
                _connection.Dispose()
                ' With _connection set to Nothing, a later AppendEntry fails when it reads
                ' _connection.State, and that error surfaces as the wrapped exception.
                _connection = Nothing
            End If
        Catch ex As Exception
            Return False
        End Try
        ' These fields are cleared only after disposal succeeds. Within this file, only the
        ' constructor fills _columnMap, so a released instance has no column map.
        _columnMap = Nothing
        _columnNames = Nothing
        _detailValues = Nothing
        _columnValues = Nothing
        Return True
    End Function


End Class
