<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers each modal window that the code under test opens, as a user would, and keeps what it
''' said: a message box's text, else the window's title.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Public ReadOnly Said As New List(Of String)
    Private ReadOnly tmrAnswer As New Timer With {.Interval = 50}

    Public Sub New(ByVal dlgAnswer As DialogResult)
        AddHandler tmrAnswer.Tick,
            Sub()
                For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToList
                    Dim fldText As Reflection.FieldInfo = frmOpen.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Said.Add(If(fldText Is Nothing, frmOpen.Text, CStr(fldText.GetValue(frmOpen))))
                    frmOpen.DialogResult = dlgAnswer
                Next
            End Sub
        tmrAnswer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrAnswer.Dispose()
    End Sub

End Class
