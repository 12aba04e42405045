' Geocodes a free-text address through the Maps geocoding web service and deserializes the JSON
' reply into GeocodeResponse. It also stores and reads machine-wide registry values under a subkey
' of HKLM\Software. The base URL can be replaced by an environment variable.
Imports System.Net
Imports System.Web
Imports Newtonsoft.Json
Imports Microsoft.Win32
Module GoogleAPI
    Public _apiKey As String = "YOUR_API_KEY"

    ''' <summary>
    ''' Google's address, or the environment variable GOOGLE_MAPS_URL when it is set.
    ''' </summary>
    Public Function MapsBaseUrl() As String
        Return If(Environ("GOOGLE_MAPS_URL"), "https://maps.googleapis.com")
    End Function

    Public Function GetResponse(apiKey As String, address As String) As GeocodeResponse
        Dim GCR As GeocodeResponse = Nothing
        ' An empty address makes no request and returns Nothing, which callers test for.
        If address <> "" Then
            ' Encoding keeps spaces, commas and other symbols intact in the query string.
            Dim encoded As String = HttpUtility.UrlEncode(address)
            Dim client As WebClient = New WebClient
            Dim url As String = MapsBaseUrl() & "/maps/api/geocode/json?address=" & encoded & "&key=" & apiKey
            GCR = JsonConvert.DeserializeObject(Of GeocodeResponse)(client.DownloadString(url))
            client.Dispose()
        End If
        Return GCR
    End Function


    Public Sub CreateRegisteryKey(SubKey As String, SubKeyValue As Object)
        ' The value's name equals its subkey's name, matching ReadMachineKey's lookup. Writing
        ' under HKLM requires write access to that hive.
        Using SoftwareKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software", True), ValueKey As RegistryKey = SoftwareKey.CreateSubKey("Pelrotia\" & SubKey)
            ValueKey.SetValue(SubKey, SubKeyValue)
        End Using
    End Sub

    Public Function ReadMachineKey(KeyName As String)
        ' Any error, including denied access, makes the function return Nothing.
        On Error GoTo ReadFailed
        ReadMachineKey = Nothing
        Dim RegKey As RegistryKey = Registry.LocalMachine
        RegKey = RegKey.OpenSubKey("Software\Pelrotia\" & KeyName)
        If RegKey IsNot Nothing Then
            ReadMachineKey = RegKey.GetValue(KeyName)
            RegKey.Close()
        End If
        RegKey = Nothing
        Exit Function

ReadFailed:
        Return Nothing
    End Function

End Module
