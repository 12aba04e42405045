Module Constants
    ' The map's starting centre: Springfield, Illinois.
    Public Const Lat As Double = 39.7817
    Public Const Lng As Double = -89.6501
End Module
