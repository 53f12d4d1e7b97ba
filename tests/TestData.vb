Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Gives each test its own data folder and a fresh Form1 default instance.
''' </summary>
Public Module TestData
    Public Function NewDataFolder() As Form1
        acappdatapath = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        rebuild_file_paths()
        Directory.CreateDirectory(acdb_SaveLogLocation)
        Atomic_Cleaner_2.My.MyProject.Forms.Form1 = Nothing
        Return Atomic_Cleaner_2.My.MyProject.Forms.Form1
    End Function

    ''' <summary>Runs a Private member of Form1 as the program's own handlers do.</summary>
    Public Function CallPrivate(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public).Invoke(target, args)
    End Function

    Public Sub SaveOnClose(f As Form1)
        CallPrivate(f, "Form1_FormClosing", f, New FormClosingEventArgs(CloseReason.UserClosing, False))
    End Sub
End Module
