Namespace Forms
    Public Class FrmMain
        Inherits Form

        ''' <summary>
        ''' Only the window title is set, so the form starts with no controls.
        ''' </summary>
        Public Sub New()
            Text = "Uninstaller"
        End Sub
    End Class
End Namespace
