' Writes timestamped trace lines that name the calling type and method, filtered by a TraceSwitch
' named "JPortfolio". The public overloads check the level, then pass the message to one private
' formatter.
Option Explicit On 
Option Strict On

Imports System.Text
Imports System.Reflection

Module Tracing
    Public mySwitch As New TraceSwitch("JPortfolio", "JPortfolio")

    Public Sub TraceLog(ByVal Level As TraceLevel)
        ' A message is logged only when its level is at or below the switch; Info logs under an
        ' Info or Verbose switch.
        If Level > mySwitch.Level Then Exit Sub
        Call TraceLog("", "")
    End Sub

    Public Sub TraceLog(ByVal Level As TraceLevel, ByVal Message As String)
        If Level > mySwitch.Level Then Exit Sub
        Call TraceLog(Message, "")
    End Sub

    Public Sub TraceLog(ByVal Level As TraceLevel, ByVal Message As String, ByVal ParamArray ParamValue() As Object)
        If Level > mySwitch.Level Then Exit Sub

        Dim sb As New StringBuilder()
        ' Arguments are joined with ", " and the trailing separator is stripped; for example, (1,
        ' "a") yields "1, a".
        For ind As Integer = 0 To ParamValue.Length - 1
            sb.Append(ParamValue(ind).ToString)
            sb.Append(", ")
        Next
        If sb.ToString.EndsWith(", ") Then sb.Length -= 2

        Call TraceLog(Message, sb.ToString())

    End Sub

    Private Sub TraceLog(ByVal Message As String, ByVal ParamValue As String)
        Dim sb As New StringBuilder(Now.ToString("yyyy/MM/dd HH:mm:ss.ff "))
        Dim st As New StackTrace()
        Dim sf As StackFrame
        ' Frame 0 is this method and frame 1 the public overload, so frame 2 is the original
        ' caller. This holds only while each overload calls here directly.
        sf = st.GetFrame(2)
        Dim m As MethodBase = sf.GetMethod

        sb.Append(m.DeclaringType.Name + "." + m.Name)
        sb.Append("(" + ParamValue.ToString + ") ")
        sb.Append(Message)
        Trace.WriteLine(sb.ToString)

    End Sub

End Module
