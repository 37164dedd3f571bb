Imports System.Threading


Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Dim i As Integer
            For i = 0 To 7
                ThreadHolder(i).DieNicely = True
                If (Not (ThreadHolder(i).Thread.ThreadState = ThreadState.Unstarted)) Then
                    ThreadHolder(i).Thread.Join()
                End If
            Next
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Form Designer code "

    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.RadioButton8 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(392, 384)
        Me.Button8.Name = "Button8"
        Me.Button8.TabIndex = 18
        Me.Button8.Text = "Die nicely"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(264, 384)
        Me.Button9.Name = "Button9"
        Me.Button9.TabIndex = 19
        Me.Button9.Text = "Set Priority"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(136, 448)
        Me.Button4.Name = "Button4"
        Me.Button4.TabIndex = 13
        Me.Button4.Text = "Sleep"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(392, 416)
        Me.Button5.Name = "Button5"
        Me.Button5.TabIndex = 15
        Me.Button5.Text = "Abort"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(136, 512)
        Me.Button6.Name = "Button6"
        Me.Button6.TabIndex = 16
        Me.Button6.Text = "Interrupt"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(24, 384)
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Start"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(136, 384)
        Me.Button2.Name = "Button2"
        Me.Button2.TabIndex = 11
        Me.Button2.Text = "Suspend"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(136, 416)
        Me.Button3.Name = "Button3"
        Me.Button3.TabIndex = 12
        Me.Button3.Text = "Resume"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(136, 480)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(40, 20)
        Me.TextBox1.TabIndex = 14
        Me.TextBox1.Text = "1000"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 352)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(464, 23)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Status:"
        '
        'RadioButton8
        '
        Me.RadioButton8.ForeColor = System.Drawing.Color.White
        Me.RadioButton8.Location = New System.Drawing.Point(472, 328)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.TabIndex = 8
        Me.RadioButton8.Text = "White"
        '
        'RadioButton5
        '
        Me.RadioButton5.ForeColor = System.Drawing.Color.Magenta
        Me.RadioButton5.Location = New System.Drawing.Point(24, 328)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.TabIndex = 5
        Me.RadioButton5.Text = "Magenta"
        '
        'RadioButton4
        '
        Me.RadioButton4.ForeColor = System.Drawing.Color.Blue
        Me.RadioButton4.Location = New System.Drawing.Point(472, 304)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.TabIndex = 4
        Me.RadioButton4.Text = "Blue"
        '
        'RadioButton7
        '
        Me.RadioButton7.ForeColor = System.Drawing.Color.Yellow
        Me.RadioButton7.Location = New System.Drawing.Point(322, 328)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.TabIndex = 7
        Me.RadioButton7.Text = "Yellow"
        '
        'RadioButton6
        '
        Me.RadioButton6.ForeColor = System.Drawing.Color.Cyan
        Me.RadioButton6.Location = New System.Drawing.Point(176, 328)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.TabIndex = 6
        Me.RadioButton6.Text = "Cyan"
        '
        'RadioButton1
        '
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(24, 304)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 1
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Black"
        '
        'RadioButton3
        '
        Me.RadioButton3.ForeColor = System.Drawing.Color.Green
        Me.RadioButton3.Location = New System.Drawing.Point(320, 304)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.TabIndex = 3
        Me.RadioButton3.Text = "Green"
        '
        'RadioButton2
        '
        Me.RadioButton2.ForeColor = System.Drawing.Color.Red
        Me.RadioButton2.Location = New System.Drawing.Point(176, 304)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.TabIndex = 2
        Me.RadioButton2.Text = "Red"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(591, 287)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(184, 480)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 23)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "ms"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(392, 456)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(152, 40)
        Me.CheckBox1.TabIndex = 21
        Me.CheckBox1.Text = "Call ResetAbort in exception handler? "
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(624, 549)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CheckBox1, Me.Label2, Me.Button9, Me.Button8, Me.Button6, Me.Button5, Me.TextBox1, Me.Button4, Me.Button3, Me.Button2, Me.Button1, Me.Label1, Me.RadioButton8, Me.RadioButton7, Me.RadioButton6, Me.RadioButton5, Me.RadioButton4, Me.RadioButton3, Me.RadioButton2, Me.RadioButton1, Me.GroupBox1})
        Me.Name = "Form1"
        Me.Text = "Advanced Thread Demo VB"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
