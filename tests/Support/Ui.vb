Imports System.Reflection
Imports System.Threading

''' <summary>
''' Drives the program's own forms as a user would: the program runs on its own UI thread, and the
''' test types into fields, clicks buttons and answers message boxes through that thread.
''' </summary>
Public NotInheritable Class Ui

    Private Const TimeoutMs As Integer = 30000

    Private Shared _thread As Thread
    Private Shared _failure As Exception

    ''' <summary>Runs the program's start (a Sub Main or Application.Run of a form) on a new UI thread.</summary>
    Public Shared Sub Start(program As Action)
        CloseAll()
        ' Mono's file dialog first opens the desktop folder, and with none (a new machine) it says so in a
        ' message box before the dialog shows.
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        _failure = Nothing
        _thread = New Thread(Sub()
                                 Try
                                     program()
                                 Catch ex As Exception
                                     _failure = ex
                                 End Try
                             End Sub)
        _thread.SetApartmentState(ApartmentState.STA)
        _thread.IsBackground = True
        _thread.Start()
    End Sub

    ''' <summary>Starts the program behind the licence check, at the login screen, as Sub Main prepares it.</summary>
    Public Shared Sub StartAtLogin()
        Start(Sub()
                  Application.EnableVisualStyles()
                  GetLog4NetSQLDefaultPath()
                  GetLogOutPutLevel()
                  CreateCustomLog("起動初期処理")
                  If MsgInit() Then Application.Run(New frmLogin())
              End Sub)
    End Sub

    ''' <summary>True when the program's UI thread has ended.</summary>
    Public Shared ReadOnly Property Ended As Boolean
        Get
            Return _thread Is Nothing OrElse Not _thread.IsAlive
        End Get
    End Property

    Public Shared Function WaitEnded() As Boolean
        Return _thread Is Nothing OrElse _thread.Join(TimeoutMs)
    End Function

    ''' <summary>Runs a function on the UI thread and returns its result.</summary>
    Public Shared Function [Get](Of T)(f As Func(Of T)) As T
        Dim target = Anchor()
        If target Is Nothing Then Throw New InvalidOperationException("no window is open" & FailureText())
        Return CType(target.Invoke(f), T)
    End Function

    ''' <summary>Runs an action on the UI thread and waits for it.</summary>
    Public Shared Sub [Do](a As Action)
        [Get](Function()
                  a()
                  Return True
              End Function)
    End Sub

    ''' <summary>
    ''' Starts an action on the UI thread and returns once it has finished or a new window (a message box
    ''' or a dialog that the action opened) has appeared.
    ''' </summary>
    Public Shared Sub Act(a As Action)
        Dim before = OpenForms()
        Dim result = Anchor().BeginInvoke(a)
        Dim limit = DateTime.Now.AddMilliseconds(TimeoutMs)
        Do
            If result.IsCompleted Then
                Thread.Sleep(50)
                Return
            End If
            If OpenForms().Except(before).Any(Function(f) Visible(f)) Then Return
            Thread.Sleep(50)
        Loop While DateTime.Now < limit
        Throw New TimeoutException("the action neither ended nor opened a window")
    End Sub

    Public Shared Sub Click(button As Button)
        Act(Sub() button.PerformClick())
    End Sub

    Public Shared Sub SetText(box As Control, text As String)
        [Do](Sub()
                 box.Focus()
                 box.Text = text
             End Sub)
    End Sub

    ''' <summary>The open forms, in the order they were opened.</summary>
    Public Shared Function OpenForms() As List(Of Form)
        Dim target = Anchor()
        If target Is Nothing Then Return New List(Of Form)
        Try
            Return CType(target.Invoke(Function() Application.OpenForms.Cast(Of Form).ToList()), List(Of Form))
        Catch ex As ObjectDisposedException
            Return New List(Of Form)
        End Try
    End Function

    ''' <summary>Waits until a form of the type is shown, and returns it.</summary>
    Public Shared Function WaitForm(Of T As Form)() As T
        Return CType(WaitFor(Function(f) TypeOf f Is T, GetType(T).Name), T)
    End Function

    Private Shared Function WaitFor(match As Func(Of Form, Boolean), what As String) As Form
        Dim limit = DateTime.Now.AddMilliseconds(TimeoutMs)
        Do
            Dim found = OpenForms().LastOrDefault(Function(f) match(f) AndAlso Visible(f))
            If found IsNot Nothing Then
                Thread.Sleep(100)
                Return found
            End If
            If Ended Then Exit Do
            Thread.Sleep(50)
        Loop While DateTime.Now < limit
        Throw New TimeoutException(what & " did not open; open: " &
                                   String.Join(", ", OpenForms().Select(Function(f) f.GetType().Name & " " & MessageOf(f))) & FailureText())
    End Function

    ''' <summary>
    ''' Waits for the program's message box, answers it with the button of the given result and returns
    ''' its text.
    ''' </summary>
    Public Shared Function Answer(Optional result As DialogResult = DialogResult.OK) As String
        Dim box = WaitFor(Function(f) f.GetType().Name = "MessageBoxForm", "a message box")
        Dim text = MessageOf(box)
        Dim buttons = CType(box.GetType().GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box), Button())
        ' Mono's message box buttons set the result in their Click handlers (DialogResult stays None);
        ' their captions are the result names (OK, Cancel, Yes, No, ...).
        Dim button = buttons.FirstOrDefault(Function(b) b IsNot Nothing AndAlso
                                                (b.DialogResult = result OrElse b.Text = result.ToString()))
        If button Is Nothing Then Throw New InvalidOperationException("the message box has no " & result.ToString() & " button: " & text)
        Act(Sub() button.PerformClick())
        Return text
    End Function

    ''' <summary>
    ''' Waits for the program's file dialog (Mono's own, with its file list), types the full path into its
    ''' file name box and presses its Save/Open button.
    ''' </summary>
    Public Shared Sub ChooseFile(path As String)
        Dim dlg = WaitFor(Function(f) f.Controls.Cast(Of Control).Any(Function(c) c.GetType().Name = "MWFFileView"), "a file dialog")
        Dim nameBox = [Get](Function() AllControls(dlg).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown))
        Dim okButton = [Get](Function() CType(dlg.AcceptButton, Button))
        SetText(nameBox, path)
        Click(okButton)
    End Sub

    ''' <summary>Every control inside a control, children first-level order then their children.</summary>
    Public Shared Function AllControls(top As Control) As List(Of Control)
        Dim list As New List(Of Control)
        For Each c As Control In top.Controls
            list.Add(c)
            list.AddRange(AllControls(c))
        Next
        Return list
    End Function

    ''' <summary>Closes every open window (the program's own close path runs).</summary>
    Public Shared Sub CloseAll()
        If _thread Is Nothing Then Return
        For i = 1 To 20
            Dim forms = OpenForms()
            If forms.Count = 0 Then Exit For
            Dim last = forms.Last()
            If last.GetType().Name = "MessageBoxForm" Then
                Dim buttons = CType(last.GetType().GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(last), Button())
                Dim b = buttons.LastOrDefault(Function(x) x IsNot Nothing AndAlso x.Visible)
                Act(Sub() b.PerformClick())
            Else
                Try
                    Act(Sub() last.Close())
                Catch ex As ObjectDisposedException
                End Try
            End If
        Next
        _thread.Join(5000)
        _thread = Nothing
    End Sub

    Private Shared Function Anchor() As Form
        Dim forms = Application.OpenForms
        For i = forms.Count - 1 To 0 Step -1
            Try
                Dim f = forms(i)
                If f IsNot Nothing AndAlso f.IsHandleCreated AndAlso Not f.IsDisposed Then Return f
            Catch ex As ArgumentOutOfRangeException
            End Try
        Next
        Return Nothing
    End Function

    Private Shared Function Visible(f As Form) As Boolean
        Try
            Return f.IsHandleCreated AndAlso Not f.IsDisposed AndAlso f.Visible
        Catch ex As ObjectDisposedException
            Return False
        End Try
    End Function

    Private Shared Function MessageOf(f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If field Is Nothing Then Return f.Text
        Return CStr(field.GetValue(f))
    End Function

    Private Shared Function FailureText() As String
        If _failure Is Nothing Then Return ""
        Return "; the program failed: " & _failure.ToString()
    End Function

End Class
