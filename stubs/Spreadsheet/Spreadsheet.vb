' Stand-in for the spreadsheet that calls JSecurity.COM over COM, which this machine lacks. It
' creates the class from the JSecurity.dll that its setting names, as the spreadsheet's
' CreateObject("JSecurity.COM") would from the class's registration, calls the function named on
' the command line with the arguments that follow, and prints the result.
' For example: mono Spreadsheet.exe GetSecValue Price IBM
Imports System.Configuration
Imports System.IO
Imports System.Reflection

Module Spreadsheet

    Sub Main(ByVal Args() As String)
        Dim Registered As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("JSecurity.COM"))
        Dim JSec As Object = [Assembly].LoadFrom(Registered).CreateInstance("JSecurity.COM")
        Dim Arguments(Args.Length - 2) As Object
        Array.Copy(Args, 1, Arguments, 0, Arguments.Length)
        Console.WriteLine(CallByName(JSec, Args(0), CallType.Method, Arguments))
    End Sub

End Module
