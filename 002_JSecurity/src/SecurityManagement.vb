''' <summary>
''' Runs bulk maintenance across stored symbols. Before each symbol it raises the shared
''' ReCalcStatus event with the symbol, its 1-based position and the list count, so a listener can
''' show progress such as 3 of 40. ValueNames loads the value-name definitions on first read and
''' caches them in shared state until reassigned. ClearOldData asks each security's values to clear
''' old data using the two day counts. Only securities where something was removed are recalculated
''' and saved. It then sums those counts and finally recalculates all held symbols. ReCalculateAll
''' and ReCalculateHeld load, recalculate and save every symbol in their respective lists.
''' </summary>
Public Class SecurityManagement
    Public Shared Event ReCalcStatus(ByVal Symbol As String, ByVal Count As Integer, ByVal Total As Integer)
    Private Shared _ValueNames As SecurityValueNames

    Public Shared Property ValueNames() As SecurityValueNames
        Get
            If _ValueNames Is Nothing Then _ValueNames = SecurityValueNames.GetSecurityValueNames
            Return _ValueNames
        End Get
        Set(ByVal Value As SecurityValueNames)
            _ValueNames = Value
        End Set
    End Property

    Public Shared Function ClearOldData(ByVal RetrievedClearDays As Integer, ByVal OverRideClearDays As Integer) As Integer
        Tracing.TraceLog(TraceLevel.Info, "ClearOldData", RetrievedClearDays, OverRideClearDays)
        ' clear security values and security quality

        Dim i As Integer = 0
        Dim Total As Integer = 0
        Dim List As List(Of String) = Security.GetAllSymbols
        For Each Symbol As String In List
            i += 1
            RaiseEvent ReCalcStatus(Symbol, i, List.Count)

            Dim Security As Security = Security.GetSecurity(Symbol)

            Dim X As Integer = Security.Values.ClearOldData(RetrievedClearDays, OverRideClearDays)
            Total += X
            If X > 0 Then
                Security.ReCalculate()
                Security.Save()
            End If
        Next

        ReCalculateHeld()
        Return Total
    End Function

    Public Shared Sub ReCalculateAll()
        Tracing.TraceLog(TraceLevel.Info)

        Dim i As Integer = 0
        Dim List As List(Of String) = Security.GetAllSymbols
        For Each Symbol As String In List
            i += 1

            RaiseEvent ReCalcStatus(Symbol, i, List.Count)

            Dim Security As Security = Security.GetSecurity(Symbol)
            Security.ReCalculate()
            Security.Save()
        Next
    End Sub

    Public Shared Sub ReCalculateHeld()
        Tracing.TraceLog(TraceLevel.Info)
        Dim i As Integer = 0
        Dim List As List(Of String) = Security.GetHeldSymbols
        For Each Symbol As String In List
            i += 1

            RaiseEvent ReCalcStatus(Symbol, i, List.Count)

            Dim Security As Security = Security.GetSecurity(Symbol)
            Security.ReCalculate()
            Security.Save()
        Next
    End Sub
End Class
