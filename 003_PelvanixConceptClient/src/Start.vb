Option Strict On

Imports Pelvanix.Concept.Client.ApplicationFramework
Imports Pelvanix.Concept.Client.PelvanixWS
Imports System.IO

Module Start

    ''' <summary>
    ''' Exceptions that escape Application.Run end the program here, and it is not restarted.
    ''' </summary>
    <STAThread()> Public Sub Main()
        Dim frmMain As MainForm = New MainForm
        ' An exception of the message loop leaves Application.Run for the Catch below.
        AddHandler Application.ThreadException, AddressOf RethrowThreadException
        Try
            Application.Run(frmMain)
        Catch ex As Exception
            ' Nested Try so that a failure closing the splash or exporting settings still reaches
            ' the error dialog.
            Try
                frmMain.splash.Close()
                ' This path must match the one deleted in OnUnhandledError.
                frmMain.ExportConfigurationSettings(Path.GetTempPath() & "\Concept Configuration Settings.xml")
            Catch
            End Try
            Start.OnUnhandledError(frmMain, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Throws an exception of an event handler again, with its own stack, out of Application.Run.
    ''' </summary>
    Friend Sub RethrowThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(e.Exception).Throw()
    End Sub
    Public Sub OnUnhandledError(ByVal sender As Object, ByVal ex As Exception)
        Dim eForm As ErrorForm = New ErrorForm
        Dim ws As PelvanixWebService = New PelvanixWebService
        eForm.Exception = ex
        eForm.ShowDialog()

        ' The report checkbox starts checked, so a report is sent unless the user clears it.
        If eForm.SendErrorReport Then

            ' Send failures are swallowed so that the exit below always runs.
            Try
                'Send the error
                ws.SendMail("Concept Error Report", ex.ToString, "errorreport@vendor.example", "errorreport@vendor.example")
            Catch
            End Try

            Try
                ' The exported settings file is removed only when a report was chosen, and is left
                ' in the temp folder otherwise.
                File.Delete(Path.GetTempPath() & "\Concept Configuration Settings.xml")
            Catch
            End Try

        End If
        'Shortcut the closing event to speed up process exit time
        Application.Exit()
    End Sub
End Module
