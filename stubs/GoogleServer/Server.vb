' Stand-in for Google's geocoding and directions web services, which cannot be reached here.
' It holds no map data: an address that begins with a house number and ends with a five-digit ZIP
' code is located at a position worked out from those two numbers; any other address is not.
' Every answer is computed from the request. Usage: GoogleServer.exe PORT (binds 127.0.0.1).
Imports System.Globalization
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web

Public Module Server
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly AddressRule As New Regex("^\s*(\d+)\s+([^,]*).*\b(\d{5})\s*$")

    Public Sub Main(ByVal args As String())
        Start(CInt(args(0)))
        Console.WriteLine("Listening on http://127.0.0.1:" & args(0))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>Starts answering requests on a background thread and returns at once.</summary>
    Public Function Start(ByVal port As Integer) As HttpListener
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Dim worker As New Threading.Thread(
            Sub()
                While listener.IsListening
                    Dim context As HttpListenerContext
                    Try
                        context = listener.GetContext()
                    Catch ex As HttpListenerException
                        Exit While
                    End Try
                    Answer(context)
                End While
            End Sub) With {.IsBackground = True}
        worker.Start()
        Return listener
    End Function

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim query = HttpUtility.ParseQueryString(context.Request.Url.Query)
        Dim body As String
        Dim type As String = "application/json"
        Select Case context.Request.Url.AbsolutePath
            Case "/maps/api/geocode/json"
                body = Geocode(query("address"))
            Case "/maps/api/directions/xml"
                body = Directions(query("origin"), query("destination"))
                type = "text/xml"
            Case Else
                context.Response.StatusCode = 404
                body = ""
        End Select
        Dim bytes = Encoding.UTF8.GetBytes(body)
        context.Response.ContentType = type & "; charset=UTF-8"
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    ''' <summary>Latitude from the ZIP code, longitude from the house number; Nothing when not located.</summary>
    Public Function Locate(ByVal address As String) As Double()
        Dim m = AddressRule.Match(If(address, ""))
        If Not m.Success Then Return Nothing
        Return {30 + CInt(m.Groups(3).Value) / 5000.0, -100 + (CLng(m.Groups(1).Value) Mod 100000) / 2000.0}
    End Function

    Private Function Geocode(ByVal address As String) As String
        Dim p = Locate(address)
        If p Is Nothing Then Return "{""results"":[],""status"":""ZERO_RESULTS""}"
        Return String.Format(Inv, "{{""results"":[{{""geometry"":{{""location"":{{""lat"":{0},""lng"":{1}}}}}}}],""status"":""OK""}}", p(0), p(1))
    End Function

    Private Function Directions(ByVal origin As String, ByVal destination As String) As String
        Dim a = Locate(origin), b = Locate(destination)
        If a Is Nothing OrElse b Is Nothing Then Return "<DirectionsResponse><status>NOT_FOUND</status></DirectionsResponse>"
        ' Straight-line distance in miles (haversine), split over three steps in tenths of a mile.
        Dim rad = Math.PI / 180
        Dim h = Math.Sin((b(0) - a(0)) * rad / 2) ^ 2 + Math.Cos(a(0) * rad) * Math.Cos(b(0) * rad) * Math.Sin((b(1) - a(1)) * rad / 2) ^ 2
        Dim tenths = CInt(Math.Round(2 * 3958.8 * Math.Asin(Math.Sqrt(h)) * 10))
        Dim parts = {tenths \ 3, tenths \ 3, tenths - 2 * (tenths \ 3)}
        Dim fromStreet = AddressRule.Match(origin).Groups(2).Value.Trim()
        Dim toStreet = AddressRule.Match(destination).Groups(2).Value.Trim()
        Dim heading = If(b(0) >= a(0), "north", "south")
        Dim turn = If(b(1) >= a(1), "right", "left")
        Dim texts = {"Head <b>" & heading & "</b> on <b>" & fromStreet & "</b>",
                     "Turn <b>" & turn & "</b> onto <b>" & toStreet & "</b>",
                     "Continue on <b>" & toStreet & "</b><div style=""font-size:0.9em"">Destination will be on the right</div>"}
        Dim xml As New StringBuilder("<DirectionsResponse><status>OK</status><route><leg>")
        For i = 0 To 2
            ' Thirty miles an hour: two minutes a mile, at least one minute a step.
            Dim minutes = Math.Max(1, CInt(Math.Round(parts(i) * 0.2)))
            Dim duration = If(minutes < 60, Count(minutes, "min"), Count(minutes \ 60, "hour") & If(minutes Mod 60 = 0, "", " " & Count(minutes Mod 60, "min")))
            xml.AppendFormat(Inv, "<step><html_instructions>{0}</html_instructions><duration><value>{1}</value><text>{2}</text></duration><distance><value>{3}</value><text>{4:0.0} mi</text></distance></step>",
                             System.Security.SecurityElement.Escape(texts(i)), minutes * 60, duration, CInt(parts(i) * 160.934), parts(i) / 10)
        Next
        Return xml.Append("</leg></route></DirectionsResponse>").ToString()
    End Function

    ''' <summary>"1 min", "2 hours": the number, then the unit with an "s" unless the number is 1.</summary>
    Private Function Count(ByVal number As Integer, ByVal unit As String) As String
        Return number & " " & unit & If(number = 1, "", "s")
    End Function
End Module
