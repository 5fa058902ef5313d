' Stand-in for the third-party ExpressionEval library, which no package registry serves. It hands
' the evaluation on to CodingSeb.ExpressionEvaluator and raises GetVariable for each name that a
' formula uses; a name left unanswered (Value still Nothing) makes Eval throw.
Imports CodingSeb.ExpressionEvaluator

Public Class Evaluator

    Public Event GetVariable(ByVal Name As String, ByRef Value As Object)

    Private WithEvents _Engine As New ExpressionEvaluator

    Public Function Eval(ByVal Formula As String) As Object
        Return _Engine.Evaluate(Formula)
    End Function

    Private Sub Engine_EvaluateVariable(ByVal sender As Object, ByVal e As VariableEvaluationEventArg) Handles _Engine.EvaluateVariable
        Dim Value As Object = Nothing
        RaiseEvent GetVariable(e.Name, Value)
        If Value IsNot Nothing Then e.Value = Value
    End Sub

End Class
