' Stands in for the outside ExceptionManager library: UnhandledExceptionManager routes the exceptions
' that nothing caught (Application.ThreadException and AppDomain.UnhandledException) to a report that
' shows the exception's message and stack trace to the user.
Namespace Global.ExceptionManager

    Public NotInheritable Class UnhandledExceptionManager

        Private Shared _consoleApp As Boolean

        ''' <summary>
        ''' blnConsoleApp True writes the report to standard error; False shows it in a message box.
        ''' </summary>
        Public Shared Sub [AddHandler](ByVal blnConsoleApp As Boolean)
            _consoleApp = blnConsoleApp
            If Not blnConsoleApp Then
                RemoveHandler Application.ThreadException, AddressOf ThreadExceptionHandler
                AddHandler Application.ThreadException, AddressOf ThreadExceptionHandler
            End If
            RemoveHandler AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledExceptionHandler
            AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledExceptionHandler
        End Sub

        Private Shared Sub ThreadExceptionHandler(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
            ShowReport(e.Exception)
        End Sub

        Private Shared Sub UnhandledExceptionHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
            ShowReport(TryCast(e.ExceptionObject, Exception))
        End Sub

        Private Shared Sub ShowReport(ByVal ex As Exception)
            If ex Is Nothing Then Return
            Dim report As String = ex.GetType().FullName & ": " & ex.Message & Environment.NewLine & Environment.NewLine & ex.StackTrace
            If _consoleApp Then
                Console.Error.WriteLine(report)
            Else
                MessageBox.Show(report, "Unhandled exception", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Sub

    End Class

End Namespace
