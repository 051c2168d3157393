' Lists pairs of possibly duplicate entries in a grid and lets the user mark selected pairs as
' eliminated. Each elimination adds a text key to Trophée.doublonsEliminés, sets the row's
' eliminated flag and calls NotifModif. The checkbox decides, through the custom row filter,
' whether flagged rows stay visible, and the row style greys them when shown.
Option Explicit On
Option Strict On

Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid


Public Class FrmDoublonsTrophées


    Private Sub FrmDoublonsTrophées_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated

        Internationalisation(Me)

        ' Runs after Internationalisation, so the suffix is appended to the translated caption and
        ' tells the two halves of a pair apart.
        gcolNom1.Caption &= " 1"
        gcolNom2.Caption &= " 2"
        gcolEpreuves1.Caption &= " 1"
        gcolEpreuves2.Caption &= " 2"
        gcolDateNaiss1.Caption &= " 1"
        gcolDateNaiss2.Caption &= " 2"

    End Sub


    Private Sub ChkAfficherEliminés_CheckedChanged(sender As Object, e As EventArgs) Handles chkAfficherEliminés.CheckedChanged

        ' Refreshing the data re-runs CustomRowFilter with the new checkbox state.
        gvDoublons.RefreshData()

    End Sub

    Private Sub GvDoublons_CustomRowFilter(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowFilterEventArgs) Handles gvDoublons.CustomRowFilter

        If Not chkAfficherEliminés.Checked Then

            ' Reads the flag straight from DTDoublons by list source index, so hidden rows are
            ' skipped without touching the view's row handles.
            If CBool(DTDoublons.Rows(e.ListSourceRow)(colDoublonEliminé)) Then

                e.Visible = False
                e.Handled = True

            End If

        End If

    End Sub

    Private Sub BtnEliminerDoublonsSélectionnés_Click(sender As Object, e As EventArgs) Handles btnEliminerDoublonsSélectionnés.Click

        With gvDoublons

            .BeginUpdate()

            Try

                Dim DRDoublons As New List(Of DataRow)

                For Each ligne As Integer In gvDoublons.GetSelectedRows

                    If Not gvDoublons.IsDataRow(ligne) Then Continue For

                    Dim DRDoublon As DataRow = gvDoublons.GetDataRow(ligne)
                    ' The key joins both names and both events with "¤", e.g. "A¤B¤X¤Y"; the
                    ' Contains check keeps it in the list only once.
                    Dim ClefDoublon As String = DRDoublon(colNom1).ToString & "¤" & DRDoublon(colNom2).ToString & "¤" & DRDoublon(colEpreuves1).ToString & "¤" & DRDoublon(colEpreuves2).ToString

                    If Not Trophée.doublonsEliminés.Contains(ClefDoublon) Then

                        Trophée.doublonsEliminés.Add(ClefDoublon)

                    End If

                    DRDoublons.Add(DRDoublon)

                Next

                ' Flags are set only after all selected handles are read, because hiding a row
                ' through the filter can change the handles.
                For Each DRDoublon As DataRow In DRDoublons

                    DRDoublon(colDoublonEliminé) = True

                Next

                NotifModif()

            Finally

                .EndUpdate()

            End Try

        End With


    End Sub

    Private Sub GvDoublons_RowStyle(sender As Object, e As RowStyleEventArgs) Handles gvDoublons.RowStyle

        ' A value such as a database null makes CBool throw, and the row then keeps its default
        ' look.
        Try

            If CBool(gvDoublons.GetRowCellValue(e.RowHandle, gcolEliminé)) Then

                e.Appearance.BackColor = Color.LightGray

            End If

        Catch ex As Exception

        End Try


    End Sub
End Class
