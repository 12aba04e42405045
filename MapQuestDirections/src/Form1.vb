' Fetches driving directions between two addresses from the Google Directions XML service and
' reduces them to one pipe-delimited string for a form. Directions.GetDirections builds the
' request URL and reads the whole response. It then walks route, leg and step elements with the
' IPWorks XML parser to collect instruction, duration and distance text, and sums the durations
' and distances into totals placed ahead of the cleaned instructions. Form1 fills two sample
' addresses on load and shows the result in a text box when its first button is clicked; its
' second button opens an address dialog through FindAStreetAddress.
Imports nsoftware.IPWorks

Public Class Directions
    ''' <summary>
    ''' ShowDialog blocks until the dialog closes, so the address property is read after the user is
    ''' done and before Dispose releases the form.
    ''' </summary>
    Public Function FindAStreetAddress() As String
        Dim StreetAddress As String
        Dim AddressDialog As New GetMyAddress
        AddressDialog.ShowDialog()
        StreetAddress = AddressDialog.MyStreetAddressIs
        AddressDialog.Dispose()
        AddressDialog = Nothing

        Return StreetAddress

    End Function
    Public Function GetDirections(ByVal StartingPoint As String, ByVal EndPoint As String) As String
        Dim Answer As String
        Try
            Dim myHttpWebRequest As System.Net.HttpWebRequest
            Dim myHttpWebResponse As System.Net.HttpWebResponse
            Dim myStreamReader As System.IO.StreamReader
            Dim I As Integer
            Dim Results As String
            Dim OneStep As String() = Nothing
            Dim Rte As String
            Dim MilesValue As Single
            Dim TimeValue As Single
            Dim RootElement As String
            Dim Instruction As String
            Dim y As Integer
            Dim x As Integer
            Dim j As Integer
            Dim k As Integer
            Dim m As Integer
            Dim t As Integer
            Dim ChildCount As Integer
            Dim Words As String()
            Dim n As Integer

            Dim sdirURL As String
            Dim key As String
            ' Encoding both addresses keeps spaces, commas and ampersands in them from splitting
            ' or ending the query string.
            StartingPoint = System.Net.WebUtility.UrlEncode(StartingPoint)
            EndPoint = System.Net.WebUtility.UrlEncode(EndPoint)

            key = "YOUR_GOOGLE_MAPS_API_KEY"
            ' If takes the host from the GOOGLE_MAPS_URL environment variable unless that lookup
            ' yields Nothing, in which case the public Google host is used.
            sdirURL = If(Environ("GOOGLE_MAPS_URL"), "https://maps.googleapis.com") & "/maps/api/directions/xml?origin=" & StartingPoint & "&destination=" & EndPoint & "&key=" & key

            myHttpWebRequest = CType(System.Net.HttpWebRequest.Create(sdirURL), System.Net.HttpWebRequest)


            myHttpWebResponse = CType(myHttpWebRequest.GetResponse(), System.Net.HttpWebResponse)
            myStreamReader = New System.IO.StreamReader(myHttpWebResponse.GetResponseStream())
            ' The whole body is read into memory, and the reader and response are closed right
            ' after, before any parsing begins.
            Results = myStreamReader.ReadToEnd()
            myStreamReader.Close()
            myHttpWebResponse.Close()


            'with xml element parse as 1. add directions to string, 2. add up drive times and add to total drive time and distances
            Dim xmlp As New nsoftware.IPWorks.Xmlp
            xmlp.Reset()
            Answer = ""
            Rte = ""
            TimeValue = 0
            MilesValue = 0

            ' The bracketed XPath segments below select children by 1-based position, so each loop
            ' index reaches one child without knowing its name first.
            xmlp.Input(Results)
            xmlp.XPath = "/"
            RootElement = xmlp.XElement
            xmlp.XPath = "/" & RootElement
            ChildCount = xmlp.XChildren.Count
            For x = 1 To ChildCount
                xmlp.XPath = "/" & RootElement & "/[" & x & "]"
                ' A status other than OK ends parsing at once, and the caller gets the literal
                ' "Error", discarding any text gathered so far.
                If UCase(xmlp.XElement) = "STATUS" Then
                    If xmlp.XText <> "OK" Then
                        Answer = "Error"
                        Return Answer
                    End If
                End If
                If UCase(xmlp.XElement) = "ROUTE" Then
                    ' Reusing ChildCount is harmless because the outer For bound was already
                    ' evaluated once when that loop began.
                    ChildCount = xmlp.XChildren.Count
                    For y = 1 To ChildCount
                        xmlp.XPath = "/" & RootElement & "/[" & x & "]/[" & y & "]"

                        If UCase(xmlp.XElement) = "LEG" Then

                            j = xmlp.XChildren.Count
                            For k = 1 To j
                                xmlp.XPath = "/" & RootElement & "/[" & x & "]/[" & y & "]/[" & k & "]"

                                ' Only children named step are read, so durations and distances
                                ' given directly on the leg are skipped and the totals come from
                                ' summing steps.
                                If UCase(xmlp.XElement) = "STEP" Then

                                    t = xmlp.XChildren.Count

                                    For m = 1 To t

                                        xmlp.XPath = "/" & RootElement & "/[" & x & "]/[" & y & "]/[" & k & "]/[" & m & "]"
                                        If UCase(xmlp.XElement) = "HTML_INSTRUCTIONS" Then
                                            ' Bold tags are replaced by spaces rather than
                                            ' removed, so the bolded words stay separated from
                                            ' their neighbours.
                                            Instruction = Replace(xmlp.XText, "<b>", " ")
                                            Instruction = Replace(Instruction, "</b>", " ")
                                            Answer = Answer & Instruction & "|"

                                        End If
                                        If UCase(xmlp.XElement) = "DURATION" Then
                                            ' Duration text is read only when the element has
                                            ' content beneath it; distance below has no such
                                            ' check.
                                            If xmlp.XSubTree > "" Then
                                                xmlp.XPath = "/" & RootElement & "/[" & x & "]/[" & y & "]/[" & k & "]/[" & m & "]" & "/Text"
                                                Answer = Answer & xmlp.XText & "|"
                                            End If
                                        End If
                                        If UCase(xmlp.XElement) = "DISTANCE" Then
                                            xmlp.XPath = "/" & RootElement & "/[" & x & "]/[" & y & "]/[" & k & "]/[" & m & "]" & "/Text"
                                            Answer = Answer & xmlp.XText & "|"

                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If
            Next
            xmlp = Nothing

            Rte = ""
            ' When no pieces were collected, for instance when the response holds no route, the
            ' raw response text is returned unparsed.
            If Answer = "" Then
                Answer = Results
                Return Answer
            End If
            ' Every piece appended above ends with "|", so the split always leaves an empty last
            ' element.
            OneStep = Split(Answer, "|")
            ' For "Turn left|0.3 mi|1 min|" Split gives four elements; indices 0 to 2 are visited
            ' and the empty fourth is skipped.
            For I = 0 To UBound(OneStep) - 1
                ' A number followed by a unit is a duration ("1 hour 12 mins") or a distance
                ' ("0.3 mi", "500 ft"); any other piece is an instruction for the route text.
                If OneStep(I) Like "#* min*" Or OneStep(I) Like "#* hour*" Or OneStep(I) Like "#* mi" Or OneStep(I) Like "#* ft" Then

                    If OneStep(I) Like "#* min*" Or OneStep(I) Like "#* hour*" Then
                        ' Each number is read with the unit after it: "1 hour 12 mins" adds 72.
                        Words = Split(OneStep(I), " ")
                        For n = 0 To UBound(Words) - 1 Step 2
                            TimeValue = TimeValue + Val(Words(n)) * If(Words(n + 1) Like "hour*", 60, 1)
                        Next
                    Else
                        ' Val reads the leading number up to the first space; feet become miles.
                        MilesValue = MilesValue + Val(Mid(OneStep(I), 1, InStr(OneStep(I), " "))) / If(OneStep(I) Like "* ft", 5280, 1)
                    End If
                Else

                    ' Text from the first "<div" onward is cut off, so only the part before it
                    ' enters the route.
                    If InStr(OneStep(I), "<div") = 0 Then
                        Rte = Rte & OneStep(I) & "|"
                    Else
                        Rte = Rte & Left(OneStep(I), InStr(OneStep(I), "<div") - 1) & "|"
                    End If
                End If
            Next
            ' The result looks like "Time 72|Miles 3.5|Turn left|...|", with time in minutes and a
            ' pipe after the last instruction.
            Answer = "Time " & TimeValue & "|Miles " & MilesValue & "|" & Rte
        Catch ex As Exception
            ' Any failure, whether network or parsing, is returned as message text in place of
            ' directions, so callers receive it through the same string.
            Answer = ex.Message
        End Try
        Return Answer
    End Function
End Class
Public Class Form1

    ''' <summary>
    ''' The start and end boxes are prefilled so the form can be tried without typing addresses.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TextBox2.Text = "100 Sample St. Springfield, ST 00001"
        TextBox3.Text = "200 Example Ave. Springfield, ST 00002"
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Dir As Directions
        Dir = New Directions
        ' TextBox2 is the start and TextBox3 the destination; the whole pipe-delimited result or
        ' error text lands in TextBox4.
        TextBox4.Text = Dir.GetDirections(TextBox2.Text, TextBox3.Text)
        Dir = Nothing
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Dir As New Directions
        Dim st As String
        st = Dir.FindAStreetAddress
        Dir = Nothing
    End Sub
End Class
