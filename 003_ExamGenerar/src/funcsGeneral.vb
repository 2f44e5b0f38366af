' Provides small helpers and data types for the exam generator: a help-file launcher, plain
' records for one answer and one question, and a character-substitution routine. Each question
' record owns its own answer collection, which checks at insert, set and remove time that every
' item's runtime type is exactly the answer record. The substitution function works on one string
' per call and keeps no state between calls.
Imports System
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Public Class ClasshelpKeyDown

    ''' <summary>
    ''' Opens the help file at pathHelpFile on the topic whose numeric identifier is IndexHelp. The
    ''' HelpProvider only carries the file path into the call and is never attached to a control.
    ''' </summary>
    Public Sub HelpObvavan(ByVal pathHelpFile As String, ByVal IndexHelp As Integer)
        Dim oHelpProvider As New Windows.Forms.HelpProvider
        Dim ohelpNavigator As Windows.Forms.HelpNavigator = Windows.Forms.HelpNavigator.TopicId

        oHelpProvider.HelpNamespace = pathHelpFile
        ' No parent control is passed, so the help window is not tied to any form. IndexHelp is
        ' passed as text, so topic 12 is sent as "12".
        Windows.Forms.Help.ShowHelp(Nothing, oHelpProvider.HelpNamespace, ohelpNavigator, CStr(IndexHelp))

    End Sub

End Class
''' <summary>
''' Plain answer record with public fields and neutral defaults (zero, empty text, False); nothing
''' validates them, so callers must set each meaningful field.
''' </summary>
Public Class clsAnswersGenerate
    Public IdAnswer As UInteger = 0
    Public AnswerText As String = ""
    Public Correct As Boolean = False
    Public Order As Integer = 0
    Public PairUnion As Integer = 0
    Public IncludesMedia As Boolean = False
    Public AnswerNameMedia As String = ""
End Class
''' <summary>
''' Plain question record whose numbers start at zero and whose text and media fields start empty
''' until a caller fills them.
''' </summary>
Public Class clsQuestionGenerate
    Public IdQ As Integer = 0
    Public TypeQ As Integer = 0
    Public Question As String = ""
    Public QExplanation As String = ""
    Public Instruction As String = ""
    Public QuestionTime As Integer = 0
    Public IncludesMedia As Boolean = False
    Public QuestionNameMedia As String = ""
    ''' <summary>
    ''' Each question gets its own new collection, so answers are never shared between questions.
    ''' The collection throws ArgumentException for any item whose runtime type is not exactly
    ''' clsAnswersGenerate, which also rejects subclasses.
    ''' </summary>
    Public Answers As New CollectAnswersGenerate
End Class

Module CMSL
    ''' <summary>
    ''' Returns a string of the same length with each listed character code swapped for its fixed
    ''' partner. Every listed code maps to a partner that maps back to it, so running the result
    ''' through again gives back the original text.
    ''' </summary>
    Function EncryptString(ByVal Parrafo As String) As String
        Dim I As Integer
        Dim Caracter As String
        Dim EnCod As Integer
        Dim StrAux As String = ""
        ' Mid is 1-based, so the loop runs from 1 to Len. An empty or Nothing input gives zero
        ' passes and returns an empty string.
        For I = 1 To Len(Parrafo)
            Caracter = Mid(Parrafo, I, 1)
            Select Case Asc(Caracter)
                Case 48
                    EnCod = 57
                Case 49
                    EnCod = 56
                Case 50
                    EnCod = 55
                Case 51
                    EnCod = 54
                Case 52
                    EnCod = 53
                Case 53
                    EnCod = 52
                Case 54
                    EnCod = 51
                Case 55
                    EnCod = 50
                Case 56
                    EnCod = 49
                Case 57
                    EnCod = 48
                Case 65
                    EnCod = 122
                Case 66
                    EnCod = 121
                Case 67
                    EnCod = 120
                Case 68
                    EnCod = 119
                Case 69
                    EnCod = 118
                Case 70
                    EnCod = 117
                Case 71
                    EnCod = 116
                Case 72
                    EnCod = 115
                Case 73
                    EnCod = 114
                Case 74
                    EnCod = 113
                Case 75
                    EnCod = 112
                Case 76
                    EnCod = 111
                Case 77
                    EnCod = 110
                Case 78
                    EnCod = 109
                Case 79
                    EnCod = 108
                Case 80
                    EnCod = 107
                Case 81
                    EnCod = 106
                Case 82
                    EnCod = 105
                Case 83
                    EnCod = 104
                Case 84
                    EnCod = 103
                Case 85
                    EnCod = 102
                Case 86
                    EnCod = 101
                Case 87
                    EnCod = 100
                Case 88
                    EnCod = 99
                Case 89
                    EnCod = 98
                Case 90
                    EnCod = 97
                Case 97
                    EnCod = 90
                Case 98
                    EnCod = 89
                Case 99
                    EnCod = 88
                Case 100
                    EnCod = 87
                Case 101
                    EnCod = 86
                Case 102
                    EnCod = 85
                Case 103
                    EnCod = 84
                Case 104
                    EnCod = 83
                Case 105
                    EnCod = 82
                Case 106
                    EnCod = 81
                Case 107
                    EnCod = 80
                Case 108
                    EnCod = 79
                Case 109
                    EnCod = 78
                Case 110
                    EnCod = 77
                Case 111
                    EnCod = 76
                Case 112
                    EnCod = 75
                Case 113
                    EnCod = 74
                Case 114
                    EnCod = 73
                Case 115
                    EnCod = 72
                Case 116
                    EnCod = 71
                Case 117
                    EnCod = 70
                Case 118
                    EnCod = 69
                Case 119
                    EnCod = 68
                Case 120
                    EnCod = 67
                Case 121
                    EnCod = 66
                Case 122
                    EnCod = 65
                ' Any character whose code is not listed above is copied through unchanged.
                Case Else
                    EnCod = Asc(Caracter)
            End Select
            ' Chr turns the chosen code back into a character. Appending in loop order keeps each
            ' output character at the same position as its input character.
            StrAux = StrAux + Chr(EnCod)
        Next I
        EncryptString = StrAux
    End Function

End Module
