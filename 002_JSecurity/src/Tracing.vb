Option Strict On
Imports System.Text
Imports System.Diagnostics

''' <summary>
''' Log lines go through Trace.WriteLine only when the message level is at or below mySwitch.Level.
''' Error=1 is below Verbose=4, so a higher switch setting logs more.
''' </summary>
Public Module Tracing

    Public mySwitch As New TraceSwitch("JSecurity", _
       "JSecurity DLL")

    Sub TraceLog(ByVal Level As System.Diagnostics.TraceLevel)
        If Level <= mySwitch.Level Then
            TraceLog("", "")
        End If
    End Sub
    Sub TraceLog(ByVal Level As System.Diagnostics.TraceLevel, ByVal Message As String)
        If Level <= mySwitch.Level Then
            TraceLog(Message, "")
        End If
    End Sub

    Sub TraceLog(ByVal Level As System.Diagnostics.TraceLevel, ByVal Message As String, ByVal ParamArray ParamValue() As Object)
        If Level <= mySwitch.Level Then
            Dim myStringBuilder As New StringBuilder
            For i As Integer = 0 To ParamValue.Length - 1
                myStringBuilder.Append(ParamValue(i))
                myStringBuilder.Append(", ")      ' and comma space as a seperator
            Next
            ' if we wrote out at least one param value then remove the last comma space and then log it
            If myStringBuilder.ToString.EndsWith(", ") Then
                ' Drop the trailing ", " separator, so ("IBM", True) logs as "IBM, True".
                myStringBuilder.Length = myStringBuilder.Length - 2   'remove the last comma space from the list
            End If

            TraceLog(Message, myStringBuilder.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Every public overload calls this directly, so frame 2 is the code that asked for the log.
    ''' Adding another wrapper in between would make the wrapper's name appear instead.
    ''' </summary>
    Private Sub TraceLog(ByVal Message As String, ByVal ParamValue As String)
        Dim myName As New StringBuilder(Now.ToString("yyyy/MM/dd HH:mm:ss.ff "))
        Dim myStackTrace As New StackTrace

        'iFrame 0 = this method
        'iFrame 1 = calling method
        'iFrame 2 = caller of calling method
        Dim myCallingFrame As StackFrame = myStackTrace.GetFrame(2)
        Dim myMethod As System.Reflection.MethodBase = myCallingFrame.GetMethod

        myName.Append(myMethod.DeclaringType.Name & "." & myMethod.Name)

        myName.Append("(" & ParamValue.ToString & ") ")
        myName.Append(Message)

        Trace.WriteLine(myName.ToString)
    End Sub



End Module
