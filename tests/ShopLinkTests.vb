' Drives the page served by `bash run.sh test` as a browser does, on the rows of tests/seed.sql.
Public Class ShopLinkTests

    Private Shared ReadOnly Client As New HttpClient With {.BaseAddress = New Uri("http://localhost:8080/")}

    Private Shared Function PageUrl(ByVal mediaId As Integer) As String
        Return "Media_Player_Media_Shoplink.aspx?mediaid=" & mediaId
    End Function

    Private Shared Function Open(ByVal mediaId As Integer) As String
        Return Client.GetStringAsync(PageUrl(mediaId)).Result
    End Function

    ' Each listed shop's value with "+" when ticked, e.g. "1+ 2 3+".
    Private Shared Function Shops(ByVal html As String) As String
        Dim items As New List(Of String)
        For Each m As Match In Regex.Matches(html, "<input [^>]*name=""ckShop\$\d+""[^>]*>")
            items.Add(Regex.Match(m.Value, "value=""([^""]*)""").Groups(1).Value & If(m.Value.Contains("checked="), "+", ""))
        Next
        Return String.Join(" ", items)
    End Function

    ' Client connections that the database server holds open, as its own mysql client reports them.
    Private Shared Function ServerConnections() As Integer
        Dim start As New ProcessStartInfo("mysql", "-N -e ""SHOW STATUS LIKE 'Threads_connected'""") With {.RedirectStandardOutput = True}
        Using p As Process = Process.Start(start)
            Return CInt(p.StandardOutput.ReadToEnd().Split(ControlChars.Tab)(1))
        End Using
    End Function

    ' Posts the form back from a fresh GET with btnSave and the given shops ticked.
    Private Shared Function Save(ByVal mediaId As Integer, ByVal ParamArray ticks As String()) As String
        Dim html As String = Open(mediaId)
        Dim form As New List(Of KeyValuePair(Of String, String))
        For Each m As Match In Regex.Matches(html, "name=""(__VIEWSTATE|__EVENTVALIDATION)""[^>]*value=""([^""]*)""")
            form.Add(New KeyValuePair(Of String, String)(m.Groups(1).Value, m.Groups(2).Value))
        Next
        form.Add(New KeyValuePair(Of String, String)("btnSave", "Save"))
        For Each m As Match In Regex.Matches(html, "name=""(ckShop\$\d+)""[^>]*value=""([^""]*)""")
            If ticks.Contains(m.Groups(2).Value) Then form.Add(New KeyValuePair(Of String, String)(m.Groups(1).Value, m.Groups(2).Value))
        Next
        Return Client.PostAsync(PageUrl(mediaId), New FormUrlEncodedContent(form)).Result.Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub Open_ListsLiveShopsAndTicksLinkedOnes()
        Dim html As String = Open(1)
        Assert.Equal("1+ 2 3+", Shops(html))
        Assert.Contains("สาขาสีลม", html)
    End Sub

    <Fact>
    Public Sub Open_ClosesItsConnection()
        For i As Integer = 1 To 30
            Open(1)
        Next
        ' The page's one pooled connection and the mysql client's own.
        Assert.InRange(ServerConnections(), 1, 2)
    End Sub

    <Fact>
    Public Sub Save_StoresExactlyTheTickedShops()
        Assert.Contains("บันทึกข้อมูลเรียบร้อยแล้ว", Save(2, "2", "3"))
        Assert.Equal("1 2+ 3+", Shops(Open(2)))
    End Sub

    <Fact>
    Public Sub Save_WithNoneTicked_WarnsAndKeepsLinks()
        Assert.Contains("ต้องเลือกอยากน้อย 1 สาขา", Save(3))
        Assert.Equal("1 2+ 3", Shops(Open(3)))
    End Sub

End Class
