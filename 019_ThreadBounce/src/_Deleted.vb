''' <summary>
''' Bounces a dot around a control from a worker thread. CBounceThreadHolder's Bounce loops forever,
''' stepping a point one pixel along its x and y directions, drawing a 4-pixel circle there and
''' flipping each direction at the control's client edges. Outside code steers it through two public
''' fields: a nonzero SleepInterval pauses it once, and DieNicely set to True ends it, after which
''' Finally shows the thread name and disposes the Graphics. _Deleted is a form declaring the same
''' controls and fields as LauncherForm.
''' </summary>
Public Class CBounceThreadHolder
    ''' <summary>
    ''' Pause length in milliseconds that Bounce uses once and then clears; it is an Object because
    ''' it has no type.
    ''' </summary>
    Public SleepInterval
    ''' <summary>
    ''' Bounce checks this once per step, after drawing, and returns when it is True.
    ''' </summary>
    Public DieNicely
    Dim m_Thread As System.Threading.Thread
    Dim m_Color As Color
    Dim m_ControlToDrawOn As Control
    Dim m_Pen As Pen
    Dim m_xPos As Integer
    Dim m_yPos As Integer
    Dim m_xDir
    Dim m_yDir

    ReadOnly Property Thread() As System.Threading.Thread
        Get
            Return (m_Thread)
        End Get
    End Property

    Sub Bounce()
        Dim g As Graphics
        Try
            'Do whatever you want here... call procedures, timeoutevents, etc
            g = m_ControlToDrawOn.CreateGraphics
            Do
                m_xPos = m_xPos + 1 * m_xDir
                m_yPos = m_yPos + 1 * m_yDir
                g.DrawEllipse(m_Pen, m_xPos - 2, m_yPos - 2, 4, 4)


                ' With a width of 100, at x 99 moving +1 the position becomes 100 and is drawn
                ' there. Because 100 >= 100 the direction turns -1, so the next step draws at 99.
                If m_xPos = 0 Then
                    m_xDir = 1
                ElseIf m_xPos >= m_ControlToDrawOn.ClientSize.Width Then
                    m_xDir = -1
                End If
                If m_yPos = 0 Then
                    m_yDir = 1
                ElseIf m_yPos >= m_ControlToDrawOn.ClientSize.Height Then
                    m_yDir = -1
                End If
                If SleepInterval = 0 Then

                Else
                    ' Thread.Sleep is shared, so it pauses the thread running Bounce. Resetting
                    ' the field to 0 turns each request into a single pause, not a delay on every
                    ' step.
                    m_Thread.Sleep(SleepInterval)
                    SleepInterval = 0
                End If
                If DieNicely = True Then
                    Exit Sub
                End If

            Loop

        Finally
            ' This runs on every exit from the Try, including the Exit Sub above and any
            ' exception, so the Graphics from CreateGraphics is always released.
            MessageBox.Show("Finally handler in thread " & m_Thread.Name)
            'Do any cleanup here...this handler always runs
            If g IsNot Nothing Then g.Dispose()

        End Try

    End Sub
End Class


Public Class _Deleted
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button

#End Region
    Dim ThreadHolder() As CBounceThreadHolder
    Dim SelectedThreadHolderIndex As Integer
    Dim rand As Random
    Dim LoadFinished
    Dim Mutex As System.Threading.Mutex
    Dim ManualEvent As System.Threading.ManualResetEvent
    Dim AutoEvent As System.Threading.AutoResetEvent


End Class
