<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Gives each test its own data folder, database and Form1 default instance.
''' </summary>
Public Module TestData
    Public Function NewDataFolder() As Form1
        acappdatapath = Path.Combine(Path.GetTempPath(), UCase(Path.GetRandomFileName()))
        rebuild_file_paths()
        Directory.CreateDirectory(acdb_SaveLogLocation)
        WriteDatabase()
        Atomic_Cleaner_2.My.MyProject.Forms.Form1 = Nothing
        Return Atomic_Cleaner_2.My.MyProject.Forms.Form1
    End Function

    Public Function NewFolder() As String
        Dim folder = Path.Combine(acappdatapath, UCase(Path.GetRandomFileName()))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>Writes ACDB.cdb: "AppName=" lines as they are, the others encoded for run_decryptor.</summary>
    Public Sub WriteDatabase(ParamArray lines() As String)
        Dim text As New Text.StringBuilder
        For Each line In lines
            If Not line.StartsWith("AppName=") Then
                Dim coded = ""
                For Each c As Char In line
                    Dim n = AscW(c) + 50 + Len(acdb_key)
                    coded &= If(n <= 126 And n <> AscW("["), ChrW(n), "[" & c & "]")
                Next
                line = coded & "#"
            End If
            text.AppendLine(line)
        Next
        File.WriteAllText(acdb_database, text.ToString)
    End Sub

    ''' <summary>
    ''' A definition whose program is found when folder, under the temporary folder, exists; it
    ''' takes *.tmp there. The program upper-cases FPath1, so test folders have upper-case names.
    ''' </summary>
    Public Function FolderArea(name As String, folder As String, ParamArray extra() As String) As String()
        Return {"AppName=" & name, "C-ForR=F", "GetFromReg=N", "FBuiltIn=Temp", "FPath1=" & folder.Substring(Path.GetTempPath().Length), "FileName=*.tmp", "IncSub=N"}.Concat(extra).ToArray()
    End Function

    ''' <summary>Starts BackgroundWorker1 as the Programs page does and pumps messages until it ends.</summary>
    Public Sub RunBackgroundCheck(f As Form1, resumeSearch As Boolean)
        BGW_resumesearch = resumeSearch
        f.BackgroundWorker1.RunWorkerAsync(f)
        Dim until = Now.AddSeconds(60)
        Do While (f.BackgroundWorker1.IsBusy Or BGW_Running) And Now < until
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>Runs a Private member of Form1 as the program's own handlers do.</summary>
    Public Function CallPrivate(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public).Invoke(target, args)
    End Function

    Public Sub SaveOnClose(f As Form1)
        CallPrivate(f, "Form1_FormClosing", f, New FormClosingEventArgs(CloseReason.UserClosing, False))
    End Sub
End Module

Public Module MessageBoxes
    ''' <summary>Answers the next message boxes the program shows, one unless told more, as a user would.</summary>
    Public Function AnswerMessageBox(answer As DialogResult, Optional times As Integer = 1) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                   box.DialogResult = answer
                                   times -= 1
                                   If times = 0 Then t.Stop()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function
End Module

Public Module StandIn
    Public ReadOnly Property StubsFolder As String
        Get
            Return IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(StandInServer).Assembly.Location), "..", "..", "..", "..", "stubs"))
        End Get
    End Property

    Public Function StartStandIn() As StandInServer
        Return New StandInServer()
    End Function
End Module
