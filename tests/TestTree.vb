Imports System.Reflection
Imports System.Text

' Every test changes the working folder, so none may run beside another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Lays the folders and ini files that a test needs. Each test starts in a new empty working
''' folder, where the program's C:\ paths land through the Windows path stand-in (stubs/winpath).
''' </summary>
Module TestTree
    Public ReadOnly Sjis As Encoding = Encoding.GetEncoding("shift_jis")
    Public Const RkSysComPath As String = "C:\Rk2BinderInfo\ini"
    Public Const DataFolder As String = "C:/Rk2BinderInfo/Data/"

    Public Sub NewRunFolder()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "rk2test", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Directory.SetCurrentDirectory(dir)
    End Sub

    ''' <summary>Writes the lines as Shift_JIS, making the file's folder first.</summary>
    Public Sub WriteIni(filePath As String, ParamArray lines() As String)
        Directory.CreateDirectory(Path.GetDirectoryName(filePath))
        File.WriteAllLines(filePath, lines, Sjis)
    End Sub

    Public Function ReadCsv(filePath As String) As String()
        Return File.ReadAllLines(filePath, Sjis)
    End Function

    ''' <summary>
    ''' The settings that 動作環境設定 saves: Data folder C:\Rk2BinderInfo\Data, the given model and
    ''' link folder C:\Raku2Link.
    ''' </summary>
    Public Sub LaySettings(model As String)
        WriteIni("C:/Rk2BinderInfo/ini/RkSystemCommon.ini", "[RkSystemCommon_Input]",
                 "SysteminiFolder=""C:\Rk2BinderInfo\ini""", "SystemDataFolder=""C:\Rk2BinderInfo\Data""")
        WriteIni("C:/Rk2BinderInfo/ini/RkSystemCtl.ini", "[RkSystemCtl_Input]", "Raku2Model=" & model, "LinkFolder=""C:\Raku2Link""")
        Directory.CreateDirectory(DataFolder)
    End Sub

    ''' <summary>Copies the sample link folder of stubs/ to C:\Raku2Link and lays the settings.</summary>
    Public Sub LaySampleLibrary()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(dir, "stubs", "Raku2Link"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        CopyFolder(Path.Combine(dir, "stubs", "Raku2Link"), "C:/Raku2Link")
        LaySettings("CS")
    End Sub

    Private Sub CopyFolder(source As String, target As String)
        Directory.CreateDirectory(target)
        For Each f As String In Directory.GetFiles(source)
            File.Copy(f, Path.Combine(target, Path.GetFileName(f)))
        Next
        For Each d As String In Directory.GetDirectories(source)
            CopyFolder(d, Path.Combine(target, Path.GetFileName(d)))
        Next
    End Sub

    ''' <summary>Shows the form and lets it run its Load and Shown handlers.</summary>
    Public Function Opened(Of T As {Form, New})() As T
        Dim f As New T
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Public Function Ctl(f As Form, name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    Public Sub Click(f As Form, name As String)
        CType(Ctl(f, name), Button).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs the action, closing each message box that it shows as its OK button would, and gives
    ''' the titles of those boxes.
    ''' </summary>
    Public Function AnsweredMessages(action As Action) As List(Of String)
        Dim titles As New List(Of String)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If f.GetType().Name = "MessageBoxForm" Then
                                           titles.Add(f.Text)
                                           f.Close()
                                       End If
                                   Next
                               End Sub
            t.Start()
            action()
        End Using
        Return titles
    End Function

    ''' <summary>For the buttons whose handlers answer MouseClick rather than Click.</summary>
    Public Sub MouseClick(f As Form, name As String)
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(Ctl(f, name), {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
        Application.DoEvents()
    End Sub
End Module
