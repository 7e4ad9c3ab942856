Imports System.Threading

''' <summary>
''' Starts SPECview 7.1 once for all tests the way its entry point does (My.MyApplication.Run, main form
''' GUI) on its own UI thread, and runs each test step on that thread, where GUI's default instance lives.
''' Dialogs are answered as a user would: a handler in Dialogs acts in a dialog of that form type when it
''' opens; in a message box the button named in Answer is pressed (the first one when none is named), and
''' its caption and text are kept in Shown.
''' </summary>
Public NotInheritable Class Ui
    Public Shared ReadOnly Shown As New List(Of String)
    ''' <summary>
    ''' The message boxes shown while the program started.
    ''' </summary>
    Public Shared ReadOnly AtStart As New List(Of String)
    Public Shared Answer As String = ""
    Public Shared ReadOnly Dialogs As New Dictionary(Of String, Action(Of Form))   ' set on the UI thread (Ui.Run)
    Private Shared ReadOnly handled As New HashSet(Of Form)
    Private Shared main As Form

    Shared Sub New()
        ' The program's own start has a base directory that ends in a separator, which it appends file
        ' names to; the test runner's domain has none.
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim setup = GetType(AppDomain).GetProperty("SetupInformationNoCopy", flags).GetValue(AppDomain.CurrentDomain)
        setup.GetType().GetField("application_base", flags).SetValue(setup, IO.Path.GetDirectoryName(GetType(Ui).Assembly.Location) & IO.Path.DirectorySeparatorChar)
        Dim t As New Thread(Sub() SPECview_7_1.My.MyProject.Application.Run(New String() {}))
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Dim waited As Integer = 0
        Do While main Is Nothing
            Thread.Sleep(100)
            waited += 100
            If waited > 60000 Then Throw New TimeoutException("main form not shown")
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If TypeOf f Is SPECview_7_1.GUI AndAlso f.IsHandleCreated AndAlso f.Visible Then main = f
            Next
        Loop
        main.Invoke(New Action(Sub()
                                   Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                                   AddHandler timer.Tick, AddressOf AnswerDialogs
                                   timer.Start()
                               End Sub))
        Thread.Sleep(500)
        SyncLock Shown
            AtStart.AddRange(Shown)
        End SyncLock
    End Sub

    Public Shared ReadOnly Property MainForm As SPECview_7_1.GUI
        Get
            Return CType(main, SPECview_7_1.GUI)
        End Get
    End Property

    Public Shared Sub Run(ByVal action As Action)
        Dim failure As Exception = Nothing
        main.Invoke(New Action(Sub()
                                   Try
                                       action()
                                   Catch ex As Exception
                                       failure = ex
                                   End Try
                               End Sub))
        If failure IsNot Nothing Then Throw New Exception("on the UI thread: " & failure.ToString(), failure)
    End Sub

    Public Shared Function Run(Of T)(ByVal f As Func(Of T)) As T
        Dim result As T
        Run(Sub() result = f())
        Return result
    End Function

    ''' <summary>
    ''' Waits, letting the UI thread work, until the condition holds on it.
    ''' </summary>
    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal ms As Integer = 30000)
        Dim sw = Stopwatch.StartNew()
        Do Until Run(condition)
            If sw.ElapsedMilliseconds > ms Then Throw New TimeoutException("condition not reached; shown: " & String.Join(" | ", Shown))
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>Acts once in the next dialog of that form type.</summary>
    Public Shared Sub Once(ByVal name As String, ByVal act As Action(Of Form))
        Run(Sub() Dialogs(name) = Sub(f)
                                      Dialogs.Remove(name)
                                      act(f)
                                  End Sub)
    End Sub

    ''' <summary>
    ''' Common dialogs are CommonDialog+DialogForm under Mono. The next file dialog: type the name, pick the
    ''' filter, Save/Open; the next print dialog: Print (to its default printer).
    ''' </summary>
    Public Shared Sub AnswerFile(ByVal path As String, Optional ByVal filter As Integer = 1)
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Once("DialogForm", Sub(f)
                               Dim d = f.GetType().GetField("owner", flags).GetValue(f)
                               If TypeOf d Is PrintDialog Then
                                   CType(GetType(PrintDialog).GetField("accept_button", flags).GetValue(d), Button).PerformClick()
                                   Return
                               End If
                               CType(GetType(FileDialog).GetField("fileTypeComboBox", flags).GetValue(d), ComboBox).SelectedIndex = filter - 1
                               CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(d), ComboBox).Text = path
                               CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(d), Button).PerformClick()
                           End Sub)
    End Sub

    ''' <summary>The next input box (under Mono a plain Form with a TextBox and OK as its accept button) gets this text, OK.</summary>
    Public Shared Sub TypeIn(ByVal text As String)
        Once("Form", Sub(f)
                         f.Controls.OfType(Of TextBox)().First().Text = text
                         CType(f.AcceptButton, Button).PerformClick()
                     End Sub)
    End Sub

    ''' <summary>
    ''' A dialog that closes and opens again between two timer ticks is answered again.
    ''' </summary>
    Private Shared Sub ForgetWhenHidden(ByVal f As Form)
        Dim onHide As EventHandler = Nothing
        onHide = Sub(s, e)
                     If f.Visible Then Return
                     handled.Remove(f)
                     RemoveHandler f.VisibleChanged, onHide
                 End Sub
        AddHandler f.VisibleChanged, onHide
    End Sub

    Private Shared Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        handled.RemoveWhere(Function(f) Not f.Visible)   ' a default-instance dialog opens again as the same form
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim name As String = f.GetType().Name
            If Dialogs.ContainsKey(name) AndAlso f.Visible AndAlso handled.Add(f) Then
                ForgetWhenHidden(f)
                main.BeginInvoke(New Action(Sub() Dialogs(name)(f)))
            ElseIf name = "MessageBoxForm" AndAlso handled.Add(f) Then
                Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                SyncLock Shown
                    Shown.Add(f.Text & ": " & CStr(f.GetType().GetField("msgbox_text", flags).GetValue(f)))
                End SyncLock
                Dim buttons = CType(f.GetType().GetField("buttons", flags).GetValue(f), Button()).Where(Function(b) b IsNot Nothing).ToList()
                Dim pick = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = Answer)
                If pick Is Nothing Then pick = buttons.FirstOrDefault()
                main.BeginInvoke(New Action(Sub() If pick IsNot Nothing Then pick.PerformClick() Else f.Close()))
            End If
        Next
    End Sub
End Class
