' Stand-in for the DataDynamics ActiveReports report engine, written from this project's callers.
' Fields: the named values a report sets in FetchData; bound controls read them by DataField.
Namespace DataDynamics.ActiveReports

    ''' <summary>One named value of the report. The report sets Value; bound controls show it.</summary>
    Public Class Field
        Private ReadOnly mstrName As String
        Private mobjValue As Object

        Public Sub New(ByVal strName As String)
            mstrName = strName
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return mstrName
            End Get
        End Property

        Public Property Value() As Object
            Get
                Return mobjValue
            End Get
            Set(ByVal value As Object)
                mobjValue = value
            End Set
        End Property
    End Class

    ''' <summary>The report's fields, looked up by name (case-insensitive): Me.Fields("X").Value.</summary>
    Public Class FieldCollection
        Implements IEnumerable(Of Field)

        Private ReadOnly mlstFields As New List(Of Field)
        Private ReadOnly mdicFields As New Dictionary(Of String, Field)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>Adds a field. Adding a name that is already there keeps the existing field.</summary>
        Public Function Add(ByVal strName As String) As Field
            Dim wField As Field = Nothing
            If mdicFields.TryGetValue(strName, wField) Then
                Return wField
            End If
            wField = New Field(strName)
            mlstFields.Add(wField)
            mdicFields.Add(strName, wField)
            Return wField
        End Function

        ''' <summary>The field of that name; an unknown name throws.</summary>
        Default Public ReadOnly Property Item(ByVal strName As String) As Field
            Get
                Dim wField As Field = Nothing
                If Not mdicFields.TryGetValue(strName, wField) Then
                    Throw New ArgumentException("Field not found: " & strName)
                End If
                Return wField
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal intIndex As Integer) As Field
            Get
                Return mlstFields(intIndex)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return mlstFields.Count
            End Get
        End Property

        Public Function Contains(ByVal strName As String) As Boolean
            Return mdicFields.ContainsKey(strName)
        End Function

        Public Sub Clear()
            mlstFields.Clear()
            mdicFields.Clear()
        End Sub

        ''' <summary>A copy of every field's current value, by name (what one fetched row holds).</summary>
        Friend Function Snapshot() As Dictionary(Of String, Object)
            Dim wdic As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For Each wField As Field In mlstFields
                wdic(wField.Name) = wField.Value
            Next
            Return wdic
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Field) Implements IEnumerable(Of Field).GetEnumerator
            Return mlstFields.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return mlstFields.GetEnumerator()
        End Function
    End Class

End Namespace
