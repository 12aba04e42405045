''' <summary>
''' Only an exact &lt;name&gt; opening tag matches, so tags with attributes are not found.
''' </summary>
Public Class xmlParse
    Private x As String 'The xml string to be parsed
    Property xml() As String
        Get
            Return x
        End Get
        Set(ByVal Value As String)
            x = Value
        End Set
    End Property

    Public Function XMLValueChange(ByVal TagName As String, ByVal NewValue As String) As String
        Dim pos1 As Integer 'Keeps track of the position in the xml
        Dim pos2 As Integer 'string of where certain pieces are
        Dim pos3 As Integer
        XMLValueChange = ""
        Try
            If Left(TagName, 1) = "<" Then Err.Raise(vbObjectError + 2,, "tokenname must not contain < or >")
            Dim tnam As String = "<" & TagName & ">"
            If Len(x) > 0 Then
                pos1 = InStr(x, tnam)
                If pos1 = 0 Then 'not found
                    XMLValueChange = ""
                Else
                    ' Same extraction as token; the old value is returned and NewValue takes its place in x.
                    tnam = "</" & TagName & ">" : pos2 = InStr(pos1, x, tnam) : pos3 = pos1 + Len(tnam) - 1
                    XMLValueChange = Mid$(x, pos3, pos2 - pos3)
                    x = Left(x, pos3 - 1) & NewValue & Mid$(x, pos2)
                End If
            End If
        Catch
            XMLValueChange = ""
        End Try

    End Function

    Public Function token(ByVal tokenname As String) As String
        Dim pos1 As Integer 'Keeps track of the position in the xml
        Dim pos2 As Integer 'string of where certain pieces are
        Dim pos3 As Integer
        token = ""
        On Error GoTo punt
        ' A name with brackets raises here, and punt turns that into empty text.
        If Left(tokenname, 1) = "<" Then Err.Raise(vbObjectError + 2,, "tokenname must not contain < or >")
        Dim tnam As String = "<" & tokenname & ">"
        If Len(x) > 0 Then
            pos1 = InStr(x, tnam)
            If pos1 = 0 Then 'not found
                token = ""
            Else
                tnam = "</" & tokenname & ">"
                ' Searching from pos1 finds the first closing tag after the opening one. With
                ' none, pos2 is 0, the length goes negative, and punt returns empty text.
                pos2 = InStr(pos1, x, tnam)
                ' The closing tag is one character longer than the opening tag, so this lands just
                ' past the opening tag. For <a>hi</a>: 1 + 4 - 1 = 4, and pos2 = 6 gives Mid(x, 4,
                ' 2) = hi.
                pos3 = pos1 + Len(tnam) - 1
                token = Mid$(x, pos3, pos2 - pos3)
            End If
        Else
            token = ""
        End If
        Exit Function
        'If an error occurs tag is probaly missing so return ""
punt:   token = ""
    End Function
End Class
