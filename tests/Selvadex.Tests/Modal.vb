<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the modal windows that a step opens, as a user would: Mono draws message boxes and file
''' dialogs as managed forms, so a timer on the same thread finds them while they are modal.
''' </summary>
Module Modal

    ''' <summary>
    ''' Runs step. Each message box is closed and its text returned; each file dialog gets the next of
    ''' files typed into it, or is cancelled where that is Nothing.
    ''' </summary>
    Function Answer(ByVal [step] As Action, ByVal ParamArray files() As String) As List(Of String)
        Dim said As New List(Of String)
        Dim typed As New Queue(Of String)(files)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each shown As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If shown.GetType().Name = "MessageBoxForm" Then
                            said.Add(Field(shown, "msgbox_text"))
                            shown.Close()
                        ElseIf shown.GetType().Name = "DialogForm" Then
                            Dim dialog As Object = Field(shown, "owner")
                            Dim file As String = typed.Dequeue()
                            If file Is Nothing Then
                                CType(Field(dialog, "cancelButton"), Button).PerformClick()
                            Else
                                CType(Field(dialog, "fileNameComboBox"), ComboBox).Text = file
                                CType(Field(dialog, "openSaveButton"), Button).PerformClick()
                            End If
                        End If
                    Next
                End Sub
            timer.Start()
            [step]()
        End Using
        Return said
    End Function

    Private Function Field(ByVal owner As Object, ByVal name As String) As Object
        Dim type As Type = owner.GetType()
        Do Until type.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic) IsNot Nothing
            type = type.BaseType
        Loop
        Return type.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(owner)
    End Function

End Module
