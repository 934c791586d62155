' Exports invoices as pipe-delimited text files and uploads them by FTP, driven from a
' settings-and-process form. Processing asks one SQL connector for the invoice list in the chosen
' date range, then, for each invoice, asks a second connector for its detail rows. It writes those
' rows to a local file under the archive folder and hands that file to the FTP routine, which
' deletes it after a successful upload. Both connectors are polled in busy-wait loops, so each
' query finishes before its result is read.
Imports System.Deployment.Application
Imports System.IO
Imports System.Net

Public Class frmMain
    ''' <summary>
    ''' The header connector holds the invoice list that the outer loop keeps reading, while every
    ''' detail query goes through the footer connector, so the list is never run through the object
    ''' being re-queried.
    ''' </summary>
    Private SQLHeader As New SQLConnector
    Private SQLFooter As New SQLConnector

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            dpDateFrom.Value = Now
            dpDateTo.Value = Now
            ' CurrentDeployment throws when the program is not running as a ClickOnce deployment;
            ' the catch then leaves the plain title, and the date pickers set above keep their
            ' values.
            Dim currentVersion As Version = ApplicationDeployment.CurrentDeployment.CurrentVersion
            Me.Text = "FENNELIN Invoice Export V" & currentVersion.Major & "." & currentVersion.Minor & "." & currentVersion.Build & "." & currentVersion.Revision & " (25 June 2018)"
        Catch ex As Exception
            '--- nada!
        End Try

        With My.Settings
            edtSQLServer.Text = .SQLServer
            edtFTPServer.Text = .FTPServer
            edtFTPUsername.Text = .FTPUsername
            edtFTPPassword.Text = .FTPPassword
            txtPath.Text = .XMLPath

            ' With no server stored, the connectors get no connection string until one is saved.
            If .SQLServer <> "" Then
                SQLHeader.SetConnectionString(.SQLServer, .SQLUsername, .SQLPassword, "FENNELIN")
                SQLFooter.SetConnectionString(.SQLServer, .SQLUsername, .SQLPassword, "FENNELIN")
            End If
        End With

        Log("Settings loaded.", Color.Black)

    End Sub

    Private Sub cmdSaveXML_Click(sender As Object, e As EventArgs)
        With My.Settings
            .XMLUsername = edtXMLUsername.Text
            .XMLPassword = edtXMLPassword.Text
        End With
        My.Settings.Save()
        MsgBox("XML settings saved.", vbOKOnly + vbInformation, "Saved")
    End Sub

    Private Sub cmdSaveSQL_Click(sender As Object, e As EventArgs) Handles cmdSaveSQL.Click
        With My.Settings
            .SQLServer = edtSQLServer.Text
            ' Resetting both connection strings here lets the next run use the new server without
            ' a restart; username and password are taken as already stored, not from the form.
            SQLHeader.SetConnectionString(.SQLServer, .SQLUsername, .SQLPassword, "FENNELIN")
            SQLFooter.SetConnectionString(.SQLServer, .SQLUsername, .SQLPassword, "FENNELIN")
        End With
        My.Settings.Save()
        MsgBox("SQL settings saved.", vbOKOnly + vbInformation, "Saved")
    End Sub

    Private Sub cmdSaveFTP_Click(sender As Object, e As EventArgs) Handles cmdSaveFTP.Click
        With My.Settings
            .FTPServer = edtFTPServer.Text
            .FTPUsername = edtFTPUsername.Text
            .FTPPassword = edtFTPPassword.Text
        End With
        My.Settings.Save()
        MsgBox("FTP settings saved.", vbOKOnly + vbInformation, "Saved")
    End Sub

    Private Sub cmdProcess_Click(sender As Object, e As EventArgs) Handles cmdProcess.Click
        Dim sXMLArchivePath = My.Settings.XMLPath
        If My.Settings.XMLPath = "" Then
            MsgBox("Please set a directory in settings where XML archives and conversion can be done first.", vbCritical)
        Else
            ' Runs only when both connectors are idle and Upload Only is unchecked; either
            ' failing shows the message in the Else branch.
            If SQLHeader.QueryExecuterIsIdle And SQLFooter.QueryExecuterIsIdle And chkUploadOnly.Checked = False Then

                Log("PROCESS STARTED", Color.Black)

                Log("Connecting to SQL and Fetching requested data...", Color.Black)
                ' Dates are formatted as year-month-day with the time of day dropped, so the range
                ' covers whole days as the procedure interprets them.
                SQLHeader.RunQuery("EXEC [SUN_GETINVOICES] @EFFECTIVE_FROM='" & Format(dpDateFrom.Value, "yyyy-MM-dd") & "', @EFFECTIVE_TO='" & Format(dpDateTo.Value, "yyyy-MM-dd") & "'")

                ' Spins until the connector reports both idle and completed, pumping window
                ' messages so the form stays responsive while the query runs.
                While SQLHeader.QueryExecuterIsIdle = False OrElse SQLHeader.QueryHasCompleted = False
                    Application.DoEvents()
                End While

                ' Only the first result set is used; with zero rows the loop below does not run
                ' and nothing is written or uploaded.
                Dim iCount As Integer = SQLHeader.DataBuffer.Tables(0).Rows.Count

                Log("Found " & iCount & " object/s", Color.Black)

                For I = 0 To iCount - 1
                    Dim sInvoiceNumber As String = SQLHeader.DataBuffer.Tables(0).Rows(I)("Reference")
                    Dim sAccountLink As String = SQLHeader.DataBuffer.Tables(0).Rows(I)("AccountLink")

                    Log("Creating Files " & (I + 1) & " of " & iCount, Color.Black)

                    Dim sFilename As String = sInvoiceNumber & ".csv"
                    Dim sFullPathSAOut As String = ""
                    Dim sFullPathFTP As String = ""

                    ' Account link 5261 is sent to the Shoprite folder and 6960 to the PNP folder;
                    ' an invoice with any other value is skipped.
                    If sAccountLink = "5261" Then 'SHOP RITE
                        ' The target folder is created on first use beneath the archive path.
                        If Directory.Exists(sXMLArchivePath & "\SHOPRITE") = False Then Directory.CreateDirectory(sXMLArchivePath & "\SHOPRITE")
                        sFullPathSAOut = sXMLArchivePath & "\SHOPRITE\" & sFilename
                        sFullPathFTP = "ftp://" & My.Settings.FTPServer & "/ShopriteInvoices/" & sFilename
                    ElseIf sAccountLink = "6960" Then 'PICK N PAY
                        If Directory.Exists(sXMLArchivePath & "\PNP") = False Then Directory.CreateDirectory(sXMLArchivePath & "\PNP")
                        sFullPathSAOut = sXMLArchivePath & "\PNP\" & sFilename
                        sFullPathFTP = "ftp://" & My.Settings.FTPServer & "/Invoices/" & sFilename
                    End If
                    If sFullPathSAOut = "" Then Continue For

                    ' Blocks until the details query for this invoice has finished, using the same
                    ' polling as the header query.
                    Dim DT As DataTable = GetInvoiceDetails(sInvoiceNumber)
                    Dim sContentOutput As String = ""
                    ' Each detail row becomes one line of 23 fields, each followed by a pipe, so a
                    ' row holding A through W gives "A|B|...|W|" and a newline; DBNull values
                    ' become empty fields because DBNull.ToString returns an empty string.
                    For X = 0 To DT.Rows.Count - 1
                        sContentOutput += DT.Rows(X)(0).ToString & "|" '<InvoiceNo>
                        sContentOutput += DT.Rows(X)(1).ToString & "|" '<InvoiceDate>
                        sContentOutput += DT.Rows(X)(2).ToString & "|" '<CustOrderNo>
                        sContentOutput += DT.Rows(X)(3).ToString & "|" '<CustomerLine>
                        sContentOutput += DT.Rows(X)(4).ToString & "|" '<CustomerPartCode> 
                        sContentOutput += DT.Rows(X)(5).ToString & "|" '<CustomerPartCodeDescription>
                        sContentOutput += DT.Rows(X)(6).ToString & "|" '<Sku>
                        sContentOutput += DT.Rows(X)(7).ToString & "|" '<ProductDescription>
                        sContentOutput += DT.Rows(X)(8).ToString & "|" '<ExtendedDescription>
                        sContentOutput += DT.Rows(X)(9).ToString & "|" '<NumberOfEaches>
                        sContentOutput += DT.Rows(X)(10).ToString & "|" '<QtyShipped>
                        sContentOutput += DT.Rows(X)(11).ToString & "|" '<Price>
                        sContentOutput += DT.Rows(X)(12).ToString & "|" '<Gross>
                        sContentOutput += DT.Rows(X)(13).ToString & "|" '<VatCode>
                        sContentOutput += DT.Rows(X)(14).ToString & "|" '<VatRate>
                        sContentOutput += DT.Rows(X)(15).ToString & "|" '<VatValue>
                        sContentOutput += DT.Rows(X)(16).ToString & "|" '<Deposit>
                        sContentOutput += DT.Rows(X)(17).ToString & "|" '<PromoId>
                        sContentOutput += DT.Rows(X)(18).ToString & "|" '<PromoDesc>
                        sContentOutput += DT.Rows(X)(19).ToString & "|" '<PromoValue>
                        sContentOutput += DT.Rows(X)(20).ToString & "|" '<OrderNo>
                        sContentOutput += DT.Rows(X)(21).ToString & "|" '<ExtendedRecord>
                        sContentOutput += DT.Rows(X)(22).ToString & "|" '<ExtendedInstruction>
                        sContentOutput += Environment.NewLine
                    Next
                    ' A lone pipe closes the file without a trailing newline, so two detail rows
                    ' give two lines then "|", and an invoice with no detail rows gives a file
                    ' containing only "|".
                    sContentOutput += "|"

                    'Save Contents to File.
                    Dim oStream As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(sFullPathSAOut, False)
                    ' A leftover file with the same name, kept by a failed upload, is overwritten.
                    oStream.Write(sContentOutput)
                    ' Closing flushes the text to disk before FTPFile reads the file back as
                    ' bytes.
                    oStream.Close()

                    'Upload
                    FTPFile(sFullPathSAOut, sFullPathFTP)

                Next

            Else
                MsgBox("A SQL request is still open. please wait or restart the application.")
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        FBDialog.ShowDialog()
        ' Only a non-empty selection is stored, so the saved archive folder is kept when nothing
        ' was picked.
        If FBDialog.SelectedPath <> "" Then
            txtPath.Text = FBDialog.SelectedPath
            My.Settings.XMLPath = FBDialog.SelectedPath
            My.Settings.Save()
        End If
    End Sub

    Public Function GetInvoiceDetails(sInvoiceNumber As String) As DataTable
        If SQLFooter.QueryExecuterIsIdle Then
            Log("PROCESS STARTED", Color.Black)

            Log("Connecting to SQL and Fetching requested data...", Color.Black)
            ' Single quotes in the reference are doubled, so O'Neil becomes O''Neil and stays
            ' inside the quoted SQL literal.
            SQLFooter.RunQuery("EXEC [SUN_GETINVOICEDETAILS] @Reference='" & Replace(sInvoiceNumber, "'", "''") & "'")
        End If

        While SQLFooter.QueryExecuterIsIdle = False OrElse SQLFooter.QueryHasCompleted = False
            Application.DoEvents()
        End While
        ' Returns the first result set of the details query; the caller reads columns 0 to 22 by
        ' position, so the procedure's column order matters.
        Return SQLFooter.DataBuffer.Tables(0)
    End Function

    Private Sub FTPFile(ByVal sFileName As String, ByVal sFTPPath As String)
        Try
            Dim Request As FtpWebRequest

            ' The destination URL combines the saved FTP server with the target folder and file
            ' name chosen by the caller.
            Request = FtpWebRequest.Create(sFTPPath)
            Request.Credentials = New NetworkCredential(My.Settings.FTPUsername, My.Settings.FTPPassword)
            Request.Method = WebRequestMethods.Ftp.UploadFile

            ' The whole file is read into memory and written in one call.
            Dim FileBytes As Byte() = File.ReadAllBytes(sFileName)
            Using RequestStream As Stream = Request.GetRequestStream()
                RequestStream.Write(FileBytes, 0, FileBytes.Length)
            End Using

            Log("Upload Done... ", Color.Green)

            ' The local copy is removed only after the upload stream has been written and closed;
            ' a failed delete is logged on its own, so the upload still counts as done.
            Try
                File.Delete(sFileName)
                Log("File deleted... ", Color.Green)
            Catch ex As Exception
                Log("File not deleted..." & ex.Message, Color.Red)
            End Try
        Catch ex As Exception
            ' A failed upload skips the delete, so the local file stays in the archive folder
            ' until a later run overwrites it.
            Log("Upload Failed..." & ex.Message, Color.Red)
        End Try
    End Sub

End Class
