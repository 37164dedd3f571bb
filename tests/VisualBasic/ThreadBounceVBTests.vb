Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>008's and 019's windows, used through their buttons.</summary>
Public Class ThreadBounceTests

    ' A control of the form by its designer name.
    Friend Shared Function C(ByVal form As Form, ByVal name As String) As Object
        ' Find also searches nested containers, and indexing its first hit throws when no control
        ' has the name; the result is typed Object so callers reach PerformClick, Checked and Text
        ' through late binding.
        Return form.Controls.Find(name, True)(0)
    End Function

    Private Shared Function Click(ByVal form As Form, ByVal button As String, Optional ByVal boxes As Integer = 0) As List(Of String)
        ' Answers the click's boxes with OK; boxes is passed on unchanged to Ui.Answer, and the
        ' tests give it the number of answers they then read back.
        Return Ui.Answer(Sub() C(form, button).PerformClick(), DialogResult.OK, boxes)
    End Function

    ' Selects the thread's radio button afresh, so the status label is read now.
    Private Shared Function Status(ByVal form As Form, ByVal radio As String) As String
        ' Setting Checked to the value it already has raises no change, so another radio button is
        ' checked first: RadioButton8 for most threads, RadioButton7 when the thread is
        ' RadioButton8 itself.
        C(form, If(radio = "RadioButton8", "RadioButton7", "RadioButton8")).Checked = True
        C(form, radio).Checked = True
        Return C(form, "Label1").Text
    End Function

    Private Shared Function Shown(Of T As {Form, New})() As T
        ' The New constraint lets the helper build any form type, and PerformClick does nothing on
        ' a control that cannot be selected, so the form is shown before any click.
        Dim form As New T
        form.Show()
        Return form
    End Function

    ' Opens Set Priority, picks a priority and answers; returns the priority the dialog showed checked.
    Private Shared Function SetPriority(ByVal form As Form, ByVal pick As String, ByVal answer As DialogResult) As String
        ' Set by the dialog callback, and left Nothing if that callback never runs.
        Dim checked As String = Nothing
        Ui.Answer(Sub() C(form, "Button9").PerformClick(), answer, 1,
                  Sub(dialog)
                      ' Read before the pick is made, so the result is the priority the dialog
                      ' opened with, which shows what the previous OK or Cancel left in place.
                      checked = dialog.Controls.OfType(Of RadioButton)().Single(Function(r) r.Checked).Text
                      ' Matches the button text with its space, as in "Below Normal", while the
                      ' status label shows the enum name BelowNormal.
                      dialog.Controls.OfType(Of RadioButton)().Single(Function(r) r.Text = pick).Checked = True
                  End Sub)
        Return checked
    End Function

    <Fact>
    Public Sub StartSuspendResumeShowTheSelectedThreadsStatus()
        Dim form = Shown(Of ThreadBounceVB.Form1)()
        ' Checking a radio button selects that thread and refreshes Label1 at once, so no click is
        ' needed before the first read.
        C(form, "RadioButton2").Checked = True
        Assert.Equal("Status = Unstarted, Priority = Normal", C(form, "Label1").Text)
        Click(form, "Button1")
        Assert.Equal("Status = Running, Priority = Normal", C(form, "Label1").Text)
        ' A second Start leaves the running thread as it is.
        Click(form, "Button1")
        Assert.Equal("Status = Running, Priority = Normal", C(form, "Label1").Text)
        Click(form, "Button2")
        Assert.Equal("Status = Suspended, Priority = Normal", C(form, "Label1").Text)
        Click(form, "Button3")
        Assert.Equal("Status = Running, Priority = Normal", C(form, "Label1").Text)
        C(form, "RadioButton1").Checked = True
        Assert.Equal("Status = Unstarted, Priority = Normal", C(form, "Label1").Text)
        ' Closing the window while the red thread runs ends it nicely.
        Assert.Equal({"|Finally handler in thread Red"}, Ui.Answer(AddressOf form.Close, DialogResult.OK, 1))
    End Sub

    <Fact>
    Public Sub SleepPausesTheThreadAndInterruptWakesItToGoOn()
        Dim form = Shown(Of ThreadBounceVB.Form1)()
        Click(form, "Button1")
        ' 3000 is long enough that the status read right after the Sleep click still finds
        ' WaitSleepJoin.
        C(form, "TextBox1").Text = "3000"
        Click(form, "Button4")
        Assert.Equal("Status = WaitSleepJoin, Priority = Normal", C(form, "Label1").Text)
        Dim boxes = Click(form, "Button6", 1)
        ' The interrupt shows up as exactly one box holding the caught exception's text.
        Assert.StartsWith("|Thread function caught exceptionThread was interrupted", boxes.Single())
        ' The interrupted pause was never reset, so the thread goes on by pausing again.
        Thread.Sleep(200)
        Assert.Equal("Status = WaitSleepJoin, Priority = Normal", Status(form, "RadioButton1"))
        ' Button8 yields one box from the thread's Finally block, and after a short wait the
        ' status reads Stopped.
        Assert.Equal({"|Finally handler in thread Black"}, Click(form, "Button8", 1))
        Thread.Sleep(200)
        Assert.Equal("Status = Stopped, Priority = Normal", Status(form, "RadioButton1"))
        form.Close()
    End Sub

    <Fact>
    Public Sub AbortEndsTheThreadUnlessResetAbortIsAsked()
        Dim form = Shown(Of ThreadBounceVB.Form1)()
        Click(form, "Button1")
        ' With the box checked, the Abort below yields only the caught-exception box and the
        ' thread keeps running.
        C(form, "CheckBox1").Checked = True
        Assert.StartsWith("|Thread function caught exception", Click(form, "Button5", 1).Single())
        Thread.Sleep(200)
        Assert.Equal("Status = Running, Priority = Normal", Status(form, "RadioButton1"))
        C(form, "CheckBox1").Checked = False
        ' Unchecked, the same Abort yields two boxes in order, the caught exception and then the
        ' Finally handler, and the thread stops.
        Dim boxes = Click(form, "Button5", 2)
        Assert.StartsWith("|Thread function caught exception", boxes(0))
        Assert.Equal("|Finally handler in thread Black", boxes(1))
        Assert.StartsWith("Status = Stopped", Status(form, "RadioButton1"))
        form.Close()
    End Sub

    <Fact>
    Public Sub SetPriorityChangesItOnOkOnly()
        Dim form = Shown(Of ThreadBounceVB.Form1)()
        Assert.Equal("Normal", SetPriority(form, "Highest", DialogResult.OK))
        Assert.Equal("Status = Unstarted, Priority = Highest", C(form, "Label1").Text)
        ' Cancel leaves Highest in place, so the next dialog still opens on Highest.
        Assert.Equal("Highest", SetPriority(form, "Lowest", DialogResult.Cancel))
        Assert.Equal("Highest", SetPriority(form, "Below Normal", DialogResult.OK))
        Assert.Equal("Status = Unstarted, Priority = BelowNormal", C(form, "Label1").Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub ResetAbortFormStartsSleepsAbortsAndJoinsItsThreads()
        Dim form = Shown(Of ThreadBounce.Form1)()
        C(form, "RadioButton3").Checked = True
        Click(form, "Button1")
        Assert.Equal("Status = Unstarted, Priority = Normal", C(form, "Label1").Text)
        ' The box's own text is no number: the click fails, the thread goes on.
        Assert.Throws(Of InvalidCastException)(Sub() C(form, "Button4").PerformClick())
        C(form, "TextBox1").Text = "3000"
        Click(form, "Button4")
        Thread.Sleep(200)
        ' The 200 ms wait gives the thread time to enter its pause before the status is refreshed.
        Assert.Equal("Status = WaitSleepJoin, Priority = Normal", Status(form, "RadioButton3"))
        Dim boxes = Click(form, "Button5", 2)
        Assert.Equal("|Finally handler in thread Green", boxes(1))
        Assert.StartsWith("Status = Stopped", Status(form, "RadioButton3"))
        ' An ended thread is not started again.
        Click(form, "Button1")
        Assert.StartsWith("Status = Stopped", Status(form, "RadioButton3"))
        C(form, "RadioButton2").Checked = True
        ' Set while the thread is unstarted, this priority carries through to the AboveNormal seen
        ' once the thread runs.
        Assert.Equal("Normal", SetPriority(form, "Above Normal", DialogResult.OK))
        Assert.Equal("Above Normal", SetPriority(form, "Lowest", DialogResult.Cancel))
        Click(form, "Button1")
        Thread.Sleep(200)
        ' After ResetAbort the selected thread lives on through an Abort.
        Click(form, "Button7")
        ' One box only: the exception is caught but no Finally box follows, and after 200 ms the
        ' thread is still Running.
        Assert.StartsWith("|Thread function caught exception", Click(form, "Button5", 1).Single())
        Thread.Sleep(200)
        Assert.Equal("Status = Running, Priority = AboveNormal", Status(form, "RadioButton2"))
        ' These clicks expect no boxes; only Button10 shows the Red thread's Finally box, after
        ' which the status reads Stopped with the raised priority kept.
        Click(form, "Button2")
        Click(form, "Button3")
        Click(form, "Button6")
        Click(form, "Button8")
        Assert.Equal({"|Finally handler in thread Red"}, Click(form, "Button10", 1))
        Assert.Equal("Status = Stopped, Priority = AboveNormal", Status(form, "RadioButton2"))
        form.Close()
    End Sub

End Class
