' Example: GenerarExamen <IdExam> <ExamPath> <ConnectionString> <fileName> <MediaPath> <URL FTP> <user FTP> <password FTP> <language>
' Generates the exam file of that exam from the database, zips it with its media and prints the ZIP's path.
Module Program

    Sub Main(ByVal args As String())
        If args.Length < 9 Then
            Console.WriteLine("Usage: GenerarExamen.exe <IdExam> <ExamPath> <ConnectionString> <fileName> <MediaPath> <URL FTP> <user FTP> <password FTP> <language>")
            Return
        End If
        ExamGenerar.GenerateExam.ExamGenerar(CUInt(args(0)), args(1), args(2), args(3), args(4), args(5), args(6), args(7), CInt(args(8)))
        Console.WriteLine(ExamGenerar.GenerateExam.PathFileGenerated)
    End Sub

End Module
