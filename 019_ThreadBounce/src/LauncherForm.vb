' Declares the launcher window's designer controls (a group box, eight radio buttons, eleven
' buttons, a label and a text box) and its state for bouncing threads: an array of
' CBounceThreadHolder with a selected index, a random generator, and a mutex, a manual-reset event
' and an auto-reset event. Its shared Main is the entry point and runs the message loop with a
' Form1 window.
Imports System.Threading
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Public Class LauncherForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Windows Forms needs the UI thread to run in a single-threaded apartment.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()

        ' Application.Run blocks until that form closes, and then Main returns.
        System.Windows.Forms.Application.Run(New Form1())
    End Sub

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
    ''' <summary>
    ''' Declared with no As clause, so this field is typed Object.
    ''' </summary>
    Dim LoadFinished
    Dim Mutex As System.Threading.Mutex
    Dim ManualEvent As System.Threading.ManualResetEvent
    Dim AutoEvent As System.Threading.AutoResetEvent


End Class
