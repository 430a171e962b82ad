Imports System.Data.SQLite
Imports System.IO
Imports System.Threading

''' <summary>
''' A fresh local database for each test, the program's forms on the UI thread, and a pump that lets
''' their workers finish.
''' </summary>
Public Module TestSupport
    Public ReadOnly SourceFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "src"))
    Private uiControl As Control
    Private uiFailure As Exception

    ''' <summary>Creates a database from src/schema.sql and points the program's setting at it.</summary>
    Public Function FreshDatabase() As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "cytatro-test-" & Guid.NewGuid.ToString("N"))
        Using connection As New SQLiteConnection("Data Source=" & file)
            connection.Open()
            Using command As New SQLiteCommand(IO.File.ReadAllText(Path.Combine(SourceFolder, "schema.sql")), connection)
                command.ExecuteNonQuery()
            End Using
        End Using
        Global.Cytatro.My.MySettings.Default.CytatroLocalConnectionString = "Data Source=" & file
        GlobalVars.isDatabaseLocked = False
        Return file
    End Function

    Public Function Scalar(ByVal sql As String) As Object
        Using connection As New SQLiteConnection(Global.Cytatro.My.MySettings.Default.CytatroLocalConnectionString)
            connection.Open()
            Using command As New SQLiteCommand(sql, connection)
                Return command.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Runs the body in the message loop of the one UI thread of the test run (Mono's Windows Forms
    ''' serves one), as the program's UI thread runs; an exception in the body or in a paint is
    ''' thrown again here.
    ''' </summary>
    Public Sub OnUiThread(ByVal body As Action)
        If uiControl Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim thread As New Thread(Sub()
                                         AddHandler Application.ThreadException, Sub(s, e) If uiFailure Is Nothing Then uiFailure = e.Exception
                                         uiControl = New Control()
                                         uiControl.CreateControl()
                                         ready.Set()
                                         Application.Run()
                                     End Sub)
            thread.SetApartmentState(ApartmentState.STA)
            thread.IsBackground = True
            thread.Start()
            ready.WaitOne()
        End If
        uiFailure = Nothing
        uiControl.Invoke(body)
        If uiFailure IsNot Nothing Then Throw New Exception("UI thread failed: " & uiFailure.ToString(), uiFailure)
    End Sub

    ''' <summary>Pumps window messages until the condition holds; False when time runs out.</summary>
    Public Function PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(20)
        Loop While Date.Now < deadline
        Return False
    End Function
End Module

''' <summary>Answers the next modal dialog the program opens, as the user would, from inside its loop.</summary>
Public Module DialogAnswers
    Public Sub AnswerNextDialog(ByVal answer As Action(Of Form))
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
                                   If dialog Is Nothing Then Return
                                   timer.Stop()
                                   answer(dialog)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Clicks the button and returns the caption of the message box it opens, closing it.</summary>
    Public Function MessageShownBy(ByVal button As Button) As String
        Dim caption As String = Nothing
        AnswerNextDialog(Sub(dialog)
                             caption = dialog.Text
                             dialog.Close()
                         End Sub)
        button.PerformClick()
        Return caption
    End Function
End Module
