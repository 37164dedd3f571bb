Imports System.Threading

Partial Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Windows Forms needs the UI thread in a single-threaded apartment for COM-based features such
    ''' as the clipboard and drag-and-drop.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New Form1)
    End Sub

    '*****fields/member variables*****
    Private ThreadHolder(7) As BounceThreadHolder
    ''' <summary>
    ''' Valid values are 0 to 7, matching the ThreadHolder slots and RadioButton1 to RadioButton8.
    ''' The default of 0 agrees with RadioButton1 being checked in the designer.
    ''' </summary>
    Private SelectedThreadHolderIndex As Integer
    Private rand As New Random
    Private LoadFinished As Object
    Private Mutex As Mutex
    Private ManualEvent As ManualResetEvent
    Private AutoEvent As AutoResetEvent


    '*****constructors/initializers*****


    '*****EVENT HANDLERS*****

    Private Sub Form1_Load(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles MyBase.Load

        '*****EVENT HANDLER FOR "Form1.Load"*****


        'initialize the collection of thread holders
        ThreadHolder(0) = New BounceThreadHolder("Black", GroupBox1, rand.Next(0, Me.ClientSize.Width), rand.Next(0, Me.ClientSize.Height))
        ' Random.Next(0, n) returns 0 to n-1, so with the designer's 624 x 589 client area x
        ' ranges over 0..623 and y over 0..588. Slot order must match the radio button colours.
        ThreadHolder(1) = New BounceThreadHolder("Red", GroupBox1, rand.Next(0, Me.ClientSize.Width), rand.Next(0, Me.ClientSize.Height))
        ThreadHolder(2) = New BounceThreadHolder("Green", GroupBox1, rand.Next(0, Me.ClientSize.Width), rand.Next(0, Me.ClientSize.Height))
        ThreadHolder(3) = New BounceThreadHolder("Blue", GroupBox1, rand.Next(0, Me.ClientSize.Width), rand.Next(0, Me.ClientSize.Height))
        ThreadHolder(4) = New BounceThreadHolder("Magenta", GroupBox1, rand.Next(0, Me.ClientSize.Width), rand.Next(0, Me.ClientSize.Height))
        ThreadHolder(5) = New BounceThreadHolder("Cyan", GroupBox1, rand.Next(0, Me.ClientSize.Width), rand.Next(0, Me.ClientSize.Height))
        ThreadHolder(6) = New BounceThreadHolder("Yellow", GroupBox1, rand.Next(0, Me.ClientSize.Width), rand.Next(0, Me.ClientSize.Height))
        ThreadHolder(7) = New BounceThreadHolder("White", GroupBox1, rand.Next(0, Me.ClientSize.Width), rand.Next(0, Me.ClientSize.Height))

        ' Set only after all eight slots are filled, so UpdateThreadControls never reads an empty
        ' slot.
        LoadFinished = True

    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the button being cleared as well as the one being set, so the
    ''' Checked test makes each selection update only once.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles RadioButton1.CheckedChanged

        '*****EVENT HANDLER FOR "RadioButton1.CheckedChanged"*****
        If RadioButton1.Checked = True Then

            'black

            SelectedThreadHolderIndex = 0

            'update the thread form by ...


            UpdateThreadControls()

        End If

    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles RadioButton2.CheckedChanged

        '*****EVENT HANDLER FOR "RadioButton2.CheckedChanged"*****
        If RadioButton2.Checked = True Then

            'red
            SelectedThreadHolderIndex = 1

            'update the thread form by ...

            UpdateThreadControls()

        End If

    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles RadioButton3.CheckedChanged

        '*****EVENT HANDLER FOR "RadioButton3.CheckedChanged"*****
        If RadioButton3.Checked = True Then

            'green
            SelectedThreadHolderIndex = 2

            'update the thread form by ...


            UpdateThreadControls()

        End If

    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles RadioButton4.CheckedChanged

        '*****EVENT HANDLER FOR "RadioButton4.CheckedChanged"*****
        If RadioButton4.Checked = True Then

            'blue
            SelectedThreadHolderIndex = 3

            'update the thread form by ...


            UpdateThreadControls()

        End If

    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles RadioButton5.CheckedChanged

        '*****EVENT HANDLER FOR "RadioButton5.CheckedChanged"*****
        If RadioButton5.Checked = True Then

            'magenta
            SelectedThreadHolderIndex = 4

            'update the thread form by ...


            UpdateThreadControls()

        End If

    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles RadioButton6.CheckedChanged

        '*****EVENT HANDLER FOR "RadioButton6.CheckedChanged"*****
        If RadioButton6.Checked = True Then

            'cyan
            SelectedThreadHolderIndex = 5

            'update the thread form by ...


            UpdateThreadControls()

        End If

    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles RadioButton7.CheckedChanged

        '*****EVENT HANDLER FOR "RadioButton7.CheckedChanged"*****
        If RadioButton7.Checked = True Then

            'yellow
            SelectedThreadHolderIndex = 6

            'update the thread form by ...


            UpdateThreadControls()

        End If

    End Sub

    Private Sub RadioButton8_CheckedChanged(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles RadioButton8.CheckedChanged

        '*****EVENT HANDLER FOR "RadioButton8.CheckedChanged"*****
        If RadioButton8.Checked = True Then

            'white
            SelectedThreadHolderIndex = 7

            'update the thread form by ...


            UpdateThreadControls()

        End If

    End Sub


    'start the thread of the current thread holder
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A Thread can be started only once, so a thread that has already started, or ended
        ' after Abort, is left as it is.
        If (ThreadHolder(SelectedThreadHolderIndex).Thread.ThreadState And ThreadState.Unstarted) <> 0 Then ThreadHolder(SelectedThreadHolderIndex).Thread.Start()
    End Sub

    'suspend the thread of the current thread holder
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Suspend throws ThreadStateException if the thread has not been started or is no longer
        ' alive.
        ThreadHolder(SelectedThreadHolderIndex).Thread.Suspend()
    End Sub

    'update the status/priority
    Private Sub UpdateThreadControls()

        ' LoadFinished stays Nothing until Form1_Load ends, and Nothing = True is False. This
        ' guard matters because InitializeComponent sets RadioButton1.Checked, which raises
        ' CheckedChanged before any holder exists.
        If LoadFinished = True Then
            ' ThreadState is a flags enum, so "G" can join several names, for example "Suspended,
            ' WaitSleepJoin". Priority gives a single name such as "Normal".
            Label1.Text = "Status = " & ThreadHolder(SelectedThreadHolderIndex).Thread.ThreadState.ToString( _
                    "G") & ", Priority = " & ThreadHolder(SelectedThreadHolderIndex).Thread.Priority.ToString("G")

        End If


    End Sub

    'resume the thread of the current thread holder
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Resume throws ThreadStateException unless the thread is currently suspended.
        ThreadHolder(SelectedThreadHolderIndex).Thread.Resume()
    End Sub

    'change sleep interval of current thread holder
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Converted here, so text that is no number fails on this click, not on every step of
        ' the thread.
        ThreadHolder(SelectedThreadHolderIndex).SleepInterval = CInt(TextBox1.Text)
    End Sub

    'kill the thread of the current thread holder irreversibly
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Abort raises ThreadAbortException inside the target thread. The exception is raised
        ' again at the end of each catch block unless that thread calls ResetAbort itself.
        ThreadHolder(SelectedThreadHolderIndex).Thread.Abort()
    End Sub

    'attempt to interrupt the thread 
    '   the thread will live if it is not in a suspended state
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Interrupt only acts when the thread is in WaitSleepJoin. Otherwise it stays pending and
        ' raises ThreadInterruptedException the next time the thread sleeps, waits or joins.
        ThreadHolder(SelectedThreadHolderIndex).Thread.Interrupt()
    End Sub

    'reset an (attempted) abort
    'WARNING: DON'T DO THIS!!!!: Will allow the thread to live after an (attempted) abort
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        ' ResetAbort acts only on the thread being aborted, so the selected thread calls it
        ' itself when it catches the abort.
        ThreadHolder(SelectedThreadHolderIndex).CallResetAbort = True

    End Sub

    'have the thread of the current thread holder stop itself at its next abort/suspend/... check
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ThreadHolder(SelectedThreadHolderIndex).DieNicely = True
    End Sub

    'open form 2 and allow the priority of  the current thread to be changed
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        Dim frmSetPriority As Form2

        frmSetPriority = New Form2

        'set the initial setting for the priority
        Select Case ThreadHolder(SelectedThreadHolderIndex).Thread.Priority
            ' ThreadPriority has exactly these five values, so one button on Form2 is always
            ' preselected.
            Case ThreadPriority.Highest
                frmSetPriority.RadioButton1.Checked = True
            Case ThreadPriority.AboveNormal
                frmSetPriority.RadioButton2.Checked = True
            Case ThreadPriority.Normal
                frmSetPriority.RadioButton3.Checked = True
            Case ThreadPriority.BelowNormal
                frmSetPriority.RadioButton4.Checked = True
            Case ThreadPriority.Lowest
                frmSetPriority.RadioButton5.Checked = True
        End Select


        ' The priority changes only on OK. Any other result leaves the thread untouched.
        If frmSetPriority.ShowDialog() = DialogResult.OK Then

            'set the new value
            If frmSetPriority.RadioButton1.Checked = True Then

                'set thread priority to highest
                ThreadHolder(SelectedThreadHolderIndex).Thread.Priority = ThreadPriority.Highest

            ElseIf frmSetPriority.RadioButton2.Checked = True Then

                'set thread priority to above normal
                ThreadHolder(SelectedThreadHolderIndex).Thread.Priority = ThreadPriority.AboveNormal

            ElseIf frmSetPriority.RadioButton3.Checked = True Then

                'set thread priority to normal
                ThreadHolder(SelectedThreadHolderIndex).Thread.Priority = ThreadPriority.Normal

            ElseIf frmSetPriority.RadioButton4.Checked = True Then

                'set thread priority to below normal
                ThreadHolder(SelectedThreadHolderIndex).Thread.Priority = ThreadPriority.BelowNormal

            ElseIf frmSetPriority.RadioButton5.Checked = True Then

                'set the thread priority to lowest
                ThreadHolder(SelectedThreadHolderIndex).Thread.Priority = ThreadPriority.Lowest
            End If

        End If

        ' A form shown with ShowDialog is not disposed when it closes.
        frmSetPriority.Dispose()

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        ' Join blocks the UI thread until the selected thread ends, so the form stops responding
        ' to input meanwhile. It throws ThreadStateException if the thread was never started.
        ThreadHolder(SelectedThreadHolderIndex).Thread.Join()

    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click


    End Sub
End Class
