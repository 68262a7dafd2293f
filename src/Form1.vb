' Lets the user pick one .pdt file from a configured folder and store it as the PDTFILE entry of a
' session definition file, then restarts the session through the pcsws process. On load the form
' reads paths from app settings and gets the session's window title from that same file. It checks
' that both paths exist, loads the hide list, fills ListBox1 with grouped file names and
' preselects the current PDTFILE. Confirming a choice closes the matching pcsws window, writes the
' choice back and opens the session file, then ends the program. A .pdf with the same base name is
' read as an INI file to show the print settings it stores. The paths and names in module fields
' (myPass, file1, file2, FolderName, SetName, prnName) are shared by these steps, so file1 must be
' set before prnName_set and Chek_File_Sub run.
Option Strict Off
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Text
Imports System.Threading

Public Class Form1

#Region " プライベート変数定義 "
    Private i As Integer
    ''' <summary>
    ''' Names to hide while CheckBox1 is checked, one per line of NoList_Pdt.txt with vbCrLf still
    ''' appended; the first "" entry marks the end of the list.
    ''' </summary>
    Private t_pdt() As String 'Def Pdt ListBox不表示用

    ''' <summary>
    ''' wk1 holds the group marker of the last row added, either a two-character prefix or "999", so
    ''' File_Pdt_set can tell when a header row is needed; FileName is the loop variable shared with
    ''' File_Pdt_set.
    ''' </summary>
    Private FileName, wk1, wk2, wk3, Pdffile As String
    ''' <summary>
    ''' Red_No* hold fixed-position pieces cut from START_JOB and Disp_No* hold their display text;
    ''' 設定読込 and its helpers fill them before 設定内容_SUB builds the message.
    ''' </summary>
    Private in_ritu, in_set,
            Red_No1, Red_No2, Red_No3, Red_No4, Red_No5,
            Red_No6, Red_No7, Red_No8, Red_No9 As String
    Private Disp_No1, Disp_No2, Disp_No3, Disp_No4,
            Disp_No6, Disp_No7, Disp_No8, Disp_No9 As String

#End Region

#Region " API定義 "
    ''' <summary>
    ''' Copies one value from an INI-style file into the StringBuilder and falls back to the default
    ''' when the section or key is absent; every caller here passes a 256-character buffer.
    ''' </summary>
    <DllImport("KERNEL32.DLL", EntryPoint:="GetPrivateProfileString", CharSet:=CharSet.Auto)> _
    Public Shared Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    End Function

    <DllImport("KERNEL32.DLL", EntryPoint:="WritePrivateProfileString")> _
    Public Shared Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    End Function

    <DllImport("KERNEL32.DLL", EntryPoint:="GetPrivateProfileInt", CharSet:=CharSet.Auto)> _
    Public Shared Function GetPrivateProfileInt(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
    End Function
#End Region

#Region " スタートアップ処理 "

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'プロセスの二重起動防止
        If ExistsPrevInstance() = True Then End
        'Def Pdt
        Def_Pdt_set()

        'Configファイル設定
        myPass = Path.GetDirectoryName(asm.Location) & "\"
        ' myPrg is the config file that CheckBox1_Click edits directly as XML.
        myPrg = myPass & System.Configuration.ConfigurationManager.AppSettings("My Config")
        FolderName = System.Configuration.ConfigurationManager.AppSettings("PDT Folder")
        file1 = System.Configuration.ConfigurationManager.AppSettings("File Address")

        'プリンター名取得
        prnName_set()

        '設定ファイル内容確認
        Chek_File_Sub()

        'NoList_Pdt Array設定
        List_Pdt_set()

        'Listbox 項目セット
        ListBox_SET()
    End Sub

    'Def Pdt 設定
    Public Sub Def_Pdt_set()
        ' The comparison is case-sensitive, so any value other than exactly "ON" or "OFF", a
        ' missing key included, falls to the Else branch, which rewrites the executable's config
        ' with "ON".
        If System.Configuration.ConfigurationManager.AppSettings("Def Pdt") = "ON" Then
            CheckBox1.Checked = True
        ElseIf System.Configuration.ConfigurationManager.AppSettings("Def Pdt") = "OFF" Then
            CheckBox1.Checked = False
        Else
            Dim config As System.Configuration.Configuration = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)
            config.AppSettings.Settings.Remove("Def Pdt")
            config.AppSettings.Settings.Add("Def Pdt", "ON")
            config.Save()
            CheckBox1.Checked = True
        End If
    End Sub

    'NoList_Pdt Array設定
    Public Sub List_Pdt_set()
        'Noプログラミング選定ファイルの内容をt_pdt ARRAYに移す
        ReDim t_pdt(100)
        t_pdt(1) = ""

        Dim sr As New System.IO.StreamReader(myPass & "NoList_Pdt.txt", System.Text.Encoding.Default)

        ' Each line keeps an appended vbCrLf, which ListBox_SET strips again with Substring(0, Len
        ' - 2); the array has indexes 0 to 100.
        i = 0
        Do While sr.Peek() <> -1
            t_pdt(i) = sr.ReadLine() & vbCrLf

            i = i + 1
        Loop
        sr.Close()
        ' The trailing "" gives ListBox_SET its stop marker; blank lines in the file are stored as
        ' vbCrLf, so they do not end the list early.
        t_pdt(i) = ""
    End Sub

    'プリンター名取得
    Public Sub prnName_set()
        Dim SB As New StringBuilder()
        SB.Capacity = 256
        ' The WorkStationID in section 5250 is later compared with the main window titles of pcsws
        ' processes to find the session to close.
        GetPrivateProfileString("5250", "WorkStationID", "", SB, SB.Capacity, file1)
        prnName = SB.ToString()
    End Sub

#End Region

#Region " プリンター設定関連 "
    'プロセスの二重起動防止
    Private Shared Function ExistsPrevInstance() As Boolean
        'プロセスを取得
        Dim ps() As Process = Nothing
        ExistsPrevInstance = False
        ' The current process is among those returned, so a count above 1 means another copy with
        ' the same process name is running; an InvalidOperationException counts as no other copy.
        Try
            '  同じ名前のプロセスをすべて取得
            ps = Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName)
            '  プロセスが2個以上あれば、すでに起動していると判断する
            ExistsPrevInstance = ps.Length > 1
        Catch ex As InvalidOperationException
            ExistsPrevInstance = False
        End Try
    End Function

    'セッション定義ファイルの存在確認を行う
    Public Sub Chek_File_Sub()
        ' When the session file is missing, the settings dialog Form2 is shown and the program
        ' ends once it closes, whatever it returns; TopMost is cleared first so the dialog is not
        ' hidden behind this form.
        If File.Exists(file1) Then
        Else
            MsgBox("設定したセッション定義ファイルのパスは存在しません。", MsgBoxStyle.Question, "ERROR")
            TopMost = False
            Dim f As New Form2
            f.ShowDialog()
            End
        End If

        ' The PDT folder gets the same handling, so a wrong folder also ends the program after the
        ' dialog.
        If Directory.Exists(FolderName) Then
        Else
            MsgBox("設定したPDTフォルダのパスは存在しません。", MsgBoxStyle.Question, "ERROR")
            TopMost = False
            Dim f As New Form2
            f.ShowDialog()
            End
        End If
    End Sub
#End Region

#Region " Listbox 設定"

    'ListBox 設定
    Public Sub ListBox_SET()
        ' Resetting wk1 makes sure the first file added always gets a header row.
        wk1 = ""
        ListBox1.Items.Clear()
        ListBox1.HorizontalScrollbar = True
        If FolderName.Length > 1 Then
            ' The sort is ordinal and case-insensitive, so files sharing a two-character prefix
            ' sit next to each other, e.g. every A3 file comes before the A4 files.
            For Each FileName In Directory.GetFiles(FolderName, "*.pdt").OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase)
                If CheckBox1.Checked Then
                    '非表示対象PDT
                    i = 0
                    Dim f As Boolean = False
                    ' The loop stops at index 100 or at the "" marker; f becomes True when any
                    ' hide-list entry equals the file name without its directory.
                    Do Until i >= 100 Or t_pdt(i) = ""
                        wk3 = t_pdt(i).Substring(0, Len(t_pdt(i)) - 2)
                        If wk3 = Path.GetFileName(FileName) Or t_pdt(i) = "" Then
                            f = True
                        End If
                        i = i + 1
                    Loop

                    If f = False Then
                        File_Pdt_set()
                    End If
                Else
                    File_Pdt_set()
                End If
            Next
        End If
        'PDTFILE 現在の設定取得
        ListBox_Select_SUB()
    End Sub

    Public Sub File_Pdt_set()
        ' Rows are grouped by the first two characters in name order; a new header is added
        ' only when the prefix differs from the previous file's.
        wk2 = Path.GetFileName(FileName).Substring(0, 2)

        ' Example: A4a.pdt, A4b.pdt, B4c.pdt and X1.pdt give the A4 header, A4a.pdt, A4b.pdt, the
        ' B4 header, B4c.pdt, the plain separator and X1.pdt; other prefixes share the "999"
        ' group, but a sized prefix sorted between them starts another plain separator.
        If wk2 = "A4" Or wk2 = "B4" Or wk2 = "B5" Or wk2 = "A3" Then
            If wk1 <> wk2 Then
                ListBox1.Items.Add("========【 " & wk2 & " 】==========")
                wk1 = wk2
            End If
        Else
            If wk1 <> "999" Then
                ListBox1.Items.Add("=======================")
                wk1 = "999"
            End If
        End If
        ListBox1.Items.Add(Path.GetFileName(FileName))
    End Sub


    'ListBoxのアイテムが選択されたとき
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        With Me.ListBox1
            If .SelectedIndex <> -1 Then
                ' Label1 keeps the chosen name for SET_Syori and 設定内容_SUB, and it still holds the
                ' last selection after ClearSelected.
                Label1.Text = .SelectedItem.ToString
            End If
        End With
    End Sub

    'ダブルクリック 処理
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        SET_Syori()
    End Sub
#End Region

    'PDTFILE 現在の設定取得
    Public Sub ListBox_Select_SUB()

        ' SetName has to be read before FindStringExact runs; a PDTFILE value that includes a
        ' directory matches no row, so nothing is selected.
        PDT_START_SUB()

        ListBox1.ClearSelected()
        ' Selecting the match raises SelectedIndexChanged, which puts the current setting into
        ' Label1.
        Dim selidx As Integer = ListBox1.FindStringExact(SetName)
        If selidx <> -1 Then
            ListBox1.SetSelected(selidx, True)
        End If
    End Sub

#Region " PDTFILE設定 "
    'PDTFILE 現在の設定取得
    Public Sub PDT_START_SUB()
        Dim SB As New StringBuilder()
        SB.Capacity = 256
        GetPrivateProfileString("printers", "PDTFILE", "", SB, SB.Capacity, file1)
        SetName = SB.ToString()

    End Sub

    '確定 ボタン
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SET_Syori()
    End Sub

    '終了　処理
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Application.Exit()
    End Sub

    '設定 処理
    Public Sub SET_Syori()
        If Label1.Text <> "" Then
            ' Both kinds of header row end in "===", so this check rejects headers and only real
            ' file names reach sub_PrintSet.
            If Label1.Text.Substring(Label1.Text.Length - 3, 3) <> "===" Then
                file2 = Label1.Text
                sub_PrintSet()
            Else
                MsgBox("PDTファイルを指定してください。", MsgBoxStyle.Question)
            End If
        End If
    End Sub

    'メイン処理
    Public Sub sub_PrintSet()
        'pcswsの終了処理
        Dim proc As System.Diagnostics.Process
        ' The title is matched with or without a leading space, and only the first matching pcsws
        ' process is asked to close.
        Dim prnName1 As String = " " & prnName
        '　pcswsプロセスを見つける
        For Each proc In System.Diagnostics.Process.GetProcessesByName("pcsws")
            '標題バーが一致するか調べる
            If proc.MainWindowTitle = prnName Or proc.MainWindowTitle = prnName1 Then
                'メインウィンドウを閉じようとする
                proc.CloseMainWindow()
                Cursor.Current = Cursors.WaitCursor
                ' Waits the "Wait time" setting in milliseconds so the old session can shut down
                ' before PDTFILE is written and the session file is opened through its file
                ' association; the program then ends.
                Thread.Sleep(CInt(System.Configuration.ConfigurationManager.AppSettings("Wait time")))
                Cursor.Current = Cursors.Default
                Exit For
            End If
        Next proc

        '設定の書込
        WritePrivateProfileString("printers", "PDTFILE", file2, file1)

        'pcswsの起動処理
        System.Diagnostics.Process.Start(file1)

        End
    End Sub

#End Region

#Region " 環境設定 "

    Private Sub 環境設定SToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 環境設定SToolStripMenuItem.Click
        環境設定_sub()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        環境設定_sub()
    End Sub

    Public Sub 環境設定_sub()
        TopMost = False
        Dim f2 As New Form2
        ' Only an OK result ends the program, as its message tells the user, so that the new
        ' settings are read on the next start; otherwise TopMost is restored.
        If f2.ShowDialog = Windows.Forms.DialogResult.OK Then
            MsgBox("設定内容を反映させるためにプログラムを終了します。", MsgBoxStyle.Information)
            End
        Else
            TopMost = True
        End If
    End Sub

#End Region

#Region " ヘルプ "
    Private Sub バージョンAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョンAToolStripMenuItem.Click
        ' TopMost is dropped while the modal dialog is open and set again after it closes.
        TopMost = False
        Dim f3 As New Form3
        f3.ShowDialog()
        TopMost = True
    End Sub

    Private WithEvents p As System.Diagnostics.Process

    Private Sub ヘルプLToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ヘルプLToolStripButton.Click
        ヘルプ_sub()
    End Sub

    Private Sub ヘルプHToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ヘルプHToolStripMenuItem1.Click
        ヘルプ_sub()
    End Sub

    Public Sub ヘルプ_sub()
        Try
            TopMost = False
            ' SynchronizingObject makes Exited run on the form's thread, where p_Exited restores
            ' TopMost once the help viewer process ends; if the .chm cannot be started, the Catch
            ' restores TopMost at once.
            p = New Process()
            AddHandler p.Exited, AddressOf p_Exited
            p.EnableRaisingEvents = True
            p.SynchronizingObject = Me
            p.StartInfo.FileName = myPass & "ヘルプ.chm"
            p.Start()
        Catch ex As Exception
            TopMost = True
            MsgBox("ヘルプ.chmファイルが見つかりません。", MsgBoxStyle.Question, "ERROR")
        End Try

    End Sub

    Private Sub p_Exited(ByVal sender As Object, ByVal e As System.EventArgs)
        TopMost = True
        ヘルプHToolStripMenuItem.Enabled = True
    End Sub

#End Region

#Region " 設定内容 "

    '設定内容ボタン    　シフトJIS
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        設定内容_SUB()
    End Sub

    '「設定内容を表示」SUB
    Public Sub 設定内容_SUB()
        ' Any exception, such as one from a header row in Label1 or from a START_JOB value too
        ' short for the fixed positions, is swallowed, so no message appears.
        Try
            ' Example: FolderName "C:\PDT\" and Label1 "A4a.pdt" give "C:\PDT\A4a.pdf"; FolderName
            ' must end with a separator for the result to point inside the folder.
            Pdffile = FolderName & Label1.Text.Substring(0, Len(Label1.Text) - 3) & "pdf"

            Dim SB As New StringBuilder()
            SB.Capacity = 256
            GetPrivateProfileString("option", "/*VER", "", SB, SB.Capacity, Pdffile)

            ' The check is a binary string comparison, so "VER120" or "VER130" pass, while
            ' "VER110" or an empty value from a missing file or key shows nothing.
            If SB.ToString() >= "VER120" Then
                設定読込()

                MsgBox("■■■　設　定　内　容　■■■　" & vbCrLf _
                       & "" & vbCrLf _
                       & "【縮小率】" & vbCrLf _
                       & "    " & Disp_No2 & vbCrLf _
                       & "【用紙ｻｲｽﾞ】" & vbCrLf _
                       & "    " & Disp_No3 & vbCrLf _
                       & "【用紙方向】" & vbCrLf _
                       & "    " & Disp_No4 & vbCrLf _
                       & "【余　白】" & vbCrLf _
                       & "    左：" & Disp_No6 & "    上：" & Disp_No7 & vbCrLf _
                       & "【フォント】" & vbCrLf _
                       & "    " & Disp_No8 & vbCrLf _
                       & "【両面印刷】" & vbCrLf _
                       & "    " & Disp_No9)
            End If

        Catch ex As Exception

        End Try
    End Sub

    '設定内容を表示  読込
    Public Sub 設定読込()
        Dim SB As New StringBuilder()
        SB.Capacity = 256
        GetPrivateProfileString("option", "START_JOB", "", SB, SB.Capacity, Pdffile)
        'F100MA4MC0000      0F00 0110MJ00TUM          　FFFF　 1110 1110   　　MJ1000   DPX

        in_set = SB.ToString

        ' START_JOB is read as fixed columns: scale code at 20–22, paper at 24–26, orientation at
        ' 28–30, an optional font code at 32–34 and the duplex code in the last three characters.
        Red_No1 = in_set.Substring(0, 19)
        Red_No2 = in_set.Substring(20, 3)
        Red_No3 = in_set.Substring(24, 3)
        Red_No4 = in_set.Substring(28, 3)
        If Len(in_set) > 31 Then
            Red_No8 = in_set.Substring(32, 3)
        Else
            Red_No8 = ""
        End If
        Red_No9 = in_set.Substring(Len(in_set) - 3, 3)

        設定読込１()

        ' When a font code is present, the margin fields start four characters later than when it
        ' is not; without one, Red_No8 becomes "MJ1" only after 設定読込１ has already chosen 明朝.
        If Red_No8 = "MJ1" Or Red_No8 = "MJ2" Then
            ' The margin reads need at least 63 characters; a shorter value shows no margins.
            If Len(in_set) > 62 Then
                Red_No5 = in_set.Substring(36, 3)
                ' Each margin joins two two-character pairs, skipping the character between them,
                ' into a four-digit hex value for 設定読込２.
                Red_No6 = in_set.Substring(46, 2) & in_set.Substring(49, 2)
                Red_No7 = in_set.Substring(58, 2) & in_set.Substring(61, 2)
                設定読込２()
            Else
                Disp_No6 = "なし"
                Disp_No7 = "なし"
            End If
        Else
            Red_No8 = "MJ1"
            If Len(in_set) > 58 Then
                Red_No5 = in_set.Substring(32, 3)
                Red_No6 = in_set.Substring(42, 2) & in_set.Substring(45, 2)
                Red_No7 = in_set.Substring(54, 2) & in_set.Substring(57, 2)
                設定読込２()
            Else
                Disp_No6 = "なし"
                Disp_No7 = "なし"
            End If
        End If
    End Sub

    '設定内容を表示  読込
    Public Sub 設定読込１()
        Select Case Red_No2
            Case "F00"
                Disp_No2 = "100%"
            Case "F75"
                Disp_No2 = "75%"
            Case "F67"
                Disp_No2 = "66.7%"
            Case "FA4"
                Disp_No2 = "連続→A4"
            Case "FB4"
                Disp_No2 = "連続→B4"
            Case "F80"
                Disp_No2 = "B4→A4(80%)"
            Case "F6B"
                Disp_No2 = "A3→A4(66.7%)"
            Case "F12"
                Disp_No2 = "A4→B4(120%)"
            Case "F14"
                Disp_No2 = "A4→A3(141%)"
            Case Else
                詳細倍率読込()
        End Select

        Select Case Red_No3
            Case "SA3"
                Disp_No3 = "A3"
            Case "SB4"
                Disp_No3 = "B4"
            Case "SA4"
                Disp_No3 = "A4"
            Case "SB5"
                Disp_No3 = "B5"
            Case "SA5"
                Disp_No3 = "A5"
            Case "SLE"
                Disp_No3 = "レター"
            Case "SRG"
                Disp_No3 = "リーガル"
            Case "SHA"
                Disp_No3 = "ハガキ"
            Case "CS2"
                Disp_No3 = "前面給紙ｶｾｯﾄ"
            Case "CS1"
                Disp_No3 = "第1給紙ｶｾｯﾄ"
            Case "CS3"
                Disp_No3 = "第2給紙ｶｾｯﾄ"
            Case "CS4"
                Disp_No3 = "第3給紙ｶｾｯﾄ"
            Case "CS5"
                Disp_No3 = "第4給紙ｶｾｯﾄ"
            Case "CS6"
                Disp_No3 = "第5給紙ｶｾｯﾄ"
        End Select

        ' Any code but MC4 shows as portrait, any but MJ2 as Mincho, and any but DPX or TUM as
        ' one-sided.
        If Red_No4 = "MC4" Then
            Disp_No4 = "横"
        Else
            Disp_No4 = "縦"
        End If

        If Red_No8 = "MJ2" Then
            Disp_No8 = "ゴシック"
        Else
            Disp_No8 = "明朝"
        End If

        If Red_No9 = "DPX" Then
            Disp_No9 = "両面長辺綴じ"
        ElseIf Red_No9 = "TUM" Then
            Disp_No9 = "両面短辺綴じ"
        Else
            Disp_No9 = "片面印刷"
        End If
    End Sub

    '設定内容を表示  読込
    Public Sub 設定読込２()
        Dim a As Single
        ' Margins are hex twips, 1440 per inch, converted to centimetres and rounded to one
        ' decimal: "05A0" = 1440 → 2.54 → "2.5㎝", and "0B40" = 2880 → 5.08 → "5.1㎝".
        a = CLng("&H" & Red_No6)
        a = Math.Round(a / 1440 * 2.54, 1)
        Disp_No6 = a
        Disp_No6 += "㎝"

        a = CLng("&H" & Red_No7)
        a = Math.Round(a / 1440 * 2.54, 1)
        Disp_No7 = a
        Disp_No7 += "㎝"

    End Sub

    '詳細設定 読込み
    Public Sub 詳細倍率読込()
        Dim SB As New StringBuilder()
        SB.Capacity = 256
        GetPrivateProfileString("option", "/*RITU", "", SB, SB.Capacity, Pdffile)
        in_ritu = SB.ToString
        Disp_No2 = CLng("&H" & in_ritu.Substring(28, 2))
        Disp_No2 += "%"
    End Sub

#End Region

#Region " チェックボックス "

    Private Sub CheckBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        ' The value of the appSettings add element keyed "Def Pdt" is set to ON or OFF and the
        ' file is saved, leaving the file unchanged when no such element exists; with XmlResolver
        ' set to Nothing, no external resources named in the document are loaded.
        Dim doc As New System.Xml.XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(myPrg)
        Dim node As Xml.XmlNode
        For Each node In doc.Item("configuration").Item("appSettings")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Def Pdt" Then
                    If CheckBox1.Checked Then
                        node.Attributes.GetNamedItem("value").Value = "ON"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "OFF"
                    End If
                End If
            End If
        Next
        doc.Save(myPrg)

        ' Rebuilding applies the new filter, and ListBox_SET also reads PDTFILE again and
        ' reselects it.
        ListBox_SET()
    End Sub
#End Region

End Class
