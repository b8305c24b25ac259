Namespace My

    ''' <summary>
    ''' The program's start: frmMain is the main form.
    ''' </summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.HisView.frmMain
        End Sub

    End Class

End Namespace
