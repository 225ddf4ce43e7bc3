Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the tests' window code on one thread, as the program does (the forms' default instances
''' belong to a thread), and answers the modal dialogs that the code under test opens.
''' </summary>
Friend Module Ui

    Private ReadOnly work As New BlockingCollection(Of Action)
    Private ReadOnly uiThread As Thread = StartThread()

    Private Function StartThread() As Thread
        Dim t As New Thread(Sub()
                                For Each action In work.GetConsumingEnumerable()
                                    action()
                                Next
                            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    Sub Run(body As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>A form's default instance, shown as Main shows it.</summary>
    Function Open(name As String) As Form
        Dim form = CType(CallByName(Global.BraroRex.My.MyProject.Forms, name, CallType.Get), Form)
        form.Show()
        Return form
    End Function

    ''' <summary>Raises a control's Click (or, with "OnDoubleClick", DoubleClick) as the mouse does, for controls without PerformClick.</summary>
    Sub RaiseClick(target As Control, Optional handler As String = "OnClick")
        GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    Function Part(Of T As Control)(form As Control, name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Calls reply with the next modal dialog of the kind (its class name) on this thread.</summary>
    Private Sub Answer(kind As String, reply As Action(Of Form))
        Dim t As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim dialog = OpenDialog(kind)
                               If dialog Is Nothing Then Return
                               t.Dispose()
                               reply(dialog)
                           End Sub
        t.Start()
    End Sub

    ' Mono's file and folder dialogs are not in Application.OpenForms: look through all windows.
    Private Function OpenDialog(kind As String) As Form
        Dim hwnd = GetType(Form).Assembly.GetType("System.Windows.Forms.Hwnd")
        Dim windows = CType(hwnd.GetField("windows", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Collections.Hashtable)
        For Each window In windows.Values.Cast(Of Object).ToList()
            Dim f = TryCast(Control.FromHandle(CType(hwnd.GetProperty("Handle").GetValue(window), IntPtr)), Form)
            If f IsNot Nothing AndAlso f.Visible AndAlso f.Modal AndAlso f.GetType().Name = kind Then Return f
        Next
        Return Nothing
    End Function

    Private Function Field(owner As Object, name As String) As Object
        Dim type = owner.GetType()
        Do Until type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance) IsNot Nothing
            type = type.BaseType
        Loop
        Return type.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner)
    End Function

    ''' <summary>Answers the next file dialog with path, or the next folder dialog with folder.</summary>
    Sub Choose(path As String)
        Answer("DialogForm", Sub(dialog)
                                 Dim owner = Field(dialog, "owner")
                                 If TypeOf owner Is FolderBrowserDialog Then
                                     CType(owner, FolderBrowserDialog).SelectedPath = path
                                     dialog.DialogResult = DialogResult.OK
                                 Else
                                     CType(Field(owner, "fileNameComboBox"), ComboBox).Text = path
                                     CType(Field(owner, "openSaveButton"), Button).PerformClick()
                                 End If
                             End Sub)
    End Sub

    ''' <summary>Confirms the next message box; the function returned gives its text.</summary>
    Function Confirm() As Func(Of String)
        Dim text As String = Nothing
        Answer("MessageBoxForm", Sub(dialog)
                                     text = CStr(Field(dialog, "msgbox_text"))
                                     dialog.Close()
                                 End Sub)
        Return Function() text
    End Function

End Module
