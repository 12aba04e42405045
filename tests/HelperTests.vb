Imports System.IO
Imports Xunit

''' <summary>MSaleDirections and MapQuestDirections each hold their own Var and xmlParse; every case runs on both.</summary>
Public Class HelperTests
    ''' <summary>
    ''' Each theory below runs once per name in this list.
    ''' </summary>
    Public Shared ReadOnly Parts As New TheoryData(Of String) From {"MSaleDirections", "MapQuestDirections"}

    Private Shared Function NewParser(part As String, xml As String) As Object
        ' Object lets the members be called late-bound by name, since the two xmlParse types share
        ' no shown type.
        Dim parser As Object = If(part = "MSaleDirections", New MSaleDirections.xmlParse, New MapQuestDirections.xmlParse)
        parser.xml = xml
        Return parser
    End Function

    <Theory, MemberData(NameOf(Parts))>
    Public Sub TokenAndValueChangeGiveTagTextOrEmpty(part As String)
        ' The open tag has no closing tag.
        Dim parser = NewParser(part, "<r><a>hi there</a><open>x</r>")
        ' The same cases run through token and then XMLValueChange, which must return the same
        ' text while writing its replacement.
        For Each read As Func(Of String, String) In {Function(name) parser.token(name), Function(name) parser.XMLValueChange(name, "new")}
            Assert.Equal("hi there", read("a"))
            Assert.Equal("", read("missing"))
            Assert.Equal("", read("<a"))
            Assert.Equal("", read("open"))
        Next
        ' Only the XMLValueChange call on a found a tag, so only a's text changed; missing,
        ' malformed or unclosed names leave the text alone.
        Assert.Equal("<r><a>new</a><open>x</r>", parser.xml)
    End Sub

    <Fact>
    Public Sub ReturnMessageReadsTheTag()
        Assert.Equal("OK", MSaleDirections.Var.ReturnMessage("<r><status>OK</status></r>", "status"))
        Assert.Equal("OK", MapQuestDirections.Var.ReturnMessage("<r><status>OK</status></r>", "status"))
    End Sub

    <Theory, MemberData(NameOf(Parts))>
    Public Sub LogTxtAppendsADatedLine(part As String)
        ' A fresh Guid makes the logged line unique to this run.
        Dim text = "logged " & Guid.NewGuid().ToString()
        If part = "MSaleDirections" Then MSaleDirections.Var.LogTxt(text) Else MapQuestDirections.Var.LogTxt(text)
        Dim folder = New Microsoft.VisualBasic.ApplicationServices.ApplicationBase().Info.DirectoryPath
        Dim lastLine = File.ReadAllLines(Path.Combine(folder, "MapQuest.Log")).Last()
        Assert.EndsWith(" " & text, lastLine)
        ' The line is the stamp, one space, then the text; strip the last two and parse the rest
        ' as a date.
        Dim stamp = CDate(lastLine.Substring(0, lastLine.Length - text.Length - 1))
        Assert.InRange((Now - stamp).TotalSeconds, -1, 60)
    End Sub
End Class
