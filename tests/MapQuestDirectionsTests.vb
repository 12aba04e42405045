Imports System.Net
Imports System.Windows.Forms
Imports MapQuestDirections
Imports Xunit

Public Class MapQuestDirectionsTests
    Public Sub New()
        StandInServer.EnsureStarted()
    End Sub

    ''' <summary>
    ''' Clicking Button1 routes TextBox2 to TextBox3; the summary lands in TextBox4.
    ''' </summary>
    Private Shared Function Route(form As Form1) As String
        form.Button1.PerformClick()
        Return form.TextBox4.Text
    End Function

    <Fact>
    Public Sub Form1LoadsSampleAddressesAndRoutesThem()
        Using form As New Form1
            form.Show()
            Assert.Equal("100 Sample St. Springfield, ST 00001", form.TextBox2.Text)
            Assert.Equal("200 Example Ave. Springfield, ST 00002", form.TextBox3.Text)
            ' Server positions run from 30.0002,-99.95 to 30.0004,-99.9, about 3.0 miles, so three
            ' 1.0-mile steps of 2 minutes each; north and right because both coordinates grow.
            Assert.Equal("Time 6|Miles 3|Head  north  on  Sample St. Springfield |Turn  right  onto  Example Ave. Springfield |Continue on  Example Ave. Springfield |", Route(form))

            form.TextBox2.Text = "100 Smith St. #4 Springfield, ST 00001"
            ' The street is the text between the house number and the first comma, so #4 passes
            ' through; the position is unchanged.
            Assert.Equal("Time 6|Miles 3|Head  north  on  Smith St. #4 Springfield |Turn  right  onto  Example Ave. Springfield |Continue on  Example Ave. Springfield |", Route(form))
            form.TextBox3.Text = "100 Example Ave. Springfield, ST 10001"
            ' ZIP 10001 moves the destination two degrees north: 1382 tenths, split 460, 460, 462,
            ' at 92 minutes each.
            Assert.StartsWith("Time 276|Miles 138.2|", Route(form))

            form.TextBox3.Text = "200 Example Ave. Springfield"
            ' Without a ZIP the destination cannot be located, so the server answers NOT_FOUND.
            Assert.Equal("Error", Route(form))
        End Using
    End Sub

    <Fact>
    Public Sub NoServerGivesTheExceptionMessage()
        Dim saved = Environment.GetEnvironmentVariable("GOOGLE_MAPS_URL")
        ' The probe releases the port at once, so nothing listens there.
        Dim closed = "http://127.0.0.1:" & StandInServer.FreePort()
        Environment.SetEnvironmentVariable("GOOGLE_MAPS_URL", closed)
        Try
            ' This takes the platform's own message for the refused connection, so no text is
            ' hard-coded.
            Dim expected = Assert.Throws(Of WebException)(Sub() WebRequest.Create(closed & "/maps/api/directions/xml").GetResponse()).Message
            Assert.Equal(expected, New Directions().GetDirections("1 A St 00001", "2 B St 00002"))
        Finally
            Environment.SetEnvironmentVariable("GOOGLE_MAPS_URL", saved)
        End Try
    End Sub

    <Fact>
    Public Sub FindAStreetAddressReturnsWhatIsTyped()
        ' A Forms timer ticks on the UI thread while the modal dialog pumps messages, standing in
        ' for the user.
        Using typist As New Timer With {.Interval = 100}
            AddHandler typist.Tick,
                Sub()
                    Dim dialog = Application.OpenForms.OfType(Of GetMyAddress)().FirstOrDefault()
                    If dialog IsNot Nothing Then
                        ' Stopping first keeps a later tick from typing into the dialog again.
                        typist.Stop()
                        dialog.TextBox1.Text = "12 Typed Rd"
                        dialog.Button1.PerformClick()
                    End If
                End Sub
            typist.Start()
            Assert.Equal("12 Typed Rd", New Directions().FindAStreetAddress())
        End Using
    End Sub
End Class
