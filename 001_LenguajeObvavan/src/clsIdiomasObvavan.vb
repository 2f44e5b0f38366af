Public Class clsIdiomasObvavan

    ''' <summary>
    ''' Defaults to 0 until set; CargaIdiomas assigns 1 and upward, following the order of its name
    ''' list.
    ''' </summary>
    Private wpIdIdioma As UInt32 = 0
    Private wpNombreIdioma As String = ""


    Public Property IdIdioma() As UInt32
        Get
            Return wpIdIdioma
        End Get
        Set(ByVal Value As UInt32)
            wpIdIdioma = Value
        End Set
    End Property

    Public Property NombreIdioma() As String
        Get
            Return wpNombreIdioma
        End Get
        Set(ByVal Value As String)
            wpNombreIdioma = Value
        End Set
    End Property
End Class

Public Class clsIdiomasObvavanCol
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' The getter casts the stored Object back to clsIdiomasObvavan. The setter runs OnValidate and
    ''' then OnSet before replacing the item. An index outside 0 to Count-1 throws from the
    ''' underlying list.
    ''' </summary>
    Public Default Property Item(ByVal index As Integer) As clsIdiomasObvavan
        Get
            Return CType(List(index), _
                         clsIdiomasObvavan)
        End Get
        Set(ByVal Value As clsIdiomasObvavan)
            List(index) = Value
        End Set
    End Property


    ' === Add =====================================================
    '
    ' Adds a new language object to the collection.
    '
    ' =============================================================
    Function Add(ByVal value As clsIdiomasObvavan) As Integer

        ' CollectionBase runs OnValidate and OnInsert before storing, so a rejected value is never
        ' added. The result is the new item's zero-based position.
        Return (List.Add(value))

    End Function

    ' === indexof =====================================================
    '
    ' Returns the index in the collection of the specified
    ' language object.
    '
    ' =============================================================
    Function indexof(ByVal value As clsIdiomasObvavan) As Integer

        ' Returns -1 when the value is absent. Matching uses Equals, which clsIdiomasObvavan does
        ' not override, so only the same instance is found, not an equal ID or name.
        Return (List.IndexOf(value))

    End Function

    ' === Remove ==================================================
    '
    ' Removes the specified language from the collection.
    '
    ' =============================================================
    Sub Remove(ByVal value As clsIdiomasObvavan)

        ' OnValidate and OnRemove run first. A value that is not in the list raises
        ' ArgumentException from CollectionBase.
        List.Remove(value)

    End Sub

    ' === Contains ================================================
    '
    ' Returns true if the collection contains the specified language
    ' object.
    '
    ' =============================================================
    Function Contains(ByVal Value As clsIdiomasObvavan) As Boolean

        ' Uses the same reference matching as indexof.
        Return (List.Contains(Value))

    End Function


    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)

        ' Compares the runtime type with the type resolved from the namespace-qualified name, so
        ' the check depends on that exact string.
        If value.GetType() IsNot Type.GetType("LenguajeObvavan.clsIdiomasObvavan") Then

            Throw New ArgumentException("Value must be of type clsIdiomasObvavan.", "value")

        End If

    End Sub

    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)

        If value.GetType IsNot Type.GetType("LenguajeObvavan.clsIdiomasObvavan") Then

            Throw New ArgumentException("Value must be of type clsIdiomasObvavan.", "value")

        End If

    End Sub

    Protected Overrides Sub OnSet(ByVal index As Integer, ByVal oldValue As Object, ByVal newValue As Object)

        If newValue.GetType IsNot Type.GetType("LenguajeObvavan.clsIdiomasObvavan") Then

            Throw New ArgumentException("newValue must be of type clsIdiomasObvavan.", "newValue")

        End If

    End Sub

    ''' <summary>
    ''' A Nothing value makes GetType throw NullReferenceException before any comparison is made.
    ''' </summary>
    Protected Overrides Sub OnValidate(ByVal value As Object)

        ' This is an exact type comparison, so instances of subclasses of clsIdiomasObvavan are
        ' rejected too.
        If value.GetType IsNot Type.GetType("LenguajeObvavan.clsIdiomasObvavan") Then

            Throw New ArgumentException("value must be of type clsIdiomasObvavan.")

        End If

    End Sub
    ''' <summary>
    ''' Appends a pair of languages chosen by prmIdioma: 1 adds Spanish names and 2 adds English
    ''' names, with IdIdioma 1 and 2 in list order. For example, 2 yields (1, "Spanish") and (2,
    ''' "English"). Any other nonzero value adds nothing and returns without error. Nothing clears
    ''' the collection first, so a second call appends another pair with IDs 1 and 2 again.
    ''' </summary>
    Public Sub CargaIdiomas(ByVal prmIdioma As UInteger)
        Dim loIdioma As clsIdiomasObvavan
        ' Holds the names temporarily; each For Each reads the Object elements back as String.
        Dim loidiomascol As New ArrayList()
        Dim contador As UInteger
        Dim espanol As String
        Dim ingles As String


        Try

            If Not prmIdioma = 0 Then
                Select Case prmIdioma
                    Case 1
                        contador = 1

                        loidiomascol.Add("Español")
                        loidiomascol.Add("Inglés")

                        For Each espanol In loidiomascol
                            loIdioma = New clsIdiomasObvavan
                            loIdioma.IdIdioma = contador
                            loIdioma.NombreIdioma = espanol
                            Me.Add(loIdioma)
                            loIdioma = Nothing
                            contador += 1
                        Next
                        Exit Sub


                    Case 2
                        contador = 1
                        loidiomascol.Add("Spanish")
                        loidiomascol.Add("English")

                        For Each ingles In loidiomascol
                            loIdioma = New clsIdiomasObvavan
                            loIdioma.IdIdioma = contador
                            loIdioma.NombreIdioma = ingles
                            Me.Add(loIdioma)
                            loIdioma = Nothing
                            contador += 1
                        Next
                        Exit Sub
                End Select

            Else
                ' Zero is rejected here, but the Catch below intercepts this exception and raises
                ' a fresh one.
                Throw New Exception("Error: se espera un número entero mayor a cero")

            End If
        Catch ex As Exception
            ' Any exception from the Try block is replaced by a new exception without an
            ' InnerException. For 1 or 2 the message is in that language, and for 0 the same zero
            ' message is thrown again.
            If Not prmIdioma = 0 Then
                Select Case prmIdioma
                    Case 1
                        Throw New Exception("Error cargando idiomas de la libreria")

                    Case 2
                        Throw New Exception("Error loading languages of the library")

                End Select

            Else
                Throw New Exception("Error: se espera un número entero mayor a cero")

            End If
        End Try

    End Sub


End Class
