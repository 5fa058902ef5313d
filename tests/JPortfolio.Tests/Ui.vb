Imports JSecurity

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: TestCollectionOrderer("JPortfolio.Tests.ComTestsLast", "JPortfolio.Tests")>

''' <summary>
''' Runs the spreadsheet tests last: System.Web's cache, which JSecurity.COM uses, turns this
''' process's ConfigurationManager.AppSettings to web settings, and the refresh and Preferences
''' tests read the program's settings through it.
''' </summary>
Public Class ComTestsLast
    Implements ITestCollectionOrderer

    Public Function OrderTestCollections(ByVal TestCollections As IEnumerable(Of Abstractions.ITestCollection)) As IEnumerable(Of Abstractions.ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return TestCollections.OrderBy(Function(C) C.DisplayName.Contains("ComTests"))
    End Function
End Class

''' <summary>
''' The forms run on the test's own thread under Xvfb; a modal dialog is reached through a timer
''' that its message loop runs.
''' </summary>
Module Ui

    ''' <summary>
    ''' Runs Click; each modal dialog that it opens goes to Handle, which must close it.
    ''' </summary>
    Sub ClickWithDialogs(ByVal Click As Action, ByVal Handle As Action(Of Form))
        Dim T As New Timer With {.Interval = 50}
        AddHandler T.Tick, Sub()
                               For Each F As Form In Application.OpenForms
                                   If F.Modal Then
                                       Handle(F)
                                       Return
                                   End If
                               Next
                           End Sub
        T.Start()
        Try
            Click()
        Finally
            T.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Types Text into a grid's cell and presses Enter, as a user does.
    ''' </summary>
    Sub TypeIntoCell(ByVal Cell As DataGridViewCell, ByVal Text As String)
        Dim View As DataGridView = Cell.DataGridView
        View.Focus()
        View.CurrentCell = Cell
        Assert.True(View.BeginEdit(True))
        View.EditingControl.Text = Text
        Dim Enter As Message = Message.Create(View.EditingControl.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)
        View.EditingControl.PreProcessMessage(Enter)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Whether every column is as wide as the text of each of its cells.
    ''' </summary>
    Function ColumnsFitTheirValues(ByVal View As DataGridView) As Boolean
        Return View.Rows.Cast(Of DataGridViewRow).All(Function(R) R.Cells.Cast(Of DataGridViewCell).All(
            Function(C) C.OwningColumn.Width >= TextRenderer.MeasureText(CStr(C.FormattedValue), View.Font).Width))
    End Function

    ''' <summary>
    ''' Each test starts from a database without stored stocks.
    ''' </summary>
    Sub RemoveAllStocks()
        For Each Symbol As String In Security.GetAllSymbols
            Security.DeleteSecurity(Symbol)
        Next
    End Sub

End Module
