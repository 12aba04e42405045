''' <summary>
''' Provides a timestamped log writer and a small XML helper that finds elements by plain string
''' search. ReturnMessage puts a message into a new xmlParse and returns, via token, the inner text
''' of the first element with the given name. XMLValueChange, on the same stored string, returns
''' that inner text and swaps in a new value. Only exact "&lt;name&gt;" tags match, so a tag with
''' attributes is not found.
''' </summary>
Module Var
    Public Sub LogTxt(ByRef IncommingText As String)
        ' Any error, such as an unwritable log file, is ignored so logging never fails the caller.
        On Error Resume Next
        Dim FileNumber As Short = 0
        FileNumber = FreeFile()
        FileOpen(FileNumber, My.Application.Info.DirectoryPath + "\MapQuest.Log", OpenMode.Append)
        PrintLine(FileNumber, Now + " " + IncommingText)
        FileClose(FileNumber)
    End Sub

    Public Function ReturnMessage(ByVal InMessage As String, ByVal Parse As String) As String
        Dim RetMessage As New xmlParse
        RetMessage.xml = InMessage
        ReturnMessage = RetMessage.token(Parse)
        RetMessage = Nothing
    End Function

End Module

Public Class xmlParse
    Dim x As String
    Public Property xml() As String
        Get
            Return x
        End Get
        Set(ByVal Value As String)
            x = Value
        End Set
    End Property
    ''' <summary>
    ''' Replaces the first matching element's inner text in x and returns the old text, or "" with x
    ''' unchanged on no match or error.
    ''' </summary>
    Public Function XMLValueChange(ByVal TagName As String, ByVal NewValue As String) As String
        Dim startpos As Integer
        Dim endpos As Integer
        Dim tokenstartpos As Integer
        Dim tokenendpos As Integer
        XMLValueChange = ""
        Try
            If Left(TagName, 1) = "<" Then
                Err.Raise(vbObjectError + 2, , "tokenname must not contain < or >")
            End If
            TagName = "<" & TagName & ">"
            If Len(x) > 0 Then
                startpos = InStr(x, TagName)
                If startpos = 0 Then Return ""
                ' The closing tag is one character longer than the opening tag, which is why the
                ' -1 below lands just past the opening tag.
                TagName = "</" + TagName.Substring(1)
                endpos = InStr(startpos, x, TagName)
                ' For x = "<a>hi</a>" and "a": startpos 1, closing length 4, so tokenstartpos 4;
                ' endpos 6 gives "hi".
                tokenstartpos = startpos + Len(TagName) - 1
                tokenendpos = endpos
                XMLValueChange = Mid(x, tokenstartpos, tokenendpos - tokenstartpos)
                x = Left(x, tokenstartpos - 1) & NewValue & Mid(x, tokenendpos)
            End If
        Catch
            XMLValueChange = ""
        End Try
    End Function
    ''' <summary>
    ''' Read-only twin of XMLValueChange; every error jumps to bye and yields "".
    ''' </summary>
    Function token(ByVal tokenname As String) As String
        Dim startpos As Integer
        Dim endpos As Integer
        Dim tokenstartpos As Integer
        Dim tokenendpos As Integer

        token = ""

        On Error GoTo bye

        If Left(tokenname, 1) = "<" Then
            Err.Raise(vbObjectError + 2, , "tokenname must not contain < or >")
        End If

        tokenname = "<" & tokenname & ">"

        If Len(x) > 0 Then

            startpos = InStr(x, tokenname)
            If startpos = 0 Then
                Return ""
            End If

            tokenname = "</" & tokenname.Substring(1)

            endpos = InStr(startpos, x, tokenname)
            tokenstartpos = startpos + Len(tokenname) - 1
            tokenendpos = endpos
            Return Mid(x, tokenstartpos, tokenendpos - tokenstartpos)
        Else
            Return token
        End If

bye:
        Return ""

    End Function
End Class
