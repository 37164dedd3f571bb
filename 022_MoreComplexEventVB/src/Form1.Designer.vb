Partial Class Form1
    Inherits System.Windows.Forms.Form
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Private components As System.ComponentModel.IContainer

    '''<summary>
    ''' Clean up any resources being used.
    '''</summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '''<summary>
    '''Required method for Designer support - do not modify 
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(24, 16)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(152, 48)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Create event component and hook up event handler"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(24, 88)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(152, 48)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Call method that causes event"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(24, 160)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(152, 48)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Remove handler"
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(232, 48)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 3
        Me.RadioButton1.Text = "RadioButton1"
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(232, 80)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.TabIndex = 4
        Me.RadioButton2.Text = "RadioButton2"
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(232, 112)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.TabIndex = 5
        Me.RadioButton3.Text = "RadioButton3"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(216, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(208, 136)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "A click event on any of these is handled by the same event handler"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(216, 184)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(152, 48)
        Me.Button4.TabIndex = 7
        Me.Button4.Text = "A click on this button is handled by three separate handlers"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(448, 261)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Button4, Me.RadioButton3, Me.RadioButton2, Me.RadioButton1, Me.Button3, Me.Button2, Me.Button1, Me.GroupBox1})
        Me.Name = "Form1"
        Me.Text = "More Complex Event Demo VB"
        Me.ResumeLayout(False)

    End Sub

End Class
