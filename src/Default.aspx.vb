Imports System.Web
Imports System.Web.UI.WebControls

''' <summary>
''' デフォルトページクラス
''' </summary>
Public Class _Default
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' 画面初期表示時または、コントロールがポストバックした時（トリガーがない場合）
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' On the first request the layout type starts at 0. On later postbacks the value saved by
        ' the last button handler decides which table is rebuilt.
        If IsPostBack = False Then
            Me.ViewState("type") = 0
        End If
        ' The table's dynamically added rows are not kept between requests. Only types 3 and 4 are
        ' rebuilt here, because their generated buttons must exist again under the same IDs before
        ' ASP.NET can raise their Click events.
        Select Case Me.ViewState("type")
            Case 0                  'デフォルト
            Case 1                  'テキストのみ
            Case 2                  'テキストボックス
            Case 3                  'ボタン
                Me.ButtonMaking()
            Case 4                  'テキストボックスとボタン
                Me.TextBoxButtonMaking()
        End Select
    End Sub

    ''' <summary>
    ''' ボタンコントロールがクリックされた時
    ''' </summary>
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Type 0 means Page_Load rebuilds nothing on the next postback, so this plain-text table
        ' is shown only for this response.
        Me.ViewState("type") = 0
        ' Both counts go through ToCount, so empty or non-numeric input gives 0 and no rows are
        ' built. For example, "3" and "2" produce 3 rows of 2 cells, starting with "Row 1, Cell
        ' 1".
        Dim cnt1 As Integer = Me.ToCount(Me.TextBox1.Text)
        Dim cnt2 As Integer = Me.ToCount(Me.TextBox2.Text)

        ' Clearing first discards any rows that Page_Load rebuilt earlier in this same request, so
        ' the two tables are not stacked.
        Me.Table1.Rows.Clear()
        '行作成
        For i As Integer = 1 To cnt1
            Dim row As New TableRow
            '列作成
            For j As Integer = 1 To cnt2
                Dim cell As New TableCell
                cell.Text = "Row " & i & ", Cell " & j
                row.Cells.Add(cell)
            Next
            Me.Table1.Rows.Add(row)
        Next
    End Sub

    ''' <summary>
    ''' ボタンコントロールがクリックされた時
    ''' </summary>
    Protected Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.ViewState("type") = 1
        Dim cnt1 As Integer = Me.ToCount(Me.TextBox1.Text)
        Dim cnt2 As Integer = Me.ToCount(Me.TextBox2.Text)

        Me.Table1.Rows.Clear()
        '行作成
        For i As Integer = 1 To cnt1
            Dim row As New TableRow
            '列作成
            For j As Integer = 1 To cnt2
                Dim cell As New TableCell
                Dim literal As New Web.UI.LiteralControl
                Dim hLink As New HyperLink
                literal.Text = "Buy: "
                cell.Controls.Add(literal)
                hLink.Text = i & ":" & j
                hLink.NavigateUrl = "http://www.microsoft.com/net"
                ' Only links in even-numbered rows open in a new window. For example, every link
                ' in row 2 gets target _blank, while row 1 links do not.
                If i Mod 2 = 0 Then
                    hLink.Target = "_blank"
                End If
                cell.Controls.Add(hLink)
                row.Cells.Add(cell)
            Next
            Me.Table1.Rows.Add(row)
        Next
    End Sub

    ''' <summary>
    ''' ボタンコントロールがクリックされた時
    ''' </summary>
    Protected Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        Me.ViewState("type") = 2
        Dim cnt1 As Integer = Me.ToCount(Me.TextBox1.Text)
        Dim cnt2 As Integer = Me.ToCount(Me.TextBox2.Text)

        Me.Table1.Rows.Clear()
        '行作成
        For i As Integer = 1 To cnt1
            Dim row As New TableRow
            '列作成
            For j As Integer = 1 To cnt2
                Dim cell As New TableCell
                cell.HorizontalAlign = HorizontalAlign.Center
                cell.Wrap = False
                ' The key joins row and column with an underscore. Cell (1,2) is labelled
                ' "No:1_2", followed by a full-width space.
                Dim txtKey As String = i & "_" & j
                Dim literal As New Web.UI.LiteralControl
                Dim txtBox As New TextBox
                literal.Text = "No:" & txtKey & "　"
                cell.Controls.Add(literal)
                txtBox.Text = i & ":" & j
                txtBox.Style.Item("text-align") = "center"
                txtBox.Width = 40
                cell.Controls.Add(txtBox)
                row.Cells.Add(cell)
            Next
            Me.Table1.Rows.Add(row)
        Next
    End Sub

    ''' <summary>
    ''' ボタンコントロールがクリックされた時
    ''' </summary>
    Protected Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        Me.ViewState("type") = 3
        Me.ButtonMaking()
    End Sub

    ''' <summary>
    ''' ボタンテーブル作成
    ''' </summary>
    Private Sub ButtonMaking()
        Dim cnt1 As Integer = Me.ToCount(Me.TextBox1.Text)
        Dim cnt2 As Integer = Me.ToCount(Me.TextBox2.Text)

        Me.Table1.Rows.Clear()
        '行作成
        For i As Integer = 1 To cnt1
            Dim row As New TableRow
            '列作成
            For j As Integer = 1 To cnt2
                Dim cell As New TableCell
                cell.HorizontalAlign = HorizontalAlign.Center
                cell.Wrap = False
                Dim txtKey As String = i & "_" & j
                Dim literal As New Web.UI.LiteralControl
                Dim btn As New Button
                literal.Text = "No:" & txtKey
                cell.Controls.Add(literal)
                ' The ID "row_column" is how Button_Click recovers the position. It must come out
                ' identical each time Page_Load rebuilds the table, or the postback cannot be
                ' routed to the button.
                btn.ID = i & "_" & j
                btn.Text = "実行(" & i & "," & j & ")"
                AddHandler btn.Click, AddressOf Button_Click
                cell.Controls.Add(btn)
                row.Cells.Add(cell)
            Next
            Me.Table1.Rows.Add(row)
        Next
    End Sub

    ''' <summary>
    ''' ボタンがクリックされた時
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim b As Button = CType(sender, Button)
        Dim buttonName As String = b.ID
        Dim rowNo As String
        Dim colNo As String

        Dim x As Integer
        ' InStr is 1-based. For ID "12_3" it returns 3, so Left takes 2 characters ("12") and Mid
        ' starts at 4 ("3").
        x = InStr(buttonName, "_")
        rowNo = Left(buttonName, x - 1)
        colNo = Mid(buttonName, x + 1)
        Me.JMsgBox("このボタンの位置 (" + rowNo + "," + colNo + ")")
    End Sub

    ''' <summary>
    ''' ボタンコントロールがクリックされた時
    ''' </summary>
    Protected Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button5.Click
        Me.ViewState("type") = 4
        Me.TextBoxButtonMaking()
    End Sub

    ''' <summary>
    ''' テキストボックスとボタンテーブル作成
    ''' </summary>
    Private Sub TextBoxButtonMaking()
        Dim cnt1 As Integer = Me.ToCount(Me.TextBox1.Text)
        Dim cnt2 As Integer = Me.ToCount(Me.TextBox2.Text)
        ' idx starts at 0 and keeps counting across rows, numbering cells in creation order. With
        ' 2 columns, cell (2,1) is the 3rd created.
        Dim idx As Integer

        Me.Table1.Rows.Clear()
        '行作成
        For i As Integer = 1 To cnt1
            Dim row As New TableRow
            '列作成
            For j As Integer = 1 To cnt2
                idx += 1
                Dim cell As New TableCell
                cell.HorizontalAlign = HorizontalAlign.Center
                cell.Wrap = False
                Dim txtKey As String = i & "_" & j
                Dim btn As New Button
                Dim txtBox As New TextBox
                ' The box ID is the button ID with a "txt" prefix. TextButton_Click depends on
                ' this pairing: button "1_2" looks up "txt1_2".
                txtBox.ID = "txt" & txtKey
                txtBox.Text = idx.ToString() + "番目に作成されました。"
                txtBox.Style.Item("text-align") = "center"
                cell.Controls.Add(txtBox)
                btn.ID = i & "_" & j
                btn.Text = "実行(" & i & "," & j & ")"
                AddHandler btn.Click, AddressOf TextButton_Click
                cell.Controls.Add(btn)
                row.Cells.Add(cell)
            Next
            Me.Table1.Rows.Add(row)
        Next
    End Sub
    ''' <summary>
    ''' ボタンがクリックされた時
    ''' </summary>
    Private Sub TextButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim b As Button = CType(sender, Button)
        Dim buttonName As String = b.ID
        ' The box is recreated under the same ID during Page_Load, so its Text can reflect what
        ' the user typed rather than the generated "…番目に作成されました。" text.
        Dim txtBox As TextBox = CType(Me.FindControl("txt" + buttonName), TextBox)
        Me.JMsgBox("このセルのTextBoxの内容は (" + txtBox.Text + ")です。")
    End Sub

    ''' <summary>
    ''' 行数・列数の文字列を数値に変換（数値でない場合は 0）
    ''' </summary>
    Private Function ToCount(ByVal text As String) As Integer
        ' IsNumeric accepts decimals and CInt rounds them, so "2.6" gives 3 rows. Negative numbers
        ' pass through, but the For loops then run zero times.
        Return If(IsNumeric(text), CInt(text), 0)
    End Function

    ''' <summary>
    ''' javascriptダイアログを表示
    ''' </summary>
    Private Sub JMsgBox(ByVal msg As String)
        Dim script As String

        script = "<script language=javascript>"
        ' JavaScriptStringEncode escapes quotes and line breaks, so the message stays inside the
        ' single-quoted alert argument.
        script = script + "alert('" + HttpUtility.JavaScriptStringEncode(msg) + "');"
        script = script + "<" + "/script>"

        ' Response.Write runs during event handling, before the page markup is rendered, so the
        ' script is emitted ahead of the page's HTML.
        Response.Write(script)
    End Sub
End Class
