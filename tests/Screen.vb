''' <summary>
''' Test helper for the screens: opens them on a board connected through the stand-in, and plays
''' the user's steps while the screen's own timer and wait loops pump messages.
''' </summary>
Module Screen
    Public ReadOnly Property Main As frmMain
        Get
            Return Infinity_II.My.MyProject.Forms.frmMain
        End Get
    End Property

    ''' <summary>The board screen as the main window opens it, on a board with the given state changes.</summary>
    Public Function OpenBoard(ParamArray changes() As String) As frmInfinityBoard
        ResetState()
        SetState(changes)
        Return Reopen()
    End Function

    ''' <summary>The board screen after a new start on the board as it stands.</summary>
    Public Function Reopen() As frmInfinityBoard
        Main.Infinity = New InfinityDef()
        Main.Infinity.Initialize(Port)
        Dim Form As New frmInfinityBoard(Main.Infinity)
        Form.Show()
        Return Form
    End Function

    ''' <summary>Calls one of a form's private event handlers, as its control does.</summary>
    Public Sub Raise(form As Form, handler As String, sender As Object, e As EventArgs)
        form.GetType().GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {sender, e})
    End Sub

    ''' <summary>A click on the Calibrate cell of an ADC grid row.</summary>
    Public Sub ClickCalibrate(form As frmInfinityBoard, row As Integer)
        Raise(form, "dgvADC_CellMouseUp", form.dgvADC, New DataGridViewCellMouseEventArgs(11, row, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
    End Sub

    ''' <summary>
    ''' Starts the work, then runs the steps one per tick of a timer while the screen pumps
    ''' messages (a failed step is reported at the end, so that later steps still end the screen's
    ''' wait loops), and returns once the last step has run and the screen's timer has served what
    ''' it queued.
    ''' </summary>
    Public Sub Play(work As Action, ParamArray steps() As Action)
        PlayWhen(Function() True, work, steps)
    End Sub

    ''' <summary>
    ''' Clicks the Calibrate cell of an ADC row and plays the steps, each once ready (the routine's
    ''' Read button can be clicked).
    ''' </summary>
    Public Sub Calibrate(form As frmInfinityBoard, row As Integer, ready As Func(Of Boolean), ParamArray steps() As Action)
        PlayWhen(ready, Sub() ClickCalibrate(form, row), steps)
    End Sub

    ''' <summary>A step that waits until the screen has opened a dialog box over the forms open now.</summary>
    Public Function ADialog() As Action
        Dim Open = Application.OpenForms.Count
        Return Until(Function() Application.OpenForms.Count > Open)
    End Function

    ''' <summary>Answers the input box that the screen has open.</summary>
    Public Function Answer(text As String) As Action
        Return Sub()
                   Dim Box = Application.OpenForms.Cast(Of Form).Last
                   Box.Controls.OfType(Of TextBox).Single.Text = text
                   Box.AcceptButton.PerformClick()
               End Sub
    End Function

    ''' <summary>A step that keeps the text of the message box the screen has open, and closes it.</summary>
    Public Function Read(into As Text.StringBuilder) As Action
        Return Sub()
                   ' Mono's message box keeps its text in this field.
                   Dim Box = Application.OpenForms.Cast(Of Form).Last
                   into.Append(Box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box))
                   Box.Close()
               End Sub
    End Function

    Private Class NotYet
        Inherits Exception
    End Class

    ''' <summary>A step that waits, tick by tick, until the condition holds.</summary>
    Public Function Until(condition As Func(Of Boolean)) As Action
        Return Sub()
                   If Not condition() Then Throw New NotYet
               End Sub
    End Function

    Private Sub PlayWhen(ready As Func(Of Boolean), work As Action, steps() As Action)
        Dim Queue As New Queue(Of Action)(steps)
        Dim Failure As Exception = Nothing
        Using Ticker As New Timer With {.Interval = 60}
            AddHandler Ticker.Tick, Sub()
                                        If Queue.Count = 0 OrElse Not ready() Then Exit Sub
                                        Try
                                            Queue.Peek()()
                                            Queue.Dequeue()
                                        Catch ex As NotYet
                                        Catch ex As Exception
                                            Queue.Dequeue()
                                            If Failure Is Nothing Then Failure = ex
                                        End Try
                                    End Sub
            Ticker.Start()
            work()
            Dim Deadline = Now.AddSeconds(30)
            Do While Queue.Count > 0 And Now < Deadline
                Application.DoEvents()
            Loop
        End Using
        If Failure IsNot Nothing Then Throw New Exception("A step failed", Failure)
        Assert.Empty(Queue)
        DelayMS(700)
    End Sub
End Module
