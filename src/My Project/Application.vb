Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The print station's window is the main form.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New frmMainMultiple
        End Sub

    End Class

End Namespace
