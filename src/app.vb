Imports System.Drawing.Color, System.Windows.Forms.Application, System.IO.Path
Imports System.Reflection

Public Class app
    Shared NewestVersion As Version 'Stores the version No. of the newest version

    Friend Const StandardUnit As Integer = 50 '定义标准坐标单位的像素数
    Friend Shared StartupPath As String = Application.StartupPath '程序所在目录
    ''' <summary>
    ''' Ends with a separator, so file names can be appended directly.
    ''' </summary>
    Friend Shared UpdatePath As String = Combine(StartupPath, "update") & [DirectorySeparatorChar] '获取升级组件所在目录
    Friend Shared GUI As New frmMain  '定义主窗体
    Friend Shared Resources As New System.Resources.ResourceManager("FunctionDrawer.Resources", Assembly.GetExecutingAssembly())
    Friend Shared Function GetRandomColour() As Color
        Dim R As New Random()
        ' Next's upper bound is exclusive, so each channel ranges 0 to 254; alpha is fixed at 255,
        ' fully opaque.
        Return Color.FromArgb(255, R.Next(0, 255), R.Next(0, 255), R.Next(0, 255))
    End Function 'GetRandomColour

    ''' <summary>程序入口</summary>
    ''' <param name="args"></param>
    ''' <remarks></remarks>
    Public Shared Sub Main(ByVal args As String())
        EnableVisualStyles()
        'Load Settings
        Settings.Load()
        'Check if update is available
        If Settings.AutoUpdate Then Update(True)
        '读曲线组
        Sets.SetWorker.ReadSetFile()
        '显示主窗体
        GUI.ShowDialog()
        '保存数据
        Settings.Save()
        ' Runs only after the main window closes, since ShowDialog blocks until then.
        Sets.SetWorker.WriteSetFile()
    End Sub 'Main

#Region "Update"

    ''' <summary>
    ''' Reads the newest version number from version.txt at the update URL and starts the update
    ''' component when it is newer than this program. AllowReplace tells the component whether the
    ''' program's files may be replaced now.
    ''' </summary>
    Friend Shared Sub Update(ByVal AllowReplace As Boolean)
        Try
            NewestVersion = New Version(New Net.WebClient().DownloadString(Settings.UpdateURL & "version.txt").Trim())
        Catch ex As Net.WebException
            MessageBox.Show(My.Resources.NoInternet, "FunctionDrawer", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try
        If NewestVersion > My.Application.Info.Version Then
            Process.Start(UpdatePath & "Update.exe", String.Format(My.Resources.UpdateArgs, NewestVersion, StartupPath, AllowReplace))
        End If
    End Sub

#End Region
End Class 'app
