Option Strict Off
Option Explicit On 
Partial Public Class FieldSetup

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private ivFormResult As FormResult
    Private ivLoadingList As Boolean

    ''' <summary>
    ''' Must be called before the form is shown: both navigation buttons write into the object
    ''' stored here, and the caller reads its result once the form closes. Resetting it to NONE
    ''' means closing the form any other way leaves no accept or cancel.
    ''' </summary>
    Public Sub setFormResult(ByVal pResult As FormResult)
        ivFormResult = pResult
        ivFormResult.ivResult = FormResult.FormResultType.NONE
    End Sub
    ''' <summary>
    ''' The chosen default word is trimmed and saved to the collection before closing, so a later
    ''' visit to this step starts from it.
    ''' </summary>
    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        'save the default field type
        ivTournament.getFieldCollection.setFieldType(DefaultFieldNames.Text.Trim)
        ivFormResult.ivResult = FormResult.FormResultType.ACCEPTED
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        ivFormResult.ivResult = FormResult.FormResultType.CANCELLED
        Me.Close()
    End Sub

    Private Sub FieldSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        formatFieldList()
        AppController.mousePointerToNormal()
    End Sub

    ''' <summary>
    ''' Fills the word list in a fixed order, selects a word, then builds the grid. The grid comes
    ''' last because the grid step names any auto-created area from the selected word.
    ''' </summary>
    Private Sub formatFieldList()
        DefaultFieldNames.Sorted = False

        'Add common words that might be used to describe a playing area.
        DefaultFieldNames.Items.Add("Playing Area")
        DefaultFieldNames.Items.Add("Arena")
        DefaultFieldNames.Items.Add("Court")
        DefaultFieldNames.Items.Add("Field")
        DefaultFieldNames.Items.Add("Lane")
        DefaultFieldNames.Items.Add("Pitch")
        DefaultFieldNames.Items.Add("Rink")
        DefaultFieldNames.Items.Add("Table")

        'Set the default selection
        ivLoadingList = True
        If ivTournament.getFieldCollection.getFieldType.Trim = "" Then
            ' Because the list is a DropDownList, setting Text to a listed word selects it, which
            ' raises SelectedIndexChanged before the grid is first built.
            DefaultFieldNames.Text = "Field"
        Else
            DefaultFieldNames.Text = ivTournament.getFieldCollection.getFieldType
        End If
        ivLoadingList = False

        doFieldTableRefresh()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid binding and column styles from scratch. Every add, remove and word change
    ''' calls it, and it ensures at least one area exists.
    ''' </summary>
    Private Sub doFieldTableRefresh()
        Dim lvColumnStyle As New DataGridTableStyle
        Dim lvTextBoxColumnStyle As DataGridTextBoxColumn

        lvColumnStyle = New DataGridTableStyle

        FieldNameDataGrid.TableStyles.Clear()
        ' Unbinding first makes the grid pick up rows added or removed since the last binding.
        FieldNameDataGrid.DataSource = Nothing

        'This must be done EVERY time else grid doesn't work after repopulation.
        If ivTournament.getFieldCollection.Count = 0 Then 'add default one automatically if there are no fields yet.
            Dim lvNewField As Field = New Field
            ivTournament.getFieldCollection.addNew(lvNewField)
            ' The name uses the ID assigned by addNew, so with "Field" selected and an ID of 3 the
            ' area is named "Field 3".
            lvNewField.Name = Trim(DefaultFieldNames.Text) & " " & CStr(lvNewField.ID)

        End If

        ' The style is applied only if this matches the name of the bound list; otherwise the grid
        ' falls back to default columns.
        lvColumnStyle.MappingName = "FieldCollection"

        FieldNameDataGrid.TableStyles.Add(lvColumnStyle)
        lvColumnStyle.RowHeaderWidth = 5
        lvColumnStyle.GridColumnStyles.Clear()

        lvTextBoxColumnStyle = New DataGridTextBoxColumn()

        lvTextBoxColumnStyle.MappingName = "ID"
        lvTextBoxColumnStyle.HeaderText = "ID"
        ' IDs come from the collection and are not editable here; only names can be typed over.
        lvTextBoxColumnStyle.ReadOnly = True
        lvTextBoxColumnStyle.Width = 25

        lvColumnStyle.GridColumnStyles.Add(lvTextBoxColumnStyle)

        lvTextBoxColumnStyle = New DataGridTextBoxColumn()
        lvTextBoxColumnStyle.MappingName = "Name"
        lvTextBoxColumnStyle.HeaderText = "Name"

        ' The Name column fills the remaining width: 216 - (5 + 25) - 10 gives 176 for the
        ' designer's grid width.
        lvTextBoxColumnStyle.Width = FieldNameDataGrid.Width - (lvColumnStyle.RowHeaderWidth + lvColumnStyle.GridColumnStyles("ID").Width) - 10

        lvColumnStyle.GridColumnStyles.Add(lvTextBoxColumnStyle)

        ' Bound only once the style is complete, so the grid builds its columns from it.
        FieldNameDataGrid.DataSource = ivTournament.getFieldCollection
        FieldNameDataGrid.Refresh()
    End Sub

    Private Sub AddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddField.Click
        Dim lvNewFieldName As String
        lvNewFieldName = Trim(DefaultFieldNames.Text)
        If lvNewFieldName = "" Then
            MsgBox("You can't have an empty default name")
        Else
            Dim lvNewField As Field
            lvNewField = New Field
            ivTournament.getFieldCollection.addNew(lvNewField)
            'Use the ID rather than the collection count, as the ID should be unique.
            lvNewField.Name = lvNewFieldName & " " & CStr(lvNewField.ID)

            doFieldTableRefresh()
        End If
    End Sub

    Private Sub RemoveField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveField.Click
        'If there are no divisions using the area, then remove it.


        'Determine the current row index of the data grid.
        'This will become the index of the item to be removed.
        Dim lvIndex As Short = FieldNameDataGrid.CurrentRowIndex

        Dim lvField As Field
        ' CurrentRowIndex is -1 when the grid has no current row, so nothing is removed then.
        If lvIndex >= 0 Then
            lvField = ivTournament.getFieldCollection.item(lvIndex)

            'Need to check whether or not it is used anywhere - if not remove

            If Not ivTournament.getFieldCollection.isFieldUsed(lvField) Then
                ' The selection moves up one row before removal so it still points at a valid row.
                ' Removing row 0 leaves it where it is.
                If lvIndex > 0 Then
                    FieldNameDataGrid.CurrentRowIndex = lvIndex - 1
                End If
                ' A row picked by its header stays selected in Mono's grid, which then fails on the
                ' next click once the row is gone.
                FieldNameDataGrid.UnSelect(lvIndex)
                ivTournament.getFieldCollection.RemoveAt(lvIndex)
                ' If the last area was removed, the refresh creates a new default one, so the grid
                ' never ends up empty.
                doFieldTableRefresh()

            Else
                MsgBox("Unable to remove " & lvField.Name _
                    & ". It is currently in use by divisions in this tournament.", MsgBoxStyle.OKOnly Or MsgBoxStyle.Information, "Unable to remove")
            End If
        End If

    End Sub

    ''' <summary>
    ''' While only one area exists and neither it nor ToBeDetermined has openings, it is dropped.
    ''' The refresh then recreates it under the newly chosen word. Otherwise the existing area keeps
    ''' its name.
    ''' </summary>
    Private Sub DefaultFieldNames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultFieldNames.SelectedIndexChanged
        'Selecting the saved word while the list is filled leaves existing areas alone
        If ivLoadingList Then Return
        'If its first time after initial screen
        If ivTournament.getFieldCollection.Count = 1 Then
            'and there is 1 field [the auto-created one]
            If ivTournament.getFieldCollection.item(0).getFieldOpenings.Count = 0 And ivTournament.getFieldCollection.ToBeDetermined.getFieldOpenings.Count = 0 Then
                'and its not used
                'rename it
                ivTournament.getFieldCollection.RemoveAt(0)
            End If

            doFieldTableRefresh()
        End If
    End Sub

End Class
