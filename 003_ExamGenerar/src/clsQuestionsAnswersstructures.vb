Imports System
''' <summary>
''' The typed members check item types at compile time; the overrides below also catch items passed
''' through the untyped IList interface.
''' </summary>
Public Class CollectAnswersGenerate
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' CollectionBase throws ArgumentException when Value is not in the list.
    ''' </summary>
    Public Sub Remove(ByVal Value As clsAnswersGenerate)
        Me.List.Remove(Value) 'Llamar al metodo Remove del objeto System.Collections.CollectionBase
    End Sub

    ''' <summary>
    ''' An index outside 0 to Count - 1 throws ArgumentOutOfRangeException.
    ''' </summary>
    Default Public Property Item(ByVal index As Integer) As clsAnswersGenerate
        Get
            Return List(index)
        End Get
        Set(ByVal Value As clsAnswersGenerate)
            List(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the zero-based position of the new item.
    ''' </summary>
    Public Function Add(ByVal value As clsAnswersGenerate) As Integer
        Return (List.Add(value))      'Llamar al método Add del objeto System.Collections.CollectionBase
    End Function

    ''' <summary>
    ''' IndexOf, Contains and Remove compare with Equals, which these classes do not override, so
    ''' only the same instance matches, never a copy with equal fields. A missing item gives -1.
    ''' </summary>
    Public Function indexof(ByVal value As clsAnswersGenerate) As Integer
        Return (List.IndexOf(value))
    End Function
    Public Function Contains(ByVal Value As clsAnswersGenerate) As Boolean
        Return (List.Contains(Value))
    End Function


    '''''''''''''''estos métodos sobrecargados hay que llamarlos automáticamente cuando se
    ''agrega un objeto a esta colección : ojo
    Protected Overrides Sub OnInsert(ByVal Index As Integer, ByVal value As Object)
        ' Compares the exact runtime type, so subclasses are rejected too. The string must equal
        ' the class's full name; renaming the class or namespace without updating it makes every
        ' insert fail.
        If value.GetType IsNot Type.GetType("ExamGenerar.clsAnswersGenerate") Then
            ' Si el valor dado no es del tipo clsAnswersGenerate, genera una excepción.
            Throw New ArgumentException("Value must be of type clsAnswersGenerate.", "value")
        End If
    End Sub
    Protected Overrides Sub OnRemove(ByVal Index As Integer, ByVal value As Object)
        If value.GetType IsNot Type.GetType("ExamGenerar.clsAnswersGenerate") Then
            ' Si el valor dado no es del tipo clsAnswersGenerate, genera una excepción.
            Throw New ArgumentException("Value must be of type clsAnswersGenerate.", "value")
        End If
    End Sub

    Protected Overrides Sub OnSet(ByVal Index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
        ' Realiza cualquier procesamiento adicional de inserción de elementos de la 
        ' instrucción "Set" de la Colección.
        If newValue.GetType IsNot Type.GetType("ExamGenerar.clsAnswersGenerate") Then
            ' Si el valor dado no es del tipo clsAnswersGenerate, genera una excepción.
            Throw New ArgumentException("newValue must be of type clsAnswersGenerate.", "newValue")
        End If
    End Sub

    ''' <summary>
    ''' CollectionBase calls this before every add, insert, set and remove. The base version is not
    ''' called, so a Nothing item reaches value.GetType and throws NullReferenceException instead of
    ''' ArgumentNullException.
    ''' </summary>
    Protected Overrides Sub OnValidate(ByVal value As Object)
        ' Realiza cualquier procesamiento adicional de inserción de elementos de la 
        ' instrucción "Set" o "Insert" de la Colección.
        If value.GetType IsNot Type.GetType("ExamGenerar.clsAnswersGenerate") Then
            ' Si el valor dado no es del tipo clsAnswersGenerate, genera una excepción.
            Throw New ArgumentException("value must be of type clsAnswersGenerate.")
        End If
    End Sub
End Class

''' <summary>
''' Applies the same rules as CollectAnswersGenerate, for clsQuestionGenerate items.
''' </summary>
Public Class CollectQuestionsGenerated
    Inherits System.Collections.CollectionBase

    Public Sub Remove(ByVal Value As clsQuestionGenerate)
        Me.List.Remove(Value) 'Llamar al metodo Remove del objeto System.Collections.CollectionBase
    End Sub

    Default Public Property Item(ByVal index As Integer) As clsQuestionGenerate
        Get
            Return List(index)
        End Get
        Set(ByVal Value As clsQuestionGenerate)
            List(index) = Value
        End Set
    End Property

    Public Function Add(ByVal value As clsQuestionGenerate) As Integer
        Return (List.Add(value))      'Llamar al método Add del objeto System.Collections.CollectionBase
    End Function

    Public Function indexof(ByVal value As clsQuestionGenerate) As Integer
        Return (List.IndexOf(value))
    End Function

    Public Function Contains(ByVal Value As clsQuestionGenerate) As Boolean
        Return (List.Contains(Value))
    End Function
    '''''''''''''''estos métodos sobrecargados hay que llamarlos automáticamente cuando se
    ''agrega un objeto a esta colección : ojo
    Protected Overrides Sub OnInsert(ByVal Index As Integer, ByVal value As Object)
        ' This string must equal the class's full name, or every insert fails.
        If value.GetType IsNot Type.GetType("ExamGenerar.clsQuestionGenerate") Then
            ' Si el valor dado no es del tipo clsQuestionGenerate, genera una excepción.
            Throw New ArgumentException("Value must be of type clsQuestionGenerate.", "value")
        End If
    End Sub
    Protected Overrides Sub OnRemove(ByVal Index As Integer, ByVal value As Object)
        If value.GetType IsNot Type.GetType("ExamGenerar.clsQuestionGenerate") Then
            ' Si el valor dado no es del tipo clsQuestionGenerate, genera una excepción.
            Throw New ArgumentException("Value must be of type clsQuestionGenerate.", "value")
        End If
    End Sub

    Protected Overrides Sub OnSet(ByVal Index As Integer, ByVal oldValue As Object, ByVal newValue As Object)
        ' Realiza cualquier procesamiento adicional de inserción de elementos de la 
        ' instrucción "Set" de la Colección.
        If newValue.GetType IsNot Type.GetType("ExamGenerar.clsQuestionGenerate") Then
            ' Si el valor dado no es del tipo clsQuestionGenerate, genera una excepción.
            Throw New ArgumentException("newValue must be of type clsQuestionGenerate.", "newValue")
        End If
    End Sub

    Protected Overrides Sub OnValidate(ByVal value As Object)
        ' Realiza cualquier procesamiento adicional de inserción de elementos de la 
        ' instrucción "Set" o "Insert" de la Colección.
        If value.GetType IsNot Type.GetType("ExamGenerar.clsQuestionGenerate") Then
            ' Si el valor dado no es del tipo clsQuestionGenerate, genera una excepción.
            Throw New ArgumentException("value must be of type clsQuestionGenerate.")
        End If
    End Sub
End Class
