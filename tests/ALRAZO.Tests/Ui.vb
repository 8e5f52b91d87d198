Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one UI thread with a message loop, as on the terminal, and answers
''' the message boxes they show: each text is kept in Messages, Yes/No boxes get YesNoAnswer, and
''' other modal forms go to OnModal (a test's own handler) or are cancelled.
''' </summary>
Public NotInheritable Class Ui
    Private Shared uiThread As Thread
    Private Shared invoker As Control
    Private Shared ReadOnly TextField As FieldInfo = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic).GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
    Private Shared ReadOnly ButtonsField As FieldInfo = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic).GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance)

    Public Shared ReadOnly Messages As New List(Of String)
    Public Shared YesNoAnswer As DialogResult = DialogResult.Yes
    Public Shared OnModal As Func(Of Form, Boolean)

    Private Sub New()
    End Sub

    ''' <summary>Clears the kept messages and handlers before a test.</summary>
    Public Shared Sub Reset()
        SyncLock Messages
            Messages.Clear()
        End SyncLock
        YesNoAnswer = DialogResult.Yes
        OnModal = Nothing
    End Sub

    Private Shared Sub Start()
        Dim ready As New ManualResetEvent(False)
        uiThread = New Thread(Sub()
                                  invoker = New Control()
                                  invoker.CreateControl()
                                  Dim h As IntPtr = invoker.Handle
                                  Dim timer As New System.Windows.Forms.Timer With {.Interval = 40}
                                  AddHandler timer.Tick, AddressOf AnswerModals
                                  timer.Start()
                                  ready.Set()
                                  Do  ' the program's Application.Exit ends a message loop: start the next one
                                      Application.Run()
                                  Loop
                              End Sub)
        uiThread.IsBackground = True
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>Runs action on the UI thread and waits for it; its exception is thrown here.</summary>
    Public Shared Sub Run(ByVal action As Action)
        If uiThread Is Nothing Then Start()
        Dim failure As Exception = Nothing
        invoker.Invoke(New MethodInvoker(Sub()
                                             Try
                                                 action()
                                             Catch ex As Exception
                                                 failure = ex
                                             End Try
                                         End Sub))
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Public Shared Function Run(Of T)(ByVal func As Func(Of T)) As T
        Dim result As T = Nothing
        Run(Sub() result = func())
        Return result
    End Function

    ''' <summary>Opens a screen as the program does (New, Show) and lets its Load finish.</summary>
    Public Shared Function Open(Of T As {Form, New})() As T
        Dim f As T = Run(Function()
                             Dim x As New T
                             x.Show()
                             Return x
                         End Function)
        Pump(100)
        Return f
    End Function

    ''' <summary>Lets posted messages and timers run for a while on the UI thread.</summary>
    Public Shared Sub Pump(Optional ByVal milliseconds As Integer = 200)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Run(Sub()
                Do
                    Application.DoEvents()
                    Thread.Sleep(10)
                Loop While Now < until
            End Sub)
    End Sub

    Public Shared Function MessageShown(ByVal part As String) As Boolean
        SyncLock Messages
            Return Messages.Any(Function(m) m.Contains(part))
        End SyncLock
    End Function

    Private Shared Sub AnswerModals(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                SyncLock Messages
                    Messages.Add(CStr(TextField.GetValue(f)))
                End SyncLock
                Dim buttons As MessageBoxButtons = CType(ButtonsField.GetValue(f), MessageBoxButtons)
                f.DialogResult = If(buttons = MessageBoxButtons.YesNo, YesNoAnswer, DialogResult.OK)
            ElseIf f.Modal Then
                If OnModal Is Nothing OrElse Not OnModal(f) Then f.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub
End Class

Public Module TestEvents
    ''' <summary>
    ''' Raises a control's event (OnGotFocus, OnClick, OnKeyDown, ...) as the control itself does.
    ''' </summary>
    Public Sub Raise(ByVal c As Control, ByVal onEvent As String, Optional ByVal e As EventArgs = Nothing)
        c.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {If(e, EventArgs.Empty)})
    End Sub
End Module
