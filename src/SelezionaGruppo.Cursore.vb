Partial Public Class SelezionaGruppo
    Inherits System.Windows.Forms.Form

    Private Sub DataGridView1_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter

    End Sub

    ''' <summary>
    ''' Sets the cursor when the mouse moves over DataGridView1: a hand on cells that hold a value,
    ''' the default arrow on others.
    ''' </summary>
    Private Sub DataGridView1_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseMove

        ' With no rows or columns there is no cell to check, so the handler leaves before it reads
        ' any cell.
        If Not (DataGridView1.RowCount > 0 And DataGridView1.ColumnCount > 0) Then
            Exit Sub
        End If

        Dim coldv1 As Integer
        Dim riggv1 As Integer

        coldv1 = e.ColumnIndex
        riggv1 = e.RowIndex

        ' Headers report index -1; they, row 0 and column 0 are skipped, so the cursor keeps its
        ' last setting there.
        If riggv1 > 0 And coldv1 > 0 Then

            ' Row 1 of the column and the cell under the mouse must both hold a value; if either
            ' is Nothing, the cursor stays as it was.
            If Not IsNothing(DataGridView1(coldv1, 1).Value) And Not IsNothing(DataGridView1(coldv1, riggv1).Value) Then

                ' For example, column 3 at row 1 holding "****" shows the arrow, while column 3 at
                ' row 4 holding "12" shows the hand.
                If coldv1 = 2 Or DataGridView1(coldv1, riggv1).Value.ToString = "" Or (riggv1 = 1 And DataGridView1(coldv1, riggv1).Value.ToString = "****") Or (riggv1 = 0 And DataGridView1(coldv1, 1).Value.ToString = "****") Then

                    DataGridView1.Cursor = Cursors.Default

                Else

                    DataGridView1.Cursor = Cursors.Hand

                End If

            End If

        End If


    End Sub

    Private Sub DataGridView2_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellMouseEnter

    End Sub

    ''' <summary>
    ''' Unlike DataGridView1, each move sets the cursor, so the cursor never keeps an earlier
    ''' setting.
    ''' </summary>
    Private Sub DataGridView2_CellMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView2.CellMouseMove


        Dim coldgv2 As Integer = e.ColumnIndex
        Dim riggdgv2 As Integer = e.RowIndex


        ' Headers (-1) and row 0 are excluded; only columns 0 and 2 below them get the hand.
        If riggdgv2 > 0 And (coldgv2 = 0 Or coldgv2 = 2) Then
            DataGridView2.Cursor = Cursors.Hand
        Else
            DataGridView2.Cursor = Cursors.Default
        End If



    End Sub

End Class
