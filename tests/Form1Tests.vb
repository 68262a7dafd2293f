''' <summary>
''' Runs Form1 inside the test process against a fresh sample folder and config. The tests check the
''' PDT listing, the Def Pdt checkbox, header-row handling, the decoded START_JOB summary, and the
''' settings, version and help menus. Each test builds the form with StartForm and captures modal
''' dialogs through Dialogs.
''' </summary>
Public Class Form1Tests

    ''' <summary>
    ''' xUnit makes a new instance per test, so every test gets its own temporary folder and
    ''' unchanged session file.
    ''' </summary>
    ReadOnly dir As String = MakeSample()
    ReadOnly session As String = Path.Combine(dir, "session.ws")

    'Form1_Load
    <Theory>
    <InlineData("ON", "")>
    <InlineData("OFF", "ESCP.pdt")>
    Sub StartListsPdtFolderUnderHeadersAndSelectsCurrent(defPdt As String, hidden As String)
        Using f = StartForm(dir, defPdt)
            Dim expected = {"========【 A3 】==========", "A3_YOKO.pdt", "========【 A4 】==========", "A4_TATE.pdt", "A4_YOKO.pdt",
                            "========【 B4 】==========", "B4_YOKO.pdt", "========【 B5 】==========", "B5_TATE.pdt",
                            "=======================", hidden, "NPDL.pdt"}.Where(Function(s) s <> "")
            Assert.Equal(expected, f.ListBox1.Items.Cast(Of String))
            Assert.Equal("A4_TATE.pdt", f.ListBox1.SelectedItem)
            Assert.Equal("A4_TATE.pdt", f.Label1.Text)
        End Using
    End Sub

    'CheckBox1_Click, Def_Pdt_set, List_Pdt_set
    <Fact>
    Sub CheckBoxClickSavesDefPdtAndRelists()
        Using f = StartForm(dir)
            ' OnClick is protected, so reflection calls it to raise Click as a user would; the box
            ' starts checked because StartForm writes Def Pdt ON.
            Dim click = Sub() GetType(CheckBox).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.CheckBox1, {EventArgs.Empty})
            click()
            Assert.Equal("OFF", ConfigValue(TestConfig, "Def Pdt"))
            Assert.Contains("ESCP.pdt", f.ListBox1.Items.Cast(Of String))
            click()
            Assert.Equal("ON", ConfigValue(TestConfig, "Def Pdt"))
            Assert.DoesNotContain("ESCP.pdt", f.ListBox1.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Sub StartAddsMissingDefPdtAsOn()
        ' Passing Nothing leaves the Def Pdt key out of the config, and the form then adds it with
        ' ON.
        Using f = StartForm(dir, Nothing)
            Assert.True(f.CheckBox1.Checked)
            Assert.Equal("ON", ConfigValue(TestConfig, "Def Pdt"))
        End Using
    End Sub

    <Fact>
    Sub EmptyNoListHidesNothing()
        Dim list = Path.Combine(Bin, "NoList_Pdt.txt")
        Dim saved = File.ReadAllBytes(list)
        ' An empty list file hides nothing, so ESCP.pdt shows even with Def Pdt ON; the original
        ' bytes are restored for later tests.
        File.WriteAllText(list, "")
        Try
            Using f = StartForm(dir)
                Assert.Contains("ESCP.pdt", f.ListBox1.Items.Cast(Of String))
            End Using
        Finally
            File.WriteAllBytes(list, saved)
        End Try
    End Sub

    'ListBox1_SelectedIndexChanged, SET_Syori (見出し行)
    <Fact>
    Sub SetOnPickedHeaderRowAsksForPdtAndWritesNothing()
        Using f = StartForm(dir)
            ' Index 2 is the A4 header: index 0 is the A3 header and index 1 is A3_YOKO.pdt.
            f.ListBox1.SelectedIndex = 2
            Assert.Equal("========【 A4 】==========", f.Label1.Text)
            Assert.Equal({"PDTファイルを指定してください。"}, Dialogs(AddressOf f.Button1.PerformClick))
        End Using
        ' This is checked after the form is disposed: the session file still names the earlier
        ' A4_TATE.pdt.
        Assert.Contains("PDTFILE=A4_TATE.pdt", File.ReadAllText(session))
    End Sub

    '設定内容_SUB: START_JOB の解読 (縮小率|用紙|方向|余白|フォント|両面)
    <Theory>
    <InlineData("VER120", "F100MA4MC0000       F00 SA4 MC4 MJ2 000 00000005 A0       02 D0    DPX", "100%|A4|横|左：2.5㎝    上：1.3㎝|ゴシック|両面長辺綴じ")>
    <InlineData("VER120", "F100MB4MC0000       F75 SB4 MC0 000       08 70       00 00   TUM", "75%|B4|縦|左：3.8㎝    上：0㎝|明朝|両面短辺綴じ")>
    <InlineData("VER120", "F100MA3MC0000       F67 SA3 MC0 MJ1", "66.7%|A3|縦|左：なし    上：なし|明朝|片面印刷")>
    <InlineData("VER120", "F100MB5MC0000       F01 SB5 MC4", "90%|B5|横|左：なし    上：なし|明朝|片面印刷")>
    <InlineData("VER110", "F100MB5MC0000       F01 SB5 MC4", Nothing)>
    Sub ContentShowsDecodedSettings(ver As String, startJob As String, expected As String)
        ' Writes A4_YOKO.pdf beside the selected A4_YOKO.pdt, holding the VER, START_JOB and RITU
        ' lines the form decodes.
        File.WriteAllText(Path.Combine(dir, "pdt", "A4_YOKO.pdf"), "[option]" & vbLf & "/*VER=" & ver & vbLf & "START_JOB=" & startJob & vbLf & "/*RITU=" & New String("0"c, 28) & "5A" & vbLf)
        Using f = StartForm(dir)
            f.ListBox1.SelectedItem = "A4_YOKO.pdt"
            Dim shown = Dialogs(AddressOf f.Button2.PerformClick)
            ' The message is split at CRLF, and entries 3, 5, 7, 9, 11 and 13 hold the six values;
            ' for VER110 no message appears, so the expected list is empty.
            Dim lines = shown.Select(Function(m) m.Split({vbCrLf}, StringSplitOptions.None))
            Assert.Equal(If(expected Is Nothing, {}, {expected}), lines.Select(Function(l) String.Join("|", {3, 5, 7, 9, 11, 13}.Select(Function(i) l(i).Trim()))))
        End Using
    End Sub

    '環境設定_sub (キャンセル)
    <Fact>
    Sub SettingsCancelWritesNothingAndComesBackOnTop()
        Using f = StartForm(dir)
            Dim before = File.ReadAllText(TestConfig)
            ' The answer clicks Form2's Button2 to cancel; no message box appears, the config text
            ' stays the same, and Form1 is back on top.
            Assert.Empty(Dialogs(AddressOf f.環境設定_sub, Sub(d) CType(d, Form2).Button2.PerformClick()))
            Assert.Equal(before, File.ReadAllText(TestConfig))
            Assert.True(f.TopMost)
        End Using
    End Sub

    'バージョン
    <Fact>
    Sub VersionShowsAssemblyVersionAndComesBackOnTop()
        Using f = StartForm(dir)
            Dim text As String = Nothing
            Dialogs(AddressOf f.バージョンAToolStripMenuItem.PerformClick, Sub(d)
                                                                                    text = CType(d, Form3).Label1.Text
                                                                                    d.Close()
                                                                                End Sub)
            Assert.Contains(GetType(Form1).Assembly.GetName().Version.ToString(), text)
            Assert.True(f.TopMost)
        End Using
    End Sub

    'ヘルプ_sub
    <Fact>
    Sub HelpStartsViewerAndComesBackOnTopWhenItEnds()
        Dim chm = Path.Combine(Bin, "ヘルプ.chm")
        ' A stub replaces the help file, so opening it starts a viewer that ends by itself; Form1
        ' is not topmost while it runs, and the loop pumps events for up to 20 seconds until it is
        ' again.
        File.Copy(Path.Combine(Bin, "../../../../stubs/help-viewer"), chm, True)
        Using f = StartForm(dir)
            f.ヘルプHToolStripMenuItem1.PerformClick()
            Assert.False(f.TopMost)
            Dim until = Date.Now.AddSeconds(20)
            While Not f.TopMost AndAlso Date.Now < until
                Application.DoEvents()
            End While
            Assert.True(f.TopMost)
            File.Delete(chm)
            Assert.Equal({"ヘルプ.chmファイルが見つかりません。"}, Dialogs(AddressOf f.ヘルプHToolStripMenuItem1.PerformClick))
            Assert.True(f.TopMost)
        End Using
    End Sub

End Class
