' Orders ListView items by the text of one sub-item column. When both texts parse as dates they
' compare by date, otherwise as case-insensitive text, and the result is multiplied by the current
' direction.
Imports System.Collections
Imports System.Windows.Forms
Public Class ColumnSorter
    Implements IComparer
    Private Function Find() As Integer
        Dim loc As Integer
        Dim notfound As Integer
        For loc = 0 To myschema.Length - 1

            If myschema(loc) = mysort Then
                Return loc
            End If
        Next
        Return notfound

    End Function

    Private lastcolumn As Integer
    Private clickcol As Integer = 0
    ''' <summary>
    ''' Direction multiplier, either -1 or 1; it starts at -1, so setting Column first to the index
    ''' given to the constructor turns it to 1.
    ''' </summary>
    Private Sortstyle As Integer = -1

    Private myschema() As String

    Private mysort As String

    Public Property Column() As Integer
        Get
            Return clickcol
        End Get
        Set(ByVal Value As Integer)
            clickcol = Value
            ' Setting the same column again flips the direction; picking a different column keeps
            ' the current direction.
            If clickcol = lastcolumn Then
                Sortstyle = Sortstyle * -1
            Else
                lastcolumn = clickcol
            End If
        End Set
    End Property

    Public Sub New(ByVal index As Integer)
        lastcolumn = index
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim itx As ListViewItem.ListViewSubItem = DirectCast(x, ListViewItem).SubItems(clickcol)
        Dim ity As ListViewItem.ListViewSubItem = DirectCast(y, ListViewItem).SubItems(clickcol)
        Dim sortval As Integer = 0
        Try
            sortval = Date.Compare(Date.Parse(itx.Text), Date.Parse(ity.Text))
        Catch
            sortval = String.Compare(itx.Text, ity.Text, True)
        End Try
        Return sortval * Sortstyle
    End Function

End Class
