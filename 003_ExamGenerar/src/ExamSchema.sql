-- Tables and columns that ExamGenerar reads (SQLite). Flags are BOOLEAN and dates DATETIME.
CREATE TABLE tblGeneralParameters (
    InstructionsTrueFalse TEXT,
    InstructionsYesNo TEXT,
    InstructionsMCh1 TEXT,
    InstructionsMChN TEXT,
    InstructionsComplete TEXT,
    InstructionsMatching TEXT,
    InstructionsSequence TEXT,
    InstructionsMChFormula TEXT
);

CREATE TABLE tblSchool (
    idSchool INTEGER PRIMARY KEY,
    SchoolName TEXT
);

CREATE TABLE tblInstructor (
    idInstructor INTEGER PRIMARY KEY,
    Name TEXT,
    FatherSurname TEXT,
    MotherSurname TEXT,
    Prefix TEXT
);

CREATE TABLE tblClass (
    idClass INTEGER PRIMARY KEY,
    idSchool INTEGER REFERENCES tblSchool (idSchool),
    idInstructor INTEGER REFERENCES tblInstructor (idInstructor)
);

CREATE TABLE tblStudent (
    idStudent INTEGER PRIMARY KEY,
    AlumnControlNumber TEXT,
    Name TEXT,
    FatherSurname TEXT,
    MotherSurname TEXT
);

CREATE TABLE tblExam (
    idExam INTEGER PRIMARY KEY,
    idClass INTEGER REFERENCES tblClass (idClass),
    idStudent INTEGER REFERENCES tblStudent (idStudent),
    ExamTitle TEXT,
    ExamWelcomeMessage TEXT,
    ExamEndingMessage TEXT,
    EvaluationFormatType INTEGER,
    ExamFormatType INTEGER,
    GenerationDate DATETIME,
    ApplyDate DATETIME,
    ValidStartTime DATETIME,
    ValidEndTime DATETIME,
    TimeLimitType INTEGER,
    TimeLimit INTEGER,
    KeyWord TEXT,
    SeeFinalEvaluation BOOLEAN,
    QuizTemplate TEXT,
    ReturnQuestion BOOLEAN
);

CREATE TABLE tblQuestion (
    idQuestion INTEGER PRIMARY KEY,
    QuestionFormatType INTEGER,
    QuestionText TEXT,
    QuestionExplanation TEXT,
    QuestionDetailText TEXT,
    QuestionTime INTEGER,
    IncludesVideo BOOLEAN,
    IncludesAudio BOOLEAN,
    IncludesImage BOOLEAN,
    Media TEXT
);

CREATE TABLE tblExam_Question (
    idExam INTEGER REFERENCES tblExam (idExam),
    idQuestion INTEGER REFERENCES tblQuestion (idQuestion),
    QuestionOrderNumber INTEGER
);

CREATE TABLE tblAnswer (
    idAnswer INTEGER PRIMARY KEY,
    idQuestion INTEGER REFERENCES tblQuestion (idQuestion),
    AnswerText TEXT,
    CorrectAnswer BOOLEAN,
    Sequence INTEGER,
    PairUnion INTEGER,
    IncludesVideo BOOLEAN,
    IncludesAudio BOOLEAN,
    IncludesImage BOOLEAN,
    AnswerVideo TEXT,
    AnswerAudio TEXT,
    AnswerImage TEXT
);

CREATE INDEX ixExamQuestionExam ON tblExam_Question (idExam);
CREATE INDEX ixAnswerQuestion ON tblAnswer (idQuestion);
