' Keeps the main form's font equal to the system icon-title font, reapplying it on window
' preference changes until the form closes, and sets date pickers to long or custom format from
' stored settings.
Option Compare Text

#Region "Imports"

Imports Microsoft.Win32

#End Region

Partial Friend Class MainForm2

#Region "Codigo"

    Public Sub New()
        MyBase.New()

        ' Set before InitializeComponent so controls created there without their own font inherit
        ' it.
        Me.Font = System.Drawing.SystemFonts.IconTitleFont

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        AddHandler Microsoft.Win32.SystemEvents.UserPreferenceChanged, AddressOf OnUserPreferenceChanged

    End Sub

    Private Sub OnUserPreferenceChanged(ByVal sender As Object, ByVal e As Microsoft.Win32.UserPreferenceChangedEventArgs)
        If e.Category = UserPreferenceCategory.Window Then
            MyBase.Font = System.Drawing.SystemFonts.IconTitleFont
        End If
    End Sub

    Private Sub MainForm2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' SystemEvents is static and holds this handler, so skipping removal keeps the closed form
        ' reachable.
        RemoveHandler Microsoft.Win32.SystemEvents.UserPreferenceChanged, AddressOf OnUserPreferenceChanged
    End Sub

    ''' <summary>
    ''' Formata campo de data
    ''' </summary>
    Public Sub ApplyPickerFormat(ByVal picker As DateTimePicker, ByVal value As Object, ByVal e As Integer)

        Dim i As CaseInsensitiveMatchers

        ' A string is a key into ReportConfigs; other types leave the picker untouched.
        If TypeOf (value) Is String Then
            i = ExcelExportHelper.ReportConfigs(CStr(value))
        ElseIf TypeOf (value) Is CaseInsensitiveMatchers Then
            i = CType(value, CaseInsensitiveMatchers)
        Else
            Exit Sub
        End If

        ' Zero selects the long format; any other value uses the custom pattern from the active
        ' configuration.
        If i.LoadValue(CType(AppConstants.SettingKey2.CustomDateFormat, AppConstants.SettingKey2)) = 0 Then
            picker.Format = Windows.Forms.DateTimePickerFormat.Long
            Exit Sub
        Else
            picker.Format = Windows.Forms.DateTimePickerFormat.Custom
            picker.CustomFormat = CStr(AppModule.ActiveConfig(AppConstants.SettingKey.DateFormat))
        End If

    End Sub

    Private Sub MainForm2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = Resources2.IconResource01

    End Sub
#End Region

End Class
