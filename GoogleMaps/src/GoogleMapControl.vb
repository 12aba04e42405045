Imports System.Globalization
Imports System.Runtime.InteropServices

''' <summary>
''' A Google map in a WebBrowser. Its page loads the Maps JavaScript API from the same base address
''' as the geocoder; LoadIcon, AddMarker and UpdateMarker call the page's script functions, and a
''' click on a marker comes back through window.external and is raised as MarkerClicked.
''' </summary>
Public Class GoogleMapControl
    Inherits WebBrowser

    Public Enum GoogleMapType
        RoadMap
    End Enum

    Public Event MarkerClicked(index As Integer, selected As Boolean)

    ' Marker n shows icon n of the plain list, or of the selected list when selected; a click flips
    ' that and reports it. Numbers arrive as invariant text and flags as "true" or "false".
    Private Const Page As String = "<!DOCTYPE html><html><head><meta http-equiv=""X-UA-Compatible"" content=""IE=edge"">" &
        "<style>html,body,#map{{height:100%;margin:0}}</style><script src=""{0}/maps/api/js?key={1}""></script></head>" &
        "<body><div id=""map""></div><script>" &
        "var map=new google.maps.Map(document.getElementById('map'),{{zoom:{2},center:{{lat:{3},lng:{4}}},mapTypeId:'{5}'}});" &
        "var icons=[[],[]],markers=[];" &
        "function loadIcon(uri,selected){{icons[selected=='true'?1:0].push(uri);}}" &
        "function addMarker(index,lat,lng){{var i=parseInt(index),m=new google.maps.Marker({{map:map,position:{{lat:parseFloat(lat),lng:parseFloat(lng)}}}});" &
        "markers[i]=m;setSelected(i,false);m.addListener('click',function(){{setSelected(i,!m.selected);window.external.MarkerClicked(i,m.selected);}});}}" &
        "function updateMarker(index,selected){{setSelected(parseInt(index),selected=='true');}}" &
        "function setSelected(i,selected){{var m=markers[i];if(m){{m.selected=selected;m.setIcon(icons[selected?1:0][i]);}}}}" &
        "</script></body></html>"

    Public Sub New(apiKey As String, zoom As Integer, lng As Double, lat As Double, mapType As GoogleMapType)
        ObjectForScripting = New ScriptCallbacks(Me)
        DocumentText = String.Format(CultureInfo.InvariantCulture, Page, MapsBaseUrl(), Uri.EscapeDataString(apiKey), zoom, lat, lng, mapType.ToString().ToLowerInvariant())
    End Sub

    Public Sub LoadIcon(uri As String, selected As Boolean)
        Document.InvokeScript("loadIcon", {uri, Flag(selected)})
    End Sub

    Public Sub AddMarker(index As Integer, lat As Double, lng As Double)
        Document.InvokeScript("addMarker", {index.ToString(CultureInfo.InvariantCulture), lat.ToString("R", CultureInfo.InvariantCulture), lng.ToString("R", CultureInfo.InvariantCulture)})
    End Sub

    Public Sub UpdateMarker(index As Integer, selected As Boolean)
        Document.InvokeScript("updateMarker", {index.ToString(CultureInfo.InvariantCulture), Flag(selected)})
    End Sub

    Private Shared Function Flag(selected As Boolean) As String
        Return If(selected, "true", "false")
    End Function

    Friend Sub RaiseMarkerClicked(index As Integer, selected As Boolean)
        RaiseEvent MarkerClicked(index, selected)
    End Sub

    ''' <summary>The page's window.external.</summary>
    <ComVisible(True)>
    Public Class ScriptCallbacks
        Private ReadOnly map As GoogleMapControl

        Friend Sub New(map As GoogleMapControl)
            Me.map = map
        End Sub

        Public Sub MarkerClicked(index As Integer, selected As Boolean)
            map.RaiseMarkerClicked(index, selected)
        End Sub
    End Class
End Class
