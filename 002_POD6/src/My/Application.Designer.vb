Namespace My
    ''' <summary>
    ''' The start: the compiler's My template supplies Main, My.Application and My.Forms, and the
    ''' main form is the default MainFrm instance that other views reach as MainFrm.
    ''' </summary>
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.POD6.MainFrm
        End Sub
    End Class
End Namespace
