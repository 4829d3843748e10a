' Collects image links from a saved blog log file and downloads the ones the user keeps checked
' into a chosen folder. Button3_Click reads the log path, save folder and blog URL from the text
' boxes and fills CheckedListBox1 with matching links. It then enables DLbtn, whose handler
' fetches each checked link. ResetBTN_Click clears these inputs and the list and disables DLbtn
' again, so the next scan starts from an empty list.
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Net

Imports Microsoft.VisualBasic



Partial Class Form1

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        OpenFileDialog1.ShowDialog()
        ' Button3_Click later reads this text box as the log file to scan.
        LogFNtext.Text = OpenFileDialog1.FileName

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        End
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        FolderBrowserDialog1.ShowDialog()
        ' This folder is both required by Button3_Click and used by DLbtn_Click as the download
        ' target.
        SaveFold.Text = FolderBrowserDialog1.SelectedPath

    End Sub

    Private Sub FolderBrowserDialog1_HelpRequest(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FolderBrowserDialog1.HelpRequest

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim FN As String
        Dim Blogu As String
        FN = LogFNtext.Text
        Dim upURL As String
        Dim svfold As String
        svfold = SaveFold.Text
        Blogu = BlogURL.Text
        Dim buftmp1 As String
        Dim flg As Boolean
        Dim mh As Match
        Dim reg As Regex
        Dim fftyp As String
        ' Each alternative is a regex, so the dot matches any character. It excludes links ending
        ' in one of these extensions right before the closing quote.
        fftyp = ".zip\x22|.lzh\x22|.rar\x22|.cab\x22"
        If FN = "" Then
            MsgBox("LOGファイルが選択されていません", MsgBoxStyle.Exclamation, "確認してください")
            Exit Sub
        End If
        If svfold = "" Then
            MsgBox("保存フォルダが選択されていません", MsgBoxStyle.Exclamation, "確認してください")
            Exit Sub
        End If

        If Blogu = "" Then
            MsgBox("ブログのURLが記載されていません", MsgBoxStyle.Exclamation, "確認してください")
            Exit Sub
        End If

        ' Inserts ".up" before the last 12 characters of the blog URL. For a 30-character URL it
        ' goes in at index 18. A URL shorter than 12 characters makes Insert throw.
        upURL = Blogu.Insert(Len(Blogu) - 12, ".up")
        ' Code page 932 is Shift-JIS, so the log must be in that encoding for its lines to read
        ' correctly.
        Using cReader As StreamReader = New StreamReader(FN, Encoding.GetEncoding(932))
            Do While cReader.Peek() > -1
                buftmp1 = cReader.ReadLine()
                ' The lazy match stops at the first double quote, so each quoted http link on the
                ' line is found separately. The quote stays in the match value.
                reg = New Regex("(http://.+?)\x22")
                mh = reg.Match(buftmp1)
                Dim i As Integer
                Do While mh.Success
                    i = InStr(mh.Value, upURL)
                    flg = Regex.IsMatch(mh.Value, fftyp)
                    ' InStr returns 0 when upURL is absent, so only links on the derived host that
                    ' are not archives pass.
                    If (i <> 0) And Not (flg) Then
                        ' Items go in already checked. A repeated link, or a second scan without
                        ' Reset, adds duplicates.
                        CheckedListBox1.Items.Add(Replace(mh.Value, Chr(34), ""), True)
                    End If
                    mh = mh.NextMatch()
                Loop
            Loop
        End Using
        If CheckedListBox1.Items.Count <> 0 Then
            DLbtn.Enabled = True
        Else
            MsgBox("画像リンクが見つかりませんでした")
        End If

    End Sub

    Private Sub DLbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DLbtn.Click
        Dim wreq As WebClient
        wreq = New WebClient()
        Dim splt1() As String
        Dim i As Integer
        Dim j As Integer
        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 0
        ' The bar counts every item, checked or not, so it ends at Count-1 after the last index.
        ProgressBar1.Maximum = CheckedListBox1.Items.Count - 1
        ProgressBar1.Value = 0
        For j = 0 To CheckedListBox1.Items.Count - 1
            If CheckedListBox1.GetItemChecked(j) Then
                splt1 = Split(CheckedListBox1.Items(j), "/")
                i = UBound(splt1)
                ' Windows file names cannot contain ':', so it becomes a full-width colon. The
                ' name is the text after the last '/'.
                splt1(i) = Replace(splt1(i), ":", "：")
                wreq.DownloadFile(CheckedListBox1.Items(j), SaveFold.Text & "\" & splt1(i))
            End If
            ProgressBar1.Value = j
        Next

    End Sub

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' With this set, a single click toggles an item's check, so users can deselect links
        ' before downloading.
        CheckedListBox1.CheckOnClick = True
    End Sub

    Private Sub ResetBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetBTN.Click

        LogFNtext.Text = ""
        SaveFold.Text = ""
        BlogURL.Text = ""
        CheckedListBox1.Items.Clear()
        DLbtn.Enabled = False
        ProgressBar1.Visible = False
    End Sub
End Class
