' Builds a downloadable exam package from a database. Over OLE DB it reads the general instruction
' texts and then every joined row of one exam, and groups those rows into question objects, each
' holding an answers collection, in module-level fields. It then writes a header record and
' per-question records, each line passed through CMSL.EncryptString, into a text file. Finally it
' zips that file together with the media files the questions reference. ExamGenerar resets the
' question collection and calls ObtenerInformacionExamen and then CreaArchivoExamen, which ends by
' calling CreaArchivoZIP. All state is shared module data, so these steps depend on that order and
' on one generation running at a time.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Data.OleDb
Imports Xceed.Zip
Imports Xceed.FileSystem


''' <summary>
''' All fields below are shared by every call. Header values from a previous exam stay in place
''' until the next successful read overwrites them, and the file number 1 used for writing is also
''' process-wide.
''' </summary>
Public Module GenerateExam
    ''' <summary>
    ''' Created and opened inside ObtenerInformacionExamen for both queries, then closed and set to
    ''' Nothing before that method returns, whether it succeeds or fails.
    ''' </summary>
    Private cnn As OleDbConnection = Nothing
    ''' <summary>
    ''' Only the first row of this result is read. It must expose the Instructions* columns named in
    ''' ObtenerInformacionExamen, or reading them throws.
    ''' </summary>
    Private QryInstructions As String = "Select * FROM tblGeneralParameters"
    ''' <summary>
    ''' {0} is replaced by the exam id. The query gives one row per question and answer pair, with
    ''' the exam, student, school and instructor columns repeated on every row. The LEFT JOIN keeps
    ''' a question that has no answers as a single row with a DBNull idAnswer. The INNER JOINs drop
    ''' the whole exam if its student, class, school or instructor row is missing. ORDER BY
    ''' idQuestion keeps all rows of one question together, which the grouping loop relies on.
    ''' </summary>
    Private QryGeneExam As String = "SELECT tblExam.idExam, tblExam.ExamWelcomeMessage, tblExam.ExamEndingMessage, tblExam.idClass, tblExam_Question.idQuestion, tblExam_Question.QuestionOrderNumber, tblExam.EvaluationFormatType, tblExam.ExamTitle, tblExam.idStudent, tblExam.GenerationDate, tblExam.ApplyDate, tblExam.ValidStartTime, tblExam.ValidEndTime, tblExam.TimeLimitType, tblExam.TimeLimit, tblExam.KeyWord, tblExam.SeeFinalEvaluation, tblExam.ExamFormatType, tblExam.QuizTemplate, tblExam.ReturnQuestion, tblStudent.AlumnControlNumber, tblStudent.FatherSurname as FatherSurnameStudent, tblStudent.MotherSurname as MotherSurnameStudent, tblStudent.Name as NameStudent, tblQuestion.QuestionText, tblQuestion.QuestionExplanation, tblQuestion.QuestionFormatType, tblQuestion.QuestionTime, tblQuestion.IncludesVideo as QIncludesVideo, tblQuestion.IncludesAudio as QIncludesAudio, tblQuestion.IncludesImage as QIncludesImage, tblQuestion.Media, tblQuestion.QuestionDetailText, tblAnswer.idAnswer, tblAnswer.AnswerText, tblAnswer.PairUnion, tblAnswer.Sequence, tblAnswer.CorrectAnswer, tblAnswer.IncludesVideo as AIncludesVideo, tblAnswer.IncludesAudio as AIncludesAudio, tblAnswer.IncludesImage as AIncludesImage, tblAnswer.AnswerVideo, tblAnswer.AnswerAudio, tblAnswer.AnswerImage, tblClass.idSchool, tblSchool.SchoolName, tblInstructor.Name as NameInstructor, tblInstructor.FatherSurname as FatherSurnameInstructor, tblInstructor.MotherSurname as MotherSurnameInstructor, tblInstructor.Prefix FROM (((((((tblExam INNER JOIN tblExam_Question ON tblExam.idExam = tblExam_Question.idExam) INNER JOIN tblQuestion ON tblExam_Question.idQuestion = tblQuestion.idQuestion) LEFT JOIN tblAnswer ON tblQuestion.idQuestion = tblAnswer.idQuestion) INNER JOIN tblStudent ON tblExam.idStudent = tblStudent.idStudent) INNER JOIN tblClass ON tblClass.idClass = tblExam.idClass) INNER JOIN tblSchool ON tblSchool.idSchool = tblClass.idSchool) INNER JOIN tblInstructor ON tblInstructor.idInstructor = tblClass.idInstructor) WHERE (tblExam.IdExam = {0}) ORDER BY tblExam_Question.idQuestion "
    ''' <summary>
    ''' Set by ExamGenerar only after both generation steps succeed. PathFileGenerated hands it out.
    ''' </summary>
    Private wpPathFileGenerated As String
    ''' <summary>
    ''' Reused for the parameters query and then for the exam query. The Catch in
    ''' ObtenerInformacionExamen disposes it.
    ''' </summary>
    Private cmd As OleDbCommand
    ''' <summary>
    ''' Holds whichever query result is being read. The parameters reader is closed before the exam
    ''' query runs on the same connection.
    ''' </summary>
    Private dr As OleDbDataReader
    ''' <summary>
    ''' Created fresh by ExamGenerar and filled by ObtenerInformacionExamen in idQuestion order.
    ''' CreaArchivoExamen and CreaArchivoZIP then walk it, and CreaArchivoZIP may change its items'
    ''' IncludesMedia flag. Calling the private steps without ExamGenerar first leaves it Nothing or
    ''' holding the previous exam's questions.
    ''' </summary>
    Private wpCollectQuestionsGenerate As CollectQuestionsGenerated
    ''' <summary>
    ''' The question currently being assembled from consecutive rows. It is added to the collection
    ''' when the question id changes, and once more after the last row.
    ''' </summary>
    Private wpclsQuestionGenerate As clsQuestionGenerate
    ''' <summary>
    ''' The answer built from the current row. A new object is created for each row, so answers
    ''' already added to a collection are not overwritten.
    ''' </summary>
    Private wpclsAnswersGenerate As clsAnswersGenerate
    ''' <summary>
    ''' Answers gathered for the current question. It is attached to that question just before the
    ''' question is added, and replaced when a new question starts.
    ''' </summary>
    Private wpCollectAnswersGenerate As CollectAnswersGenerate
    ''' <summary>
    ''' QPreviousQuestionId holds the question id of the previous row. A change between it and
    ''' QQuestionId starts a new question.
    ''' </summary>
    Private QPreviousQuestionId, QQuestionId As Integer
    ''' <summary>
    ''' Format type of the current row, and it chooses the branch. Types 1, 2, 3, 4, 7, 8, 9 and 12
    ''' are handled. For any other value a new question object is still created and later added, but
    ''' none of its fields are set.
    ''' </summary>
    Private QType As Integer
    Private wpDate As DateTime
    ''' <summary>
    ''' The H fields are filled only from the first result row, because the exam-level columns
    ''' repeat on every row. CreaArchivoExamen then joins them into the header record.
    ''' </summary>
    Private HQuizTemplate As String
    Private HExamFormatType, HEvaluationType, HExamTitle As String
    ''' <summary>
    ''' A DBNull date is replaced by the string 1900-01-01, which Visual Basic converts to DateTime
    ''' on assignment.
    ''' </summary>
    Private HGeneDate, HApplyDate As DateTime
    ''' <summary>
    ''' Stored as year/month/day hour:minute:second with no zero padding, so a time of 9:05:00
    ''' becomes 9:5:0. A missing value is stored as "0".
    ''' </summary>
    Private HValidStart, HValidEnd As String
    Private HNameStudent, HMotherSurnameStudent, HFatherSurnameStudent As String
    Private HTimeLimitType As Integer
    Private HTimeLimit As String
    Private HKeyWord, HSeeFinal, HCanReturnQuestions As String
    Private HIdStudent As Integer
    Private HAlumnControlNumber As String
    Private HNameInstructor, HMotherSurnameInstructor, HFatherSurnameInstructor, HPrefix As String
    Private HSchool As String
    ''' <summary>
    ''' CorrectAnswer of a continuation row, turned into text and matched against CStr(True) and
    ''' CStr(False), which are "True" and "False". A value that converts to any other text adds no
    ''' answer for that row.
    ''' </summary>
    Private ACorrect As String
    ''' <summary>
    ''' The instruction texts are loaded from the parameters row, with "" when a column is null.
    ''' Each question is given the one that fits its format type, and it is written after "I" in the
    ''' question's records.
    ''' </summary>
    Private InstructionTrueFalse As String
    Private InstructionYesNo As String
    Private InstructionMCh1 As String
    Private InstructionMChN As String
    Private InstructionComplete As String
    Private InstructionMatching As String
    Private InstructionSequence As String
    Private InstructionsMChFormula As String
    ''' <summary>
    ''' Written as a header field. A null welcome message becomes "".
    ''' </summary>
    Private ExamWelcomeMessage As String
    ''' <summary>
    ''' A null ending message becomes the literal text "Null", not "", so whatever reads the header
    ''' sees that word.
    ''' </summary>
    Private ExamEndingMessage As String
    Private HSend As String

    ''' <summary>
    ''' Declared without a type, so it returns Object. It holds the zip path of the last successful
    ''' ExamGenerar run, or Nothing if none has succeeded yet.
    ''' </summary>
    ReadOnly Property PathFileGenerated()
        Get
            Return wpPathFileGenerated
        End Get
    End Property

    ''' <summary>
    ''' Loads everything the file writer needs into module fields. First it reads the instruction
    ''' texts, then it walks the exam rows in one pass. A change of idQuestion closes the current
    ''' question and opens a new one, the first row of a question supplies both the question fields
    ''' and its first answer, and later rows of the same question add further answers. Any failure,
    ''' including an exam with no rows, is rethrown with a Spanish prefix and the original message.
    ''' The caller must have created wpCollectQuestionsGenerate.
    ''' </summary>
    Private Sub ObtenerInformacionExamen(ByVal prmidExamen As UInteger, ByVal ConnectionString As String)
        Dim QueryForExam As String
        Dim counter As Integer
        Try

            '1.- Creates the connection
            cnn = New OleDbConnection(ConnectionString)

            '2.- Opens the connection
            cnn.Open()
            '4.- Creates the command object to run the Transact-SQL query
            cmd = New OleDbCommand(QryInstructions, cnn)
            ' The result of Read is not checked. If the parameters table is empty, the first Item
            ' access throws, and the Catch wraps that exception.
            dr = cmd.ExecuteReader
            With dr
                .Read()
                ' IIf evaluates both branches, which does no harm here because reading a DBNull
                ' through Item does not throw. Only the chosen value is converted to String.
                InstructionTrueFalse = IIf(IsDBNull(.Item("InstructionsTrueFalse")) = True, "", .Item("InstructionsTrueFalse"))
                InstructionYesNo = IIf(IsDBNull(.Item("InstructionsYesNo")) = True, "", .Item("InstructionsYesNo"))
                InstructionMCh1 = IIf(IsDBNull(.Item("InstructionsMCh1")) = True, "", .Item("InstructionsMCh1"))
                InstructionMChN = IIf(IsDBNull(.Item("InstructionsMChN")) = True, "", .Item("InstructionsMChN"))
                InstructionComplete = IIf(IsDBNull(.Item("InstructionsComplete")) = True, "", .Item("InstructionsComplete"))
                InstructionMatching = IIf(IsDBNull(.Item("InstructionsMatching")) = True, "", .Item("InstructionsMatching"))
                InstructionSequence = IIf(IsDBNull(.Item("InstructionsSequence")) = True, "", .Item("InstructionsSequence"))
                InstructionsMChFormula = IIf(IsDBNull(.Item("InstructionsMChFormula")) = True, "", .Item("InstructionsMChFormula"))
            End With
            ' The reader has to be closed before the same connection runs the exam query. The
            ' command is disposed and rebuilt for the second query.
            dr.Close()
            dr = Nothing
            cmd.Dispose()
            cmd = Nothing


            '3.- Writes the Transact-SQL query
            QueryForExam = String.Format(QryGeneExam, prmidExamen.ToString)

            '4.- Creates the command object to run the Transact-SQL query
            cmd = New OleDbCommand(QueryForExam, cnn)

            '5.- Creates the oleDB reader to process the record set
            dr = cmd.ExecuteReader

            ' If the query returns no rows, the exam is not generated.
            wpclsQuestionGenerate = New clsQuestionGenerate
            ' Placeholders, so the fields are never Nothing. With QPreviousQuestionId at 0, a
            ' first row whose question id is not 0 enters the new-question branch and replaces
            ' them at once.
            wpclsAnswersGenerate = New clsAnswersGenerate
            wpCollectAnswersGenerate = New CollectAnswersGenerate
            ' Counts the rows read. It controls the header read, whether a previous question
            ' exists to close, and the no-rows check after the loop.
            counter = 0
            QPreviousQuestionId = 0
            '6.- Fills the record set
            With dr
                ' Each pass handles one question and answer row. The last question is closed after
                ' the loop, because no id change follows it.
                While .Read()
                    ' True only on the first row, because counter is incremented after this block
                    ' on every row.
                    If counter < 1 Then
                        HKeyWord = IIf(IsDBNull(.Item("KeyWord")) = True, "", .Item("KeyWord"))
                        ' A null control number becomes 0, which is stored as the text "0".
                        HAlumnControlNumber = IIf(IsDBNull(.Item("AlumnControlNumber")) = True, 0, .Item("AlumnControlNumber"))
                        HNameStudent = IIf(IsDBNull(.Item("NameStudent")) = True, "", .Item("NameStudent"))
                        HFatherSurnameStudent = IIf(IsDBNull(.Item("FatherSurnameStudent")) = True, "", .Item("FatherSurnameStudent"))
                        HMotherSurnameStudent = IIf(IsDBNull(.Item("MotherSurnameStudent")) = True, "", .Item("MotherSurnameStudent"))
                        ExamWelcomeMessage = IIf(IsDBNull(.Item("ExamWelcomeMessage")) = True, "", .Item("ExamWelcomeMessage"))
                        ExamEndingMessage = IIf(IsDBNull(.Item("ExamEndingMessage")) = True, "Null", .Item("ExamEndingMessage"))
                        HIdStudent = IIf(IsDBNull(.Item("idStudent")) = True, 0, .Item("idStudent"))
                        HEvaluationType = IIf(IsDBNull(.Item("ExamFormatType")) = True, 0, .Item("ExamFormatType"))
                        ' A null title becomes 0, which is stored as the text "0".
                        HExamTitle = IIf(IsDBNull(.Item("ExamTitle")) = True, 0, .Item("ExamTitle"))
                        If IsDBNull(.Item("GenerationDate")) Then
                            HGeneDate = "1900-01-01"
                        Else
                            HGeneDate = .Item("GenerationDate")
                        End If
                        If IsDBNull(.Item("ApplyDate")) Then
                            HApplyDate = "1900-01-01"
                        Else
                            HApplyDate = .Item("ApplyDate")
                        End If
                        If IsDBNull(.Item("ValidStartTime")) Then
                            HValidStart = 0
                        Else
                            ' Item is converted with CDate once per part. For example, a start at
                            ' 9:05:07 appears as 9:5:7 after the day, separated by a space.
                            HValidStart = CDate(.Item("ValidStartTime")).Year & "/" & CDate(.Item("ValidStartTime")).Month & "/" & CDate(.Item("ValidStartTime")).Day & " " & CDate(.Item("ValidStartTime")).TimeOfDay.Hours & ":" & CDate(.Item("ValidStartTime")).TimeOfDay.Minutes & ":" & CDate(.Item("ValidStartTime")).TimeOfDay.Seconds
                        End If
                        If IsDBNull(.Item("ValidEndTime")) Then
                            HValidEnd = 0
                        Else
                            HValidEnd = CDate(.Item("ValidEndTime")).Year & "/" & CDate(.Item("ValidEndTime")).Month & "/" & CDate(.Item("ValidEndTime")).Day & " " & CDate(.Item("ValidEndTime")).TimeOfDay.Hours & ":" & CDate(.Item("ValidEndTime")).TimeOfDay.Minutes & ":" & CDate(.Item("ValidEndTime")).TimeOfDay.Seconds
                        End If
                        ' A null limit type becomes 0. It is later written as a single character
                        ' glued between the format type and the time limit in the header.
                        HTimeLimitType = IIf(IsDBNull(.Item("TimeLimitType")) = True, 0, .Item("TimeLimitType"))
                        HTimeLimit = IIf(IsDBNull(.Item("TimeLimit")) = True, 0, .Item("TimeLimit"))
                        ' Null means "False". Otherwise the column value is converted to String,
                        ' so a Boolean column gives "True" or "False".
                        HSeeFinal = IIf(IsDBNull(.Item("SeeFinalEvaluation")) = True, "False", .Item("SeeFinalEvaluation"))
                        HExamFormatType = IIf(IsDBNull(.Item("ExamFormatType")) = True, "", .Item("ExamFormatType"))
                        HNameInstructor = IIf(IsDBNull(.Item("NameInstructor")) = True, "", .Item("NameInstructor"))
                        HFatherSurnameInstructor = IIf(IsDBNull(.Item("FatherSurnameInstructor")) = True, "", .Item("FatherSurnameInstructor"))
                        HMotherSurnameInstructor = IIf(IsDBNull(.Item("MotherSurnameInstructor")) = True, "", .Item("MotherSurnameInstructor"))
                        HPrefix = IIf(IsDBNull(.Item("Prefix")) = True, "", .Item("Prefix"))
                        HSchool = IIf(IsDBNull(.Item("SchoolName")) = True, "", .Item("SchoolName"))
                        HQuizTemplate = IIf(IsDBNull(.Item("QuizTemplate")) = True, "", .Item("QuizTemplate"))
                        ' Null means "False", the same as the see-final flag. It is the last field
                        ' of the header record.
                        HCanReturnQuestions = IIf(IsDBNull(.Item("ReturnQuestion")) = True, "False", .Item("ReturnQuestion"))
                    End If

                    ' A DBNull idQuestion would throw here. The inner join on tblExam_Question
                    ' makes that column present on every row.
                    QQuestionId = .Item("idQuestion")
                    ' Incremented before the id test, so on the first row counter is 1, and
                    ' counter > 1 means an earlier question is still open.
                    counter = counter + 1
                    ' A new question begins. If the ids of two different questions were not
                    ' contiguous, the same question would be emitted twice, which the ORDER BY
                    ' prevents.
                    If QQuestionId <> QPreviousQuestionId Then
                        ' Closes the previous question by attaching its answers and appending it.
                        ' Doing this before the three New calls below is what keeps those objects
                        ' from being lost.
                        If counter > 1 Then
                            wpclsQuestionGenerate.Answers = wpCollectAnswersGenerate
                            wpCollectQuestionsGenerate.Add(wpclsQuestionGenerate)
                        End If

                        wpclsQuestionGenerate = New clsQuestionGenerate
                        wpclsAnswersGenerate = New clsAnswersGenerate
                        wpCollectAnswersGenerate = New CollectAnswersGenerate

                        ' Read without a DBNull check, so a question with no format type makes the
                        ' whole load fail.
                        QType = .Item("QuestionFormatType")
                        Select Case QType
                            Case 1
                                ' A null text or explanation becomes a single space, not "", so
                                ' the record fields after the separator are never empty.
                                wpclsQuestionGenerate.Question = IIf(IsDBNull(.Item("QuestionText")) = True, " ", .Item("QuestionText"))
                                wpclsQuestionGenerate.QExplanation = IIf(IsDBNull(.Item("QuestionExplanation")) = True, " ", .Item("QuestionExplanation"))
                                wpclsQuestionGenerate.TypeQ = IIf(IsDBNull(.Item("QuestionFormatType")) = True, " ", .Item("QuestionFormatType"))
                                wpclsQuestionGenerate.IdQ = .Item("idQuestion")
                                wpclsQuestionGenerate.Instruction = InstructionTrueFalse
                                wpclsQuestionGenerate.QuestionTime = IIf(IsDBNull(.Item("QuestionTime")) = True, 0, .Item("QuestionTime"))
                                ' The three include flags are combined with Or, so any one of them
                                ' marks the question as having media. Media holds the file name
                                ' checked later under MediaPath.
                                If .Item("QIncludesVideo") Or .Item("QIncludesAudio") Or .Item("QIncludesImage") Then
                                    wpclsQuestionGenerate.IncludesMedia = True
                                    wpclsQuestionGenerate.QuestionNameMedia = IIf(IsDBNull(.Item("Media")) = True, " ", .Item("Media"))
                                End If
                                ' The first row of each question also carries its first answer.
                                ' The type-specific answer fields are set here as well. A question
                                ' without answers comes through the LEFT JOIN with a DBNull
                                ' idAnswer and gets no answer.
                                If Not IsDBNull(.Item("idAnswer")) Then
                                    ' For True/False the answer text is fixed by CorrectAnswer,
                                    ' not read from AnswerText. A row whose CorrectAnswer is true
                                    ' yields the text Verdadero, and any other yields Falso.
                                    wpclsAnswersGenerate.Correct = .Item("CorrectAnswer")
                                    If wpclsAnswersGenerate.Correct Then
                                        wpclsAnswersGenerate.AnswerText = "Verdadero"
                                    Else
                                        wpclsAnswersGenerate.AnswerText = "Falso"
                                    End If
                                    wpclsAnswersGenerate.IdAnswer = .Item("idAnswer")
                                    wpCollectAnswersGenerate.Add(wpclsAnswersGenerate)
                                End If
                            ' Yes/No follows the True/False path with different fixed texts. Only
                            ' the first answer row decides the text, because CreaArchivoExamen
                            ' writes only item 0.
                            Case 2
                                wpclsQuestionGenerate.Question = IIf(IsDBNull(.Item("QuestionText")) = True, " ", .Item("QuestionText"))
                                wpclsQuestionGenerate.QExplanation = IIf(IsDBNull(.Item("QuestionExplanation")) = True, " ", .Item("QuestionExplanation"))
                                wpclsQuestionGenerate.TypeQ = IIf(IsDBNull(.Item("QuestionFormatType")) = True, " ", .Item("QuestionFormatType"))
                                wpclsQuestionGenerate.IdQ = .Item("idQuestion")
                                wpclsQuestionGenerate.Instruction = InstructionYesNo
                                wpclsQuestionGenerate.QuestionTime = IIf(IsDBNull(.Item("QuestionTime")) = True, 0, .Item("QuestionTime"))
                                If .Item("QIncludesVideo") Or .Item("QIncludesAudio") Or .Item("QIncludesImage") Then
                                    wpclsQuestionGenerate.IncludesMedia = True
                                    wpclsQuestionGenerate.QuestionNameMedia = IIf(IsDBNull(.Item("Media")) = True, " ", .Item("Media"))
                                End If
                                If Not IsDBNull(.Item("idAnswer")) Then
                                    wpclsAnswersGenerate.Correct = .Item("CorrectAnswer")
                                    If wpclsAnswersGenerate.Correct Then
                                        wpclsAnswersGenerate.AnswerText = "Yes"
                                    Else
                                        wpclsAnswersGenerate.AnswerText = "No"
                                    End If
                                    wpclsAnswersGenerate.IdAnswer = .Item("idAnswer")
                                    wpCollectAnswersGenerate.Add(wpclsAnswersGenerate)
                                End If
                            ' Single-choice questions keep the answer's own text. For the media
                            ' name, video wins over audio and audio over image when more than one
                            ' flag is set.
                            Case 3
                                wpclsQuestionGenerate.Question = IIf(IsDBNull(.Item("QuestionText")) = True, " ", .Item("QuestionText"))
                                wpclsQuestionGenerate.QExplanation = IIf(IsDBNull(.Item("QuestionExplanation")) = True, " ", .Item("QuestionExplanation"))
                                wpclsQuestionGenerate.TypeQ = IIf(IsDBNull(.Item("QuestionFormatType")) = True, " ", .Item("QuestionFormatType"))
                                wpclsQuestionGenerate.IdQ = .Item("idQuestion")
                                wpclsQuestionGenerate.Instruction = InstructionMCh1
                                wpclsQuestionGenerate.QuestionTime = IIf(IsDBNull(.Item("QuestionTime")) = True, 0, .Item("QuestionTime"))
                                If .Item("QIncludesVideo") Or .Item("QIncludesAudio") Or .Item("QIncludesImage") Then
                                    wpclsQuestionGenerate.IncludesMedia = True
                                    wpclsQuestionGenerate.QuestionNameMedia = IIf(IsDBNull(.Item("Media")) = True, " ", .Item("Media"))
                                End If
                                If Not IsDBNull(.Item("idAnswer")) Then
                                    wpclsAnswersGenerate.Correct = .Item("CorrectAnswer")
                                    ' AnswerText is read without a DBNull check, so a null answer
                                    ' text on this first row makes the load fail.
                                    wpclsAnswersGenerate.AnswerText = .Item("AnswerText")
                                    If .Item("AIncludesVideo") Or .Item("AIncludesAudio") Or .Item("AIncludesImage") Then
                                        wpclsAnswersGenerate.IncludesMedia = True
                                        If .Item("AIncludesVideo") Then
                                            wpclsAnswersGenerate.AnswerNameMedia = .Item("AnswerVideo")
                                        ElseIf .Item("AIncludesAudio") Then
                                            wpclsAnswersGenerate.AnswerNameMedia = .Item("AnswerAudio")
                                        ElseIf .Item("AIncludesImage") Then
                                            wpclsAnswersGenerate.AnswerNameMedia = .Item("AnswerImage")
                                        End If
                                    End If
                                    wpclsAnswersGenerate.IdAnswer = .Item("idAnswer")
                                    wpCollectAnswersGenerate.Add(wpclsAnswersGenerate)
                                End If
                            ' Multiple-choice with several correct answers is read exactly like
                            ' type 3. Only the instruction text differs.
                            Case 4
                                wpclsQuestionGenerate.Question = IIf(IsDBNull(.Item("QuestionText")) = True, " ", .Item("QuestionText"))
                                wpclsQuestionGenerate.QExplanation = IIf(IsDBNull(.Item("QuestionExplanation")) = True, " ", .Item("QuestionExplanation"))
                                wpclsQuestionGenerate.TypeQ = IIf(IsDBNull(.Item("QuestionFormatType")) = True, " ", .Item("QuestionFormatType"))
                                wpclsQuestionGenerate.IdQ = .Item("idQuestion")
                                wpclsQuestionGenerate.Instruction = InstructionMChN
                                wpclsQuestionGenerate.QuestionTime = IIf(IsDBNull(.Item("QuestionTime")) = True, 0, .Item("QuestionTime"))
                                If .Item("QIncludesVideo") Or .Item("QIncludesAudio") Or .Item("QIncludesImage") Then
                                    wpclsQuestionGenerate.IncludesMedia = True
                                    wpclsQuestionGenerate.QuestionNameMedia = IIf(IsDBNull(.Item("Media")) = True, " ", .Item("Media"))
                                End If
                                If Not IsDBNull(.Item("idAnswer")) Then
                                    wpclsAnswersGenerate.Correct = .Item("CorrectAnswer")
                                    wpclsAnswersGenerate.AnswerText = .Item("AnswerText")
                                    If .Item("AIncludesVideo") Or .Item("AIncludesAudio") Or .Item("AIncludesImage") Then
                                        wpclsAnswersGenerate.IncludesMedia = True
                                        If .Item("AIncludesVideo") Then
                                            wpclsAnswersGenerate.AnswerNameMedia = .Item("AnswerVideo")
                                        ElseIf .Item("AIncludesAudio") Then
                                            wpclsAnswersGenerate.AnswerNameMedia = .Item("AnswerAudio")
                                        ElseIf .Item("AIncludesImage") Then
                                            wpclsAnswersGenerate.AnswerNameMedia = .Item("AnswerImage")
                                        End If
                                    End If
                                    wpclsAnswersGenerate.IdAnswer = .Item("idAnswer")
                                    wpCollectAnswersGenerate.Add(wpclsAnswersGenerate)
                                End If
                            ' Fill-the-word answers carry no media fields. A correct one is marked
                            ' later with ° in the file.
                            Case 7
                                wpclsQuestionGenerate.Question = IIf(IsDBNull(.Item("QuestionText")) = True, " ", .Item("QuestionText"))
                                wpclsQuestionGenerate.QExplanation = IIf(IsDBNull(.Item("QuestionExplanation")) = True, " ", .Item("QuestionExplanation"))
                                wpclsQuestionGenerate.TypeQ = IIf(IsDBNull(.Item("QuestionFormatType")) = True, " ", .Item("QuestionFormatType"))
                                wpclsQuestionGenerate.IdQ = .Item("idQuestion")
                                wpclsQuestionGenerate.Instruction = InstructionComplete
                                wpclsQuestionGenerate.QuestionTime = IIf(IsDBNull(.Item("QuestionTime")) = True, 0, .Item("QuestionTime"))
                                If .Item("QIncludesVideo") Or .Item("QIncludesAudio") Or .Item("QIncludesImage") Then
                                    wpclsQuestionGenerate.IncludesMedia = True
                                    wpclsQuestionGenerate.QuestionNameMedia = IIf(IsDBNull(.Item("Media")) = True, " ", .Item("Media"))
                                End If
                                If Not IsDBNull(.Item("idAnswer")) Then
                                    wpclsAnswersGenerate.Correct = .Item("CorrectAnswer")
                                    wpclsAnswersGenerate.AnswerText = .Item("AnswerText")
                                    wpclsAnswersGenerate.IdAnswer = .Item("idAnswer")
                                    wpCollectAnswersGenerate.Add(wpclsAnswersGenerate)
                                End If
                            ' Matching answers also take Order from the Sequence column and take
                            ' PairUnion. Both are later written straight after "A", with no
                            ' separator.
                            Case 8
                                wpclsQuestionGenerate.Question = IIf(IsDBNull(.Item("QuestionText")) = True, " ", .Item("QuestionText"))
                                wpclsQuestionGenerate.QExplanation = IIf(IsDBNull(.Item("QuestionExplanation")) = True, " ", .Item("QuestionExplanation"))
                                wpclsQuestionGenerate.TypeQ = IIf(IsDBNull(.Item("QuestionFormatType")) = True, " ", .Item("QuestionFormatType"))
                                wpclsQuestionGenerate.IdQ = .Item("idQuestion")
                                wpclsQuestionGenerate.Instruction = InstructionMatching
                                wpclsQuestionGenerate.QuestionTime = IIf(IsDBNull(.Item("QuestionTime")) = True, 0, .Item("QuestionTime"))
                                If .Item("QIncludesVideo") Or .Item("QIncludesAudio") Or .Item("QIncludesImage") Then
                                    wpclsQuestionGenerate.IncludesMedia = True
                                    wpclsQuestionGenerate.QuestionNameMedia = IIf(IsDBNull(.Item("Media")) = True, " ", .Item("Media"))
                                End If
                                If Not IsDBNull(.Item("idAnswer")) Then
                                    wpclsAnswersGenerate.Correct = .Item("CorrectAnswer")
                                    wpclsAnswersGenerate.AnswerText = .Item("AnswerText")
                                    wpclsAnswersGenerate.Order = .Item("Sequence")
                                    wpclsAnswersGenerate.PairUnion = .Item("PairUnion")
                                    wpclsAnswersGenerate.IdAnswer = .Item("idAnswer")
                                    wpCollectAnswersGenerate.Add(wpclsAnswersGenerate)
                                End If
                            ' Sequence answers take Order from Sequence but no PairUnion.
                            Case 9
                                wpclsQuestionGenerate.Question = IIf(IsDBNull(.Item("QuestionText")) = True, " ", .Item("QuestionText"))
                                wpclsQuestionGenerate.QExplanation = IIf(IsDBNull(.Item("QuestionExplanation")) = True, " ", .Item("QuestionExplanation"))
                                wpclsQuestionGenerate.TypeQ = IIf(IsDBNull(.Item("QuestionFormatType")) = True, " ", .Item("QuestionFormatType"))
                                wpclsQuestionGenerate.IdQ = .Item("idQuestion")
                                wpclsQuestionGenerate.Instruction = InstructionSequence
                                wpclsQuestionGenerate.QuestionTime = IIf(IsDBNull(.Item("QuestionTime")) = True, 0, .Item("QuestionTime"))
                                If .Item("QIncludesVideo") Or .Item("QIncludesAudio") Or .Item("QIncludesImage") Then
                                    wpclsQuestionGenerate.IncludesMedia = True
                                    wpclsQuestionGenerate.QuestionNameMedia = IIf(IsDBNull(.Item("Media")) = True, " ", .Item("Media"))
                                End If
                                If Not IsDBNull(.Item("idAnswer")) Then
                                    wpclsAnswersGenerate.Correct = .Item("CorrectAnswer")
                                    wpclsAnswersGenerate.AnswerText = .Item("AnswerText")
                                    wpclsAnswersGenerate.Order = .Item("Sequence")
                                    wpclsAnswersGenerate.IdAnswer = .Item("idAnswer")
                                    wpCollectAnswersGenerate.Add(wpclsAnswersGenerate)
                                End If
                            ' Formula questions are always flagged as having media.
                            ' QuestionDetailText is stored as the media name without a DBNull
                            ' check or any media flag test, and CreaArchivoExamen writes it
                            ' without checking for a file.
                            Case 12
                                wpclsQuestionGenerate.Question = IIf(IsDBNull(.Item("QuestionText")) = True, " ", .Item("QuestionText"))
                                wpclsQuestionGenerate.QExplanation = IIf(IsDBNull(.Item("QuestionExplanation")) = True, " ", .Item("QuestionExplanation"))
                                wpclsQuestionGenerate.TypeQ = IIf(IsDBNull(.Item("QuestionFormatType")) = True, " ", .Item("QuestionFormatType"))
                                wpclsQuestionGenerate.IdQ = .Item("idQuestion")
                                wpclsQuestionGenerate.Instruction = InstructionsMChFormula
                                wpclsQuestionGenerate.QuestionTime = IIf(IsDBNull(.Item("QuestionTime")) = True, 0, .Item("QuestionTime"))
                                wpclsQuestionGenerate.IncludesMedia = True
                                wpclsQuestionGenerate.QuestionNameMedia = .Item("QuestionDetailText")
                                If Not IsDBNull(.Item("idAnswer")) Then
                                    wpclsAnswersGenerate.Correct = .Item("CorrectAnswer")
                                    wpclsAnswersGenerate.AnswerText = .Item("AnswerText")
                                    wpclsAnswersGenerate.IdAnswer = .Item("idAnswer")
                                    wpCollectAnswersGenerate.Add(wpclsAnswersGenerate)
                                End If
                        End Select
                    Else
                        ' A further answer row of the same question. It starts a fresh answer
                        ' object so the one already in the collection keeps its values.
                        wpclsAnswersGenerate = New clsAnswersGenerate
                        ' Assigning the column to a String turns a Boolean into "True" or "False".
                        ' A DBNull, as in a question with no answers, cannot be converted and
                        ' throws.
                        ACorrect = .Item("CorrectAnswer")
                        QType = .Item("QuestionFormatType")
                        Select Case ACorrect
                            Case CStr(True)
                                Select Case QType
                                    ' For types 1 and 2 a later correct row adds nothing, but a
                                    ' later incorrect row still goes through the False path below
                                    ' and is appended. Either way only item 0 reaches the file.
                                    Case 1
                                        'Nothing by now. It will Used for True/False question
                                    Case 2
                                        'Nothing by now. It will Used for Yes/No question
                                    Case 3
                                        ' Correct single-choice continuation rows add the answer
                                        ' text and one media name, with video first, then audio,
                                        ' then image.
                                        wpclsAnswersGenerate.Correct = .Item("CorrectAnswer")
                                        wpclsAnswersGenerate.AnswerText = .Item("AnswerText")
                                        ' IncludesMedia is overwritten at each step of the
                                        ' cascade, so it ends true only when one of the three
                                        ' flags is set. It stays false when none is set.
                                        wpclsAnswersGenerate.IncludesMedia = .Item("AIncludesVideo")
                                        If wpclsAnswersGenerate.IncludesMedia Then
                                            wpclsAnswersGenerate.AnswerNameMedia = .Item("AnswerVideo")
                                        Else
                                            wpclsAnswersGenerate.IncludesMedia = .Item("AIncludesAudio")
                                            If wpclsAnswersGenerate.IncludesMedia Then
                                                wpclsAnswersGenerate.AnswerNameMedia = .Item("AnswerAudio")
                                            Else
                                                wpclsAnswersGenerate.IncludesMedia = .Item("AIncludesImage")
                                                If wpclsAnswersGenerate.IncludesMedia Then
                                                    wpclsAnswersGenerate.AnswerNameMedia = .Item("AnswerImage")
                                                Else
                                                End If
                                            End If
                                        End If
                                        wpclsAnswersGenerate.IdAnswer = .Item("idAnswer")
                                        wpCollectAnswersGenerate.Add(wpclsAnswersGenerate)
                                    Case 4
                                        ' Correct continuation rows of type 4 follow the same
                                        ' media cascade as type 3.
                                        wpclsAnswersGenerate.Correct = .Item("CorrectAnswer")
                                        wpclsAnswersGenerate.AnswerText = .Item("AnswerText")
                                        wpclsAnswersGenerate.IncludesMedia = .Item("AIncludesVideo")
                                        If wpclsAnswersGenerate.IncludesMedia Then
                                            wpclsAnswersGenerate.AnswerNameMedia = .Item("AnswerVideo")
                                        Else
                                            wpclsAnswersGenerate.IncludesMedia = .Item("AIncludesAudio")
                                            If wpclsAnswersGenerate.IncludesMedia Then
                                                wpclsAnswersGenerate.AnswerNameMedia = .Item("AnswerAudio")
                                            Else
                                                wpclsAnswersGenerate.IncludesMedia = .Item("AIncludesImage")
                                                If wpclsAnswersGenerate.IncludesMedia Then
                                                    wpclsAnswersGenerate.AnswerNameMedia = .Item("AnswerImage")
                                                Else
                                                End If
                                            End If
                                        End If
                                        wpclsAnswersGenerate.IdAnswer = .Item("idAnswer")
                                        wpCollectAnswersGenerate.Add(wpclsAnswersGenerate)
                                    Case 7
                                        ' Correct fill-the-word continuation rows carry only their
                                        ' text and id.
                                        wpclsAnswersGenerate.Correct = .Item("CorrectAnswer")
                                        wpclsAnswersGenerate.AnswerText = .Item("AnswerText")
                                        wpclsAnswersGenerate.IdAnswer = .Item("idAnswer")
                                        wpCollectAnswersGenerate.Add(wpclsAnswersGenerate)
                                    Case 8
                                        ' Correct matching rows keep both Order and PairUnion, as
                                        ' the first row does.
                                        wpclsAnswersGenerate.Correct = .Item("CorrectAnswer")
                                        wpclsAnswersGenerate.AnswerText = .Item("AnswerText")
                                        wpclsAnswersGenerate.Order = .Item("Sequence")
                                        wpclsAnswersGenerate.PairUnion = .Item("PairUnion")
                                        wpclsAnswersGenerate.IdAnswer = .Item("idAnswer")
                                        wpCollectAnswersGenerate.Add(wpclsAnswersGenerate)
                                    Case 9
                                        ' Correct sequence rows keep their Order, as the first row
                                        ' does.
                                        wpclsAnswersGenerate.Correct = .Item("CorrectAnswer")
                                        wpclsAnswersGenerate.AnswerText = .Item("AnswerText")
                                        wpclsAnswersGenerate.Order = .Item("Sequence")
                                        wpclsAnswersGenerate.IdAnswer = .Item("idAnswer")
                                        wpCollectAnswersGenerate.Add(wpclsAnswersGenerate)
                                    Case 12
                                        ' Correct formula answers carry no media here, so in the
                                        ' file they get an empty last field.
                                        wpclsAnswersGenerate.Correct = .Item("CorrectAnswer")
                                        wpclsAnswersGenerate.AnswerText = .Item("AnswerText")
                                        wpclsAnswersGenerate.IdAnswer = .Item("idAnswer")
                                        wpCollectAnswersGenerate.Add(wpclsAnswersGenerate)
                                End Select
                            ' Incorrect answers share one path for every type. Order and PairUnion
                            ' are read for matching and sequence answers, and default to 0.
                            Case CStr(False)
                                ' Unlike the True path, a null media flag here becomes False
                                ' instead of failing. The cascade again tries video, then audio,
                                ' then image.
                                wpclsAnswersGenerate.IncludesMedia = IIf(IsDBNull(.Item("AIncludesVideo")) = True, False, .Item("AIncludesVideo"))
                                If wpclsAnswersGenerate.IncludesMedia Then
                                    wpclsAnswersGenerate.AnswerNameMedia = IIf(IsDBNull(.Item("AnswerVideo")) = True, False, .Item("AnswerVideo"))
                                Else
                                    wpclsAnswersGenerate.IncludesMedia = IIf(IsDBNull(.Item("AIncludesAudio")) = True, False, .Item("AIncludesAudio"))
                                    If wpclsAnswersGenerate.IncludesMedia Then
                                        wpclsAnswersGenerate.AnswerNameMedia = .Item("AnswerAudio")
                                    Else
                                        wpclsAnswersGenerate.IncludesMedia = IIf(IsDBNull(.Item("AIncludesImage")) = True, False, .Item("AIncludesImage"))
                                        If wpclsAnswersGenerate.IncludesMedia Then
                                            wpclsAnswersGenerate.AnswerNameMedia = .Item("AnswerImage")
                                        Else
                                        End If
                                    End If
                                End If
                                ' CorrectAnswer is false on this path. AnswerText is still read
                                ' without a null check.
                                wpclsAnswersGenerate.Correct = .Item("CorrectAnswer")
                                wpclsAnswersGenerate.AnswerText = .Item("AnswerText")
                                ' For types other than 8 and 9, Order and PairUnion are still
                                ' filled but are not written. A null becomes 0.
                                wpclsAnswersGenerate.Order = IIf(IsDBNull(.Item("Sequence")) = True, 0, .Item("Sequence"))
                                wpclsAnswersGenerate.PairUnion = IIf(IsDBNull(.Item("PairUnion")) = True, 0, .Item("PairUnion"))
                                wpclsAnswersGenerate.IdAnswer = .Item("idAnswer")
                                wpCollectAnswersGenerate.Add(wpclsAnswersGenerate)
                        End Select
                    End If

                    ' Remembered for the next row's comparison. This is what groups consecutive
                    ' rows into one question.
                    QPreviousQuestionId = QQuestionId
                End While
                ' With no rows at all, the exam is missing, lacks questions, or failed one of the
                ' inner joins. The exception is raised inside the Try, so the caller sees it
                ' wrapped with the load-error prefix.
                If counter = 0 Then Throw New System.Exception("el examen " & prmidExamen.ToString & " no existe o no tiene preguntas")
                ' Closes the last question, since no later id change will do it. When counter is
                ' at least 1, this always runs once.
                wpclsQuestionGenerate.Answers = wpCollectAnswersGenerate
                wpCollectQuestionsGenerate.Add(wpclsQuestionGenerate)
            End With

            '7.- Closes the newly opened connection
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
            cnn.Dispose()
            cnn = Nothing

        Catch ex As Exception
            ' On any failure the command is disposed and an open connection is closed, so the
            ' shared fields do not keep a live connection into the next call.
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If cnn IsNot Nothing AndAlso cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
            cnn = Nothing
            ' Only the message of the original exception is carried into the new one.
            Throw New System.Exception("Error al cargar la información para generar el examen: " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Writes the exam as a text file of one encrypted line per record, in this order. First the
    ''' header (H). Then, for each question, its id line, I, E and T lines and its A lines. Last an
    ''' F line with the size written so far. It relies on ObtenerInformacionExamen having filled the
    ''' module fields and the question collection, and it hands the finished file to CreaArchivoZIP.
    ''' </summary>
    Private Sub CreaArchivoExamen(ByVal IdExam As UInteger, ByVal ExamPath As String, ByVal fileName As String, ByVal MediaPath As String, ByVal HURLFTP As String, ByVal HUserFTP As String, ByVal HPassFTP As String, ByVal HIdioma As Integer)
        Dim path As String
        Dim SizeNew As Long
        Dim instance As clsQuestionGenerate
        Dim MCh1Answer As clsAnswersGenerate
        Dim MChNAnswer As clsAnswersGenerate
        Dim SequenceAnswer As clsAnswersGenerate
        Dim MChFormulaAnswer As clsAnswersGenerate
        Dim MatchingAnswer As clsAnswersGenerate
        Try
            ' ExamPath is joined with a backslash. MediaPath, by contrast, is concatenated
            ' directly with each file name, so it must already end with a separator.
            path = ExamPath & "\" & fileName & ".txt"
            ' The file is opened in Append mode, so an old file with the same name would otherwise
            ' keep its lines ahead of the new ones.
            If File.Exists(path) Then
                File.Delete(path)
            End If
            ' File number 1 is fixed and process-wide. Closing it first ends any handle left open
            ' by an earlier failed run before it is reopened.
            FileClose(1)
            FileOpen(1, path, OpenMode.Append, OpenAccess.Default, OpenShare.Default, -1)
            'Encabezado
            PrintLine(1, CMSL.EncryptString("H" & HExamFormatType & CStr(HTimeLimitType) & HTimeLimit & "¬" & HApplyDate.Year & "/" & HApplyDate.Month & "/" & HApplyDate.Day & " " & HApplyDate.TimeOfDay.Hours & ":" & HApplyDate.TimeOfDay.Minutes & ":" & HApplyDate.TimeOfDay.Seconds & "¬" & HValidStart & "¬" & HValidEnd & "¬" & IdExam & "¬" & HExamTitle & "¬" & HIdStudent & "¬" & HAlumnControlNumber & "¬" & HNameStudent & "¬" & HFatherSurnameStudent & "¬" & HMotherSurnameStudent & "¬" & ExamWelcomeMessage & "¬" & ExamEndingMessage & "¬" & HPrefix & "¬" & HNameInstructor & "¬" & HFatherSurnameInstructor & "¬" & HMotherSurnameInstructor & "¬" & HSchool & "¬" & HSeeFinal & "¬" & HKeyWord & "¬" & HURLFTP & "¬" & HUserFTP & "¬" & HPassFTP & "¬" & HQuizTemplate & "¬" & HIdioma & "¬" & HCanReturnQuestions))
            ' Questions are written in the order they were added, which is ascending idQuestion.
            For Each instance In wpCollectQuestionsGenerate
                ' TypeQ decides the layout. A question whose type has no Case here writes no lines
                ' at all.
                Select Case instance.TypeQ
                    Case 1
                        '******** True/False question
                        PrintLine(1, CMSL.EncryptString(CStr(instance.TypeQ) & "¬" & CStr(instance.IdQ) & "¬" & instance.Question))
                        PrintLine(1, CMSL.EncryptString("I" & instance.Instruction))
                        PrintLine(1, CMSL.EncryptString("E" & instance.QExplanation))
                        ' The T line carries the media name only when that file exists under
                        ' MediaPath. Otherwise it holds just the time, so the zip and the file
                        ' refer to the same media.
                        If instance.IncludesMedia Then
                            If File.Exists(MediaPath & instance.QuestionNameMedia) Then
                                PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime) & "¬" & instance.QuestionNameMedia))
                            Else
                                PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime)))
                            End If
                        Else
                            PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime)))
                        End If
                        ' Only the first answer is written for True/False. Its text carries the
                        ' result, so no ° mark is used. A question without answers has no A line.
                        If instance.Answers.Count > 0 Then
                            ' Only the first answer is written. The field after A is empty and the
                            ' line ends with ¬, giving A¬Verdadero¬id¬ for a true item.
                            PrintLine(1, CMSL.EncryptString("A¬" & instance.Answers.Item(0).AnswerText & "¬" & CStr(instance.Answers.Item(0).IdAnswer) & "¬"))
                        End If
                    Case 2
                        '******** Yes/No question
                        PrintLine(1, CMSL.EncryptString(CStr(instance.TypeQ) & "¬" & CStr(instance.IdQ) & "¬" & instance.Question))
                        PrintLine(1, CMSL.EncryptString("I" & instance.Instruction))
                        PrintLine(1, CMSL.EncryptString("E" & instance.QExplanation))
                        If instance.IncludesMedia Then
                            If File.Exists(MediaPath & instance.QuestionNameMedia) Then
                                PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime) & "¬" & instance.QuestionNameMedia))
                            Else
                                PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime)))
                            End If
                        Else
                            PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime)))
                        End If
                        If instance.Answers.Count > 0 Then
                            PrintLine(1, CMSL.EncryptString("A¬" & instance.Answers.Item(0).AnswerText & "¬" & CStr(instance.Answers.Item(0).IdAnswer) & "¬"))
                        End If
                    Case 3
                        '******** Multiple Choice Question (one Answers right)
                        PrintLine(1, CMSL.EncryptString(CStr(instance.TypeQ) & "¬" & CStr(instance.IdQ) & "¬" & instance.Question))
                        PrintLine(1, CMSL.EncryptString("I" & instance.Instruction))
                        PrintLine(1, CMSL.EncryptString("E" & instance.QExplanation))
                        If instance.IncludesMedia Then
                            If File.Exists(MediaPath & instance.QuestionNameMedia) Then
                                PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime) & "¬" & instance.QuestionNameMedia))
                            Else
                                PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime)))
                            End If
                        Else
                            PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime)))
                        End If
                        ' Every stored answer is written. A correct one starts with A°, and a
                        ' media name fills the last field only when its file exists, otherwise the
                        ' field is left empty.
                        For Each MCh1Answer In instance.Answers
                            If MCh1Answer.Correct Then
                                If MCh1Answer.IncludesMedia Then
                                    If File.Exists(MediaPath & MCh1Answer.AnswerNameMedia) Then
                                        PrintLine(1, CMSL.EncryptString("A°" & MCh1Answer.AnswerText & "¬" & CStr(MCh1Answer.IdAnswer) & "¬" & MCh1Answer.AnswerNameMedia))
                                    Else
                                        PrintLine(1, CMSL.EncryptString("A°" & MCh1Answer.AnswerText & "¬" & CStr(MCh1Answer.IdAnswer) & "¬"))
                                    End If
                                Else
                                    PrintLine(1, CMSL.EncryptString("A°" & MCh1Answer.AnswerText & "¬" & CStr(MCh1Answer.IdAnswer) & "¬"))
                                End If
                            Else
                                If MCh1Answer.IncludesMedia Then
                                    If File.Exists(MediaPath & MCh1Answer.AnswerNameMedia) Then
                                        PrintLine(1, CMSL.EncryptString("A" & MCh1Answer.AnswerText & "¬" & CStr(MCh1Answer.IdAnswer) & "¬" & MCh1Answer.AnswerNameMedia))
                                    Else
                                        PrintLine(1, CMSL.EncryptString("A" & MCh1Answer.AnswerText & "¬" & CStr(MCh1Answer.IdAnswer) & "¬"))
                                    End If
                                Else
                                    PrintLine(1, CMSL.EncryptString("A" & MCh1Answer.AnswerText & "¬" & CStr(MCh1Answer.IdAnswer) & "¬"))
                                End If
                            End If
                        Next
                    Case 4
                        '******** Multiple Choice Question (more than one Answers right)
                        PrintLine(1, CMSL.EncryptString(CStr(instance.TypeQ) & "¬" & CStr(instance.IdQ) & "¬" & instance.Question))
                        PrintLine(1, CMSL.EncryptString("I" & instance.Instruction))
                        PrintLine(1, CMSL.EncryptString("E" & instance.QExplanation))
                        If instance.IncludesMedia Then
                            If File.Exists(MediaPath & instance.QuestionNameMedia) Then
                                PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime) & "¬" & instance.QuestionNameMedia))
                            Else
                                PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime)))
                            End If
                        Else
                            PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime)))
                        End If
                        ' Same layout as type 3. Any number of answers may carry the ° mark.
                        For Each MChNAnswer In instance.Answers
                            If MChNAnswer.Correct Then
                                If MChNAnswer.IncludesMedia Then
                                    If File.Exists(MediaPath & MChNAnswer.AnswerNameMedia) Then
                                        PrintLine(1, CMSL.EncryptString("A°" & MChNAnswer.AnswerText & "¬" & CStr(MChNAnswer.IdAnswer) & "¬" & MChNAnswer.AnswerNameMedia))
                                    Else
                                        PrintLine(1, CMSL.EncryptString("A°" & MChNAnswer.AnswerText & "¬" & CStr(MChNAnswer.IdAnswer) & "¬"))
                                    End If
                                Else
                                    PrintLine(1, CMSL.EncryptString("A°" & MChNAnswer.AnswerText & "¬" & CStr(MChNAnswer.IdAnswer) & "¬"))
                                End If
                            Else
                                If MChNAnswer.IncludesMedia Then
                                    If File.Exists(MediaPath & MChNAnswer.AnswerNameMedia) Then
                                        PrintLine(1, CMSL.EncryptString("A" & MChNAnswer.AnswerText & "¬" & CStr(MChNAnswer.IdAnswer) & "¬" & MChNAnswer.AnswerNameMedia))
                                    Else
                                        PrintLine(1, CMSL.EncryptString("A" & MChNAnswer.AnswerText & "¬" & CStr(MChNAnswer.IdAnswer) & "¬"))
                                    End If
                                Else
                                    PrintLine(1, CMSL.EncryptString("A" & MChNAnswer.AnswerText & "¬" & CStr(MChNAnswer.IdAnswer) & "¬"))
                                End If
                            End If
                        Next
                    Case 7
                        '******** Fill the word
                        PrintLine(1, CMSL.EncryptString(CStr(instance.TypeQ) & "¬" & CStr(instance.IdQ) & "¬" & instance.Question))
                        PrintLine(1, CMSL.EncryptString("I" & instance.Instruction))
                        PrintLine(1, CMSL.EncryptString("E" & instance.QExplanation))
                        If instance.IncludesMedia Then
                            If File.Exists(MediaPath & instance.QuestionNameMedia) Then
                                PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime) & "¬" & instance.QuestionNameMedia))
                            Else
                                PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime)))
                            End If
                        Else
                            PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime)))
                        End If
                        Dim CompleteAnswer As clsAnswersGenerate
                        ' Both file-existence branches write the same line, so fill-the-word
                        ' answers never carry a media name. Only ° tells correct from incorrect.
                        For Each CompleteAnswer In instance.Answers
                            If CompleteAnswer.Correct Then
                                If File.Exists(MediaPath & CompleteAnswer.AnswerNameMedia) Then
                                    PrintLine(1, CMSL.EncryptString("A°" & CompleteAnswer.AnswerText & "¬" & CStr(CompleteAnswer.IdAnswer) & "¬"))
                                Else
                                    PrintLine(1, CMSL.EncryptString("A°" & CompleteAnswer.AnswerText & "¬" & CStr(CompleteAnswer.IdAnswer) & "¬"))
                                End If
                            Else
                                PrintLine(1, CMSL.EncryptString("A" & CompleteAnswer.AnswerText & "¬" & CStr(CompleteAnswer.IdAnswer) & "¬"))
                            End If
                        Next
                    Case 8
                        '******** Matching question (message)
                        PrintLine(1, CMSL.EncryptString(CStr(instance.TypeQ) & "¬" & CStr(instance.IdQ) & "¬" & instance.Question))
                        PrintLine(1, CMSL.EncryptString("I" & instance.Instruction))
                        PrintLine(1, CMSL.EncryptString("E" & instance.QExplanation))
                        If instance.IncludesMedia Then
                            If File.Exists(MediaPath & instance.QuestionNameMedia) Then
                                PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime) & "¬" & instance.QuestionNameMedia))
                            Else
                                PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime)))
                            End If
                        Else
                            PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime)))
                        End If
                        For Each MatchingAnswer In instance.Answers
                            ' Order and PairUnion are glued to A with no separator. Order 2 and
                            ' PairUnion 5 give A25 followed by the text, ¬, the id and a closing
                            ' ¬.
                            PrintLine(1, CMSL.EncryptString("A" & CStr(MatchingAnswer.Order) & CStr(MatchingAnswer.PairUnion) & MatchingAnswer.AnswerText & "¬" & CStr(MatchingAnswer.IdAnswer) & "¬"))
                        Next
                    Case 9
                        '******** Sequence question (message)
                        PrintLine(1, CMSL.EncryptString(CStr(instance.TypeQ) & "¬" & CStr(instance.IdQ) & "¬" & instance.Question))
                        PrintLine(1, CMSL.EncryptString("I" & instance.Instruction))
                        PrintLine(1, CMSL.EncryptString("E" & instance.QExplanation))
                        If instance.IncludesMedia Then
                            If File.Exists(MediaPath & instance.QuestionNameMedia) Then
                                PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime) & "¬" & instance.QuestionNameMedia))
                            Else
                                PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime)))
                            End If
                        Else
                            PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime)))
                        End If
                        For Each SequenceAnswer In instance.Answers
                            ' Sequence answers put Order straight after A, so Order 3 gives A3
                            ' followed by the text.
                            PrintLine(1, CMSL.EncryptString("A" & CStr(SequenceAnswer.Order) & SequenceAnswer.AnswerText & "¬" & CStr(SequenceAnswer.IdAnswer) & "¬"))
                        Next
                    Case 12
                        '******** Multiple Choice Fomula question (more than one Answers right)
                        PrintLine(1, CMSL.EncryptString(CStr(instance.TypeQ) & "¬" & CStr(instance.IdQ) & "¬" & instance.Question))
                        PrintLine(1, CMSL.EncryptString("I" & instance.Instruction))
                        PrintLine(1, CMSL.EncryptString("E" & instance.QExplanation))
                        If instance.IncludesMedia Then
                            ' Formula questions skip the File.Exists check, so QuestionDetailText
                            ' is always written into the T line whenever IncludesMedia is set,
                            ' which it is for every type 12 question.
                            PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime) & "¬" & instance.QuestionNameMedia))
                        Else
                            PrintLine(1, CMSL.EncryptString("T" & CStr(instance.QuestionTime)))
                        End If

                        ' Formula answers have IncludesMedia set only from continuation rows on
                        ' the False path. Their media name is written without checking for the
                        ' file.
                        For Each MChFormulaAnswer In instance.Answers
                            If MChFormulaAnswer.Correct Then
                                If MChFormulaAnswer.IncludesMedia Then
                                    PrintLine(1, CMSL.EncryptString("A°" & MChFormulaAnswer.AnswerText & "¬" & CStr(MChFormulaAnswer.IdAnswer) & "¬" & MChFormulaAnswer.AnswerNameMedia))
                                Else
                                    PrintLine(1, CMSL.EncryptString("A°" & MChFormulaAnswer.AnswerText & "¬" & CStr(MChFormulaAnswer.IdAnswer) & "¬"))
                                End If
                            Else
                                If MChFormulaAnswer.IncludesMedia Then
                                    PrintLine(1, CMSL.EncryptString("A" & MChFormulaAnswer.AnswerText & "¬" & CStr(MChFormulaAnswer.IdAnswer) & "¬" & MChFormulaAnswer.AnswerNameMedia))
                                Else
                                    PrintLine(1, CMSL.EncryptString("A" & MChFormulaAnswer.AnswerText & "¬" & CStr(MChFormulaAnswer.IdAnswer) & "¬"))
                                End If
                            End If
                        Next
                End Select
            Next
            ' LOF gives the byte length of what has been written so far, so the F record reports
            ' the file size excluding itself.
            SizeNew = LOF(1)
            PrintLine(1, CMSL.EncryptString("F" & "¬" & SizeNew))
            ' The file has to be closed before zipping, so its content is complete on disk and it
            ' can be copied and then deleted.
            FileClose(1)
            CreaArchivoZIP(ExamPath, fileName, path, MediaPath)
        Catch ex As Exception
            ' The load-error and zip-error messages arrive here nested inside this prefix.
            Throw New System.Exception("Error al generar el archivo cifrado: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces any zip of the same name, puts the text file in it, deletes the text file, and then
    ''' adds the media files of each question. Parameters are passed ByRef but not changed. Type 12
    ''' questions, and answer media of types other than 3 and 4, are not added.
    ''' </summary>
    Private Sub CreaArchivoZIP(ByRef prmExamPath As String, ByRef prmfileName As String, ByRef prmPath As String, ByRef prmMediaPath As String)
        Dim MyZipFile As ZipArchive
        Dim FileIntoZIPFile, ZIPDiskFile As AbstractFile
        Dim instance As clsQuestionGenerate
        Try
            ' The component's licence key is assigned before any archive object is created.
            Licenser.LicenseKey = "<XCEED-ZIP-LICENSE-KEY>"
            ' The archive lives beside the text file as ExamPath\fileName.zip, the same path
            ' ExamGenerar reports.
            ZIPDiskFile = New DiskFolder(prmExamPath).GetFile(prmfileName & ".zip")
            ' Deleting first makes the archive start empty, so no files from an earlier package
            ' remain in it.
            If ZIPDiskFile.Exists Then
                ZIPDiskFile.Delete()
            End If
            MyZipFile = New ZipArchive(ZIPDiskFile)
            FileIntoZIPFile = New DiskFile(prmPath)
            ' The True argument lets an entry with the same name be replaced, so media shared by
            ' several questions is copied again without error.
            FileIntoZIPFile.CopyTo(MyZipFile, True)
            ' Only the zip remains once the text copy is in the archive. If a later media copy
            ' fails, the text file is already gone.
            File.Delete(prmPath)

            ' This walks the same collection that was written to the file, so every question, and
            ' for types 3 and 4 every answer, has its media name checked here.
            For Each instance In wpCollectQuestionsGenerate
                If instance.IncludesMedia Then
                    ' An empty media name turns the flag off on the shared question object. This
                    ' comes after the file was written, so it does not change the T lines already
                    ' emitted.
                    If instance.QuestionNameMedia = "" Then
                        instance.IncludesMedia = False
                    Else
                        ' Question media is zipped for types 1, 2, 3, 4, 7, 8 and 9, and answer
                        ' media only for 3 and 4. Type 12 matches no case, so its detail text is
                        ' never looked up as a file.
                        Select Case instance.TypeQ
                            Case 1
                                If File.Exists(prmMediaPath & instance.QuestionNameMedia) Then
                                    FileIntoZIPFile = New DiskFile(prmMediaPath & instance.QuestionNameMedia)
                                    FileIntoZIPFile.CopyTo(MyZipFile, True)
                                End If
                            Case 2
                                If File.Exists(prmMediaPath & instance.QuestionNameMedia) Then
                                    FileIntoZIPFile = New DiskFile(prmMediaPath & instance.QuestionNameMedia)
                                    FileIntoZIPFile.CopyTo(MyZipFile, True)
                                End If
                            Case 3
                                If File.Exists(prmMediaPath & instance.QuestionNameMedia) Then
                                    FileIntoZIPFile = New DiskFile(prmMediaPath & instance.QuestionNameMedia)
                                    FileIntoZIPFile.CopyTo(MyZipFile, True)
                                End If
                                ' A single-choice question that has its own media also has each
                                ' flagged answer's file added, when that file exists.
                                Dim MCh1Answer As clsAnswersGenerate
                                For Each MCh1Answer In instance.Answers
                                    If MCh1Answer.IncludesMedia Then
                                        If File.Exists(prmMediaPath & MCh1Answer.AnswerNameMedia) Then
                                            FileIntoZIPFile = New DiskFile(prmMediaPath & MCh1Answer.AnswerNameMedia)
                                            FileIntoZIPFile.CopyTo(MyZipFile, True)
                                        End If
                                    End If
                                Next
                            Case 4
                                If File.Exists(prmMediaPath & instance.QuestionNameMedia) Then
                                    FileIntoZIPFile = New DiskFile(prmMediaPath & instance.QuestionNameMedia)
                                    FileIntoZIPFile.CopyTo(MyZipFile, True)
                                End If
                                ' Several-correct answers follow the same rule as single-choice
                                ' answers.
                                Dim MChNAnswer As clsAnswersGenerate
                                For Each MChNAnswer In instance.Answers
                                    If MChNAnswer.IncludesMedia Then
                                        If File.Exists(prmMediaPath & MChNAnswer.AnswerNameMedia) Then
                                            FileIntoZIPFile = New DiskFile(prmMediaPath & MChNAnswer.AnswerNameMedia)
                                            FileIntoZIPFile.CopyTo(MyZipFile, True)
                                        End If
                                    End If
                                Next
                            Case 7
                                If File.Exists(prmMediaPath & instance.QuestionNameMedia) Then
                                    FileIntoZIPFile = New DiskFile(prmMediaPath & instance.QuestionNameMedia)
                                    FileIntoZIPFile.CopyTo(MyZipFile, True)
                                End If
                            Case 8
                                If File.Exists(prmMediaPath & instance.QuestionNameMedia) Then
                                    FileIntoZIPFile = New DiskFile(prmMediaPath & instance.QuestionNameMedia)
                                    FileIntoZIPFile.CopyTo(MyZipFile, True)
                                End If
                            Case 9
                                If File.Exists(prmMediaPath & instance.QuestionNameMedia) Then
                                    FileIntoZIPFile = New DiskFile(prmMediaPath & instance.QuestionNameMedia)
                                    FileIntoZIPFile.CopyTo(MyZipFile, True)
                                End If
                        End Select
                    End If
                Else
                    ' A question without media can still have answers with media. Types 3 and 4
                    ' are checked here too, so those files are not missed.
                    Select Case instance.TypeQ
                        Case 3
                            Dim MCh1Answer As clsAnswersGenerate
                            For Each MCh1Answer In instance.Answers
                                If MCh1Answer.IncludesMedia Then
                                    If File.Exists(prmMediaPath & MCh1Answer.AnswerNameMedia) Then
                                        FileIntoZIPFile = New DiskFile(prmMediaPath & MCh1Answer.AnswerNameMedia)
                                        FileIntoZIPFile.CopyTo(MyZipFile, True)
                                    End If
                                End If
                            Next
                        Case 4
                            Dim MChNAnswer As clsAnswersGenerate
                            For Each MChNAnswer In instance.Answers
                                If MChNAnswer.IncludesMedia Then
                                    If File.Exists(prmMediaPath & MChNAnswer.AnswerNameMedia) Then
                                        FileIntoZIPFile = New DiskFile(prmMediaPath & MChNAnswer.AnswerNameMedia)
                                        FileIntoZIPFile.CopyTo(MyZipFile, True)
                                    End If
                                End If
                            Next
                    End Select
                End If

            Next

        Catch ex As Exception
            ' Message of any copy or delete failure, prefixed in Spanish. It reaches the caller
            ' inside the file-generation prefix.
            Throw New System.Exception("Error generando el ZIP con las imagenes: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Public entry point. It rebuilds the question collection, loads the exam, writes and zips the
    ''' file, and records the zip path. No value is ever assigned to the result, so a successful
    ''' call returns 0, and every failure surfaces as an exception instead.
    ''' </summary>
    Public Function ExamGenerar(ByVal IdExam As UInteger, ByVal ExamPath As String, ByVal ConnectionString As String, ByVal fileName As String, ByVal MediaPath As String, ByVal HURLFTP As String, ByVal HUserFTP As String, ByVal HPassFTP As String, ByVal HIdioma As Integer) As Integer

        ' Starting a new collection on each call keeps questions of an earlier exam out of this
        ' package.
        wpCollectQuestionsGenerate = New CollectQuestionsGenerated
        Try
            '1.- Obtiene toda la información del examen
            ObtenerInformacionExamen(IdExam, ConnectionString)

            '2.-Genera el archivo Cifrado
            CreaArchivoExamen(IdExam, ExamPath, fileName, MediaPath, HURLFTP, HUserFTP, HPassFTP, HIdioma)

            ' Reached only when both steps succeed. After a failure PathFileGenerated still
            ' returns the previous package's path.
            wpPathFileGenerated = ExamPath & "\" & fileName & ".zip"

        Catch ex As Exception
            ' This adds a third prefix, so a missing exam surfaces as Error: followed by the
            ' load-error text and the original message.
            Throw New System.Exception("Error: " & ex.Message)
        End Try

    End Function

End Module
