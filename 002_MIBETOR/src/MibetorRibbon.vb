Imports System.Runtime.InteropServices
Imports ExcelDna.Integration.CustomUI

''' <summary>
''' The add-in's ribbon: its customUI names one control for each id that RibbonCallbacks handles,
''' and every callback hands on to RibbonCallbacks.
''' </summary>
<ComVisible(True)>
Public Class MibetorRibbon
    Inherits ExcelRibbon

    ''' <summary>
    ''' A single RibbonCallbacks instance answers every callback below, so all of them reach the
    ''' same object for as long as the ribbon lives.
    ''' </summary>
    Private ReadOnly _callbacks As New RibbonCallbacks()

    ''' <summary>
    ''' Each id becomes one plain button in GetCustomUI, in this order. Its visibility comes from
    ''' GetVisible and its clicks go to OnButton.
    ''' </summary>
    Private Shared ReadOnly ButtonIds As String() = {
        "manageColumnPrompt", "manageCurrentUserFolder", "manageCurrentUserSelectFiles", "manageElevatedCurrentUser",
        "manageOpenFiles", "managePublicFolderFromLocal", "managePublicFolderFromSharepoint", "exportExcel",
        "storeFromSharepoint", "saveToLocalValidVersion", "importRibbon", "exportRibbon", "backup", "controlsOptions",
        "diagnoseLog", "helpContact", "helpAbout", "helpUsers", "helpSaf", "helpVideos"}

    ''' <summary>
    ''' Builds the ribbon XML as one text: one tab holding one group, with the three toggle buttons
    ''' first and then one button per ButtonIds entry. The callback names in its attributes must
    ''' match this class's public method names, or the host cannot call them.
    ''' </summary>
    Public Overrides Function GetCustomUI(RibbonID As String) As String
        Dim group As New Text.StringBuilder()
        ' AutoOpen sets RemoteAddress to "taskPane" before the ribbon is built. Unlike the other
        ' two toggles, this one has no getImage.
        group.Append("<toggleButton id=""" & AppModule.RemoteAddress & """ label=""Task Pane"" getEnabled=""GetEnabled"" getPressed=""GetPressed"" onAction=""OnToggle""/>")
        group.Append("<toggleButton id=""manageWorksheets"" label=""Worksheets"" getImage=""GetImage"" getEnabled=""GetEnabled"" getPressed=""GetPressed"" onAction=""OnToggle""/>")
        group.Append("<toggleButton id=""manageSelectedSheet"" label=""Edit Mode"" getImage=""GetImage"" getEnabled=""GetEnabled"" getPressed=""GetPressed"" onAction=""OnToggle""/>")
        For Each id As String In ButtonIds
            ' Each button's label is its own id.
            group.Append("<button id=""" & id & """ label=""" & id & """ getImage=""GetImage"" getVisible=""GetVisible"" onAction=""OnButton""/>")
        Next
        Return "<customUI xmlns=""http://schemas.microsoft.com/office/2009/07/customui"" onLoad=""OnLoad""><ribbon><tabs>" &
            "<tab id=""mibetorTab"" label=""" & AppModule.DefaultCaption & """><group id=""mibetorGroup"" label=""" & AppModule.DefaultCaption & """>" &
            group.ToString() & "</group></tab></tabs></ribbon></customUI>"
    End Function

    ''' <summary>
    ''' The host calls onLoad once, when the ribbon loads. Other code can then use
    ''' AppModule.RibbonUi to invalidate the ribbon or a single control, which makes the host run
    ''' the get callbacks again.
    ''' </summary>
    Public Sub OnLoad(ribbon As IRibbonUI)
        AppModule.RibbonUi = New RibbonUiAdapter(ribbon)
    End Sub

    ''' <summary>
    ''' Each callback wraps the host's control in a new RibbonControlAdapter, so RibbonCallbacks
    ''' sees only its Id and Tag.
    ''' </summary>
    Public Function GetImage(control As IRibbonControl) As Object
        Return _callbacks.GetImage(New RibbonControlAdapter(control))
    End Function

    Public Function GetEnabled(control As IRibbonControl) As Boolean
        Return _callbacks.IsControlEnabled(New RibbonControlAdapter(control))
    End Function

    Public Function GetPressed(control As IRibbonControl) As Boolean
        Return _callbacks.IsToggleActive(New RibbonControlAdapter(control))
    End Function

    ''' <summary>
    ''' Only the plain buttons declare getVisible, so IsCheckedFor decides which of them are shown.
    ''' </summary>
    Public Function GetVisible(control As IRibbonControl) As Boolean
        Return _callbacks.IsCheckedFor(New RibbonControlAdapter(control))
    End Function

    ''' <summary>
    ''' The host passes pressed as the toggle's new state after the click.
    ''' </summary>
    Public Sub OnToggle(control As IRibbonControl, pressed As Boolean)
        _callbacks.SetToggleState(New RibbonControlAdapter(control), pressed)
    End Sub

    Public Sub OnButton(control As IRibbonControl)
        _callbacks.OnButtonClicked(New RibbonControlAdapter(control))
    End Sub

    ''' <summary>
    ''' The host's ribbon as the NetOffice ribbon type that AppModule.RibbonUi holds.
    ''' </summary>
    Private Class RibbonUiAdapter
        Implements NetOffice.OfficeApi.Native.IRibbonUI

        ''' <summary>
        ''' Both members below forward to this host ribbon unchanged.
        ''' </summary>
        Private ReadOnly _ribbon As IRibbonUI

        Friend Sub New(ribbon As IRibbonUI)
            _ribbon = ribbon
        End Sub

        Public Sub Invalidate() Implements NetOffice.OfficeApi.Native.IRibbonUI.Invalidate
            _ribbon.Invalidate()
        End Sub

        Public Sub InvalidateControl(ControlID As String) Implements NetOffice.OfficeApi.Native.IRibbonUI.InvalidateControl
            _ribbon.InvalidateControl(ControlID)
        End Sub
    End Class

    ''' <summary>
    ''' The host's control as the NetOffice control type that RibbonCallbacks takes.
    ''' </summary>
    Private Class RibbonControlAdapter
        Implements NetOffice.OfficeApi.IRibbonControl

        Private ReadOnly _control As IRibbonControl

        Friend Sub New(control As IRibbonControl)
            _control = control
        End Sub

        ''' <summary>
        ''' RibbonCallbacks tells controls apart by this Id, which is the id written in GetCustomUI.
        ''' </summary>
        Public ReadOnly Property Id As String Implements NetOffice.OfficeApi.IRibbonControl.Id
            Get
                Return _control.Id
            End Get
        End Property

        Public ReadOnly Property Tag As String Implements NetOffice.OfficeApi.IRibbonControl.Tag
            Get
                Return _control.Tag
            End Get
        End Property
    End Class

End Class
