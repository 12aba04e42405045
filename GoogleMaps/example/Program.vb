' Usage: AddressSelectorExample.exe "ADDRESS" ["ADDRESS" ...]. Shows the dialog with one row per
' address and prints the ticked addresses when it closes.
Module Program
    Sub Main(args As String())
        Dim selector As New GoogleMaps.AddressSelector(String.Join(vbNewLine, args))
        selector.ShowDialog()
        Console.WriteLine(selector.GetSelectedAddresses())
    End Sub
End Module
