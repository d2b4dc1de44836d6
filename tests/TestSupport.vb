Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one WinForms thread with a message loop, as the program runs, and answers the
''' message boxes that the program shows.
''' </summary>
Public Module UI
    Private Host As Control
    Private ReadOnly Answers As New Queue(Of DialogResult)
    ''' <summary>The texts of the message boxes answered since the last Answer call.</summary>
    Public ReadOnly Messages As New List(Of String)
    Private WithEvents Closer As System.Windows.Forms.Timer

    Public Sub Run(ByVal Work As Action)
        If Host Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    Host = New Control
                                    Dim h As IntPtr = Host.Handle
                                    Closer = New System.Windows.Forms.Timer With {.Interval = 100}
                                    Closer.Start()
                                    ready.Set()
                                    Application.Run()
                                End Sub)
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            ready.WaitOne()
        End If
        Dim failure As ExceptionDispatchInfo = Nothing
        Host.Invoke(New Action(Sub()
                                   Try
                                       Work()
                                   Catch ex As Exception
                                       failure = ExceptionDispatchInfo.Capture(ex)
                                   End Try
                               End Sub))
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>The next message boxes get these answers, in order; any other gets OK.</summary>
    Public Sub Answer(ByVal ParamArray Results As DialogResult())
        Answers.Clear()
        Messages.Clear()
        For Each r As DialogResult In Results
            Answers.Enqueue(r)
        Next
    End Sub

    Private Sub Closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Closer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messages.Add(If(field Is Nothing, f.Text, CStr(field.GetValue(f))))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
            End If
        Next
    End Sub
End Module

''' <summary>Copies of the sample bases and options in a folder of the test's own, made the program's.</summary>
Public Class Samples
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "sm80-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly GameBase As String = IO.Path.Combine(Folder, "Exemple.mdb")
    Public ReadOnly CommonBase As String = IO.Path.Combine(Folder, "Commun.mdb")
    Public ReadOnly OptionsFile As String = IO.Path.Combine(Folder, "Options.xml")

    Public Sub New()
        Dim source As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Samples")
        IO.Directory.CreateDirectory(Folder)
        For Each f As String In IO.Directory.GetFiles(source)
            IO.File.Copy(f, IO.Path.Combine(Folder, IO.Path.GetFileName(f)))
        Next
        CommonDB_Name = CommonBase
        Options_FileName = OptionsFile
        UI.Answer()
        UI.Run(Sub()
                   cls_Utils.Close_All_Windows()
                   Appli_Start()
               End Sub)
    End Sub

    ''' <summary>Another copy of the sample game base, in the same folder.</summary>
    Public Function CopyOfGame(ByVal Name As String) As String
        Dim file As String = IO.Path.Combine(Folder, Name)
        IO.File.Copy(GameBase, file)
        Return file
    End Function

    ''' <summary>Opens the game base as File > Open does.</summary>
    Public Sub OpenGame(Optional ByVal File As String = Nothing)
        UI.Run(Sub() SM80.My.MyProject.Forms.frmMain.Base_Open(If(File, GameBase)))
    End Sub

    ''' <summary>Runs SQL on a base with SQLite itself, as a user would check it with sqlite3.</summary>
    Public Shared Function Query(ByVal File As String, ByVal Sql As String) As DataTable
        Using cn As New SqliteConnection("Data Source=" & File)
            cn.Open()
            Using da As New SqliteDataAdapter(Sql, cn)
                Dim dt As New DataTable
                da.Fill(dt)
                Return dt
            End Using
        End Using
    End Function

    Public Shared Function Scalar(ByVal File As String, ByVal Sql As String) As Object
        Return Query(File, Sql).Rows(0)(0)
    End Function

    Public Shared Sub Execute(ByVal File As String, ByVal Sql As String)
        Using cn As New SqliteConnection("Data Source=" & File)
            cn.Open()
            Using cmd As New SqliteCommand(Sql, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Class
