''' <summary>
''' Hands back whatever was typed into TextBox1 as the street address.
''' </summary>
Public Class GetMyAddress

    Public ReadOnly Property MyStreetAddressIs As String
        Get
            Return TextBox1.Text
        End Get
    End Property
End Class
