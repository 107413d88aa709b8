Imports Mono.Data.Sqlite

''' <summary>
''' What the tests share: a fresh data file and session for each test, rows read and written
''' straight in that file, and answers for the modal boxes that the program opens.
''' </summary>
Public Module TestSupport

    ''' <summary>The texts of the message boxes shown since the session began.</summary>
    Public Messages As New List(Of String)
    Public DataFile As String
    Private ReadOnly buttonAnswers As New Queue(Of String)
    Private ReadOnly dialogActions As New Queue(Of Action(Of Form))
    Private WithEvents ticker As Timer

    ''' <summary>
    ''' Points the program's _dbcon setting at a new data file and runs the start's session for the
    ''' user: the file is made from the schema and the user's flags are loaded.
    ''' </summary>
    Public Function NewSession(Optional ByVal user As String = "admin") As Boolean
        RemoveDataFiles()
        DataFile = IO.Path.Combine(IO.Path.GetTempPath(), "welmevo-test-" & Guid.NewGuid().ToString("N") & ".db")
        Welmevo.My.MySettings.Default._dbcon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DataFile
        Messages.Clear()
        buttonAnswers.Clear()
        dialogActions.Clear()
        If ticker Is Nothing Then
            ticker = New Timer
            ticker.Interval = 50
            ticker.Start()
        End If
        Return StartSession(user)
    End Function

    ''' <summary>Removes the session's data file and the files named after it (the cyber cafe data).</summary>
    Public Sub RemoveDataFiles()
        If DataFile Is Nothing Then Return
        For Each file As String In IO.Directory.GetFiles(IO.Path.GetDirectoryName(DataFile), IO.Path.GetFileName(DataFile) & "*")
            IO.File.Delete(file)
        Next
        DataFile = Nothing
    End Sub

    ''' <summary>Presses this button ("Yes", "No", "OK") on the next message box; unanswered boxes get their first button.</summary>
    Public Sub Answer(ByVal buttonText As String)
        buttonAnswers.Enqueue(buttonText)
    End Sub

    ''' <summary>Runs this action on the next modal form that is not a message box (s_lov and the dialogs).</summary>
    Public Sub OnDialog(ByVal action As Action(Of Form))
        dialogActions.Enqueue(action)
    End Sub

    ''' <summary>The last message box text, or "" when none was shown.</summary>
    Public Function LastMessage() As String
        If Messages.Count = 0 Then Return ""
        Return Messages(Messages.Count - 1)
    End Function

    Private Sub ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ticker.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse Not f.Modal Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                Dim wanted As String = If(buttonAnswers.Count > 0, buttonAnswers.Dequeue(), Nothing)
                For Each b As Button In f.Controls.OfType(Of Button)()
                    If wanted Is Nothing OrElse b.Text.Replace("&", "") = wanted Then
                        b.PerformClick()
                        Exit For
                    End If
                Next
            ElseIf dialogActions.Count > 0 Then
                dialogActions.Dequeue()(f)
            End If
        Next
    End Sub

    ''' <summary>Shows a form as the program would and lets its Load run.</summary>
    Public Function Open(Of T As Form)(ByVal f As T) As T
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Runs SQL on the data file with ? values in order.</summary>
    Public Sub Exec(ByVal sql As String, ByVal ParamArray values() As Object)
        Using conn As New SqliteConnection("Data Source=" & DataFile)
            conn.Open()
            Using cmd As SqliteCommand = Prepare(conn, sql, values)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>The rows that a query on the data file gives.</summary>
    Public Function Rows(ByVal sql As String, ByVal ParamArray values() As Object) As DataRowCollection
        Dim table As New DataTable
        Using conn As New SqliteConnection("Data Source=" & DataFile)
            conn.Open()
            Using cmd As SqliteCommand = Prepare(conn, sql, values)
                Using reader = cmd.ExecuteReader()
                    table.Load(reader)
                End Using
            End Using
        End Using
        Return table.Rows
    End Function

    Private Function Prepare(ByVal conn As SqliteConnection, ByVal sql As String, ByVal values() As Object) As SqliteCommand
        Dim cmd As New SqliteCommand(sql, conn)
        For Each v As Object In values
            cmd.Parameters.Add(New SqliteParameter(DbType.Object, v))
        Next
        Return cmd
    End Function

End Module

''' <summary>Base of the test classes that open a session: after each test, its data files are removed.</summary>
Public MustInherit Class SessionTest
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveDataFiles()
    End Sub

End Class
