' Abstract base for sources that fill a name-to-value map for one stock symbol. Callers set
' ProviderName first, and each shown subclass's Load runs LoadProviderInfo to read the source
' address, search expression, expected count and the ordered list of values to extract. A
' subclass's GetData then fetches raw text and hands it to GetWebSiteNext or GetCSV. Those methods
' match rows of ProviderValueList and pass each raw string through ApplyRules. Most subclasses
' finish with GetMissingDataErrors, which compares what arrived against that list, so problems
' land in Errors instead of stopping the run.
Imports System.Xml.XPath
Imports System.Net
Imports System.IO
Imports HtmlAgilityPack
Imports System.Data.OleDb

Public MustInherit Class Provider

#Region " private variables "
    Protected _ProviderName As String
    ''' <summary>
    ''' Messages for the latest GetData run; subclasses clear it at the start of GetData, and
    ''' Providers.GetData appends one when a provider throws.
    ''' </summary>
    Protected _Errors As New List(Of String)
    ''' <summary>
    ''' Address template from the Providers table; web subclasses replace "{Symbol}" in it, while
    ''' ProviderNAIC treats it as a database file path.
    ''' </summary>
    Protected URI As String
    ''' <summary>
    ''' Evaluated by GetWebSiteNext as an XPath expression over the parsed HTML; ProviderMSN instead
    ''' searches the raw text for it as a plain substring.
    ''' </summary>
    Protected XPath As String
    ''' <summary>
    ''' One row per value to extract (ValueName, Rules, SearchName, SearchPosition), in the Order
    ''' column's sequence, which SearchForValueNames and ProviderMSN rely on.
    ''' </summary>
    Protected ProviderValueList As New DataTable
#End Region

