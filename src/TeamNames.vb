Partial Public Class TeamNames
    Inherits System.Windows.Forms.Form

    Dim ivSelectedTeam As Team
    Dim ivOldName As String
    ''' <summary>
    ''' Must be set through setDivision before the form loads, because initializeNames reads it
    ''' without a null check.
    ''' </summary>
    Dim ivDivision As Division
    ''' <summary>
    ''' Shared with the caller, which reads ivResult after Close; only Back and Next write it, since
    ''' the designer hides the control box.
    ''' </summary>
    Dim ivFormResult As FormResult

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Resets the shared result to NONE so that a value left from an earlier step is not mistaken
    ''' for this form's outcome.
    ''' </summary>
    Public Sub setFormResult(ByVal pResult As FormResult)

        ivFormResult = pResult
        ivFormResult.ivResult = FormResult.FormResultType.NONE

    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        ivFormResult.ivResult = FormResult.FormResultType.CANCELLED
        Close()
    End Sub

    Private Sub NextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextButton.Click
        ' The pointer stays an hourglass after this form closes; it is not set back to normal
        ' here.
        AppController.mousePointerToHourGlass()
        ivFormResult.ivResult = FormResult.FormResultType.ACCEPTED
        Close()

    End Sub

    ''' <summary>
    ''' The grid is built here rather than in New, so setDivision must be called between
    ''' construction and showing the form.
    ''' </summary>
    Private Sub TeamNames_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        initializeNames()
        AppController.mousePointerToNormal()
    End Sub

    Public Sub setDivision(ByVal pDivision As Division)
        ivDivision = pDivision
    End Sub

    Private Sub initializeNames()

        'A DataGridTableStyle describes the appearance of a DataGrid control
        Dim aTableStyle As New DataGridTableStyle

        'only sort if each team has been seeded.
        If ivDivision.isSeeded() = True Then
            ' Sorting happens before binding, so the rows first appear in seed order.
            ivDivision.getTeamCollection.sortBySeed()
        End If

        'A TableStyle maps a DataSource to a DataGrid
        'It uses as a collection of DataGridColumns which it
        'uses to map each column within the DataSource to
        'an object within the DataGrid.
        Dim aTextColumn As DataGridTextBoxColumn
        Dim aSeedWidth As Int16
        Dim aPoolNameWidth As Int16

        ' The DataGrid applies a style only when MappingName matches the bound list's type name;
        ' otherwise it falls back to default columns.
        aTableStyle.MappingName = "TeamCollection"

        'Add the TableStyle to the DataGrid
        TeamNamesDataGrid.TableStyles.Add(aTableStyle)

        'Clear out any previously added GridColumnStyles
        aTableStyle.GridColumnStyles.Clear()


        If ivDivision.isSeeded() = True Then
            'Create a DataGridTextBoxColumn, set its properties and add it.
            aTextColumn = New DataGridTextBoxColumn()
            aTextColumn.MappingName = "Seed"
            aTextColumn.HeaderText = "Seed"
            aTextColumn.Width = 35
            aTextColumn.ReadOnly = True

            ' Seed width 35 plus a 5-pixel gap, which is later subtracted from the Name column.
            aSeedWidth = 35 + 5
            aTableStyle.GridColumnStyles.Add(aTextColumn)
        Else
            Label1.Text = "Team Names [no rank]"
            aSeedWidth = 0
        End If

        If ivDivision.hasPools() = True Then

            'Create a DataGridTextBoxColumn, set its properties and add it.
            aTextColumn = New DataGridTextBoxColumn()
            aTextColumn.MappingName = "PoolName"
            aTextColumn.HeaderText = "Pool"
            aTextColumn.ReadOnly = True

            'Pool Name column
            aTableStyle.GridColumnStyles.Add(aTextColumn)

            'If we really want to change the rowHeaderWidth and
            'if we want to change the boulder background color
            'this is where we should do it.
            TeamNamesDataGrid.HeaderBackColor = Color.LightGray

            'This is where the big pool name column
            aPoolNameWidth = 41 + 2 + 2
            aTableStyle.GridColumnStyles("PoolName").Width = aPoolNameWidth
        Else
            ' A zero width lets the Name column take the space the Pool column would have used.
            aPoolNameWidth = 0
        End If

        aTextColumn = New DataGridTextBoxColumn()
        aTextColumn.MappingName = "Name"
        aTextColumn.HeaderText = "Name"
        aTextColumn.ReadOnly = False
        aTableStyle.GridColumnStyles.Add(aTextColumn)
        aTableStyle.RowHeaderWidth = 5

        TeamNamesDataGrid.HeaderBackColor = Color.LightGray

        ' The Name column fills the rest of the grid: at the designer width of 294 with seeds and
        ' pools, 294 - 5 - 40 - 45 - 10 = 194, and with neither, 279; this is computed once at
        ' load and is not recomputed when the anchored grid is resized.
        aTableStyle.GridColumnStyles("Name").Width() = TeamNamesDataGrid.Width() - aTableStyle.RowHeaderWidth - aSeedWidth - aPoolNameWidth - 10

        ' Bound once the style has its columns: Mono's grid shows no rows for columns added later.
        TeamNamesDataGrid.DataSource = ivDivision.getTeamCollection()

    End Sub

End Class
