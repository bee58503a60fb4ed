' Top-down merge sort over an object array using the IComparer set through Comparer, which must be
' assigned before sorting. Each call builds and returns a new array, so the input array is never
' reordered.
Imports System.Collections
Public Class Sorter
    Private mycompare As IComparer

    Public Property Comparer() As IComparer
        Get
            Return mycompare
        End Get
        Set(ByVal Value As IComparer)
            mycompare = Value
        End Set
    End Property

    Public Function PerformMergeSort(ByVal list() As Object) As Object()
        Dim result() As Object = MergeSort(list, 0, list.Length - 1)
        Return result
    End Function

    Public Function MergeSort(ByVal list() As Object, ByVal low As Integer, ByVal high As Integer) As Object()
        ' A one-element range is the base case and comes back as its own array.
        If low = high Then
            Return New Object() {list(low)}
        End If

        Dim lowerhalf(), upperhalf(), merged() As Object
        Dim li, ri, mi As Integer
        ' CInt rounds halves to even: for low 0 and high 3, half is 2, giving ranges 0..0 and
        ' 1..3; for high 1 it is 0, giving 0..0 and 1..1.
        Dim half As Integer = CInt((high - low) / 2)
        lowerhalf = MergeSort(list, low, high - half - 1)
        upperhalf = MergeSort(list, high - half, high)
        li = 0
        merged = New Object(lowerhalf.Length + upperhalf.Length - 1) {}

        Do While li < lowerhalf.Length And ri < upperhalf.Length
            ' Only a negative result takes from the lower half; ties take from the upper half.
            If mycompare.Compare(lowerhalf(li), upperhalf(ri)) < 0 Then
                merged(mi) = lowerhalf(li)
                li += 1
            Else
                merged(mi) = upperhalf(ri)
                ri += 1
            End If
            mi += 1
        Loop

        Dim k As Integer
        ' Once one half is used up, only the other can have items left, so just one tail is
        ' copied.
        If li < lowerhalf.Length Then
            For k = li To lowerhalf.Length - 1
                merged(mi) = lowerhalf(k)
                mi += 1
            Next
        Else
            For k = ri To upperhalf.Length - 1
                merged(mi) = upperhalf(k)
                mi += 1
            Next
        End If

        Return merged
    End Function

End Class
