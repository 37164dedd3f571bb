' Runs eight bouncing threads and lets the user control them one at a time. Load builds eight
' BounceThreadHolder objects in GroupBox1, each with a colour name and a random start point. The
' eight radio buttons choose which holder the buttons act on, through the shared
' SelectedThreadHolder field. The buttons start, suspend, resume, abort, interrupt or flag the
' selected thread, or change its sleep interval or priority. Each handler then calls
' UpdateThreadControls, which waits briefly and then shows that thread's state and priority in
' Label1.
Imports System.ComponentModel
Imports System.Threading


Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Declared with upper bound 8, so the array has nine slots; Load fills indices 0 to 7 and the
    ''' radio buttons use only those.
    ''' </summary>
    Private ThreadHolder(8) As BounceThreadHolder
    ''' <summary>
    ''' The holder that every button acts on; it stays Nothing until Load has run.
    ''' </summary>
    Private SelectedThreadHolder As BounceThreadHolder
    Private rand As Random = New Random()
    ''' <summary>
    ''' Stays False until Load has created all holders, so UpdateThreadControls never reads
    ''' SelectedThreadHolder while it is still Nothing.
    ''' </summary>
    Private LoadFinished As Object = False

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Start coordinates come from the form's client size, not the group box; rand.Next(0, 400)
        ' on a 400-pixel width gives 0 to 399.
        ThreadHolder(0) = New BounceThreadHolder("Black", Me.GroupBox1, rand.Next(0, Me.ClientSize.Width), rand.Next(0, Me.ClientSize.Height))
        ThreadHolder(1) = New BounceThreadHolder("Red", Me.GroupBox1, rand.Next(0, Me.ClientSize.Width), rand.Next(0, Me.ClientSize.Height))
        ThreadHolder(2) = New BounceThreadHolder("Green", Me.GroupBox1, rand.Next(0, Me.ClientSize.Width), rand.Next(0, Me.ClientSize.Height))
        ThreadHolder(3) = New BounceThreadHolder("Blue", Me.GroupBox1, rand.Next(0, Me.ClientSize.Width), rand.Next(0, Me.ClientSize.Height))
        ThreadHolder(4) = New BounceThreadHolder("Magenta", Me.GroupBox1, rand.Next(0, Me.ClientSize.Width), rand.Next(0, Me.ClientSize.Height))
        ThreadHolder(5) = New BounceThreadHolder("Cyan", Me.GroupBox1, rand.Next(0, Me.ClientSize.Width), rand.Next(0, Me.ClientSize.Height))
        ThreadHolder(6) = New BounceThreadHolder("Yellow", Me.GroupBox1, rand.Next(0, Me.ClientSize.Width), rand.Next(0, Me.ClientSize.Height))
        ThreadHolder(7) = New BounceThreadHolder("White", Me.GroupBox1, rand.Next(0, Me.ClientSize.Width), rand.Next(0, Me.ClientSize.Height))
        ' Sets the selection before LoadFinished, so the first label update has a holder to read.
        SelectedThreadHolder = ThreadHolder(0)
        LoadFinished = True
        UpdateThreadControls()
    End Sub

    ''' <summary>
    ''' Unchecking a button also raises CheckedChanged, so the Checked test keeps only the newly
    ''' chosen button acting.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If (Me.RadioButton1.Checked = True) Then
            SelectedThreadHolder = ThreadHolder(0)
            UpdateThreadControls()
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If (Me.RadioButton2.Checked = True) Then
            SelectedThreadHolder = ThreadHolder(1)
            UpdateThreadControls()
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If (Me.RadioButton3.Checked = True) Then
            SelectedThreadHolder = ThreadHolder(2)
            UpdateThreadControls()
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If (Me.RadioButton4.Checked = True) Then
            SelectedThreadHolder = ThreadHolder(3)
            UpdateThreadControls()
        End If
    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        If (Me.RadioButton5.Checked = True) Then
            SelectedThreadHolder = ThreadHolder(4)
            UpdateThreadControls()
        End If
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        If (Me.RadioButton6.Checked = True) Then
            SelectedThreadHolder = ThreadHolder(5)
            UpdateThreadControls()
        End If
    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        If (Me.RadioButton7.Checked = True) Then
            SelectedThreadHolder = ThreadHolder(6)
            UpdateThreadControls()
        End If
    End Sub

    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged
        If (Me.RadioButton8.Checked = True) Then
            SelectedThreadHolder = ThreadHolder(7)
            UpdateThreadControls()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A Thread can be started only once, so a thread that has already started is left as it is.
        If (SelectedThreadHolder.Thread.ThreadState And ThreadState.Unstarted) <> 0 Then SelectedThreadHolder.Thread.Start()
        UpdateThreadControls()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Suspend and Resume raise ThreadStateException when the thread is not in a state that
        ' allows them, such as a thread that is not started, or Resume on a thread that is not
        ' suspended.
        SelectedThreadHolder.Thread.Suspend()
        UpdateThreadControls()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        SelectedThreadHolder.Thread.[Resume]()
        UpdateThreadControls()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Converted here, so text that is no number fails on this click, not on every step of
        ' the thread.
        SelectedThreadHolder.SleepInterval = CInt(Me.TextBox1.Text)
        UpdateThreadControls()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The flag is set before Abort so that the holder already has it when the abort reaches
        ' the thread.
        SelectedThreadHolder.CallResetAbort = Me.CheckBox1.Checked
        SelectedThreadHolder.Thread.Abort()
        UpdateThreadControls()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Interrupt raises ThreadInterruptedException in the thread if it is blocked in Sleep,
        ' Wait or Join, or else the next time it blocks.
        SelectedThreadHolder.Thread.Interrupt()
        UpdateThreadControls()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Only a field on the holder changes here, and the thread itself is not touched, so the
        ' status shown next may still be a running state.
        SelectedThreadHolder.DieNicely = True
        UpdateThreadControls()
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        Dim f As Form2 = New Form2()
        ' Presets the dialog to the current priority, Highest on RadioButton1 down to Lowest on
        ' RadioButton5.
        Select Case SelectedThreadHolder.Thread.Priority
            Case ThreadPriority.Highest
                f.RadioButton1.Checked = True
            Case ThreadPriority.AboveNormal
                f.RadioButton2.Checked = True
            Case ThreadPriority.Normal
                f.RadioButton3.Checked = True
            Case ThreadPriority.BelowNormal
                f.RadioButton4.Checked = True
            Case ThreadPriority.Lowest
                f.RadioButton5.Checked = True
        End Select
        ' The priority changes only on OK; if none of the five buttons is checked, it stays as it
        ' was.
        If (f.ShowDialog() = DialogResult.OK) Then
            If (f.RadioButton1.Checked = True) Then
                SelectedThreadHolder.Thread.Priority = ThreadPriority.Highest
            ElseIf (f.RadioButton2.Checked = True) Then
                SelectedThreadHolder.Thread.Priority = ThreadPriority.AboveNormal
            ElseIf (f.RadioButton3.Checked = True) Then
                SelectedThreadHolder.Thread.Priority = ThreadPriority.Normal
            ElseIf (f.RadioButton4.Checked = True) Then
                SelectedThreadHolder.Thread.Priority = ThreadPriority.BelowNormal
            ElseIf (f.RadioButton5.Checked = True) Then
                SelectedThreadHolder.Thread.Priority = ThreadPriority.Lowest
            End If
        End If
        ' A form shown with ShowDialog is not disposed when it closes.
        f.Dispose()
        UpdateThreadControls()

    End Sub

    Private Sub UpdateThreadControls()
        ' Blocks the UI thread for 100 ms so the selected thread can react to the last action; for
        ' example, after Start the state has usually left Unstarted by the time it is read.
        Thread.Sleep(100)
        If (LoadFinished = True) Then
            ' ThreadState is a flags enum, so "G" can show combined names such as "Background,
            ' Suspended" as well as single names.
            Me.Label1.Text = "Status = " & SelectedThreadHolder.Thread.ThreadState.ToString("G") & ", Priority = " & SelectedThreadHolder.Thread.Priority.ToString("G")
        End If
    End Sub

End Class
