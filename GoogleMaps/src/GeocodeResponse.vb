''' <summary>
''' The parts of Google's geocoding answer that GetResponse's callers read.
''' </summary>
Public Class GeocodeResponse
    Public Property results As List(Of Result)
End Class

Public Class Result
    Public Property geometry As Geometry
End Class

Public Class Geometry
    Public Property location As Location
End Class

Public Class Location
    Public Property Lat As Double
    Public Property Lng As Double
End Class
