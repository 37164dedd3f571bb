Imports System.Threading

Public Class BounceThreadHolder

    Private m_Thread As Thread
    Private m_Color As Color
    Private m_ControlToDrawOn As System.Windows.Forms.Control
    Private m_Pen As Pen
    Private m_xPos As Integer
    Private m_yPos As Integer
    Private m_xDir = 1
    Private m_yDir = 1

    Public ReadOnly Property Thread() As Thread
        Get
            Return m_Thread
        End Get
    End Property

    Public Sub Bounce()

        ' Holds the current drawing information for the method
        Dim g As Graphics

        Try

            g = Graphics.FromHwnd(m_ControlToDrawOn.Handle)

            ' Hold the current boundary values for our thread
            Dim xBoundary As Integer
            Dim yBoundary As Integer
            ' The bounds are read once, so resizing the control later does not move the bounce
            ' edges.
            xBoundary = m_ControlToDrawOn.ClientSize.Width
            yBoundary = m_ControlToDrawOn.ClientSize.Height

            ' This loop ends only by the Return below or by an abort that is not reset.
            While (1)

                Try

                    ' This method draws the ellipse, and checks to see if we
                    ' have hit the boundaries of our form.  If we have, change
                    ' the direction of the path

                    m_xPos += 1 * m_xDir
                    m_yPos += 1 * m_yDir

                    ' You can draw a string, but for this test, we will
                    g.DrawEllipse(m_Pen, m_xPos - 2, m_yPos - 2, 4, 4)

                    ' Steps are one pixel, so a position moving toward zero always hits exactly 0.
                    ' For example, x = 3 becomes 2, 1, then 0.
                    If (m_xPos = 0) Then m_xDir = 1 Else If (m_xPos >= xBoundary) Then m_xDir = -1

                    If (m_yPos = 0) Then m_yDir = 1 Else If (m_yPos >= yBoundary) Then m_yDir = -1

                    ' Sleep() is by default set to zero.  Infrequently you would use
                    ' the sleep function, but this is a good example of how 
                    ' Sleep() can be passed a parameter

                    If (SleepInterval <> 0) Then
                        m_Thread.Sleep(SleepInterval)
                        ' Resetting to zero makes each requested pause happen only once.
                        SleepInterval = 0
                    End If

                    ' We are done.  We will kick out.
                    ' Note, you could throw an exception here by
                    ' passing nothing to Abort(), this is a cleaner
                    ' (and desired) way to end our thread and exit the
                    ' function

                    If DieNicely = True Then
                        Return
                    Else

                        ' We do some work here in a loop to keep the proc busy
                        ' and to allow the main GUI thread to setup our abort call

                        Dim i As Integer
                        For i = 1 To 100000
                        Next i
                    End If

                Catch ex As Exception

                    System.Windows.Forms.MessageBox.Show("Thread function caught exception" & ex.Message)

                    ' Without ResetAbort, the abort is raised again at the end of this Catch and
                    ' the thread ends. With it, the loop keeps running.
                    If ex.GetType() Is GetType(ThreadAbortException) Then
                        If CallResetAbort = True Then System.Threading.Thread.ResetAbort()
                    End If

                End Try

            End While

        Finally

            ' This runs on both exits: the Return taken when DieNicely is set, and an abort that
            ' is not reset.
            System.Windows.Forms.MessageBox.Show("Finally handler in thread " & m_Thread.Name)
            If g IsNot Nothing Then g.Dispose()

        End Try

    End Sub

    Public SleepInterval = 0
    Public DieNicely As Boolean = False
    Public CallResetAbort As Boolean
    Sub New(ByVal ColorName As String, _
    ByVal ControlToDrawOn As System.Windows.Forms.Control, _
    ByVal xPos As Integer, _
    ByVal yPos As Integer)

        ' The thread is created here but not started. The caller must call Start.
        m_Thread = New System.Threading.Thread(AddressOf Bounce)
        m_Thread.Name = ColorName
        m_Color = Color.FromName(ColorName)
        m_Pen = New Pen(m_Color)
        m_xPos = xPos
        m_yPos = yPos
        m_ControlToDrawOn = ControlToDrawOn

    End Sub

End Class
