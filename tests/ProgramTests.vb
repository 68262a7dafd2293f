'End で終わる処理: 実行ファイルを子プロセスで起動し、xdotool で操作する
Public Class ProgramTests

    ''' <summary>
    ''' Each test gets a fresh sample folder, and RunExe points the program's own config at it.
    ''' </summary>
    ReadOnly dir As String = MakeSample()
    ReadOnly session As String = Path.Combine(dir, "session.ws")

    'Chek_File_Sub
    <Fact>
    Sub StartWithMissingSessionFileShowsErrorThenSettingsThenEnds()
        File.Delete(session)
        ' Without the session file the program shows an ERROR box, then the settings dialog;
        ' cancelling that dialog ends the program.
        RunExe(dir, Win("ERROR"), Click("OK"), Win("環境設定"), Click("キャンセル"))
    End Sub

    'SET_Syori, sub_PrintSet
    <Fact>
    Sub SetWritesPickedPdtStartsSessionAndEnds()
        ' Tab Tab reaches the list, and Down moves from A4_TATE.pdt to A4_YOKO.pdt; the session
        ' file runs through pcsws, whose stdout is checked below.
        Dim out = RunExe(dir, Win("Print_Set") & " windowfocus --sync key Tab Tab Down", Click("設　定"))
        Assert.Equal("pcsws: starting session " & session & " with PDTFILE=A4_YOKO.pdt", out.Trim())
        Assert.Contains("PDTFILE=A4_YOKO.pdt", File.ReadAllText(session))
    End Sub

    '環境設定_sub (OK)
    <Fact>
    Sub SettingsOkSavesBothPathsKeepsOtherKeysAndEnds()
        Dim config = Path.Combine(Bin, "E840set.exe.config")
        ' The first toolbar item opens the settings dialog; after OK the program shows an E840set
        ' message, and the other keys keep their values.
        RunExe(dir, Win("ToolStrip1") & " mousemove --window %1 15 10 click 1",
               Win("環境設定") & " windowfocus --sync key ctrl+a type /new/pdt/", "key Tab ctrl+a type /new/session.ws",
               Click("OK"), Win("E840set"), Click("OK"))
        Assert.Equal({"E840set.exe.config", "/new/pdt/", "/new/session.ws", "ON", "100"},
                     {"My Config", "PDT Folder", "File Address", "Def Pdt", "Wait time"}.Select(Function(k) ConfigValue(config, k)))
    End Sub

    'Button6 終了
    <Fact>
    Sub ExitButtonEndsTheProgram()
        RunExe(dir, Click("終　了"))
    End Sub

End Class
