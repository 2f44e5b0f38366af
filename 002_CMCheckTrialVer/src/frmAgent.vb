''' <summary>
''' Hidden startup form that either enforces an expired trial or checks whether the trial has run
''' out. With arguments in the form flag,path, it ends related processes, deletes application files
''' and the named file, shows a purchase prompt chosen by the flag, and exits. Without arguments, it
''' reads the trial start date from a per-user environment registry value and shows a licence dialog
''' when at least 21 days have passed. Every path through the load handler ends the process, and any
''' failure is swallowed.
''' </summary>
Public Class frmAgent

    ''' <summary>
    ''' Returns the stored trial date, or False when the registry value or key is absent or
    ''' unreadable, so callers must check the result's type before using it as a date.
    ''' </summary>
    Function GetKeyValue(ByVal prmName As String) As Object
        Dim ky As Microsoft.Win32.RegistryKey = Nothing
        Dim valoresguardado As Object = Nothing

        Try

            Select Case prmName
                Case "Win_we8090_Lnk"
                    ky = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Environment", True)
                    ' Throwing here routes a missing value to the Catch below, which yields False.
                    ' A missing Environment key would also fail here and go the same way.
                    If ky.GetValue("Win_we8090_Lnk") Is Nothing Then
                        Throw New Exception("")
                    End If

                    ' The stored number is offset by 40000 and treated as a day count from
                    ' 1900-01-01. For example, a stored 123 gives the date 40123 days after
                    ' 1900-01-01.
                    valoresguardado = ky.GetValue("Win_we8090_Lnk") + 40000
                    valoresguardado = CDate("1900-01-01").AddDays(valoresguardado)

            End Select

            If Not ky Is Nothing Then
                ky.Close()
            End If
            ky = Nothing
        Catch ex As Exception
            If Not ky Is Nothing Then
                ky.Close()
            End If
            ky = Nothing
            Return False
        End Try
        Return valoresguardado
    End Function


    Private Function ValidateTrialVencido() As Boolean
        Dim valorVersion As Object = Nothing
        Dim diasCont As Integer
        Dim FechaTrialRegistry As Date

        Try
            valorVersion = GetKeyValue("Win_we8090_Lnk")
            ' A Boolean can only be GetKeyValue's failure result, so an unreadable trial date
            ' counts as not expired.
            If valorVersion.GetType().ToString = "System.Boolean" Then
                Return False
            End If

            FechaTrialRegistry = CDate(Format((valorVersion), "yyyy-MM-dd"))
            ' Remaining days are 21 minus the whole days since the stored date. A start date 10
            ' days ago gives 11 and is still valid. One 21 or more days ago gives 0 or less and
            ' counts as expired.
            diasCont = 20 + 1 - DateDiff(DateInterval.Day, CDate(Format(FechaTrialRegistry, "yyyy-MM-dd")), CDate(Format(Now.Date, "yyyy-MM-dd")))
            If diasCont <= 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Hiding on every layout pass keeps the form from ever becoming visible.
    ''' </summary>
    Private Sub frmAgent_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
        Me.Hide()
    End Sub
    Public Function GetCommandLineArgs() As String
        ' Command() returns only the argument text, without the executable path.
        GetCommandLineArgs = Command()
        Return GetCommandLineArgs
    End Function

    Private Sub BorraArchivos()
        Try
            ' Each process is ended before the file deletes, since a running image or loaded
            ' library normally can't be deleted. Every step has its own Try so that one failure
            ' doesn't stop the rest.
            Shell("tskill CM", AppWinStyle.MinimizedFocus)
        Catch ex As Exception

        End Try
        Try
            Shell("tskill View2", AppWinStyle.MinimizedFocus)
        Catch ex As Exception

        End Try

        Try
            Shell("tskill ObvavanSchedule", AppWinStyle.MinimizedFocus)
        Catch ex As Exception

        End Try

        Try
            Shell("tskill JalteRel_Agente", AppWinStyle.MinimizedFocus)
        Catch ex As Exception

        End Try

        ' Files are looked up next to the running executable, and each missing or locked file is
        ' skipped silently.
        If System.IO.File.Exists(Application.StartupPath + "\" + "ObvavanDataLayer.dll") Then
            Try
                System.IO.File.Delete(Application.StartupPath + "\" + "ObvavanDataLayer.dll")
            Catch ex As Exception

            End Try
        End If
        If System.IO.File.Exists(Application.StartupPath + "\" + "FormulatorMathControlLibrary.dll") Then
            Try
                System.IO.File.Delete(Application.StartupPath + "\" + "FormulatorMathControlLibrary.dll")
            Catch ex As Exception

            End Try
        End If

        If System.IO.File.Exists(Application.StartupPath + "\" + "FormulatorControlLibrary.dll") Then
            Try
                System.IO.File.Delete(Application.StartupPath + "\" + "FormulatorControlLibrary.dll")
            Catch ex As Exception

            End Try
        End If

        If System.IO.File.Exists(Application.StartupPath + "\" + "ExamGenerar.dll") Then
            Try
                System.IO.File.Delete(Application.StartupPath + "\" + "ExamGenerar.dll")
            Catch ex As Exception

            End Try
        End If

        If System.IO.File.Exists(Application.StartupPath + "\" + "CM.exe.config") Then
            Try
                System.IO.File.Delete(Application.StartupPath + "\" + "CM.exe.config")
            Catch ex As Exception

            End Try
        End If

        If System.IO.File.Exists(Application.StartupPath + "\" + "Croupier.dll") Then
            Try
                System.IO.File.Delete(Application.StartupPath + "\" + "Croupier.dll")
            Catch ex As Exception

            End Try
        End If
        If System.IO.File.Exists(Application.StartupPath + "\" + "View2.exe") Then
            Try
                System.IO.File.Delete(Application.StartupPath + "\" + "View2.exe")
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub frmAgent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim flagRegistry As String = ""
        Dim Variables As Integer
        Dim strCommand As String
        Dim valuescommand As String = ""
        Variables = 0

        Try
            strCommand = GetCommandLineArgs().ToString()
            If Trim(strCommand) <> "" Then
                ' The argument text is split at the first comma into a flag and a file path.
                ' Without a comma, InStr gives 0, and Mid with length -1 throws, so the outer
                ' Catch ends the handler before anything is deleted.
                Variables = InStr(strCommand, ",")
                flagRegistry = Mid(strCommand, 1, Variables - 1)
                strCommand = Mid(strCommand, Variables + 1)

                Variables = InStr(strCommand, ",")
                valuescommand = strCommand
                BorraArchivos()
                Try
                    ' The text after the first comma is used whole as a path, commas included.
                    If System.IO.File.Exists(valuescommand) Then
                        System.IO.File.Delete(valuescommand)
                    End If
                Catch ex As Exception
                End Try
                ' Flag "1" shows the Spanish prompt and "2" the English one. Any other flag shows
                ' nothing, but the files have already been deleted.
                If flagRegistry = "1" Then
                    Dim Result = MessageBox.Show("Su versión de prueba de JalteRel Exam Writer 2010 ha vencido." + Chr(13) + "¿Desea adquirir la versión completa?", "Mensaje de JalteRel", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                    If Result = DialogResult.OK Then
                        Shell("explorer http://www.examwriter.example/spanish/pricing.html", vbMinimizedFocus)
                    End If
                ElseIf flagRegistry = "2" Then
                    Dim Result = MessageBox.Show("Your JalteRel Exam Writer 2010 trial version has expired" + Chr(13) + "Do you like to buy the complete version?", "JalteRel message", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                    If Result = DialogResult.OK Then
                        Shell("explorer http://www.examwriter.example/english/pricing.html", vbMinimizedFocus)
                    End If
                End If

                End
            Else
                ' With no arguments, the trial is checked only when GetLanguage returns true.
                ' Every branch then terminates the application, so the form never stays running.
                If General.GetLanguage() Then
                    If ValidateTrialVencido() Then
                        Dim f As New frmGetLicence
                        f.ShowDialog()
                        End
                    Else
                        End
                    End If
                Else
                    End
                End If

            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
