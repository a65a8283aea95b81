''' <summary>
''' Default.aspx をブラウザと同じく HTTP で操作する（行数 3、列数 2）
''' </summary>
Public Class DefaultPageTests
    Implements IClassFixture(Of SiteFixture)

    ''' <summary>
    ''' xUnit builds one SiteFixture for the whole class, so every test shares the same running site
    ''' and HttpClient.
    ''' </summary>
    Private ReadOnly site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.site = site
    End Sub

    Private Function Open() As String
        Return site.Client.GetStringAsync(SiteFixture.Url).Result
    End Function

    ''' <summary>
    ''' ページの hidden 項目と行数・列数に、名前と値の組 fields を加えてポストバック
    ''' </summary>
    Private Function PostBack(ByVal page As String, ByVal ParamArray fields As String()) As String
        ' Every post resends 3 rows and 2 columns, so a built table has 6 cells unless a later
        ' pair overrides TextBox1.
        Dim form As New Dictionary(Of String, String) From {{"TextBox1", "3"}, {"TextBox2", "2"}}
        For Each name As String In {"__VIEWSTATE", "__EVENTVALIDATION"}
            ' The hidden fields are copied from the page passed in, so a postback from a generated
            ' table carries that table's state. If a field is not found, an empty string is sent.
            ' The pattern only matches when id comes before value.
            form(name) = Regex.Match(page, "id=""" & name & """ value=""([^""]*)""").Groups(1).Value
        Next
        ' fields is read as name/value pairs. An odd count makes fields(i + 1) go out of range. A
        ' pair whose name is already present replaces the earlier value.
        For i As Integer = 0 To fields.Length - 1 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        Dim response As HttpResponseMessage = site.Client.PostAsync(SiteFixture.Url, New FormUrlEncodedContent(form)).Result
        ' A non-success status fails the test here, before any content assertion runs.
        response.EnsureSuccessStatusCode()
        Return response.Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub OpensFormWithCountBoxesButtonsAndEmptyTable()
        Dim page As String = Open()
        Assert.Contains("<form method=""post"" action=""Default.aspx"" id=""form1"">", page)
        Assert.Contains("name=""TextBox1""", page)
        Assert.Contains("name=""TextBox2""", page)
        For i As Integer = 1 To 5
            Assert.Contains("<input type=""submit"" name=""Button" & i & """", page)
        Next
        Assert.Matches("<table id=""Table1"">\s*</table>", page)
    End Sub

    <Fact>
    Public Sub Button1MakesTextCells()
        ' Sending the button's name with its caption as the value marks it as the clicked submit
        ' button.
        Dim page As String = PostBack(Open(), "Button1", "デフォルト")
        Assert.Contains("<td>Row 1, Cell 1</td><td>Row 1, Cell 2</td>", page)
        Assert.Contains("<td>Row 3, Cell 1</td><td>Row 3, Cell 2</td>", page)
        Assert.Equal(6, Regex.Matches(page, "<td>Row \d, Cell \d</td>").Count)
        ' An empty row count yields an empty Table1 rather than an error page.
        Assert.Matches("<table id=""Table1"">\s*</table>", PostBack(Open(), "TextBox1", "", "Button1", "デフォルト"))
    End Sub

    <Fact>
    Public Sub Button2MakesLinksOpeningEvenRowsInNewWindow()
        Dim page As String = PostBack(Open(), "Button2", "テキストのみ")
        Assert.Contains("<td>Buy: <a href=""http://www.microsoft.com/net"">1:2</a></td>", page)
        ' With 3 rows, only row 2 gets target="_blank", so rows 1 and 3 open in the same window.
        Assert.Contains("<td>Buy: <a href=""http://www.microsoft.com/net"" target=""_blank"">2:1</a></td>", page)
        Assert.Contains("<td>Buy: <a href=""http://www.microsoft.com/net"">3:2</a></td>", page)
        Assert.Equal(6, Regex.Matches(page, "<td>Buy: <a ").Count)
    End Sub

    <Fact>
    Public Sub Button3MakesTextBoxes()
        Dim page As String = PostBack(Open(), "Button3", "テキストボックス")
        ' The label is No:row_column followed by a full-width space, and the value is row:column.
        Assert.Contains("No:3_2　<input type=""text"" value=""3:2""", page)
        Assert.Equal(6, Regex.Matches(page, "No:\d_\d　<input type=""text"" value=""\d:\d""").Count)
    End Sub

    <Fact>
    Public Sub Button4ButtonsReportTheirPosition()
        Dim table As String = PostBack(Open(), "Button4", "ボタン")
        Assert.Contains("No:3_2<input type=""submit"" name=""3_2"" value=""実行(3,2)""", table)
        ' Posting from the button page with name 2_1 clicks a generated button. This only works
        ' because that page's own hidden fields are resent.
        Dim clicked As String = PostBack(table, "2_1", "実行(2,1)")
        Assert.Contains("alert('このボタンの位置 (2,1)');", clicked)
        ' The table is still present after the click's postback.
        Assert.Contains("No:3_2<input type=""submit"" name=""3_2"" value=""実行(3,2)""", clicked)
        Assert.Matches("<table id=""Table1"">\s*</table>", PostBack(table, "TextBox1", "", "Button1", "デフォルト"))
    End Sub

    <Fact>
    Public Sub Button5ButtonsReportTheirCellsTextBox()
        Dim table As String = PostBack(Open(), "Button5", "テキストボックスとボタン")
        ' Cells are numbered row by row across 2 columns: row 2 column 1 is (2-1)*2+1 = 3, and row
        ' 3 column 2 is 6.
        Assert.Contains("value=""3番目に作成されました。"" name=""txt2_1""", table)
        Assert.Contains("value=""6番目に作成されました。"" name=""txt3_2""", table)
        ' The typed text and the click are sent in one post, so the alert can echo txt2_1.
        Dim clicked As String = PostBack(table, "txt2_1", "入力した値", "2_1", "実行(2,1)")
        Assert.Contains("alert('このセルのTextBoxの内容は (入力した値)です。');", clicked)
    End Sub
End Class
