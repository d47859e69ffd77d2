' Deletes old or temporary files from five local folders when the OK button is pressed. The OK
' handler runs ProcessCleanUp, which opens a progress window, gets matching files for each folder
' through mobjApp.SearchDirectoryForFiles and deletes them, keeping recent files in three of the
' folders. ProcessCleanUp rethrows every error to the OK handler, which passes it to
' mobjApp.HandleError and turns a name-resolution WebException into an input-error message.
Imports System.IO
Imports System.Net
Imports BS_BO_App_Main
Imports BS_COMM_DIALOGS

Public Class dlgAdminCleanSystem


#Region " ““Save”” Informational Properties "
    ''' <summary>Populate the supplied object with information from the form.</summary>
    ''' <param name="vobjSender">The object to be populated with information from the form.</param>
    Public Overrides Sub InfoSave(ByVal vobjSender As Object)
    End Sub
#End Region
   


#Region "Public Functions"
#End Region


#Region "Event Procedures"
#Region "Controls"

    Private Sub ctlBTN_Cancel_Click(ByVal vobjSender As System.Object, _
                                    ByVal vobjEventArgs As System.EventArgs) Handles ctlBTN_Cancel.Click
        Try
            Me.Close()

        Catch objException As Exception
            mobjApp.HandleError(objException, Me)
            Me.Close()

        Finally
        End Try
    End Sub

    Private Sub ctlBTN_Ok_Click(ByVal vobjSender As System.Object, _
                                ByVal vobjEventArgs As System.EventArgs) Handles ctlBTN_Ok.Click
        Try

            ' The result is set to Cancel before the work starts, so an exception from
            ' ProcessCleanUp leaves it at Cancel; only a normal return reaches the OK assignment
            ' below.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

            ProcessCleanUp()

            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As WebException
            ' A DNS lookup failure is reported as a "[INPUTERROR]"-tagged message rather than the
            ' raw exception; any other web status goes through unchanged.
            If (ex.Status = WebExceptionStatus.NameResolutionFailure) Then
                mobjApp.HandleError(New Exception("[INPUTERROR]This product requires an internet connection to perform an offsite backup."), Me)
            Else
                mobjApp.HandleError(ex, Me)
            End If

        Catch objException As Exception
            mobjApp.HandleError(objException, Me)

        Finally
        End Try
    End Sub

#End Region
#Region "Form"
    Private Sub dlgAdminCleanSystem_Load(ByVal vobjSender As System.Object, ByVal vobjEventArgs As System.EventArgs) Handles MyBase.Load

    End Sub
#End Region

#End Region

#Region "Public Function"
    Function ProcessCleanUp() As Boolean

        Dim blnReturnValue As Boolean = False
        Dim dlgProgress As DlgProgressIndicator = New DlgProgressIndicator

        Try
            Me.ctlBTN_Ok.Enabled = False

            dlgProgress.ctlMessageInfo.text = "Please wait while cleaning up RenroVex files."
            dlgProgress.TopMost = True
            dlgProgress.ctlAuto.Enabled = True
            dlgProgress.Show()

            Dim strMsg As String = "The temporary, error, export and profile files of RenroVex were cleaned up."

            ' These three arrays are parallel: one index gives a folder, its file pattern and its
            ' cutoff date. A Nothing cutoff means files are deleted whatever their age.
            Dim vobjCutOffDate() As Object = New Object(5) {}
            Dim vstrFilePath(5) As String
            Dim vstrSearchSpec(5) As String

            ' If the TEMP variable is unset this is Nothing, and Directory.Exists then returns
            ' False, so the folder is skipped.
            vstrFilePath(0) = Environment.GetEnvironmentVariable("TEMP")
            vstrFilePath(1) = mobjApp.DirTemp
            vstrFilePath(2) = mobjApp.DirLocal & "\ERRORS"
            vstrFilePath(3) = mobjApp.DirLocal & "\Export"
            vstrFilePath(4) = mobjApp.DirLocal & "\Profiles"

            vstrSearchSpec(0) = "*.jpeg"
            vstrSearchSpec(1) = "*.jpeg"
            vstrSearchSpec(2) = "*.txt"
            vstrSearchSpec(3) = "*.exp"
            vstrSearchSpec(4) = "*.config"

            vobjCutOffDate(0) = Nothing
            vobjCutOffDate(1) = Nothing
            ' Cutoff is 15 days before now. For example, on the 20th at noon, files last written
            ' before noon on the 5th are deleted and later ones are kept.
            vobjCutOffDate(2) = DateAdd(DateInterval.Day, -15, System.DateTime.Now)
            vobjCutOffDate(3) = DateAdd(DateInterval.Day, -15, System.DateTime.Now)
            vobjCutOffDate(4) = DateAdd(DateInterval.Day, -15, System.DateTime.Now)

            Dim intIndex As Integer = 0
            Do While (intIndex) <= 4
                If Directory.Exists(vstrFilePath(intIndex)) Then
                    Dim file_list As Stack = New Stack()
                    Dim file_name As String
                    Dim search_spec As String = Path.Combine(vstrFilePath(intIndex), vstrSearchSpec(intIndex))

                    ' Fills file_list with the paths that match the folder's pattern.
                    mobjApp.SearchDirectoryForFiles(file_list, search_spec, False)

                    ' Search the items.
                    For Each file_name In file_list
                        ' Rechecks each path, because a file can disappear between listing and
                        ' deleting.
                        If File.Exists(file_name) Then
                            Dim blnWipe As Boolean = True

                            If vobjCutOffDate(intIndex) IsNot Nothing Then
                                If IsDate(vobjCutOffDate(intIndex)) Then
                                    ' Lastedit datetime
                                    Dim dtLastEdit As DateTime = File.GetLastWriteTime(file_name)
                                    ' A write time equal to or after the cutoff keeps the file;
                                    ' only strictly older files are removed.
                                    If dtLastEdit >= CDate(vobjCutOffDate(intIndex)) Then
                                        blnWipe = False
                                    End If
                                End If
                            End If

                            If blnWipe = True Then
                                ' Clears attributes such as read-only first, since File.Delete
                                ' throws on a read-only file.
                                File.SetAttributes(file_name, FileAttributes.Normal)
                                File.Delete(file_name)
                            End If
                        End If
                    Next
                End If

                intIndex = intIndex + 1
            Loop

            dlgProgress.Close()
            ' Shown only after all five folders finish without an exception.
            MsgBox(strMsg, MsgBoxStyle.Information, mobjApp.ApplicationTitle)


        Catch ex As Exception
            ' Any failure stops the remaining folders, and the progress window is closed before
            ' the error goes to the OK button, which reports it and leaves the result Cancel.
            If dlgProgress.Visible Then
                dlgProgress.Close()
            End If
            ' Rethrows the original exception with its stack trace to the OK handler.
            Throw
        Finally
            ' Assigned in Finally, so the function value is set on every exit path.
            ProcessCleanUp = blnReturnValue
        End Try

    End Function
#End Region

End Class
