' Test helper: answers the modal dialogs that the code under test opens with ShowDialog.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module FormDriver

    ''' <summary>
    ''' Clicks the button and runs act on the dialog of type T that it opens, from a timer inside the
    ''' dialog's own loop. A failure in act closes the dialog and is thrown here.
    ''' </summary>
    Public Sub ClickAndAnswer(Of T As Form)(ByVal button As Button, ByVal act As Action(Of T), Optional ByVal which As Func(Of T, Boolean) = Nothing)
        Answer(AddressOf button.PerformClick, act, which, button.Text)
    End Sub

    ''' <summary>Runs trigger and acts on the dialog of type T that it opens, as ClickAndAnswer does.</summary>
    Public Sub Answer(Of T As Form)(ByVal trigger As Action, ByVal act As Action(Of T), Optional ByVal which As Func(Of T, Boolean) = Nothing, Optional ByVal what As String = "the action")
        Dim failure As Exception = Nothing
        Dim answered As Boolean = False
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If TypeOf f Is T AndAlso f.Visible AndAlso (which Is Nothing OrElse which(DirectCast(f, T))) Then
                        timer.Stop()
                        answered = True
                        Try
                            act(DirectCast(f, T))
                        Catch ex As Exception
                            failure = ex
                            f.Close()
                        End Try
                        Return
                    End If
                Next
            End Sub
        timer.Start()
        trigger()
        timer.Stop()
        If failure IsNot Nothing Then Throw New Exception("answering " & GetType(T).Name & " failed", failure)
        If Not answered Then Throw New Exception(what & " opened no " & GetType(T).Name)
    End Sub

    Private messageBoxTimer As Timer

    ''' <summary>Closes the next message box (a later call takes over from an earlier one), after keeping its text in the returned list.</summary>
    Public Function AnswerMessageBox() As List(Of String)
        Dim texts As New List(Of String)
        If messageBoxTimer IsNot Nothing Then messageBoxTimer.Stop()
        Dim timer As New Timer With {.Interval = 50}
        messageBoxTimer = timer
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                        timer.Stop()
                        texts.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                        f.Close()
                        Return
                    End If
                Next
            End Sub
        timer.Start()
        Return texts
    End Function

    ''' <summary>Clicks the button and picks the given files (full paths) in the file dialog that it opens.</summary>
    Public Sub ClickAndChooseFiles(ByVal button As Button, ByVal ParamArray files() As String)
        Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' Mono's file dialog starts on the desktop folder and refuses every name while that folder is missing.
        IO.Directory.CreateDirectory(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Desktop"))
        ClickAndAnswer(Of Form)(button,
            Sub(f)
                Dim dialog As Object = f.GetType().GetField("owner", Hidden).GetValue(f)
                Dim fields As Type = GetType(FileDialog)
                CType(fields.GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox).Text = If(files.Length = 1, files(0), String.Join(" ", files.Select(Function(n) """" & n & """")))
                CType(fields.GetField("openSaveButton", Hidden).GetValue(dialog), Button).PerformClick()
            End Sub, Function(f) f.GetType().Name = "DialogForm")
    End Sub

    ''' <summary>A private part of a form, such as a control that the designer declared Private.</summary>
    Public Function Part(Of T)(ByVal owner As Object, ByVal name As String) As T
        Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
        Dim member As Reflection.PropertyInfo = owner.GetType().GetProperty(name, Hidden)
        Return DirectCast(If(member IsNot Nothing, member.GetValue(owner), owner.GetType().GetField(name, Hidden).GetValue(owner)), T)
    End Function

    ''' <summary>Lets the UI thread handle what is pending.</summary>
    Public Sub Pump(Optional ByVal milliseconds As Integer = 100)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < until
    End Sub

End Module
