''' <summary>
''' The application's folders, product and entry settings, main window and error handling.
''' </summary>
Public Class ApplicationInfo
    Private mstrDirLocal As String = ""
    Public DirStartup As String = ""
    Public DirDatabase As String = ""
    Public mobjFormMain As System.Windows.Forms.Form

    Public FlagEntryExactTime As Boolean = False
    Public FlagEntryDecimalDegrees As Boolean = True
    Public FlagEntryDecimalMinutes As Boolean = False

    Public PRODUCT_DATETIME As Date
    Public PRODUCT_TYPE_ID As Integer
    Public PRODUCT_NODAYS_TRIAL As Integer

    Public DefaultFont As Font = System.Drawing.SystemFonts.DefaultFont

    ''' <summary>The folder of the program's data: settings, database, errors, exports and profiles.</summary>
    Public Property DirLocal() As String
        Get
            Return mstrDirLocal
        End Get
        Set(ByVal vstrValue As String)
            mstrDirLocal = vstrValue
        End Set
    End Property

    ''' <summary>The folder for the program's temporary images.</summary>
    Public ReadOnly Property DirTemp() As String
        Get
            Return Path.Combine(DirLocal, "TEMP")
        End Get
    End Property

    ''' <summary>
    ''' The main window's title; before the main window exists, the title the program's assembly
    ''' gives for it.
    ''' </summary>
    Public ReadOnly Property ApplicationTitle() As String
        Get
            If mobjFormMain IsNot Nothing Then Return mobjFormMain.Text
            Dim lobjAssembly As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
            If lobjAssembly IsNot Nothing Then
                For Each lobjTitle As Reflection.AssemblyTitleAttribute In lobjAssembly.GetCustomAttributes(GetType(Reflection.AssemblyTitleAttribute), False)
                    Return lobjTitle.Title
                Next
            End If
            Return System.Windows.Forms.Application.ProductName
        End Get
    End Property

    ''' <summary>
    ''' Tells the user about an error. A message marked "[INPUTERROR]" is shown as it is; any
    ''' other error is shown with its details and also written to a file in DirLocal\ERRORS.
    ''' </summary>
    Public Sub HandleError(ByVal vobjException As Exception, ByVal vobjForm As System.Windows.Forms.Form)
        Const lstrINPUTERROR As String = "[INPUTERROR]"
        Dim lstrMessage As String = vobjException.Message
        Dim lintPosition As Integer = lstrMessage.IndexOf(lstrINPUTERROR)

        If lintPosition >= 0 Then
            lstrMessage = lstrMessage.Substring(lintPosition + lstrINPUTERROR.Length)
            System.Windows.Forms.MessageBox.Show(vobjForm, lstrMessage, ApplicationTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        Else
            Try
                Dim lstrFolder As String = Path.Combine(DirLocal, "ERRORS")
                Directory.CreateDirectory(lstrFolder)
                File.WriteAllText(Path.Combine(lstrFolder, "ERROR-" & Date.Now.ToString("yyyyMMdd-HHmmss-fff") & ".txt"), _
                    Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & Environment.NewLine & vobjException.ToString())
            Catch
                ' The message below is still shown when the log cannot be written.
            End Try
            System.Windows.Forms.MessageBox.Show(vobjForm, "An error occurred:" & Environment.NewLine & Environment.NewLine & lstrMessage, ApplicationTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Pushes onto robjFiles each file that matches vstrSearchSpec (a folder and a file pattern),
    ''' and with vbolRecursive the matching files of every folder below it.
    ''' </summary>
    Public Sub SearchDirectoryForFiles(ByVal robjFiles As Stack, ByVal vstrSearchSpec As String, ByVal vbolRecursive As Boolean)
        Dim lstrFolder As String = Path.GetDirectoryName(vstrSearchSpec)
        Dim lstrPattern As String = Path.GetFileName(vstrSearchSpec)
        If Not Directory.Exists(lstrFolder) Then Exit Sub
        Dim lobjSearchOption As SearchOption
        If vbolRecursive Then
            lobjSearchOption = SearchOption.AllDirectories
        Else
            lobjSearchOption = SearchOption.TopDirectoryOnly
        End If
        For Each lstrFile As String In Directory.GetFiles(lstrFolder, lstrPattern, lobjSearchOption)
            robjFiles.Push(lstrFile)
        Next
    End Sub

    ''' <summary>The hardware address of the first network card that has one, or "".</summary>
    Public Function GetPhysicalAddress() As String
        For Each lobjCard As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            Dim lstrAddress As String = lobjCard.GetPhysicalAddress().ToString()
            If lstrAddress.Length > 0 AndAlso lstrAddress.Trim("0"c).Length > 0 Then Return lstrAddress
        Next
        Return ""
    End Function
End Class
