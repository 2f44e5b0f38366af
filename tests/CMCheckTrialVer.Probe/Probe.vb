Imports System.IO
Imports System.Reflection

''' <summary>
''' Test helper, run in a copy of CMCheckTrialVer's folder with the program's own arguments: sets the
''' trial start from CM_TRIAL_START when given, starts CMCheckTrialVer.exe through its entry point in
''' this process, and prints the texts of each window the program opens before closing it (its
''' cancel button where it has one). A program that is left running with no window open is reported
''' as IDLE and ended.
''' </summary>
Module Probe

    <STAThread>
    Sub Main(ByVal args As String())
        Dim trialStart As String = Environment.GetEnvironmentVariable("CM_TRIAL_START")
        If trialStart IsNot Nothing Then
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Environment").SetValue("Win_we8090_Lnk", CInt(trialStart))
        End If
        Dim watch As New Timer() With {.Interval = 300}
        AddHandler watch.Tick, AddressOf ReportWindows
        watch.Start()
        Dim program As Assembly = Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CMCheckTrialVer.exe"))
        program.EntryPoint.Invoke(Nothing, New Object() {args})
    End Sub

    Private Sub ReportWindows(ByVal sender As Object, ByVal e As EventArgs)
        Dim windows = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.GetType().Name <> "frmAgent").ToList()
        If windows.Count = 0 Then
            Console.WriteLine("IDLE")
            Environment.Exit(0)
        End If
        For Each window As Form In windows
            Console.WriteLine("FORM " & window.Text)
            For Each item As Control In window.Controls
                Console.WriteLine("TEXT " & item.Text)
            Next
            Dim cancel As Button = window.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Name = "cmdCancel")
            If cancel IsNot Nothing Then
                cancel.PerformClick()
            Else
                window.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

End Module
