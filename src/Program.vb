' Runs an uninstaller in two stages. When the ini file's folder is not under C:\Windows\Temp, Main
' copies the executable's whole folder into a randomly named folder there and starts that copy
' with the same command line. The copy finds itself under the temp path, shows a wait box and then
' opens the main form. Both stages first set up the shared ini loader.
Imports System.IO
Imports System.IO.Path
Imports EPRO.Library.v3._5
Imports EPRO.Library.v3._5.AppConfigurations
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports EPRO.WaitAsyncMgr
Imports Uninstaller.INIs
Imports CODERiT.Logger.v._3._5

Class Program

#Region "Application Static Member Access"
    Private Shared _UnInstallerIniLoader As UninstallerINI
    Public Shared ReadOnly Property UnInstallerIniLoader() As UninstallerINI
        Get
            Return _UnInstallerIniLoader
        End Get
    End Property
    Public Shared ReadOnly Property ApplicationPath() As String

        Get
            Return FileIO.FileSystem.GetParentPath(Application.ExecutablePath)
        End Get

    End Property
#End Region

    ''' <summary>
    ''' Built when the type initializes, so the logger already exists when Main starts.
    ''' </summary>
    Private Shared _Logger As Log1 = New Log1(GetType(Program)).Load(Log1.Modes.RootLog, True)
    Public Shared ReadOnly Property Logger() As Log1
        Get
            Return Program._Logger
        End Get
    End Property

    <STAThread()>
    Shared Sub Main()

        ' Moves the working directory to the executable's folder so that relative paths resolve
        ' there in either stage.
        ChDir(FileIO.FileSystem.GetParentPath(Application.ExecutablePath))

        _UnInstallerIniLoader = New UninstallerINI(String.Format("{0}\UninstallerINI.ini", Application.StartupPath))


        ' This test picks the stage. It is a case-insensitive substring match, so any folder path
        ' containing the temp path counts as the copied stage.
        If EIO.getDirectoryFullPath(UnInstallerIniLoader.INIFileFullPath).IndexOf("C:\Windows\Temp", StringComparison.OrdinalIgnoreCase) < 0 Then

            Dim RelativeInstallerPath As String = UnInstallerIniLoader("")

            ' For example, "setup.exe" becomes "\setup.exe", so joining it to the ini folder below
            ' gives "folder\setup.exe".
            If Not RelativeInstallerPath.StartsWith("\") AndAlso Not RelativeInstallerPath.StartsWith("/") Then RelativeInstallerPath = "\" & RelativeInstallerPath

            Dim SetupPath As String = EIO.getDirectoryFullPath(UnInstallerIniLoader.INIFileFullPath) & RelativeInstallerPath

            If File.Exists(SetupPath) Then SetupPath = New FileInfo(SetupPath).FullName

            ' The whole folder is copied, so the ini file travels with the executable, into a new
            ' folder of random name that no other user can have made first.
            Dim TempFolder As String = GetRandomFileName()
            FileIO.FileSystem.CopyDirectory(FileIO.FileSystem.GetParentPath(Application.ExecutablePath), "C:\Windows\Temp\" & TempFolder & "\" & EIO.GetDirectoryName(Application.ExecutablePath, False), True)

            ' Command passes the original arguments through unchanged to the relaunched copy.
            Process.Start(String.Format("C:\Windows\Temp\{2}\{0}\{1}", EIO.GetDirectoryName(Application.ExecutablePath, False), EIO.getFileName(Application.ExecutablePath), TempFolder), Command)
        Else

            Dim waitAsync As New WaitAsync("Please Wait", "Loading ...")
            waitAsync.WaitDisplay(3000)
            waitAsync.Dispose()
            ' Builds the application around FrmMain, with AllFormsClosed as its shutdown mode.
            Dim appFrmwrk As New Framework(New Forms.FrmMain(), Framework.ShutdownModes.AllFormsClosed, True, False, False)

        End If

    End Sub
End Class
