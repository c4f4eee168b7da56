' Shows the stored cards in a read-only grid and lets a double-clicked row be handed to the
' CardMaintenance form for editing. On load, the form gets a data reader from the SQLCardID field
' and builds the grid's columns by hand in a fixed order. It then binds the reader through a
' BindingSource and closes it. The double-click handler reads cells by column position, so it
' depends on that column order. It copies the row into CardMaintenance, shows that form and closes
' this list.
Imports System.Data.SqlServerCe
Imports System.Windows.Forms.DataGridView

Public Class CardIDList

    ''' <summary>
    ''' Data access object used only at load time to get the reader of card rows; its name is kept
    ''' as spelled.
    ''' </summary>
    Private CradIDAccess As New SQLCardID

    ''' <summary>
    ''' Builds the grid layout and fills it in one pass, with no reload afterwards. The finished
    ''' column order is ID 0, No 1, name 2, then six groups of three (in/out check, notice check,
    ''' address) at 3 to 20, and the in/out room times at 21 and 22.
    ''' </summary>
    Private Sub CardIDList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim BS As New BindingSource
        ' The reader is opened before the columns are built and stays open until after the binding
        ' below, because the binding has to pull its rows from an open reader.
        Dim NextReder As SqlCeDataReader = CradIDAccess.CardIDNext_Read
        With DataGridView
            ' With auto-generation off, only the columns added below appear, each matched to a
            ' reader field through its DataPropertyName; any other fields in the reader are not
            ' shown.
            .AutoGenerateColumns = False
            '行を追加する機能(初期値:True)を無効にする
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' The grid is a view-only list: editing, adding and deleting rows are all blocked
            ' here, and changes are made on CardMaintenance instead.
            .ReadOnly = True
            ' Single full-row selection means a double-click always refers to exactly one card
            ' row.
            .MultiSelect = False
            .AllowUserToResizeRows = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
            .ColumnHeadersHeight = 30
            .RowHeadersWidth = 20

        End With
        ' Added first, so this becomes column index 0, the index the double-click handler reads
        ' for the ID.
        Dim CardIDColmn As New DataGridViewTextBoxColumn
        With CardIDColmn
            .DataPropertyName = "CardID"
            .Name = "CrrdID"
            .HeaderText = "ＩＤ"
            ' Hidden from the user, but the cell still holds the bound value, so the handler can
            ' copy it.
            .Visible = False
        End With

        DataGridView.Columns.Add(CardIDColmn)
        ' Index 1; the No value is centred in both its cells and its header.
        Dim CardNoColmn As New DataGridViewTextBoxColumn
        With CardNoColmn
            .DataPropertyName = "CardNo"
            .Name = "CrrdNo"
            .HeaderText = "Ｎｏ"
            .Width = 50
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(CardNoColmn)
        ' Index 2; the name may be DBNull, which the handler checks before copying.
        Dim NameColmn As New DataGridViewTextBoxColumn
        With NameColmn
            .DataPropertyName = "Name"
            .Name = "Name"
            .HeaderText = "名　前"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(NameColmn)
        ' First of six identical groups of three columns, numbered 1 to 6; group n starts at index
        ' 3 × n, so group 1 covers 3 to 5 and group 6 covers 18 to 20.
        Dim AInOutMailSend1Colmn As New DataGridViewCheckBoxColumn
        With AInOutMailSend1Colmn
            .DataPropertyName = "InOutMailSend1"
            ' The same Name is reused by every group, so looking these columns up by name would be
            ' ambiguous; the handler avoids this by using indexes.
            .Name = "InOutMailSend"
            .HeaderText = "入退室１"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(AInOutMailSend1Colmn)
        Dim ANoticeMailSend1Colmn As New DataGridViewCheckBoxColumn
        With ANoticeMailSend1Colmn
            .DataPropertyName = "NoticeMailSend1"
            .Name = "NoticeMailSend"
            .HeaderText = "お知らせ１"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(ANoticeMailSend1Colmn)
        Dim AMail1Colmn As New DataGridViewTextBoxColumn
        With AMail1Colmn
            .DataPropertyName = "Mail1"
            .Name = "Mail1"
            .HeaderText = "アドレス１"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(AMail1Colmn)
        '-------------------------
        Dim AInOutMailSend2Colmn As New DataGridViewCheckBoxColumn
        With AInOutMailSend2Colmn
            .DataPropertyName = "InOutMailSend2"
            .Name = "InOutMailSend"
            .HeaderText = "入退室２"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        ' Group 2 sits at indexes 6, 7 and 8; inserting a column anywhere above would shift every
        ' index the handler reads.
        DataGridView.Columns.Add(AInOutMailSend2Colmn)
        Dim ANoticeMailSend2Colmn As New DataGridViewCheckBoxColumn
        With ANoticeMailSend2Colmn
            .DataPropertyName = "NoticeMailSend2"
            .Name = "NoticeMailSend"
            .HeaderText = "お知らせ２"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(ANoticeMailSend2Colmn)
        Dim AMail2Colmn As New DataGridViewTextBoxColumn
        With AMail2Colmn
            .DataPropertyName = "Mail2"
            .Name = "Mail2"
            .HeaderText = "アドレス２"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(AMail2Colmn)
        '-------------------------
        Dim AInOutMailSend3Colmn As New DataGridViewCheckBoxColumn
        With AInOutMailSend3Colmn
            .DataPropertyName = "InOutMailSend3"
            .Name = "InOutMailSend"
            .HeaderText = "入退室３"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(AInOutMailSend3Colmn)
        Dim ANoticeMailSend3Colmn As New DataGridViewCheckBoxColumn
        With ANoticeMailSend3Colmn
            .DataPropertyName = "NoticeMailSend3"
            .Name = "NoticeMailSend"
            .HeaderText = "お知らせ３"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(ANoticeMailSend3Colmn)
        Dim AMail3Colmn As New DataGridViewTextBoxColumn
        With AMail3Colmn
            .DataPropertyName = "Mail3"
            .Name = "Mail3"
            .HeaderText = "アドレス３"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(AMail3Colmn)

        '-------------------------
        Dim AInOutMailSend4Colmn As New DataGridViewCheckBoxColumn
        With AInOutMailSend4Colmn
            .DataPropertyName = "InOutMailSend4"
            .Name = "InOutMailSend"
            .HeaderText = "入退室４"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(AInOutMailSend4Colmn)
        Dim ANoticeMailSend4Colmn As New DataGridViewCheckBoxColumn
        With ANoticeMailSend4Colmn
            .DataPropertyName = "NoticeMailSend4"
            .Name = "NoticeMailSend"
            .HeaderText = "お知らせ４"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(ANoticeMailSend4Colmn)
        Dim AMail4Colmn As New DataGridViewTextBoxColumn
        With AMail4Colmn
            .DataPropertyName = "Mail4"
            .Name = "Mail4"
            .HeaderText = "アドレス４"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(AMail4Colmn)
        '-------------------------
        Dim AInOutMailSend5Colmn As New DataGridViewCheckBoxColumn
        With AInOutMailSend5Colmn
            .DataPropertyName = "InOutMailSend5"
            .Name = "InOutMailSend"
            .HeaderText = "入退室５"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(AInOutMailSend5Colmn)
        Dim ANoticeMailSend5Colmn As New DataGridViewCheckBoxColumn
        With ANoticeMailSend5Colmn
            .DataPropertyName = "NoticeMailSend5"
            .Name = "NoticeMailSend"
            .HeaderText = "お知らせ５"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(ANoticeMailSend5Colmn)
        Dim AMail5Colmn As New DataGridViewTextBoxColumn
        With AMail5Colmn
            .DataPropertyName = "Mail5"
            .Name = "Mail5"
            .HeaderText = "アドレス５"
            .Width = 60
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(AMail5Colmn)

        '-------------------------
        Dim AInOutMailSend6Colmn As New DataGridViewCheckBoxColumn
        With AInOutMailSend6Colmn
            .DataPropertyName = "InOutMailSend6"
            .Name = "InOutMailSend"
            .HeaderText = "入退室６"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(AInOutMailSend6Colmn)
        Dim ANoticeMailSend6Colmn As New DataGridViewCheckBoxColumn
        With ANoticeMailSend6Colmn
            .DataPropertyName = "NoticeMailSend6"
            .Name = "NoticeMailSend"
            .HeaderText = "お知らせ６"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(ANoticeMailSend6Colmn)
        Dim AMail6Colmn As New DataGridViewTextBoxColumn
        With AMail6Colmn
            .DataPropertyName = "Mail6"
            .Name = "Mail6"
            .HeaderText = "アドレス６"
            .Width = 60
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(AMail6Colmn)
        ' The in-room and out-room times (indexes 21 and 22) are display only; the double-click
        ' handler does not copy them.
        Dim InRoomColmn As New DataGridViewTextBoxColumn
        With InRoomColmn
            .DataPropertyName = "InRoom"
            .Name = "InRoom"
            .HeaderText = "入室時間"
            .Width = 90
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(InRoomColmn)
        Dim OutRoomColmn As New DataGridViewTextBoxColumn
        With OutRoomColmn
            .DataPropertyName = "OutRoom"
            .Name = "OutRoom"
            .HeaderText = "退室時間"
            .Width = 90
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter '指定したセルの文字位置（中央）
        End With
        DataGridView.Columns.Add(OutRoomColmn)
        ' The BindingSource is given the reader before it is set as the grid's DataSource, so the
        ' grid is bound to the BindingSource and not to the raw reader.
        BS.DataSource = NextReder
        DataGridView.DataSource = BS
        ' Close comes after both assignments; closing earlier would leave nothing for the binding
        ' to read.
        NextReder.Close()
    End Sub

    ''' <summary>
    ''' Closes the list without opening CardMaintenance.
    ''' </summary>
    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Hands the clicked row to CardMaintenance in edit mode. Every value is taken by fixed column
    ''' index, so this must stay in step with the column order built at load.
    ''' </summary>
    Private Sub DataGridView_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView.CellDoubleClick

        ' A row index of -1 means the header row was double-clicked, so there is no card to edit.
        If e.RowIndex < 0 Then Exit Sub

        ' Sets CardMaintenance's mode label to the edit label ("修正"), marking it as editing an
        ' existing card rather than adding one.
        CardMaintenance.LabelMode.Text = "修正"
        ' Index 0 is the hidden ID column, and index 1 is the No column.
        CardMaintenance.TextCardID.Text = DataGridView.Item(0, e.RowIndex).Value()
        CardMaintenance.TextCardNo.Text = DataGridView.Item(1, e.RowIndex).Value()
        ' Name and address cells can be DBNull and are copied only when they hold a value; a
        ' DBNull leaves that text box as it already is.
        If IsDBNull(DataGridView.Item(2, e.RowIndex).Value) = False Then
            CardMaintenance.TextName.Text = DataGridView.Item(2, e.RowIndex).Value()
        End If

        ' The check columns are assigned straight to Checked with no DBNull test, so these fields
        ' are expected to always hold a Boolean.
        CardMaintenance.CheckInOutMailSend1.Checked = DataGridView.Item(3, e.RowIndex).Value()
        CardMaintenance.CheckNoticeMailSend1.Checked = DataGridView.Item(4, e.RowIndex).Value()
        If IsDBNull(DataGridView.Item(5, e.RowIndex).Value) = False Then
            CardMaintenance.TextMail1.Text = DataGridView.Item(5, e.RowIndex).Value()
        End If

        ' Group 2: the checks at 6 and 7, the address at 8; each later group adds 3, up to group 6
        ' at 18, 19 and 20.
        CardMaintenance.CheckInOutMailSend2.Checked = DataGridView.Item(6, e.RowIndex).Value()
        CardMaintenance.CheckNoticeMailSend2.Checked = DataGridView.Item(7, e.RowIndex).Value()
        If IsDBNull(DataGridView.Item(8, e.RowIndex).Value) = False Then
            CardMaintenance.TextMail2.Text = DataGridView.Item(8, e.RowIndex).Value()
        End If
        CardMaintenance.CheckInOutMailSend3.Checked = DataGridView.Item(9, e.RowIndex).Value()
        CardMaintenance.CheckNoticeMailSend3.Checked = DataGridView.Item(10, e.RowIndex).Value()
        If IsDBNull(DataGridView.Item(11, e.RowIndex).Value) = False Then
            CardMaintenance.TextMail3.Text = DataGridView.Item(11, e.RowIndex).Value()
        End If

        CardMaintenance.CheckInOutMailSend4.Checked = DataGridView.Item(12, e.RowIndex).Value()
        CardMaintenance.CheckNoticeMailSend4.Checked = DataGridView.Item(13, e.RowIndex).Value()
        If IsDBNull(DataGridView.Item(14, e.RowIndex).Value) = False Then
            CardMaintenance.TextMail4.Text = DataGridView.Item(14, e.RowIndex).Value()
        End If
        CardMaintenance.CheckInOutMailSend5.Checked = DataGridView.Item(15, e.RowIndex).Value()
        CardMaintenance.CheckNoticeMailSend5.Checked = DataGridView.Item(16, e.RowIndex).Value()
        If IsDBNull(DataGridView.Item(17, e.RowIndex).Value) = False Then
            CardMaintenance.TextMail5.Text = DataGridView.Item(17, e.RowIndex).Value()
        End If
        CardMaintenance.CheckInOutMailSend6.Checked = DataGridView.Item(18, e.RowIndex).Value()
        CardMaintenance.CheckNoticeMailSend6.Checked = DataGridView.Item(19, e.RowIndex).Value()
        If IsDBNull(DataGridView.Item(20, e.RowIndex).Value) = False Then
            CardMaintenance.TextMail6.Text = DataGridView.Item(20, e.RowIndex).Value()
        End If
        ' These two text boxes carry context to CardMaintenance: the "List" marker and the grid
        ' row number.
        CardMaintenance.TextList.Text = "List"
        ' The row index is assigned as text; for example, double-clicking the third data row gives
        ' RowIndex 2 and the text "2".
        CardMaintenance.TextGyoNo.Text = e.RowIndex

        ' CardMaintenance is filled in before it is shown, so it opens with this row's values
        ' already in place.
        CardMaintenance.Show()
        ' The list closes once the edit form is shown, so only one of the two stays open.
        Me.Close()

    End Sub



End Class
