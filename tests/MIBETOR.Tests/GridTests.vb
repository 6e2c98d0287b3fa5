Imports System.Drawing
Imports MIBETOR
Imports Xunit

''' <summary>
''' The lists, the parts that run without an open database (none opens: the data layer's adapter
''' SELECT is hidden): the list's status colours and its column chooser.
''' </summary>
Public Class GridTests
    ''' <summary>
    ''' Every dialog step runs inside Host.Run on this shared instance.
    ''' </summary>
    Private ReadOnly Host As AddInHost = AddInHost.Instance

    <Fact>
    Public Sub StatusColoursAreStoredOnOkAndKeptOnCancel()
        Host.Run(Sub()
                     ' The stored colour is saved first and put back in the Finally, so later
                     ' tests see it unchanged.
                     Dim paid = AppModule.ActiveConfig(AppConstants.SettingKey.InvoicePaidColor)
                     Try
                         ' Colours are stored as ARGB integers and read back with CInt.
                         AppModule.ActiveConfig(AppConstants.SettingKey.InvoicePaidColor) = Color.Green.ToArgb()
                         Dim shown As Color, tabs As Integer, result As Boolean

                         ' The list passes its table name; a name none of the groups has shows the invoice colours.
                         Using dialog As New StatusColorSettingsForm()
                             ' "C_f" matches none of the groups, so the dialog is expected to show
                             ' a single tab with the invoice colours. The first action reads that
                             ' tab, changes the paid colour to red and clicks OK.
                             AddInHost.WithDialog(Of StatusColorSettingsForm)(Sub(f)
                                                                        shown = f.InvoicePaidLabel.BackColor
                                                                        tabs = f.SettingsTabs.TabPages.Count
                                                                        f.InvoicePaidLabel.BackColor = Color.Red
                                                                        f.OkButton.PerformClick()
                                                                    End Sub, Sub() result = dialog.EditTarget("C_f"))
                         End Using
                         Assert.True(result)
                         ' Colours are compared by ToArgb because Color equality also compares the
                         ' colour's name, and a stored value rebuilt from an integer would not
                         ' equal Color.Green.
                         Assert.Equal(Color.Green.ToArgb(), shown.ToArgb())
                         Assert.Equal(1, tabs)
                         Assert.Equal(Color.Red.ToArgb(), CInt(AppModule.ActiveConfig(AppConstants.SettingKey.InvoicePaidColor)))

                         ' A second dialog changes the colour to blue and cancels, to show that
                         ' Cancel stores nothing.
                         Using dialog As New StatusColorSettingsForm()
                             AddInHost.WithDialog(Of StatusColorSettingsForm)(Sub(f)
                                                                        f.InvoicePaidLabel.BackColor = Color.Blue
                                                                        f.CancelButton.PerformClick()
                                                                    End Sub, Sub() result = dialog.EditTarget("C_f"))
                         End Using
                         ' Cancel returns False and leaves the red that OK stored.
                         Assert.False(result)
                         Assert.Equal(Color.Red.ToArgb(), CInt(AppModule.ActiveConfig(AppConstants.SettingKey.InvoicePaidColor)))
                     Finally
                         AppModule.ActiveConfig(AppConstants.SettingKey.InvoicePaidColor) = paid
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub ColumnChooserShowsAndHidesTheListColumns()
        Host.Run(Sub()
                     ' A grid that is never shown is enough: the chooser works on its Columns
                     ' collection.
                     Using grid As New DataGridView()
                         grid.Columns.Add("CustomerID", "ID")
                         grid.Columns.Add("CustomerName", "Name")
                         ' Hiding the second column gives a starting state where exactly one
                         ' column is visible.
                         grid.Columns("CustomerName").Visible = False
                         Dim listed As New List(Of String), checkedBefore As Integer
                         Using picker As New ColumnPickerForm(0, "Book1", grid, Nothing)
                             AddInHost.WithDialog(Of ColumnPickerForm)(Sub(f)
                                                                 ' The list is expected to show the columns' header
                                                                 ' texts, not their names.
                                                                 listed.AddRange(f.ColumnsListBox.Items.Cast(Of String)())
                                                                 checkedBefore = f.ColumnsListBox.CheckedItems.Count
                                                                 ' Swapping the check marks should swap the two
                                                                 ' columns' visibility once the chooser closes.
                                                                 f.ColumnsListBox.SetItemChecked(0, False)
                                                                 f.ColumnsListBox.SetItemChecked(1, True)
                                                                 f.CloseButton.PerformClick()
                                                             End Sub, Sub() picker.ShowDialog())
                         End Using
                         Assert.Equal({"ID", "Name"}, listed)
                         ' Only the visible column starts checked.
                         Assert.Equal(1, checkedBefore)
                         ' The first column is hidden and the second shown, as the check marks
                         ' were set.
                         Assert.False(grid.Columns("CustomerID").Visible)
                         Assert.True(grid.Columns("CustomerName").Visible)
                     End Using
                 End Sub)
    End Sub
End Class
