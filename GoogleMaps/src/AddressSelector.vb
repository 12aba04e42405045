' Shows a list of newline-separated addresses next to an embedded map, geocodes each one and drops
' a marker for every address that was found, letting the user pick addresses by checking list
' items or clicking markers. Load fills the list, Shown creates the map, and the map's
' DocumentCompleted then geocodes and places pins, so pins only appear once the page is ready. The
' list item's Tag holds the marker index and links list rows to map markers in both directions. On
' OK the checked rows become the result returned by GetSelectedAddresses.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices

Public Class AddressSelector
    Private WithEvents Map As GoogleMapControl

    Private originalAddressList As List(Of String)
    Private selectedAddressList As List(Of String)

    Public Sub New(AddressString As String)
        Me.New
        Call SetAddresses(AddressString)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub SetAddresses(AddressString As String)
        ' Blank lines are kept here and skipped later by LoadListbox.
        originalAddressList = Split(AddressString, vbNewLine).ToList()
    End Sub

    ''' <summary>
    ''' Joins with vbNewLine. Returns an empty string if OK was never pressed or nothing was
    ''' checked. For example, {"A","B"} gives "A", a newline, then "B".
    ''' </summary>
    Public Function GetSelectedAddresses() As String
        Dim value As String = ""
        If selectedAddressList IsNot Nothing AndAlso selectedAddressList.Count > 0 Then
            For Each address In selectedAddressList
                If value <> "" Then value = value & vbNewLine
                value = value & address
            Next
        End If
        Return value
    End Function

    ''' <summary>
    ''' Finds the row whose Tag matches the marker index. Setting Checked raises
    ''' lvAddresses_ItemChecked, which pushes the same state back to the marker.
    ''' </summary>
    Private Sub GoogleControl_MarkerClicked(index As Integer, selected As Boolean) Handles Map.MarkerClicked
        For Each lvItem As ListViewItem In lvAddresses.Items
            If lvItem.Tag IsNot Nothing AndAlso lvItem.Tag = index Then
                lvItem.Checked = selected
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Geocodes every row and takes only the first result. The index counts located rows only, so
    ''' markers are numbered without gaps. For example, with three addresses where the second fails,
    ''' the Tags become 0, Nothing and 1.
    ''' </summary>
    Private Sub ResolveAddresses()
        Dim GCR As GeocodeResponse
        Dim GR As Result
        Dim index As Integer

        For Each lvItem As ListViewItem In lvAddresses.Items
            GCR = GoogleAPI.GetResponse(GoogleAPI._apiKey, lvItem.Text)
            If GCR Is Nothing = False Then
                GR = Nothing
                If GCR.results.Count > 0 Then
                    GR = GCR.results.Item(0)
                    ' A Tag is set only for located rows. lvAddresses_ItemChecked relies on an
                    ' empty Tag to refuse the check.
                    lvItem.Tag = index
                    index = index + 1

                    lvItem.SubItems(1).Text = "Located"
                    lvItem.SubItems(2).Text = GR.geometry.location.Lat.ToString
                    lvItem.SubItems(3).Text = GR.geometry.location.Lng.ToString
                End If
            End If
            ' The "Located" text in column 1 is the flag that DropPins reads.
            If lvItem.SubItems(1).Text <> "Located" Then
                lvItem.SubItems(1).Text = "Could not locate"
            End If

        Next
    End Sub

    Private Sub DropPins()
        ' Icons are loaded before any marker is added.
        Call LoadIcons()
        For Each lvItem As ListViewItem In lvAddresses.Items
            If lvItem.SubItems(1).Text = "Located" Then
                Map.AddMarker(lvItem.Tag, Convert.ToDouble(lvItem.SubItems(2).Text), Convert.ToDouble(lvItem.SubItems(3).Text))
            End If
        Next
    End Sub

    Private Sub LoadListbox()
        For Each strAddress As String In originalAddressList
            If strAddress <> "" Then
                ' Adds three empty sub items for status, latitude and longitude, which later code
                ' reads at indices 1 to 3.
                Dim lvItem As ListViewItem = lvAddresses.Items.Add(strAddress)
                lvItem.SubItems.Add("")
                lvItem.SubItems.Add("")
                lvItem.SubItems.Add("")
            End If
        Next
    End Sub

    Private Sub AddressSelector_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The map only exists from Shown onward, so it is still Nothing while Load runs. The
        ' ItemChecked handler guards against that.
        Map = New GoogleMapControl(_apiKey, 13, Constants.Lng, Constants.Lat, GoogleMapControl.GoogleMapType.RoadMap)
        Map.Dock = DockStyle.Fill
        SplitContainer1.Panel1.Controls.Add(Map)
    End Sub

    Private Sub AddressSelector_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call LoadListbox()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Call ResolveAddresses()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Rebuilt on each OK. Cancel leaves any earlier selection unchanged.
        Me.selectedAddressList = New List(Of String)
        For Each lvItem As ListViewItem In lvAddresses.Items
            If lvItem.Checked Then
                selectedAddressList.Add(lvItem.Text)
            End If
        Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' For each letter a to z, loads the normal and the selected embedded PNG and re-encodes it as
    ''' a base64 data URI. That gives the map 52 icons, with the second argument True for selected
    ''' ones.
    ''' </summary>
    Public Sub LoadIcons()

        Dim iconStream As Stream
        Dim executingAssembly As Assembly = Assembly.GetExecutingAssembly()

        For intLetter As Integer = Convert.ToInt32("a"c) To Convert.ToInt32("z"c)

            For intSelect As Integer = 1 To 2

                If intSelect = 1 Then
                    iconStream = executingAssembly.GetManifestResourceStream("GoogleMaps.letter_" & Chr(intLetter) & ".png")
                Else
                    iconStream = executingAssembly.GetManifestResourceStream("GoogleMaps.selected_" & Chr(intLetter) & ".png")
                End If

                Using io As New MemoryStream, png As New Bitmap(iconStream)
                    png.Save(io, Imaging.ImageFormat.Png)
                    Dim strURI As String = "data:image/png;base64," & Convert.ToBase64String(io.ToArray)
                    Map.LoadIcon(strURI, intSelect = 2)
                End Using
                iconStream.Dispose()

            Next
        Next

    End Sub

    Private Sub Map_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles Map.DocumentCompleted
        Call ResolveAddresses()
        Call DropPins()
    End Sub

    ''' <summary>
    ''' Tag &amp; "" turns Nothing into an empty string, so rows that were never located cannot stay
    ''' checked.
    ''' </summary>
    Private Sub lvAddresses_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lvAddresses.ItemChecked

        ' Do not allow invalid items to be selected
        If e.Item.Tag & "" = "" Then
            ' Unchecking raises this event again, and it exits at the same test.
            e.Item.Checked = False
            Exit Sub
        End If

        If Map IsNot Nothing Then
            Map.UpdateMarker(e.Item.Tag, e.Item.Checked)
        End If
    End Sub

    Private Sub SplitContainer1_Panel1_Paint(sender As Object, e As PaintEventArgs) Handles SplitContainer1.Panel1.Paint

    End Sub

    Private Sub lvAddresses_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvAddresses.SelectedIndexChanged

    End Sub
End Class
