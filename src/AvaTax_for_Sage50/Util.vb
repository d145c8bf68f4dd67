Namespace AvaTax_for_Sage50
''' <summary>
''' Helpers around a service call: a wait cursor and a status text while it runs, and the error
''' box when it fails.
''' </summary>
Module Util

    ''' <summary>
    ''' Shows the wait cursor and a status text before a service call.
    ''' </summary>
    Friend Sub PreMethodCall(ByVal Form As Form, ByVal Status As Label)
        Form.Cursor = Cursors.WaitCursor
        Status.Text = "Calling the AvaTax service..."
        Status.Refresh()
    End Sub

    ''' <summary>
    ''' Restores the cursor and clears the status text. Calling it twice does no harm.
    ''' </summary>
    Friend Sub PostMethodCall(ByVal Form As Form, ByVal Status As Label)
        Form.Cursor = Cursors.Default
        Status.Text = ""
    End Sub

    ''' <summary>
    ''' An error box with the exception's message and, when there is one, its inner exception's.
    ''' </summary>
    Friend Sub ShowError(ByVal ex As Exception)
        Dim Text As String = ex.Message
        If ex.InnerException IsNot Nothing Then Text = Text & vbCrLf & vbCrLf & ex.InnerException.Message
        MessageBox.Show(Text, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' The tax service adapter's config file beside the program.
    ''' </summary>
    Friend Function ConfigFileName() As String
        Return IO.Path.Combine(Application.StartupPath, "Avalara.AvaTax.Adapter.dll.config")
    End Function

End Module
End Namespace
