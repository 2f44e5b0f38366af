Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports Mono.Data.Sqlite
Imports Xunit

' Runs under MONO_IOMAP=all, as GenerateExam joins its paths with "\".
Public Class GenerateExamTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "examtest-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Database As String
    Private ReadOnly ExamPath As String
    Private ReadOnly MediaPath As String

    Public Sub New()
        ExamPath = Path.Combine(Folder, "out")
        ' The trailing "/" matters because media file paths are built by plain concatenation,
        ' MediaPath & media. The path is also passed unchanged to ExamGenerar.
        MediaPath = Path.Combine(Folder, "media") & "/"
        Directory.CreateDirectory(ExamPath)
        Directory.CreateDirectory(MediaPath)
        Database = Path.Combine(Folder, "exam.db")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    Private Sub Exec(ByVal sql As String, ByVal ParamArray values() As Object)
        Using cnn As New SqliteConnection("Data Source=" & Database)
            cnn.Open()
            Using cmd As New SqliteCommand(sql, cnn)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Function Generate() As String
        ' These are fixed arguments: exam 7, output name examen7, language 2. The three FTP
        ' strings come back in the expected header line. PathFileGenerated is read afterwards from
        ' the shared member.
        GenerateExam.ExamGenerar(7, ExamPath, "Data Source=" & Database, "examen7", MediaPath, "ftp.local", "usuario", "clave123", 2)
        Return GenerateExam.PathFileGenerated
    End Function

    Private Sub CreateSchema()
        ' The whole schema script is run as one command.
        Exec(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ExamSchema.sql")))
    End Sub

    ''' <summary>
    ''' The question row takes its ten columns in table order, and a missing detail is stored as
    ''' NULL. The link to exam 7 stores 100 - id, so question 1 gets 99 and question 12 gets 88.
    ''' </summary>
    Private Sub Question(ByVal id As Integer, ByVal type As Integer, ByVal time As Object, ByVal video As Integer, ByVal audio As Integer, ByVal image As Integer, ByVal media As Object, Optional ByVal detail As Object = Nothing)
        Exec("INSERT INTO tblQuestion VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)", id, type, "Q" & id, "E" & id, If(detail, DBNull.Value), time, video, audio, image, media)
        Exec("INSERT INTO tblExam_Question VALUES (7, @p0, @p1)", id, 100 - id)
    End Sub

    Private Sub Answer(ByVal id As Integer, ByVal question As Integer, ByVal text As String, ByVal correct As Integer, Optional ByVal sequence As Integer = 0, Optional ByVal pair As Integer = 0, Optional ByVal audio As String = Nothing, Optional ByVal image As String = Nothing)
        ' The audio and image flags are 1 only when a file name is given, and the names themselves
        ' are stored or NULL. The seventh column is always 0 and the tenth always NULL.
        Exec("INSERT INTO tblAnswer VALUES (@p0, @p1, @p2, @p3, @p4, @p5, 0, @p6, @p7, NULL, @p8, @p9)", id, question, text, correct, sequence, pair,
             If(audio Is Nothing, 0, 1), If(image Is Nothing, 0, 1), If(audio, CObj(DBNull.Value)), If(image, CObj(DBNull.Value)))
    End Sub

    Private Sub CreateParameters()
        CreateSchema()
        ' In the expected output, each question's "II" line carries the code for its type: type 1
        ' ITF, 2 IYN, 3 IM1, 4 IMN, 7 ICO, 8 IMA, 9 ISE, 12 IMF.
        Exec("INSERT INTO tblGeneralParameters VALUES ('ITF', 'IYN', 'IM1', 'IMN', 'ICO', 'IMA', 'ISE', 'IMF')")
    End Sub

    Private Sub CreateExam()
        CreateParameters()
        Exec("INSERT INTO tblSchool VALUES (1, 'Escuela Uno')")
        Exec("INSERT INTO tblInstructor VALUES (1, 'Ana', 'Lopez', 'Diaz', 'Dra.')")
        Exec("INSERT INTO tblClass VALUES (1, 1, 1)")
        Exec("INSERT INTO tblStudent VALUES (1, 'A100', 'Luis', 'Perez', 'Gomez')")
        Exec("INSERT INTO tblExam VALUES (7, 1, 1, 'Algebra', 'Hola', NULL, 1, 2, '2026-12-01 08:00:00', '2026-12-10 09:05:03', '2026-12-10 09:00:00', NULL, 1, 45, 'clave', 1, 'T1', 0)")
        Question(1, 1, 30, 0, 0, 1, "q1.png")
        Answer(11, 1, "x", 1)
        Answer(12, 1, "y", 0)
        Question(2, 2, DBNull.Value, 0, 0, 0, DBNull.Value)
        Answer(21, 2, "x", 0)
        Question(3, 3, 20, 1, 0, 0, "missing.mp4")
        Answer(31, 3, "Rojo", 1, image:="a3.png")
        Answer(32, 3, "Azul", 0, audio:="missing.mp3")
        Answer(33, 3, "Verde", 1)
        Question(4, 4, 10, 0, 0, 0, DBNull.Value)
        Answer(41, 4, "Dos", 1, image:="a4.png")
        Answer(42, 4, "Tres", 1)
        Question(7, 7, 5, 0, 1, 0, "q7.mp3")
        Answer(71, 7, "palabra", 1)
        Answer(72, 7, "otra", 0)
        Question(8, 8, DBNull.Value, 0, 0, 0, DBNull.Value)
        Answer(81, 8, "Uno", 1, 1, 2)
        Answer(82, 8, "Dos", 1, 2, 1)
        Question(9, 9, 15, 0, 0, 1, "q1.png")
        Answer(91, 9, "Primero", 1, 1)
        Answer(92, 9, "Segundo", 1, 2)
        Question(12, 12, DBNull.Value, 0, 0, 0, DBNull.Value, "<math><mn>2</mn></math>")
        Answer(121, 12, "x=2", 1)
        Answer(122, 12, "x=3", 0)
        ' Questions 1 and 9 both use q1.png. missing.mp4 and missing.mp3 are referenced but never
        ' written, and unused.png is written but never referenced. The ZIP test expects only the
        ' referenced files that exist, each one once.
        For Each media As String In New String() {"q1.png", "a3.png", "a4.png", "q7.mp3", "unused.png"}
            File.WriteAllText(MediaPath & media, media)
        Next
    End Sub

    <Fact>
    Public Sub ExamIsZippedWithTheMediaThatExists()
        CreateExam()
        Dim zipPath As String = Generate()

        Assert.True(File.Exists(zipPath))
        Assert.False(File.Exists(Path.Combine(ExamPath, "examen7.txt")))
        Using archive As ZipArchive = ZipFile.OpenRead(Path.Combine(ExamPath, "examen7.zip"))
            ' An ordinal sort makes the comparison independent of the order of entries in the
            ' archive.
            Dim names = archive.Entries.Select(Function(e) e.FullName).OrderBy(Function(n) n, StringComparer.Ordinal)
            Assert.Equal(New String() {"a3.png", "a4.png", "examen7.txt", "q1.png", "q7.mp3"}, names)
        End Using
    End Sub

    ' Decodes the exam file inside the ZIP, trailer included.
    Private Function ExamLines(ByRef bytes() As Byte) As List(Of String)
        ' bytes is ByRef so that callers also get the raw file, which the size check needs.
        Using archive As ZipArchive = ZipFile.OpenRead(Path.Combine(ExamPath, "examen7.zip")), content As New MemoryStream()
            archive.GetEntry("examen7.txt").Open().CopyTo(content)
            bytes = content.ToArray()
        End Using
        Dim text As String = Encoding.UTF8.GetString(bytes)
        Dim lines As New List(Of String)(text.Split(New String() {vbCrLf}, StringSplitOptions.None))
        ' Every line, the last included, ends in CRLF, so the split leaves one empty final
        ' element; it is checked and dropped.
        Assert.Equal("", lines.Last())
        lines.RemoveAt(lines.Count - 1)
        Return lines
    End Function

    <Fact>
    Public Sub ExamFileHoldsTheEncodedLinesAndItsSize()
        CreateExam()
        Generate()
        Dim bytes() As Byte = Nothing
        Dim lines As List(Of String) = ExamLines(bytes)
        ' Passing each stored line through CMSL.EncryptString must give back the plain lines
        ' below.
        Dim decoded = lines.Select(Function(l) CMSL.EncryptString(l)).ToList()

        ' Fields are joined with ¬, and times lose leading zeros: 09:05:03 becomes 9:5:3. A NULL
        ' time gives T0. ° marks correct answers of types 3, 4, 7 and 12. Types 1 and 2 write
        ' Verdadero or No instead of the text. Types 8 and 9 put the sequence and pair digits
        ' first, so answer 81 with sequence 1 and pair 2 gives A12Uno. The names missing.mp4 and
        ' missing.mp3 appear nowhere.
        Dim expected As String() = {
            "H2145¬2026/12/10 9:5:3¬2026/12/10 9:0:0¬0¬7¬Algebra¬1¬A100¬Luis¬Perez¬Gomez¬Hola¬Null¬Dra.¬Ana¬Lopez¬Diaz¬Escuela Uno¬True¬clave¬ftp.local¬usuario¬clave123¬T1¬2¬False",
            "1¬1¬Q1", "IITF", "EE1", "T30¬q1.png", "A¬Verdadero¬11¬",
            "2¬2¬Q2", "IIYN", "EE2", "T0", "A¬No¬21¬",
            "3¬3¬Q3", "IIM1", "EE3", "T20", "A°Rojo¬31¬a3.png", "AAzul¬32¬", "A°Verde¬33¬",
            "4¬4¬Q4", "IIMN", "EE4", "T10", "A°Dos¬41¬a4.png", "A°Tres¬42¬",
            "7¬7¬Q7", "IICO", "EE7", "T5¬q7.mp3", "A°palabra¬71¬", "Aotra¬72¬",
            "8¬8¬Q8", "IIMA", "EE8", "T0", "A12Uno¬81¬", "A21Dos¬82¬",
            "9¬9¬Q9", "IISE", "EE9", "T15¬q1.png", "A1Primero¬91¬", "A2Segundo¬92¬",
            "12¬12¬Q12", "IIMF", "EE12", "T0¬<math><mn>2</mn></math>", "A°x=2¬121¬", "Ax=3¬122¬"}
        Assert.Equal(expected, decoded.Take(decoded.Count - 1))
        ' The trailer is "F¬" plus the file's byte count before the trailer: total bytes less the
        ' UTF-8 bytes of the stored trailer line and its CRLF.
        Dim sizeBeforeTrailer As Integer = bytes.Length - Encoding.UTF8.GetByteCount(lines.Last() & vbCrLf)
        Assert.Equal("F¬" & sizeBeforeTrailer, decoded.Last())
    End Sub

    <Fact>
    Public Sub QuestionsWithoutAnswersAndNotCorrectOrderedAnswersAreWritten()
        CreateExam()
        Exec("DELETE FROM tblAnswer WHERE idQuestion IN (1, 3)")
        Exec("UPDATE tblAnswer SET CorrectAnswer = 0 WHERE idAnswer IN (82, 92)")
        Generate()
        Dim decoded = ExamLines(Nothing).Select(Function(l) CMSL.EncryptString(l)).ToList()

        ' Index 0 is the header. Question 1 has lost its answers, so its four lines run straight
        ' into question 2. Question 2 then fills indexes 5 to 9, which puts question 3 at index
        ' 10.
        Assert.Equal(New String() {"1¬1¬Q1", "IITF", "EE1", "T30¬q1.png", "2¬2¬Q2"}, decoded.Skip(1).Take(5))
        Assert.Equal(New String() {"3¬3¬Q3", "IIM1", "EE3", "T20", "4¬4¬Q4"}, decoded.Skip(10).Take(5))
        ' Clearing the correct flag leaves the type-8 and type-9 answer lines unchanged.
        Assert.Contains("A21Dos¬82¬", decoded)
        Assert.Contains("A2Segundo¬92¬", decoded)
    End Sub

    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    <InlineData(2)>
    Public Sub MissingTablesParametersOrExamRaiseTheLoadError(ByVal filled As Integer)
        ' Case 0 has no tables at all, case 1 has tables only, and case 2 adds the parameters but
        ' no exam row. Assert.Throws(Of Exception) needs exactly that type, and no ZIP may be left
        ' behind.
        If filled = 1 Then CreateSchema()
        If filled = 2 Then CreateParameters()
        Dim ex = Assert.Throws(Of Exception)(Function() Generate())
        Assert.StartsWith("Error: Error al cargar la información para generar el examen: ", ex.Message)
        Assert.False(File.Exists(Path.Combine(ExamPath, "examen7.zip")))
    End Sub

End Class
