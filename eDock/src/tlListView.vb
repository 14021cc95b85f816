' Configures a Telerik list view in a details layout with sorting, 50-pixel items, thick scroll
' bars, single full-row selection and no editing or removal. Header cells are drawn bold and black
' with a light gray border. Data cells have those local values reset so theme values apply. Cells
' of a column named Date are re-rendered through CnvIntlDate, and each item row keeps only a
' bottom separator line.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Public Class tlListView
    Inherits RadListView

    Sub New()
        MyBase.New()

        Me.Font = New Font("Calibri", 12)
        Me.ViewType = ListViewType.DetailsView
        Me.EnableSorting = True
        Me.EnableColumnSort = True
        Me.ItemSize = New System.Drawing.Size(200, 50)

        Me.ListViewElement.ViewElement.VScrollBar.MinSize = New Size(40, 0)
        ' The cast yields a DetailListViewElement only because ViewType is set to DetailsView
        ' above; before that line, DetailLVE would be Nothing and the next line would throw.
        Dim DetailLVE As DetailListViewElement = TryCast(Me.ListViewElement.ViewElement, DetailListViewElement)
        DetailLVE.ColumnScrollBar.MinSize = New Size(0, 40)

        Me.HotTracking = True
        Me.FullRowSelect = True
        Me.MultiSelect = False
        Me.ThemeName = "Windows8"
        Me.ShowGridLines = True

        Me.EnableKineticScrolling = True
        Me.AllowEdit = False
        Me.AllowRemove = False


    End Sub

    Private Sub tlListView_CellFormatting(sender As Object, e As Telerik.WinControls.UI.ListViewCellFormattingEventArgs) Handles Me.CellFormatting
        Dim cellElementDataCol As ListViewDetailColumn = e.CellElement.Data

        '   data binding changes date format so need fix for date in cell
        If e.CellElement.Data.Name = "Date" Then
            If TypeOf e.CellElement Is Telerik.WinControls.UI.DetailListViewDataCellElement Then
                Dim r1 As DetailListViewDataCellElement = e.CellElement
                r1.Text = CnvIntlDate(DirectCast(r1.Row("Date"), Date).ToString("MM/dd/yyyy"), 4, False)
            End If
        End If

        '   special formatting for header cells
        If TypeOf e.CellElement Is DetailListViewHeaderCellElement Then
            e.CellElement.Font = New Font(e.CellElement.Font, FontStyle.Bold)
            e.CellElement.ForeColor = Color.Black
            e.CellElement.DrawBorder = True
            e.CellElement.BorderColor = Color.LightGray
            e.CellElement.BorderBoxStyle = BorderBoxStyle.SingleBorder
            e.CellElement.BorderGradientStyle = GradientStyles.Solid
            e.CellElement.Margin = New Padding(0, 0, 0, 0)
        Else
            ' Clears the local values the header branch sets, so a data cell falls back to theme
            ' values instead of carrying header styling.
            e.CellElement.ResetValue(VisualElement.FontProperty, ValueResetFlags.Local)
            e.CellElement.ResetValue(LightVisualElement.DrawBorderProperty, ValueResetFlags.Local)
            e.CellElement.ResetValue(LightVisualElement.BorderColorProperty, ValueResetFlags.Local)
            e.CellElement.ResetValue(LightVisualElement.BorderBoxStyleProperty, ValueResetFlags.Local)
            e.CellElement.ResetValue(LightVisualElement.BorderGradientStyleProperty, ValueResetFlags.Local)
            e.CellElement.ResetValue(RadElement.MarginProperty, ValueResetFlags.Local)

        End If

    End Sub

    Private Sub tlListView_VisualItemFormatting(sender As Object, e As Telerik.WinControls.UI.ListViewVisualItemEventArgs) Handles Me.VisualItemFormatting
        e.VisualItem.BorderBoxStyle = Telerik.WinControls.BorderBoxStyle.FourBorders
        e.VisualItem.BorderBottomColor = Color.LightGray
        e.VisualItem.DrawBorder = True
        e.VisualItem.BorderTopWidth = 0
        e.VisualItem.BorderLeftWidth = 0
        e.VisualItem.BorderRightWidth = 0
        e.VisualItem.BorderBottomWidth = 1
        ' Keeps the item's current font family and size and forces only the regular style.
        e.VisualItem.Font = New Font(e.VisualItem.Font, FontStyle.Regular)
    End Sub


End Class