#Region " public variables "
    ''' <summary>
    ''' Fewest values a run may return before GetMissingDataErrors reports a shortfall; read from
    ''' NormalCount.
    ''' </summary>
    Public CountNormal As Integer
    ''' <summary>
    ''' Row count of ProviderValueList, used as the total in shortfall messages.
    ''' </summary>
    Public CountMax As Integer
    ''' <summary>
    ''' Results keyed by ValueName; Add raises on a name already present, and only
    ''' SearchForValueNames catches that.
    ''' </summary>
    Public Values As New Dictionary(Of String, String)

#End Region

#Region "Load"
    ''' <summary>
    ''' Each shown subclass implements this by calling LoadProviderInfo, so ProviderName must
    ''' already be set.
    ''' </summary>
    MustOverride Sub Load()
#End Region

#Region "GetData"
    MustOverride Sub GetData(ByVal Symbol As String)
#End Region

#Region "properties"
    Public Property ProviderName() As String
        Get
            Return _ProviderName
        End Get
        Set(ByVal Value As String)
            _ProviderName = Value
        End Set
    End Property

    Public ReadOnly Property HasErrors() As Boolean
        Get
            If _Errors.Count > 0 Then Return True Else Return False
        End Get
    End Property

    Public ReadOnly Property Errors() As List(Of String)
        Get
            Return _Errors
        End Get
    End Property
#End Region

#Region "LoadProviderInfo"
    ''' <summary>
    ''' GetProviderInfo must run first because it checks ProviderName and fills URI, XPath and
    ''' CountNormal; each step opens and closes its own connection.
    ''' </summary>
    Protected Sub LoadProviderInfo()
        GetProviderInfo()
        GetProviderValueList()
    End Sub

    Private Sub GetProviderInfo()
        TraceLog(TraceLevel.Info)

        Trace.Assert(ProviderName IsNot Nothing)
        Trace.Assert(ProviderName.Length > 0)

        Dim Cmd As OleDbCommand
        Dim DB As OleDbConnection = OpenDB()
        Dim Dr As OleDbDataReader

        Dim SQL As String
        SQL = "SELECT NormalCount, URI, XPath" _
            & " FROM Providers" _
            & " WHERE ProviderName = @Provider "

        Try
            Cmd = New OleDbCommand(SQL, DB)
            Cmd.Parameters.AddWithValue("@Provider", ProviderName)
            Dr = Cmd.ExecuteReader()

            ' Only the first matching row is used; an unknown name aborts loading with
            ' ArgumentOutOfRangeException, which Providers.GetProviders does not catch.
            If Not Dr.Read Then
                TraceLog(TraceLevel.Warning, "Error getting information for " & ProviderName)
                Throw New ArgumentOutOfRangeException("ProviderName", ProviderName, "Unknown ProviderName")
            End If

            CountNormal = CInt(Dr("NormalCount"))
            URI = Dr("URI").ToString
            XPath = Dr("XPath").ToString

            Dr.Close()
        Finally
            ' Runs even when the lookup throws, so the connection is not left open.
            DB.Close()
        End Try
    End Sub

    Private Sub GetProviderValueList()
        TraceLog(TraceLevel.Info)

        Dim DB As OleDbConnection = OpenDB()
        Dim Da As OleDbDataAdapter
        Dim SQL As String

        ' only return those items that are actually selected
        SQL = "SELECT ProviderValueNames.ValueName," _
            & "        ProviderValueNames.Rules," _
            & "            SearchName, SearchPosition" _
            & " FROM ProviderValueNames INNER JOIN SecurityValueNames" _
            & " ON ProviderValueNames.ValueName = SecurityValueNames.ValueName" _
            & " WHERE ProviderName = @ProviderName ORDER BY ProviderValueNames.Order "
        Da = New OleDbDataAdapter(SQL, DB)
        Da.SelectCommand.Parameters.AddWithValue("@ProviderName", _ProviderName)
        Da.Fill(ProviderValueList)
        DB.Close()

        CountMax = ProviderValueList.Rows.Count
        ' A provider with no configured values fails this assertion, since nothing could ever be
        ' extracted.
        Trace.Assert(CountMax > 0)
    End Sub
#End Region

#Region "GetMissingDataErrors"
    ''' <summary>
    ''' Explains an incomplete run: nothing at all, or fewer than CountNormal values plus one "Could
    ''' not find" line per configured name absent from Values. For example, with CountNormal 8,
    ''' CountMax 10 and 6 values found, it adds "Received 6 out of 10 total values" and then names
    ''' the missing rows.
    ''' </summary>
    Protected Sub GetMissingDataErrors()
        TraceLog(TraceLevel.Info)
        If Values.Count = 0 Then
            TraceLog(TraceLevel.Warning, ProviderName & ", Could not find any external data")
            _Errors.Add("Retrieved no data")
            Exit Sub
        End If

        ' Reaching CountNormal counts as success even when some configured values are absent.
        If Values.Count >= CountNormal Then Exit Sub

        TraceLog(TraceLevel.Warning, ProviderName & ", Retrieved " & Values.Count & " out of " & CountMax & " total values")

        _Errors.Add("Received " & Values.Count & " out of " & CountMax & " total values")

        Dim dr As DataRow
        Dim valuename As String

        For Each dr In ProviderValueList.Rows
            valuename = dr("ValueName").ToString
            If Not Values.ContainsKey(valuename) Then
                _Errors.Add("Could not find " & valuename)
            End If
        Next
    End Sub
#End Region

#Region "GetURI"
    ' download the output of a URI
    Protected Shared Function GetURI(ByVal URI As String) As String

        TraceLog(TraceLevel.Info, "", URI)

        Dim Request As HttpWebRequest
        Dim Response As WebResponse
        Dim Input As String
        Dim Reader As StreamReader

        ' Headers are set before GetResponse; an error status or a stall past 10000 ms surfaces as
        ' a WebException to the caller.
        Request = CType(WebRequest.Create(URI), HttpWebRequest)
        Request.UserAgent = "Mozilla/4.0 (compatible;)"
        Request.Headers.Add("Accept-Language", "en-us")
        Request.Timeout = 10000

        Response = Request.GetResponse()

        ' The whole body becomes one string; closing the reader also closes the response stream.
        Reader = New StreamReader(Response.GetResponseStream)
        Input = Reader.ReadToEnd
        Reader.Close()

        Return Input
    End Function
#End Region

#Region "GetCSV"
    ''' <summary>
    ''' Treats the input as one comma-separated line and takes, for each row, the field at
    ''' zero-based index SearchPosition. For example, "A,12,x" with SearchPosition 1 and Rules
    ''' "*1000" stores "12000". Fields that ApplyRules empties are skipped, and fields are trimmed
    ''' there rather than here.
    ''' </summary>
    Protected Sub GetCSV(ByVal InputString As String)
        TraceLog(TraceLevel.Info)

        Dim tokens() As String = InputString.Split(",".ToCharArray)

        If tokens.Length = 0 Then
            TraceLog(TraceLevel.Warning, "we didn't find anything in the CSV file!")
            _Errors.Add("CSV file was empty")
            Exit Sub
        End If

        Dim Value As String
        Dim StringData As String
        Dim Position As Integer
        Dim ValueName As String
        Dim Rules As String

        For Each DR As DataRow In ProviderValueList.Rows
            Position = CInt(DR("SearchPosition"))
            StringData = tokens(Position)
            Rules = DR("Rules").ToString
            Value = ApplyRules(StringData, Rules)
            If Value <> "" Then
                ValueName = DR("ValueName").ToString
                Values.Add(ValueName, Value)
            End If
        Next
    End Sub
#End Region

#Region "GetWebSiteNext"
    ' use the next lines to parse a returned webpage
    ' the XPath will give the values for the particular page
    Protected Sub GetWebSiteNext(ByVal InputString As String)
        TraceLog(TraceLevel.Info, "", InputString)

        ' The entity becomes a plain space before parsing, so node text holds ordinary spaces for
        ' SearchName matching and trimming.
        InputString = InputString.Replace("&nbsp;", " ")

        Dim Doc As New HtmlDocument
        Dim Search As XPathNodeIterator
        Dim Navigator As XPathNavigator

        Doc.LoadHtml(InputString)

        ' A bad XPath is logged and rethrown, leaving the subclass's caller to record it.
        Try
            Navigator = Doc.CreateNavigator()
            Search = Navigator.Select(XPath)
        Catch ex As Exception
            TraceLog(TraceLevel.Warning, "Error starting XPath search, " & ex.Message)
            Throw
        End Try
        Try
            ' SearchForValueNames advances this same iterator past the nodes it reads, so those
            ' nodes are not examined again as labels.
            While Search.MoveNext
                SearchForValueNames(Search)
            End While
        Catch ex As Exception
            TraceLog(TraceLevel.Warning, "Error looping through XPath nodes, " & ex.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On each configured SearchName found in the current node, the value is taken from the node
    ''' SearchPosition steps after that label. Because steps accumulate within the call, positions 1
    ''' then 3 move the iterator 1 node and then 2 more.
    ''' </summary>
    Private Sub SearchForValueNames(ByRef nodes As XPathNodeIterator)
        TraceLog(TraceLevel.Verbose, "node: " & nodes.Current.Value)

        ' does this line have anything we are looking for?  given we arent getting too many, we should alse only get each in turn

        Dim line As String = nodes.Current.Value
        ' Steps already taken from the label node in this call; line keeps the label text, so
        ' every row is matched against the label rather than the moved node, and a row with a
        ' smaller position than MinCount advances nothing.
        Dim MinCount As Integer = 0

        For Each Dr As DataRow In ProviderValueList.Rows

            If InStr(line, Dr("SearchName").ToString) <> 0 Then
                TraceLog(TraceLevel.Verbose, "Found data for " & Dr("SearchName").ToString)

                ' if we did find one, then get the next nodes in the estimates order
                Dim len As Integer = CInt(Dr("SearchPosition"))
                For i As Integer = 1 To len - MinCount
                    nodes.MoveNext()
                Next
                MinCount = len

                Dim stringdata As String = nodes.Current.Value
                Dim rules As String = Dr("Rules").ToString
                Dim value As String = ApplyRules(stringdata, rules)
                If value <> "" Then
                    Dim valuename As String = Dr("ValueName").ToString
                    Try
                        ' On a duplicate name the exception is logged and the first value is kept.
                        Values.Add(valuename, value)
                    Catch ex As Exception
                        TraceLog(TraceLevel.Warning, "Tried to add the same ValueName " & valuename & " more than once")
                    End Try
                End If

            End If

        Next

    End Sub
