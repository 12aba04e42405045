' Usage: MSaleExample.exe XML_TEXT TAG_NAME. Prints the tag's text, or an empty line when it is missing.
Module Program
    Sub Main(args As String())
        Dim parser As New MSaleDirections.xmlParse With {.xml = args(0)}
        Console.WriteLine(parser.token(args(1)))
    End Sub
End Module
