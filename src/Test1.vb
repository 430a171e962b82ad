Public Class Test1

    Private strSearchInput As String
    Public Property prtSearchInput() As String
        Get
            Return (strSearchInput)
        End Get
        Set(ByVal value As String)
            strSearchInput = value
        End Set
    End Property
    Public Sub New(ByVal strSearchInput As String)
        InitializeComponent()
        prtSearchInput = strSearchInput
    End Sub

    ''' <summary>
    ''' DoWork runs off the UI thread, so the label is changed through Invoke. With late binding,
    ''' "0" + 1 becomes 1, and five passes one second apart end at "5". A closed form ends the
    ''' passes, since a disposed form takes no Invoke.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        For i As Integer = 1 To 5
            If Me.IsDisposed Then Exit For
            Me.Invoke(New Action(Sub()
                                     Label1.Text += 1
                                 End Sub))
            System.Threading.Thread.Sleep(1000)
        Next
    End Sub

    Private Sub Test1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' RunWorkerCompleted is raised on the thread that called RunWorkerAsync, here the UI thread
    ''' from Load.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If Me.IsDisposed Then Exit Sub
        Me.Invoke(New Action(Sub()
                                 Label1.Text = "Completed !!"
                             End Sub))

    End Sub
End Class
