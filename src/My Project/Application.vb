Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' GDI+ text rendering: Mono paints the text of an auto-sized label with a 3D border, such
        ''' as the shift box, only that way.
        ''' </summary>
        Protected Shared Shadows ReadOnly Property UseCompatibleTextRendering As Boolean = True

        ''' <summary>
        ''' The print station's window is the main form.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New frmMainMultiple
        End Sub

    End Class

End Namespace
