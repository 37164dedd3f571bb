' Builds a window that wires events at run time in three ways: one handler shared by three radio
' buttons, three handlers on one button, and a handler added to and removed from an event of a
' library component. Button1 creates the component and subscribes, Button2 asks it to raise its
' event, and Button3 unsubscribes. Main runs the form's message loop.
Option Strict On

Imports System.ComponentModel
Imports ClassLibrary1

''' <summary>
''' Summary description for Form1.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Windows Forms needs its UI thread in a single-threaded apartment.
    ''' </summary>
    <System.STAThreadAttribute()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New Form1())
    End Sub

    ''' <summary>
    ''' Stays Nothing until Button1 is clicked, so Button2 and Button3 return early before that.
    ''' </summary>
    Private EventFiringComponent As ClassLibrary1.Class1EventCS

    Public Sub New()
        '
        ' Required for Windows Form Designer support
        '
        InitializeComponent()

        AddHandler RadioButton1.Click, AddressOf HandleClickOnAnyRadioButton
        AddHandler RadioButton2.Click, AddressOf HandleClickOnAnyRadioButton
        AddHandler RadioButton3.Click, AddressOf HandleClickOnAnyRadioButton

        ' Handlers of one event run in the order they were added, so a click shows the First,
        ' Second and Third messages in turn.
        AddHandler Button4.Click, AddressOf FirstHandlerOfClick
        AddHandler Button4.Click, AddressOf SecondHandlerOfClick
        AddHandler Button4.Click, AddressOf ThirdHandlerOfClick
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        EventFiringComponent = New ClassLibrary1.Class1EventCS
        AddHandler EventFiringComponent.SomethingHappened, AddressOf HandleSomethingHappenedEvent
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If EventFiringComponent Is Nothing Then Return
        EventFiringComponent.CauseComponentToFireEvent()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If EventFiringComponent Is Nothing Then Return
        ' Removal matches the same method on this form; once removed, the component's event no
        ' longer reaches this form.
        RemoveHandler EventFiringComponent.SomethingHappened, AddressOf HandleSomethingHappenedEvent
    End Sub

    Private Sub HandleSomethingHappenedEvent(ByVal WhenItHappened As Date)
        MessageBox.Show("SomethingHappened event received, time = " & WhenItHappened)
    End Sub

    Private Sub HandleClickOnAnyRadioButton(ByVal sender As Object, ByVal e As EventArgs)
        Dim Button As System.Windows.Forms.RadioButton
        ' Only the radio buttons' Click events are wired here, so this cast holds for them.
        Button = CType(sender, System.Windows.Forms.RadioButton)
        MessageBox.Show("Click received from radio button " & Button.Text)
    End Sub

    '
    ' Event handlers for Button #4
    '
    Private Sub FirstHandlerOfClick(ByVal sender As Object, ByVal e As EventArgs)
        MessageBox.Show("First handler of click on multi-handler button")
    End Sub
    Private Sub SecondHandlerOfClick(ByVal sender As Object, ByVal e As EventArgs)
        MessageBox.Show("Second handler of click on multi-handler button")
    End Sub
    Private Sub ThirdHandlerOfClick(ByVal sender As Object, ByVal e As EventArgs)
        MessageBox.Show("Third handler of click on multi-handler button")
    End Sub

End Class 'Form1
