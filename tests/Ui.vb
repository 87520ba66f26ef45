Imports System.Reflection
Imports System.Threading


<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the tests on one thread with a message loop, as the program runs: the default form
''' instances of My.Forms belong to the thread that made them. While a test waits on a modal
''' window, a timer on that thread answers it (message boxes, the file and folder dialogs, the
''' program's own modal forms) and records what it saw.
''' </summary>
Friend Module Ui
    Private mContext As Control
    Private WithEvents mTimer As System.Windows.Forms.Timer

    ''' <summary>Message box texts, in the order they were shown.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>Answers for the next dialogs: a DialogResult for a message box, a path for a
    ''' file or folder dialog, Nothing to cancel one.</summary>
    Public ReadOnly Answers As New Queue(Of Object)
    ''' <summary>What to do with a modal form of the program, by form name; it closes otherwise.</summary>
    Public ReadOnly FormHandlers As New Dictionary(Of String, Action(Of Form))

    Public Sub Run(ByVal action As Action)
        SyncLock Messages
            If mContext Is Nothing Then
                Dim ready As New ManualResetEventSlim()
                Dim t As New Thread(Sub()
                                        mContext = New Control()
                                        mContext.CreateControl()
                                        mTimer = New System.Windows.Forms.Timer With {.Interval = 50}
                                        mTimer.Start()
                                        ready.Set()
                                        Application.Run()
                                    End Sub)
                t.SetApartmentState(ApartmentState.STA)
                t.IsBackground = True
                t.Start()
                ready.Wait()
                ' The message loop ends before the test domain unloads, so the thread is not
                ' aborted inside the X11 poll.
                AddHandler AppDomain.CurrentDomain.DomainUnload, Sub()
                                                                    mContext.BeginInvoke(New MethodInvoker(AddressOf Application.ExitThread))
                                                                    t.Join(5000)
                                                                End Sub
            End If
        End SyncLock
        Dim failure As Exception = Nothing
        mContext.Invoke(Sub()
                            Try
                                action()
                            Catch ex As Exception
                                failure = ex
                            End Try
                        End Sub)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Lets the message loop run until the condition holds or the time is up.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim deadline As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > deadline Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    Private Function Field(ByVal o As Object, ByVal name As String) As FieldInfo
        Dim t As Type = o.GetType()
        Do While t IsNot Nothing
            Dim f As FieldInfo = t.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If f IsNot Nothing Then Return f
            t = t.BaseType
        Loop
        Return Nothing
    End Function

    Private Function NextAnswer() As Object
        Return If(Answers.Count > 0, Answers.Dequeue(), Nothing)
    End Function

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        For Each frm As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            If Not frm.Visible OrElse Not frm.Modal Then Continue For
            Select Case frm.GetType().Name
                Case "MessageBoxForm"
                    Messages.Add(CStr(Field(frm, "msgbox_text").GetValue(frm)))
                    Dim answer As Object = If(Answers.Count > 0 AndAlso TypeOf Answers.Peek() Is DialogResult, Answers.Dequeue(), Nothing)
                    If answer Is Nothing Then
                        Select Case CType(Field(frm, "msgbox_buttons").GetValue(frm), MessageBoxButtons)
                            Case MessageBoxButtons.YesNo, MessageBoxButtons.YesNoCancel : answer = DialogResult.Yes
                            Case MessageBoxButtons.AbortRetryIgnore : answer = DialogResult.Abort
                            Case MessageBoxButtons.RetryCancel : answer = DialogResult.Retry
                            Case Else : answer = DialogResult.OK
                        End Select
                    End If
                    frm.DialogResult = answer
                Case "DialogForm"
                    Dim dlg As Object = Field(frm, "owner").GetValue(frm)
                    Dim path As String = NextAnswer()
                    If path Is Nothing Then
                        frm.DialogResult = DialogResult.Cancel
                    ElseIf TypeOf dlg Is FolderBrowserDialog Then
                        Field(dlg, "selectedPath").SetValue(dlg, path)
                        frm.DialogResult = DialogResult.OK
                    Else
                        CType(Field(dlg, "fileNameComboBox").GetValue(dlg), ComboBox).Text = path
                        GetType(FileDialog).GetMethod("OnClickOpenSaveButton", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dlg, {Nothing, EventArgs.Empty})
                    End If
                Case Else
                    If FormHandlers.ContainsKey(frm.Name) Then FormHandlers(frm.Name)(frm) Else frm.Close()
            End Select
        Next
    End Sub

    ''' <summary>The program's main form, started as the program starts it: the splash, then its timer.</summary>
    Public Function MainForm() As frmObjectConverter
        If Not VBObjectConverter.My.MyProject.Forms.frmObjectConverter.Visible Then
            VBObjectConverter.My.MyProject.Forms.frmObjectConverterStartup.Show()
            WaitFor(Function() VBObjectConverter.My.MyProject.Forms.frmObjectConverter.Visible)
        End If
        Return VBObjectConverter.My.MyProject.Forms.frmObjectConverter
    End Function
End Module


''' <summary>Stand-in databases copied from tests/data into a folder of their own.</summary>
Friend Module Data
    Public Function NewDatabase(Optional ByVal fileName As String = "Orders.mdb") As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "vboc-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim db As String = Path.Combine(dir, fileName)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "Orders.mdb"), db)
        Return db
    End Function

    ''' <summary>Opens the file as a user does: Open, the evaluation message, the file dialog.</summary>
    Public Function OpenDatabase(ByVal db As String) As frmObjectConverter
        Dim frm As frmObjectConverter = MainForm()
        frm.tabSelect.SelectedIndex = 0
        Messages.Clear()
        Answers.Enqueue(db)
        frm.cmdOpen.PerformClick()
        Return frm
    End Function

    ''' <summary>Selects the named items of a list, and only those.</summary>
    Public Sub SelectItems(ByVal list As ListView, ByVal ParamArray names As String())
        For Each item As ListViewItem In list.Items
            item.Selected = names.Contains(item.Text)
        Next
    End Sub
End Module
