' Shows the installed products in a grid. Each activation hides the grid behind a wait label and
' starts a 10 ms timer, whose single tick fills the grid from mInstalledProducts and then swaps
' the label for the grid. Escape or the close button closes the form.
Imports C1.Win.C1FlexGrid

Public Class frmInstalledSoftware
    Inherits C1.Win.C1Ribbon.C1RibbonForm

    Private _productList As New List(Of String)

    Private Sub frmInstalledSoftware_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        lbWait.Visible = True
        fxListe.Visible = False
        ' Moving the build into a timer tick means it runs after Activated has returned rather
        ' than inside it.
        TimerShowList.Interval = 10
        TimerShowList.Enabled = True
        TimerShowList.Start()
    End Sub

    Private Sub frmInstalledSoftware_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub frmInstalledSoftware_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub TimerShowList_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerShowList.Tick
        ' The timer is turned off first so the list is built only once per activation.
        TimerShowList.Enabled = False
        TimerShowList.Stop()

        ShowInstalledSoftware()
        lbWait.Visible = False
        fxListe.Visible = True
    End Sub

    Private Sub ShowInstalledSoftware()
        With fxListe
            .Clear()
            .Cols.Count = 5
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Fixed = 0
            .Cols(0).Caption = "Name des Produktes"
            .Cols(1).Caption = "Version"
            .Cols(2).Caption = "Hersteller"
            .Cols(3).Caption = "Status"
            .Cols(0).Width = 330
            .Cols(1).Width = 100
            .Cols(2).Width = 150
            .Cols(3).Width = 50
            .Cols(1).TextAlign = TextAlignEnum.LeftCenter
            .Cols(3).TextAlign = TextAlignEnum.CenterCenter
        End With


        Dim item As String
        Dim detail() As String

        For Each item In mInstalledProducts
            ' Each entry holds its fields separated by tabs, and the pieces are passed on as the
            ' texts of one row.
            detail = item.Split(vbTab)
            ServiceFunctions.C1_FX_AddRowByTextArray(fxListe, detail)
        Next


        ServiceFunctions.GridAdaptation(fxListe, False)

        ' Column widths plus a 20 pixel margin are compared with the grid width. For example, a
        ' total of 700 against a width of 650 shrinks column 0 by 50.
        Dim Rowwidt As Integer = 0
        With fxListe
            Dim index As Integer
            For index = 0 To fxListe.Cols.Count - 1
                Rowwidt += .Cols(index).Width
            Next
            Rowwidt += 20
            If Rowwidt > .Width Then
                .Cols(0).Width = .Cols(0).Width - (Rowwidt - .Width)
            End If
            ' Rows are sorted ascending by product name, the first column.
            .Sort(SortFlags.Ascending, 0)
        End With

    End Sub

    Private Sub fxListe_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fxListe.DoubleClick
        Dim ColWidt As String = ""
        ' Builds a text such as "330|100|150|50|…" with one width per column.
        For index As Integer = 0 To fxListe.Cols.Count - 1
            ColWidt += fxListe.Cols(index).Width.ToString & "|"
        Next
        MsgBox(ColWidt)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
