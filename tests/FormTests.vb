Imports System.Reflection
Imports System.Threading

' The tests share the saved settings and one X display: they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's own main form, its default instance, on the tests' UI thread. Message
''' boxes and the folder dialog are modal; a timer closes them.
''' </summary>
Public Module FormDriver

    Private ReadOnly Scenarios As New Concurrent.BlockingCollection(Of Action)
    Private ReadOnly UiThread As Thread = StartUiThread()

    ' One thread serves every test, as the program has one UI thread: Mono's WinForms marshals
    ' BackgroundWorker's completion to the thread that first made a control.
    Private Function StartUiThread() As Thread
        Dim uiThread As New Thread(Sub()
                                       ' GDI+ opens and closes the display as it starts; Xvfb may reset a
                                       ' connection made right after that, so WinForms opens its own later.
                                       Call New Drawing.Bitmap(1, 1).Dispose()
                                       Thread.Sleep(500)
                                       For Each scenario In Scenarios.GetConsumingEnumerable()
                                           scenario()
                                       Next
                                   End Sub) With {.IsBackground = True}
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.Start()
        Return uiThread
    End Function

    Public Sub OnUiThread(scenario As Action)
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim
        Scenarios.Add(Sub()
                          Try
                              scenario()
                          Catch ex As Exception
                              failure = ex
                          End Try
                          done.Set()
                      End Sub)
        done.Wait()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Opens the main form as a new start of the program does, with the saved settings.</summary>
    Public Function StartProgram() As Sage2GS1Xml.frmMain
        Sage2GS1Xml.My.MySettings.Default.Reload()
        Dim form = Sage2GS1Xml.My.MyProject.Forms.frmMain
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>Runs the action; the first modal window it opens is accepted, and its text is returned.</summary>
    Public Function AcceptDialog(action As Action) As String
        Dim shown As String = Nothing
        Dim closer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each open As Form In Application.OpenForms
                                        If open.Modal Then
                                            closer.Stop()
                                            Dim textField = open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                            shown = If(textField Is Nothing, open.Text, textField.GetValue(open))
                                            open.AcceptButton.PerformClick()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        closer.Start()
        action()
        closer.Dispose()
        Return shown
    End Function

End Module

Public Class SettingsJobs

    <Fact>
    Public Sub StartKeepsTheTitleSetsTodayAndLogsTheSettingsLoaded()
        OnUiThread(Sub()
                       Dim form = StartProgram()
                       Assert.Equal("FENNELIN Invoice Export", form.Text)
                       Assert.Equal(Today, form.dpDateFrom.Value.Date)
                       Assert.Equal(Today, form.dpDateTo.Value.Date)
                       Assert.EndsWith("Settings loaded.", form.txtLog.Text)
                       form.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub SavedSqlAndFtpSettingsAreThereAfterARestart()
        OnUiThread(Sub()
                       Dim form = StartProgram()
                       form.TabControl1.SelectedTab = form.Settings
                       form.edtSQLServer.Text = "127.0.0.1,1433"
                       Assert.Equal("SQL settings saved.", AcceptDialog(AddressOf form.cmdSaveSQL.PerformClick))
                       form.edtFTPServer.Text = "127.0.0.1:2121"
                       form.edtFTPUsername.Text = "ftpexport"
                       form.edtFTPPassword.Text = "pa55"
                       Assert.Equal("FTP settings saved.", AcceptDialog(AddressOf form.cmdSaveFTP.PerformClick))
                       form.Close()

                       form = StartProgram()
                       Assert.Equal("127.0.0.1,1433", form.edtSQLServer.Text)
                       Assert.Equal("127.0.0.1:2121", form.edtFTPServer.Text)
                       Assert.Equal("ftpexport", form.edtFTPUsername.Text)
                       Assert.Equal("pa55", form.edtFTPPassword.Text)
                       form.Close()
                   End Sub)
    End Sub

    <Fact>
    Public Sub TheChosenFileLocationIsShownAndSaved()
        Dim folder = Servers.NewFolder()
        OnUiThread(Sub()
                       Dim form = StartProgram()
                       form.TabControl1.SelectedTab = form.Settings
                       form.FBDialog.SelectedPath = folder
                       AcceptDialog(AddressOf form.Button1.PerformClick)
                       Assert.Equal(folder, form.txtPath.Text)
                       form.Close()

                       form = StartProgram()
                       Assert.Equal(folder, form.txtPath.Text)
                       form.Close()
                   End Sub)
    End Sub

End Class
