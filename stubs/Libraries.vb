' Stand-in for the EPRO and CODERiT.Logger libraries, which no registry serves: only what Uninstaller calls.
Namespace Global.EPRO.Library.v3._5
    Public Class EIO
        Private Shared ReadOnly Separators As Char() = {"\"c, "/"c}

        Public Shared Function getDirectoryFullPath(Path As String) As String
            Return Path.Substring(0, Math.Max(Path.LastIndexOfAny(Separators), 0))
        End Function

        ' The folder that holds Path: its full path, or its own name.
        Public Shared Function GetDirectoryName(Path As String, FullPath As Boolean) As String
            Return If(FullPath, getDirectoryFullPath(Path), getFileName(getDirectoryFullPath(Path)))
        End Function

        Public Shared Function getFileName(Path As String) As String
            Return Path.Substring(Path.LastIndexOfAny(Separators) + 1)
        End Function
    End Class
End Namespace

Namespace Global.EPRO.Library.v3._5.AppConfigurations
    Public Class Framework
        Inherits ApplicationServices.WindowsFormsApplicationBase

        Public Enum ShutdownModes
            AllFormsClosed
        End Enum

        Public Sub New(Form As Form, Mode As ShutdownModes, VisualStyles As Boolean, SingleInstance As Boolean, SaveSettings As Boolean)
            MainForm = Form
            ShutdownStyle = ApplicationServices.ShutdownMode.AfterAllFormsClose
            EnableVisualStyles = VisualStyles
            IsSingleInstance = SingleInstance
            SaveMySettingsOnExit = SaveSettings
            Run(Environment.GetCommandLineArgs().Skip(1).ToArray())
        End Sub
    End Class
End Namespace

Namespace Global.EPRO.WaitAsyncMgr
    Public Class WaitAsync
        Inherits Form

        Public Sub New(Title As String, Message As String)
            Text = Title
            Controls.Add(New Label With {.Text = Message, .Dock = DockStyle.Fill})
        End Sub

        Public Sub WaitDisplay(Milliseconds As Integer)
            Show()
            Application.DoEvents()
            Threading.Thread.Sleep(Milliseconds)
        End Sub
    End Class
End Namespace

Namespace Global.CODERiT.Logger.v._3._5
    Public Class Log1
        Public Enum Modes
            RootLog
        End Enum

        Public Sub New(Owner As Type)
        End Sub

        Public Function Load(Mode As Modes, Enabled As Boolean) As Log1
            Return Me
        End Function
    End Class
End Namespace
