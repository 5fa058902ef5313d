' Loads the formulas from the Calculations table, sorted by CalcOrder, once when it is built, then
' fills in derived values, quality scores and an overall rank for whichever SecurityValues the
' caller assigns. Calculate runs three stages in a fixed order. First, each formula's result is
' written into Values. Next, each value name's quality rule is scored and weighted. Last, the
' weights are read back, summed and turned into SecurityRank. Formulas refer to other values by
' name, and the evaluator resolves them through the GetVariable handler, which reads from the same
' Values. So Values must be set before Calculate, and SecurityManagement.ValueNames must already
' be loaded.
Option Strict On
Imports System.Collections.Generic
Imports ExpressionEval
Imports System.Data.OleDb

Public Class Calculator

    Private _Symbol As String


    Private _Values As SecurityValues

    ''' <summary>
    ''' Filled once in the constructor and reused by every Calculate call, so later edits to the
    ''' Calculations table are not seen by an existing instance.
    ''' </summary>
    Private _Calcs As New DataTable
    ''' <summary>
    ''' Declared WithEvents so that Evaluator_GetVariable answers every variable lookup made during
    ''' Eval.
    ''' </summary>
    Private WithEvents _Evaluator As New Evaluator

    Sub New()
        Dim MyConnection As OleDbConnection
        MyConnection = Util.OpenDB

        Dim MyCommand As String
        MyCommand = "SELECT CalcOrder, ResultValueName, Calculation FROM Calculations ORDER BY CalcOrder "
        Dim MyAdaptor As OleDbDataAdapter
        MyAdaptor = New OleDbDataAdapter(MyCommand, MyConnection)
        MyAdaptor.Fill(_Calcs)
        MyConnection.Close()

    End Sub

    Public Property Symbol() As String
        Get
            Return _Symbol
        End Get
        Set(ByVal Value As String)
            _Symbol = Value
        End Set
    End Property

    ''' <summary>
    ''' Must be assigned before Calculate, because every stage reads from or writes to this object.
    ''' </summary>
    Public Property Values() As SecurityValues
        Get
            Return _Values
        End Get
        Set(ByVal Value As SecurityValues)
            _Values = Value
        End Set
    End Property

    ''' <summary>
    ''' Entry point for security calculator
    ''' </summary>
    Public Sub Calculate()
        Tracing.TraceLog(TraceLevel.Info)

        ' The order matters: ComputeSecurityRank sums the quality weights that ComputeQuality
        ' stores in Values.
        ComputeCalculatedValues()

        ComputeQuality()

        ComputeSecurityRank()

    End Sub


    ''' <summary>
    ''' Performs each formula on the security to calculate calculated values
    ''' </summary>
    Private Sub ComputeCalculatedValues()
        Tracing.TraceLog(TraceLevel.Info)

        Dim Formula As String

        ' Rows run in CalcOrder, and each result is stored in Values before the next formula is
        ' evaluated.
        For RowIdx As Integer = 0 To _Calcs.Rows.Count - 1
            Dim ValueName As String
            Dim TmpVal As Object

            ValueName = _Calcs.Rows(RowIdx).Item("ResultValueName").ToString
            Formula = _Calcs.Rows(RowIdx).Item("Calculation").ToString

            Tracing.TraceLog(TraceLevel.Info, "Calculating " & ValueName)


            TmpVal = Nothing
            Try
                ' A failed evaluation is only logged, and TmpVal stays Nothing, which sends this
                ' value to the removal branch below.
                TmpVal = _Evaluator.Eval(Formula)
            Catch ex As Exception
                Tracing.TraceLog(TraceLevel.Info, "Could not calc " & ValueName & ", " & ex.Message)
            End Try


            ' An empty result counts as a failure, so the value is removed rather than stored as
            ' an empty string.
            If Not TmpVal Is Nothing AndAlso TmpVal.ToString.Length > 0 Then
                Values.AddUpdate(ValueName, "Calc", TmpVal.ToString)
            Else
                'Ensure that SecurityValue that may be left over from last calculation is deleted
                Values.Remove(ValueName, "Calc")
            End If

        Next

    End Sub


    Private Sub ComputeQuality()
        Tracing.TraceLog(TraceLevel.Info, "Computing quality Rules")

        ' Throws before any quality is updated, so Values is left as the formula stage wrote it.
        If SecurityManagement.ValueNames Is Nothing Then
            Tracing.TraceLog(TraceLevel.Error, "SecurityValueNames not filled in")
            Throw New InvalidOperationException("SecurityValueNames not filled in")
        End If

        'Add up all the weights.
        Dim QualityWeightSum As Single = 0
        For Each CurValueName As SecurityValueName In SecurityManagement.ValueNames

            Dim QualityResult As Nullable(Of Single) = Nothing

            ' With no rule, QualityResult stays Nothing, and UpdateQuality below still runs with
            ' Nothing for both results.
            If CurValueName.QualityRule <> "" Then
                Try
                    QualityResult = CType(Me._Evaluator.Eval(CurValueName.QualityRule), Single)
                Catch ex As Exception
                    Tracing.TraceLog(TraceLevel.Warning, "Could not compute quality " & CurValueName.ValueName & ", " & ex.Message)
                End Try
                Tracing.TraceLog(TraceLevel.Verbose, "ValueName " & CurValueName.ValueName & " quality result " & QualityResult.ToString)
            End If

            Dim QualityWeightResult As Nullable(Of Single) = Nothing

            ' A zero weight gives no weighted result even when a quality exists. For example,
            ' quality 0.5 with weight 0.4 gives 0.2.
            If CurValueName.QualityWeight <> 0 Then
                If QualityResult.HasValue Then
                    QualityWeightResult = QualityResult.Value * CurValueName.QualityWeight
                    Tracing.TraceLog(TraceLevel.Verbose, "ValueName " & CurValueName.ValueName & " quality weight " & QualityWeightResult.ToString)
                    QualityWeightSum += QualityWeightResult.Value
                End If
            End If
            ' Runs for every value name, including those without a rule or weight.
            Values.UpdateQuality(CurValueName.ValueName, QualityResult, QualityWeightResult)
        Next
    End Sub

    Private Sub ComputeSecurityRank()
        Tracing.TraceLog(TraceLevel.Info)

        'Determine security's position in the universe
        Dim QualitySum As Single
        For Each CurValueName As SecurityValueName In SecurityManagement.ValueNames
            Dim QualityWeight As Nullable(Of Single)
            ' Names whose weight is Nothing add nothing to the sum.
            QualityWeight = Values.QualityWeight(CurValueName.ValueName)
            If QualityWeight.HasValue Then
                QualitySum += QualityWeight.Value
            End If

        Next


        ' For example, a sum of 0.2 gives (0.2 + 1) * 50 = 60. The result is rounded to one
        ' decimal place and stored as text.
        Dim ComputedSecurityRank As Double = QualityWeight2SecurityRank(QualitySum)
        ComputedSecurityRank = Math.Round(ComputedSecurityRank, 1)
        Values.AddUpdate("SecurityRank", "Calc", ComputedSecurityRank.ToString)

        Dim QualityResult As Nullable(Of Single) = Nothing
        Dim QualityWeightResult As Nullable(Of Single) = Nothing
        Dim QualityRule As String

        ' SecurityRank is looked up by name in ValueNames. Its weighted result is never set here,
        ' so the rank carries no quality weight of its own.
        QualityRule = SecurityManagement.ValueNames("SecurityRank").QualityRule
        If QualityRule <> "" Then
            Try
                ' The rule is evaluated after SecurityRank has been written, so it can reference
                ' the new rank through GetVariable.
                QualityResult = CType(Me._Evaluator.Eval(QualityRule), Single)
            Catch ex As Exception
                Tracing.TraceLog(TraceLevel.Warning, "Could not compute quality rule, " & ex.Message)
            End Try
            Tracing.TraceLog(TraceLevel.Verbose, "ValueName SecurityRank quality result " & QualityResult.ToString)
        End If
        Values.UpdateQuality("SecurityRank", QualityResult, QualityWeightResult)
    End Sub

    ''' <summary>
    ''' Translates qualityweight into security rank.  This is based on the assumption that
    ''' qualityweight is -1 to 1 with expected value 0.  Then SecurityRank has a range of
    ''' 0-100 with an expected value of 50
    ''' </summary>
    Public Shared Function QualityWeight2SecurityRank(ByVal QualityWeight As Single) As Single
        ' The result is not clamped: -1 gives 0, 0 gives 50, 1 gives 100 and 1.5 gives 125.
        Dim SecurityRank As Single
        SecurityRank = QualityWeight
        SecurityRank += 1
        SecurityRank *= 50
        Return SecurityRank
    End Function


    Private Sub Evaluator_GetVariable(ByVal Name As String, ByRef Value As Object) Handles _Evaluator.GetVariable
        Tracing.TraceLog(TraceLevel.Info, "", Name)
        Dim TmpVal As String

        ' Reset the Value
        Value = Nothing

        Try

            ' Names written with braces and backslashes in a formula are looked up with
            ' parentheses and forward slashes instead.
            Name = Name.Replace("{", "(")
            Name = Name.Replace("}", ")")
            Name = Name.Replace("\", "/")

            ' This one name skips _Values and takes a value computed by SecurityValues.
            If Name = "UserTotalSharesHeldValue" Then
                'This is a hack until a cleaner design is done where we can handle
                'User Defined Value Names

                Value = SecurityValues.GetTotalSharesHeldValue
                Return
            End If


            TmpVal = _Values.ValueAsString(Name, True)
            ' A missing value leaves Value as Nothing.
            If TmpVal.Length = 0 Then Return

            Dim NumberValue As Double
            ' Only text that parses as a Double reaches the evaluator; any other text leaves Value
            ' as Nothing.
            If Double.TryParse(TmpVal, NumberValue) Then
                Value = NumberValue
            End If

        Catch ex As Exception
            ' Because Value was reset at the start, an exception here also leaves it as Nothing.
            Tracing.TraceLog(TraceLevel.Warning, "Couldn't convert " & Name & " to number, " & ex.Message)
        End Try
    End Sub
End Class
