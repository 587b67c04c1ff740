Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports Microsoft.Win32

' The tests share the registry key, the clipboard and the display, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module TestHelpers
    Public Const KeyPath As String = "SOFTWARE\Quamenex\CamCam"

    ''' <summary>Runs body on an STA thread, as the program's own Main is, and rethrows its failure.</summary>
    Public Sub Sta(body As Action)
        Dim failure As Exception = Nothing
        Dim worker As New Thread(Sub()
                                     Try
                                         body()
                                     Catch ex As Exception
                                         failure = ex
                                     End Try
                                 End Sub)
        worker.SetApartmentState(ApartmentState.STA)
        worker.Start()
        worker.Join()
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Sets the history value (Nothing removes it) for the body, then puts back what was there.</summary>
    Public Sub WithHistory(history As String, body As Action)
        Dim existed As Boolean = Registry.CurrentUser.OpenSubKey(KeyPath) IsNot Nothing
        Dim saved As Object = Registry.GetValue("HKEY_CURRENT_USER\" & KeyPath, "history", Nothing)
        Try
            SetHistory(history)
            Sta(body)
        Finally
            If existed Then SetHistory(saved) Else Registry.CurrentUser.DeleteSubKeyTree(KeyPath, False)
        End Try
    End Sub

    Public Sub SetHistory(history As Object)
        Using regKey As RegistryKey = Registry.CurrentUser.CreateSubKey(KeyPath)
            If history Is Nothing Then regKey.DeleteValue("history", False) Else regKey.SetValue("history", history)
        End Using
    End Sub

    ''' <summary>Clicks the control as a user would, through its Click handlers.</summary>
    Public Sub ClickOn(target As Control)
        Assert.True(target.FindForm() IsNot Nothing AndAlso target.Visible, target.Name & " is not shown on a form")
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    ''' <summary>Clicks the control and returns the text of the message box it shows (Nothing for none), closing it.</summary>
    Public Function MessageOnClick(target As Control) As String
        Dim shown As String = Nothing
        Dim closer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) Not TypeOf f Is CamCamURLHistory.Main).ToArray()
                                        ' Mono's message box keeps its text in this field.
                                        shown = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                                        box.Close()
                                    Next
                                End Sub
        closer.Start()
        ClickOn(target)
        closer.Dispose()
        Return shown
    End Function
End Module
