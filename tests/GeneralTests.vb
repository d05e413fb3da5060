''' <summary>
''' Checks StrTok as a stateful tokenizer: the first call takes the text, and later calls with an
''' empty string return the next comma-separated field until one comes back empty. After "6,,25" the
''' empty middle field already yields empty. With quotes kept, a quoted field with an escaped quote
''' stays whole.
''' </summary>
Public Class GeneralTests
    <Fact>
    Sub StrTokReadsASavedProfileBackUntilAnEmptyField()
        Dim common As New Zenlerio.WMCommon.General()
        Dim tokens As New List(Of String)
        Dim token As String = common.StrTok("5.5,200000,20,26,1,10,20,30", ",", False, False, """", "\")
        Do Until token = ""
            tokens.Add(token)
            token = common.StrTok("", ",", False, False, """", "\")
        Loop
        Assert.Equal({"5.5", "200000", "20", "26", "1", "10", "20", "30"}, tokens)

        Assert.Equal("6", common.StrTok("6,,25", ",", False, False, """", "\"))
        Assert.Equal("", common.StrTok("", ",", False, False, """", "\") & "")

        Assert.Equal("""a\""b,c""", common.StrTok("""a\""b,c"",d", ",", False, True, """", "\"))
    End Sub
End Class
