Imports System.Configuration
Imports System.Reflection
Imports System.Xml.Linq

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module TestEnv

    ''' <summary>
    ''' Folder of the built program, holding E840set.exe, its config, NoList_Pdt.txt and the help
    ''' file.
    ''' </summary>
    Public ReadOnly Bin As String = Path.GetDirectoryName(GetType(Form1).Assembly.Location)
    ''' <summary>
    ''' Config file of the test process itself, which Form1 reads when it runs in-process.
    ''' </summary>
    Public ReadOnly TestConfig As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile

    'PDT フォルダ (pdt/) とセッション定義ファイル (session.ws) を一時フォルダに作る
    Function MakeSample() As String
        Dim dir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(dir, "pdt"))
        ' The names are created out of order, so the grouped, sorted order the tests expect comes
        ' from the form; every file is empty.
        For Each n In {"B5_TATE", "A4_YOKO", "NPDL", "A3_YOKO", "ESCP", "A4_TATE", "B4_YOKO"}
            File.WriteAllText(Path.Combine(dir, "pdt", n & ".pdt"), "")
        Next
        ' The shebang makes the session file run pcsws when executed, which needs the execute bit
        ' that chmod sets; PDTFILE names the current PDT, A4_TATE.pdt.
        File.WriteAllText(Path.Combine(dir, "session.ws"), "#!/usr/bin/env pcsws" & vbLf & "[5250]" & vbLf & "WorkStationID=PRT01" & vbLf & "[printers]" & vbLf & "PDTFILE=A4_TATE.pdt" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(dir, "session.ws")).WaitForExit()
        Return dir
    End Function

    'config の appSettings を dir の PDT フォルダとセッション定義ファイルに向ける (defPdt が Nothing ならキーなし)
    Sub WriteConfig(file As String, dir As String, defPdt As String)
        Dim doc = XDocument.Load(file)
        ' The whole section is replaced, so no key from an earlier test survives; PDT Folder gets
        ' a trailing slash, and an embedded Nothing leaves Def Pdt out.
        doc.Root.Elements("appSettings").Remove()
        doc.Root.AddFirst(<appSettings>
                              <add key="My Config" value=<%= Path.GetFileName(file) %>/>
                              <add key="PDT Folder" value=<%= Path.Combine(dir, "pdt") & "/" %>/>
                              <add key="File Address" value=<%= Path.Combine(dir, "session.ws") %>/>
                              <%= If(defPdt Is Nothing, Nothing, <add key="Def Pdt" value=<%= defPdt %>/>) %>
                              <add key="Wait time" value="100"/>
                          </appSettings>)
        doc.Save(file)
        'Mono の RefreshSection は読み直さないので、キャッシュした設定を捨てる
        Dim system = GetType(ConfigurationManager).GetField("configSystem", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        system.GetType().GetField("cfg", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(system, Nothing)
    End Sub

    Function ConfigValue(file As String, key As String) As String
        ' Matches add elements anywhere in the file and returns the first matching value, or
        ' Nothing when the key is absent.
        Return XDocument.Load(file)...<add>.Where(Function(a) a.@key = key).Select(Function(a) a.@value).FirstOrDefault()
    End Function

    'テストのプロセスで Form1 を起動する (Form1_Load)
    Function StartForm(dir As String, Optional defPdt As String = "ON") As Form1
        ' The config is written before the form is built so that Form1_Load sees the test values.
        WriteConfig(TestConfig, dir, defPdt)
        Dim f As New Form1
        f.Show()
        Return f
    End Function

    'act の間に開いたダイアログに answer で答える (既定: メッセージボックスを閉じる); メッセージの本文を返す
    Function Dialogs(act As Action, Optional answer As Action(Of Form) = Nothing) As List(Of String)
        Dim shown As New List(Of String)
        Dim opened As New List(Of Form)
        ' A forms timer ticks on the UI thread, and a modal dialog's message loop keeps it ticking
        ' while act is blocked.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' The array is a snapshot, since closing forms changes OpenForms.
                               ' Forms with a private msgbox_text field are always closed with
                               ' that text recorded; other modal forms go to answer, or are closed
                               ' with their title recorded when no answer is given.
                               For Each d In Application.OpenForms.Cast(Of Form).Where(Function(o) o.Modal).ToArray()
                                   Dim text = d.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                   opened.Add(d)
                                   If text Is Nothing AndAlso answer IsNot Nothing Then
                                       answer(d)
                                   Else
                                       shown.Add(If(text Is Nothing, d.Text, text.GetValue(d)))
                                       d.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        act()
        t.Dispose()
        opened.ForEach(Sub(d) d.Dispose()) 'プログラムが Dispose しないダイアログを Mono のファイナライザに残さない
        Return shown
    End Function

    '実行ファイルを子プロセスで起動して xdotool の手順で操作し、終わるのを待って標準出力を返す (End で終わる処理用)
    Function RunExe(dir As String, ParamArray steps() As String) As String
        ' The program reads its own config, so that file is pointed at dir with Def Pdt ON.
        WriteConfig(Path.Combine(Bin, "E840set.exe.config"), dir, "ON")
        Application.DoEvents() 'テストのプロセスで閉じた窓を X から消す
        Using p = Process.Start(New ProcessStartInfo("mono", "E840set.exe") With {.WorkingDirectory = Bin, .UseShellExecute = False, .RedirectStandardOutput = True})
            ' Reading starts before the steps run, so the child cannot stall on a full output
            ' pipe.
            Dim out = p.StandardOutput.ReadToEndAsync()
            Try
                For Each s In steps
                    Xdo(s)
                Next
                ' The program must end by itself within 20 seconds; the Finally kills a child that
                ' is still running so it does not outlive the test.
                Assert.True(p.WaitForExit(20000), "the program did not end")
            Finally
                If Not p.HasExited Then p.Kill()
            End Try
            Return out.Result
        End Using
    End Function

    'name の窓を待つ xdotool の手順 (xdotool は Mono の窓の名前の UTF-8 を Latin-1 として読むので、それに合わせる)
    Function Win(name As String) As String
        ' The ^ and $ anchors require an exact title match, and --sync waits until such a window
        ' is visible.
        Return "search --sync --onlyvisible --name ""^" & Text.Encoding.GetEncoding(28591).GetString(Text.Encoding.UTF8.GetBytes(name)) & "$"""
    End Function

    Function Click(name As String) As String
        ' %1 is the first window found by the search; the click lands 8 pixels in from its corner.
        Return Win(name) & " mousemove --window %1 8 8 click 1"
    End Function

    Sub Xdo(args As String)
        Using p = Process.Start("xdotool", args)
            ' A step that hangs is killed and reported as a timeout instead of blocking the test.
            If Not p.WaitForExit(20000) Then p.Kill() : Throw New TimeoutException("xdotool " & args)
        End Using
    End Sub

End Module