#End Region

#Region "ApplyRules"
    ''' <summary>
    ''' Trims, decodes &amp;amp;, then applies the comma-separated Rules tokens left to right, each
    ''' rewriting Value; unknown tokens do nothing and any exception yields "". For example, "1.5K"
    ''' with "YahooNumber,*1000" becomes 1500, then 1500000.
    ''' </summary>
    Protected Function ApplyRules(ByVal Value As String, ByVal Rules As String) As String
        TraceLog(TraceLevel.Info)

        Value = Value.Trim
        Value = Value.Replace("&amp;", "&")
        Value = Value.Replace("&Amp;", "&")
        Value = Value.Replace("&AMP;", "&")

        ' These placeholder texts count as missing.
        If Value = "N/A" Or Value = "NaN" Or Value = "NaN%" Then Value = ""

        Dim tokens() As String = Rules.Split(","c)
        Dim token As String
        Dim DValue As Nullable(Of Double)

        Try
            For Each token In tokens
                token = token.Trim
                ' Checked before each token, so an empty value returns at the next token: "0" only
                ' when that token is Blank=0, otherwise "".
                If Value.Length = 0 Then
                    If token = "Blank=0" Then Return "0" Else Return ""
                End If
                Select Case token
                    Case "YahooNumber"
                        DValue = YahooNumber(Value)
                        If DValue.HasValue Then Value = DValue.ToString Else Value = ""
                    ' Non-numeric text clears the value, which the next token or the caller treats
                    ' as missing.
                    Case "*1000"
                        Dim i As Double
                        If Double.TryParse(Value, i) Then
                            Value = (i * 1000).ToString
                        Else
                            Value = ""
                        End If
                    Case "/100"
                        Dim i As Double
                        If Double.TryParse(Value, i) Then
                            Value = (i / 100).ToString
                        Else
                            Value = ""
                        End If
                    Case "Month"
                        ' A FindMonth result of 0 is taken as no month found.
                        Dim m As Integer = FindMonth(Value)
                        If m <> 0 Then Value = m.ToString Else Value = ""
                End Select
            Next
        Catch ex As Exception
            TraceLog(TraceLevel.Warning, "Error, " & ex.Message, Value, Rules)
            Value = ""
        End Try

        Return Value
    End Function
#End Region

#Region "YahooNumber"
    ''' <summary>
    ''' Strips an optional trailing B, M, K or % and scales by 10^9, 10^6, 10^3 or 0.01. For
    ''' example, "2.5M" gives 2500000 and "45%" gives 0.45; unparseable text, including a bare
    ''' suffix, gives 0.
    ''' </summary>
    Public Shared Function YahooNumber(ByVal FullNumber As String) As Nullable(Of Double)
        TraceLog(TraceLevel.Info, "", FullNumber)

        ' parse numbers
        ' can have modifier as a letter on the end

        Dim Multiplier As Double
        Dim NumberString As String
        ' Right of an empty string is "", so empty input takes the Else branch and parses to 0.
        Dim lastchar As String = Right(FullNumber, 1)
        Dim RetVal As Double

        If lastchar = "B" Then
            Multiplier = 1000000000
            NumberString = Left(FullNumber, FullNumber.Length - 1)
        ElseIf lastchar = "M" Then
            Multiplier = 1000000
            NumberString = Left(FullNumber, FullNumber.Length - 1)
        ElseIf lastchar = "K" Then
            Multiplier = 1000
            NumberString = Left(FullNumber, FullNumber.Length - 1)
        ElseIf lastchar = "%" Then
            Multiplier = 0.01
            NumberString = Left(FullNumber, FullNumber.Length - 1)
        Else
            Multiplier = 1
            NumberString = FullNumber
        End If

        If Double.TryParse(NumberString, RetVal) Then
            RetVal = RetVal * Multiplier
        Else
            RetVal = 0
        End If

        TraceLog(TraceLevel.Info, "Returning " & RetVal.ToString)
        Return RetVal
    End Function
#End Region

End Class
