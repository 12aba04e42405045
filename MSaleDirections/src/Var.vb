''' <summary>
''' Appends timestamped lines to MapQuest.Log in the application folder and reads one tag's text
''' from an XML string.
''' </summary>
Module Var
    'Error Logging
    Public Sub LogTxt(ByRef IncommingText As String)
        ' Any file error is ignored, so a failed log write does not reach the caller.
        On Error Resume Next
        Dim FNum As Short
        FNum = FreeFile()
        FileOpen(FNum, My.Application.Info.DirectoryPath & "\MapQuest.Log", OpenMode.Append)
        PrintLine(FNum, Now() & " " & IncommingText)
        FileClose(FNum)
    End Sub

    ''' <summary>
    ''' Gets an empty string when the tag or its closing tag is missing.
    ''' </summary>
    Public Function ReturnMessage(ByVal InMessage As String, ByVal Parse As String) As String
        'Just Return the Message 
        ReturnMessage = (New xmlParse With {.xml = InMessage}).token(Parse)
    End Function

End Module
