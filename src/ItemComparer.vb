' Orders ListView rows by the text of one subitem column. Setting ColumnIndex chooses the column
' and direction, and Compare reads that column from both rows and returns a signed result, negated
' when descending.
Imports System.Collections
Imports System.Windows.Forms

Friend Class ItemComparer
    Implements IComparer

    Private ColIndex As Int32
    Private SortAscending As Boolean

    Public WriteOnly Property ColumnIndex() As Int32
        Set(ByVal Value As Int32)
            ' Setting the same column again flips the direction, and a new column starts
            ' ascending. ColIndex starts at 0 and SortAscending at False, so a first set to column
            ' 0 flips it to ascending.
            If (ColIndex = Value) Then
                SortAscending = Not SortAscending
            Else
                ColIndex = Value
                SortAscending = True
            End If
        End Set
    End Property

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Int32 Implements IComparer.Compare
        Dim ItemOne As String
        Dim ItemTwo As String
        Dim Result As Int32

        ItemOne = CType(x, ListViewItem).SubItems(ColIndex).Text
        ItemTwo = CType(y, ListViewItem).SubItems(ColIndex).Text

        Select Case ColIndex
            Case 1, 2
                Result = String.Compare(ItemOne, ItemTwo)
            Case 3
                If (Not IsNumeric(ItemOne)) Then ItemOne = "xxx"
                If (Not IsNumeric(ItemTwo)) Then ItemTwo = "xxx"

                Result = String.Compare(ItemOne.PadLeft(12), ItemTwo.PadLeft(12))
            ' Column 0 and columns above 3 land here and must hold integer text. Zero-padding to
            ' 12 digits makes text order follow number order, e.g. 42 gives 000000000042, which
            ' sorts before 000000000100.
            Case Else
                Result = String.Compare(Format(CInt(ItemOne), "000000000000"), Format(CInt(ItemTwo), "000000000000"))
        End Select

        If (SortAscending) Then
            Return Result
        Else
            Return (Result * -1)
        End If
    End Function
End Class
