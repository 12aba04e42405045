' Stand-in for the Xmlp XML parser of the commercial nsoftware.IPWorks package, which is not served
' here. It holds only the members that Directions.GetDirections calls, built on System.Xml.
Imports System.Xml

Namespace nsoftware.IPWorks
    Public Class Xmlp
        Private doc As New XmlDocument
        Private selected As XmlElement
        Private path As String

        Public Sub Reset()
            doc = New XmlDocument
            selected = Nothing
            path = Nothing
        End Sub

        Public Sub Input(ByVal text As String)
            doc.LoadXml(text)
        End Sub

        ''' <summary>
        ''' "/" selects the root element; a step "[n]" selects the n-th child element counting from
        ''' 1, a step "name" the first child element of that name, without regard to case.
        ''' </summary>
        Public Property XPath As String
            Get
                Return path
            End Get
            Set(ByVal value As String)
                Dim node As XmlNode = doc
                For Each stepText As String In value.Split("/"c)
                    If stepText = "" Then Continue For
                    Dim found As XmlNode = Nothing
                    Dim position As Integer = 0
                    For Each child As XmlNode In node.ChildNodes
                        If child.NodeType <> XmlNodeType.Element Then Continue For
                        position += 1
                        If If(stepText.StartsWith("["), stepText = "[" & position & "]", String.Equals(child.Name, stepText, StringComparison.OrdinalIgnoreCase)) Then
                            found = child
                            Exit For
                        End If
                    Next
                    If found Is Nothing Then Throw New ArgumentException("XPath selects no element: " & value)
                    node = found
                Next
                If node Is doc Then node = doc.DocumentElement
                If node Is Nothing Then Throw New ArgumentException("XPath selects no element: " & value)
                selected = node
                path = value
            End Set
        End Property

        Public ReadOnly Property XElement As String
            Get
                Return selected.Name
            End Get
        End Property

        Public ReadOnly Property XText As String
            Get
                Return selected.InnerText
            End Get
        End Property

        Public ReadOnly Property XSubTree As String
            Get
                Return selected.OuterXml
            End Get
        End Property

        Public ReadOnly Property XChildren As XmlNodeList
            Get
                Return selected.SelectNodes("*")
            End Get
        End Property
    End Class
End Namespace
