Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Plays a person at the dialogs a job opens: each step waits until the top-most open form is of
''' the step's kind, then acts on it (sets values, clicks). Steps run in the UI thread's message loop,
''' so a step that opens a further modal dialog lets the next step act on that one.
''' </summary>
Public Class DialogScript
    Private ReadOnly mSteps As New Queue(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private WithEvents mTimer As New System.Windows.Forms.Timer With {.Interval = 40}
    Private mStarted As DateTime = DateTime.Now
    Private mLastTop As Form

    ''' <summary>Adds a step for the next form of type T.</summary>
    Public Function [On](Of T As Form)(ByVal iAction As Action(Of T)) As DialogScript
        mSteps.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) TypeOf f Is T, Sub(f) iAction(CType(f, T))))
        Return Me
    End Function

    ''' <summary>Adds a step for the next form whose title contains iTitle (e.g. a message box).</summary>
    Public Function OnTitle(ByVal iTitle As String, ByVal iAction As Action(Of Form)) As DialogScript
        mSteps.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) f.Text.Contains(iTitle), iAction))
        Return Me
    End Function

    Public ReadOnly Property Done As Boolean
        Get
            Return mSteps.Count = 0
        End Get
    End Property

    ''' <summary>Runs iJob on a UI thread with the steps playing; returns its result.</summary>
    Public Function Run(Of TResult)(ByVal iJob As Func(Of TResult)) As TResult
        Dim lResult As TResult = Nothing
        Dim lError As Exception = Nothing
        Dim lThread As New Thread(Sub()
                                      Try
                                          mTimer.Start()
                                          lResult = iJob()
                                      Catch ex As Exception
                                          lError = ex
                                      Finally
                                          mTimer.Stop()
                                      End Try
                                  End Sub)
        lThread.SetApartmentState(ApartmentState.STA)
        lThread.Start()
        lThread.Join()
        If lError IsNot Nothing Then Throw New Exception("job failed", lError)
        Assert.True(Done, "steps left: " & mSteps.Count)
        Return lResult
    End Function

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        Dim lTop As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible)
        If lTop Is Nothing Then Return
        If DateTime.Now - mStarted > TimeSpan.FromSeconds(30) Then
            mSteps.Clear()
            lTop.DialogResult = DialogResult.Abort
            lTop.Close()
            Return
        End If
        ' A form acts only once it has stayed on top for two ticks, so a closing dialog's owner is
        ' not acted on while it still takes in the dialog's result.
        If lTop IsNot mLastTop Then mLastTop = lTop : Return
        If mSteps.Count = 0 OrElse Not mSteps.Peek().Key(lTop) Then Return
        mLastTop = Nothing
        Dim lStep = mSteps.Dequeue()
        Dim lAction As Action(Of Form) = lStep.Value
        lTop.BeginInvoke(New Action(Sub() lAction(lTop)))
    End Sub

    ''' <summary>The control of that name anywhere on the form.</summary>
    Public Shared Function Ctl(Of T As Control)(ByVal iForm As Control, ByVal iName As String) As T
        Return CType(iForm.Controls.Find(iName, True).First(), T)
    End Function

    ''' <summary>Clicks the button of that name, or with that text.</summary>
    Public Shared Sub Click(ByVal iForm As Control, ByVal iNameOrText As String)
        Dim lButton As Button = WADExample.MainForm.Descendants(iForm).OfType(Of Button)().First(Function(b) b.Name = iNameOrText OrElse b.Text.Replace("&", "") = iNameOrText)
        lButton.PerformClick()
    End Sub

    ''' <summary>Double-clicks the control (raises its DoubleClick event) on what is selected in it.</summary>
    Public Shared Sub DoubleClick(ByVal iControl As Control)
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(iControl, New Object() {EventArgs.Empty})
    End Sub
End Class
