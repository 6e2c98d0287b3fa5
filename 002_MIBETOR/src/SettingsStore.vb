' Keeps a fixed table of indexed settings, each slot with a name, type, default, current value and
' origin, and persists them through the VB registry settings calls under the "Settings" section.
' The constructor sizes the parallel slot arrays from the highest item index, resolves the
' folders, loads defaults through SetSlot and then runs SyncSettings. When the data file is
' enabled, Computed slots are also mirrored in a binary file, and the registry may change them
' only if they are named in the AllowedChanges entry; otherwise the file value is restored. The
' default indexer reads and writes slots and writes keys below FirstRuntimeOnly back to storage.
Option Compare Text
Option Strict Off
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

Partial Friend Class SettingsStore

  Dim _allowedKeysName As String
  ''' <summary>
  ''' Highest slot index found among the items; every slot array below is sized to it, and gaps
  ''' between used indexes stay Nothing or zero.
  ''' </summary>
  Dim _upperBound As Short
  Dim _section As String
  ''' <summary>
  ''' Parallel arrays indexed by slot number: _values holds the current value, and _defaults holds
  ''' the value the slot was created with.
  ''' </summary>
  Dim _values As Object()
  Dim _names As String()
  Dim _defaults As Object()
  Dim _types As Short()
  ''' <summary>
  ''' Only Computed slots are written to and compared against the data file.
  ''' </summary>
  Dim _origins As AppConstants.Origin()
  Dim _useFile As Boolean
  Friend Property TempPath As String
    Get
      Return _tempPath
    End Get
    Set(ByVal value As String)
      _tempPath = value
    End Set
  End Property
  Dim _tempPath As String
  Friend Property ConfigPath As String
    Get
      Return _configPath
    End Get
    Set(ByVal value As String)
      _configPath = value
    End Set
  End Property
  Dim _configPath As String
  Dim _appFolder As String
  Dim _subFolder As String
  Dim _dataFile As String
  ''' <summary>
  ''' Sizes the slots for the schema, finds the folders, loads the defaults and then the stored
  ''' values. useFile keeps the Computed slots also in the data file in the per-user folder.
  ''' </summary>
  Friend Sub New(ByVal useFile As Boolean, ByVal appFolder As String, ByVal subFolder As String, ByVal items As List(Of AppConstants.ItemRecord))
    _useFile = useFile
    _appFolder = appFolder
    _subFolder = subFolder
    _section = "Settings"
    _allowedKeysName = "AllowedChanges"
    ' Starting at -1 means an empty item list produces empty arrays; items with indexes 0, 3 and 7
    ' give eight slots.
    _upperBound = -1
    For Each item As AppConstants.ItemRecord In items
      If item._sX > _upperBound Then _upperBound = CShort(item._sX)
    Next
    ReDim _values(_upperBound)
    ReDim _names(_upperBound)
    ReDim _defaults(_upperBound)
    ReDim _types(_upperBound)
    ReDim _origins(_upperBound)
    ' InitPaths must run first because it sets ConfigPath, which the data file name is built from.
    InitPaths()
    _dataFile = ConfigPath & "Settings.dat"
    LoadItems(items)
    ' Runs after LoadItems because it matches registry entries against the slot names, types and
    ' origins set there.
    SyncSettings()
  End Sub
  Private Sub LoadItems(ByVal items As List(Of AppConstants.ItemRecord))

    For Each item As AppConstants.ItemRecord In items
      ' The record fields are passed positionally as index, name, type, initial value and origin.
      SetSlot(CShort(item._sX), item._Te, CShort(item._ut), item._A7, item._wH)
    Next

  End Sub
  Private Sub SyncSettings()

    Dim i As Short
    Dim fileRead As Boolean
    Dim found As Boolean
    Dim allowedList As String = ""
    Dim entryName As String
    Dim index As Short
    Dim storedValues() As String = Nothing
    Dim allowedNames() As String
    Dim fileValues() As Object
    Dim fileNames() As String
    Dim stream As FileStream = Nothing
    Dim isAllowed As Boolean
    Dim needSave As Boolean

    'First, read the values kept in the data file
    If _useFile Then
      ' Holds one file value per slot; slots that are not Computed, or whose names are absent from
      ' the file, stay Nothing.
      ReDim storedValues(_upperBound)
      fileRead = False
      found = False
      Try
        If File.Exists(_dataFile) Then
          stream = New FileStream(_dataFile, FileMode.OpenOrCreate)
          ' An empty file is treated as not read, so later steps act as if no file exists.
          If stream.Length <> 0 Then
            Dim formatter As New BinaryFormatter()
            formatter.Binder = New SafeBinder()
            ' The stored array holds the values in its first half and the matching names in its
            ' second half.
            fileValues = CType(formatter.Deserialize(stream), Object())
            ReDim fileNames(fileValues.Length / 2 - 1)
            ' With six elements, the names are elements 3 to 5 and the array is then cut down to
            ' the values in 0 to 2.
            Array.Copy(fileValues, fileNames.Length, fileNames, 0, CInt(fileValues.Length / 2))
            ReDim Preserve fileValues(fileNames.Length - 1)
            For i = 0 To UBound(_origins)
              If _origins(i) = AppConstants.Origin.Computed Then
                ' The lookup ignores case; -1 means the name is not in the file.
                index = CShort(Array.FindIndex(fileNames, Function(n As String) n.ToUpper = _names(i).ToUpper))
                If index <> -1 Then
                  storedValues(i) = CStr(fileValues(index))
                End If
              End If
            Next
            fileRead = True
          End If
        End If
      Catch ex As Exception
        ' Any failure, including a type refused by SafeBinder, is treated the same as having no
        ' file.
        fileRead = False
      Finally
        If stream IsNot Nothing Then
          stream.Close()
        End If
      End Try
    End If

    'Second, read the values kept in the registry
    Try
      allowedList = ""
      ' Each row is a name and value pair, with the name in column 0 and the value in column 1.
      Dim entries(,) As String = GetAllSettings(AppModule.DefaultCaption, _section)
      If IsArray(entries) Then
        Err.Clear()
        i = UBound(entries, 1)
        If Err.Number = 0 Then
          If i >= 0 Then
            found = True
            For i = LBound(entries, 1) To UBound(entries, 1)
              entryName = Trim(entries(i, 0))
              ' The AllowedChanges entry is not a slot; its value is kept as a comma-separated
              ' list of slot names.
              If StrComp(entryName, _allowedKeysName, CompareMethod.Text) <> 0 Then
                For index = 0 To _upperBound
                  If StrComp(entryName, _names(index), CompareMethod.Text) = 0 Then
                    ' Registry text is converted to the slot's type, names matching no slot are
                    ' ignored, and the first matching slot wins.
                    _values(index) = ConvertValue(entries(i, 1), CType(_types(index), VariantType))
                    Exit For
                  End If
                Next
              Else
                allowedList = Trim(entries(i, 1))
              End If
            Next
          End If
        End If
      End If
    Catch ex As Exception
      ' On failure the registry counts as absent in the step below.
      found = False
    End Try

    'Third, accept the allowed changes and restore the others
    If _useFile Then
      If fileRead Then
        If found Then
          allowedNames = Split(allowedList, ",", -1, CompareMethod.Text)
          needSave = False
          For i = 0 To _upperBound
            If _origins(i) = AppConstants.Origin.Computed Then
              ' Only a Computed slot whose registry value differs from the file value needs a
              ' decision; text comparison here ignores case.
              If _values(i) <> storedValues(i) Then
                isAllowed = False
                If IsArray(allowedNames) Then
                  For index = 0 To UBound(allowedNames)
                    If StrComp(allowedNames(index), _names(i), CompareMethod.Text) = 0 Then
                      isAllowed = True
                      Exit For
                    End If
                  Next
                End If
                If Not isAllowed Then
                  ' An unlisted change is undone both in memory and in the registry, using the T/F
                  ' form for booleans.
                  _values(i) = storedValues(i)
                  If _types(i) = VariantType.Boolean Then
                    SaveSetting(AppModule.DefaultCaption, _section, _names(i), CStr(IIf(CBool(_values(i)), "T", "F")))
                  Else
                    SaveSetting(AppModule.DefaultCaption, _section, _names(i), CStr(_values(i)))
                  End If
                Else
                  ' An allowed change is adopted, so the file must be rewritten with it.
                  storedValues(i) = CStr(_values(i))
                  needSave = True
                End If
              End If
            End If
          Next
        Else
          needSave = False
          For i = 0 To _upperBound
            If _origins(i) = AppConstants.Origin.Computed Then
              ' With no registry entries, the file values are taken and nothing is written.
              _values(i) = storedValues(i)
            End If
          Next
        End If
      Else
        needSave = False
        For i = 0 To _upperBound
          If _origins(i) = AppConstants.Origin.Computed Then
            ' With no readable file, one is written only if some Computed value differs from its
            ' default after the registry load.
            If _values(i) <> _defaults(i) Then
              needSave = True
              Exit For
            End If
          End If
        Next
      End If
      If needSave Then
        SaveToFile()
      End If
      If found Then
        If allowedList <> "" Then
          ' The allowed list is cleared after use, so it applies to a single sync.
          SaveSetting(AppModule.DefaultCaption, _section, _allowedKeysName, "")
        End If
      End If
    End If

  End Sub
  ''' <summary>
  ''' Numeric types convert only when the text is numeric, and other text is returned unchanged; a
  ''' boolean is true only for "T".
  ''' </summary>
  Private Function ConvertValue(ByVal value As Object, ByVal type As VariantType) As Object

    Select Case type
      Case VariantType.Short
        If IsNumeric(value) Then Return CShort(value)
      Case VariantType.Integer
        If IsNumeric(value) Then Return CInt(value)
      Case VariantType.Boolean
        'In the registry a boolean is kept as text
        Return IIf(value = "T", True, False)
    End Select

    Return value
  End Function
  ''' <summary>
  ''' A non-zero origin requires a String type, and without a data file it becomes Cached;
  ''' out-of-range indexes are ignored, and the value becomes both current and default.
  ''' </summary>
  Friend Sub SetSlot(ByVal index As Short, ByVal name As String, ByVal type As Short, ByVal value As Object, ByVal origin As AppConstants.Origin)
    If origin <> 0 Then
      If type <> VariantType.String Then
        Throw New ApplicationException("Type mismatch")
      End If
      If Not _useFile Then
        origin = AppConstants.Origin.Cached
      End If
    End If
    If index >= 0 And index <= _upperBound Then
      _names(index) = name
      _types(index) = type
      _values(index) = value
      _defaults(index) = value
      _origins(index) = origin
    End If
  End Sub
  Default Public Property Item(ByVal key As AppConstants.SettingKey) As Object
    Get
      If key >= 0 AndAlso key <= _upperBound Then
        ' FileContent returns the bytes of the file named by FilePath plus FileName once, then
        ' clears both names; if either part is empty or the read fails, it returns Nothing.
        If key = AppConstants.SettingKey.FileContent Then
          If _values(AppConstants.SettingKey.FilePath) = "" OrElse _values(AppConstants.SettingKey.FileName) = "" Then
            Return Nothing
          End If
          Try
            Dim content As Byte() = File.ReadAllBytes(CStr(_values(AppConstants.SettingKey.FilePath) & _values(AppConstants.SettingKey.FileName)))
            _values(AppConstants.SettingKey.FilePath) = ""
            _values(AppConstants.SettingKey.FileName) = ""
            Return content
          Catch ex As Exception
            Return Nothing
          End Try
        Else
          Return _values(key)
        End If
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal value As Object)
      ' Unlike the getter, the setter does no range check on the key.
      _values(key) = value
      ' Only keys below FirstRuntimeOnly are persisted: to the registry, with booleans as T or F,
      ' and Computed slots also to the file.
      If key < AppConstants.SettingKey.FirstRuntimeOnly Then
        If _types(key) = VariantType.Boolean Then
          value = IIf(CBool(value), "T", "F")
        End If
        SaveSetting(AppModule.DefaultCaption, _section, _names(key), CStr(value))
        If _useFile Then
          If _origins(key) = AppConstants.Origin.Computed Then
            SaveToFile()
          End If
        End If
      End If
    End Set
  End Property
  Private Sub SaveToFile()
    'The file holds the values followed by the names
    Dim names(_upperBound) As String
    Dim values(_upperBound) As Object
    Dim count As Integer
    count = 0
    Try
      For i As Integer = 0 To _upperBound
        If _origins(i) = AppConstants.Origin.Computed Then
          names(count) = _names(i)
          values(count) = _values(i)
          count += 1
        End If
      Next
      ' With no Computed slots, the count is zero and an empty array is written.
      ReDim Preserve names(count - 1)
      ReDim Preserve values(names.Length * 2 - 1)
      Array.Copy(names, 0, values, names.Length, names.Length)
      Dim stream As New FileStream(_dataFile, FileMode.OpenOrCreate)
      Dim formatter As New BinaryFormatter()
      formatter.Serialize(stream, values)
      stream.Close()
    Catch ex As Exception
      ' The original error is wrapped into an ApplicationException for the caller.
      Throw New ApplicationException(AppModule.FormatErrorMessage(0, ex, "register", True))
    End Try

  End Sub
  Private Sub InitPaths()
    ' TempPath lies under the common application data folder, is created if missing, and falls
    ' back to the system temp folder after a message.
    Dim folder As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    If Right(folder, 1) <> "\" Then
      folder &= "\"
    End If
    folder = folder & _appFolder & "\" & _subFolder & "\"
    If Not Directory.Exists(folder) Then
      Directory.CreateDirectory(folder)
    End If
    If Directory.Exists(folder) Then
      TempPath = folder
    Else
      MsgBox("Directory not available: " & folder, MsgBoxStyle.Critical, AppModule.DefaultCaption)
      TempPath = Path.GetTempPath()
      If Not TempPath.EndsWith("\") Then
        TempPath &= "\"
      End If
    End If
    If _useFile Then
      ' ConfigPath is under the per-user application data folder and is not created here; only a
      ' message is shown when it is missing.
      folder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
      If Right(folder, 1) <> "\" Then
        folder &= "\"
      End If
      folder = folder & _appFolder & "\" & _subFolder & "\"
      If Not Directory.Exists(folder) Then
        MsgBox("File in: " & folder, MsgBoxStyle.Critical, AppModule.DefaultCaption)
      End If
      ConfigPath = folder
    Else
      ConfigPath = ""
    End If
  End Sub

  ''' <summary>
  ''' Resolves only the listed primitive and array type names and throws for any other, which
  ''' SyncSettings treats as an unreadable file; the assembly name is not checked.
  ''' </summary>
  Private NotInheritable Class SafeBinder
    Inherits SerializationBinder

    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
      Select Case typeName
        Case "System.Object[]", "System.String", "System.Boolean", "System.Byte", "System.Int16", "System.Int32",
             "System.Int64", "System.Single", "System.Double", "System.Decimal", "System.DateTime", "System.DBNull"
          Return Type.GetType(typeName, True)
      End Select
      Throw New SerializationException("Unexpected type in settings file: " & typeName)
    End Function
  End Class
End Class
