Option Explicit On 
Imports VB = Microsoft.VisualBasic

Public Class SetLocation
	Inherits System.Windows.Forms.Form
	Private ivTimeSlot As TimeSlot
	Private ivDivision As Division

	Public Sub New()
		InitializeComponent()
	End Sub

	''' <summary>
	''' Call this before showing the dialog, because OKButton_Click reads ivTimeSlot and ivDivision.
	''' It lists the tournament's fields and preselects the first one.
	''' </summary>
	Sub setTimeSlot(ByVal pTimeSlot As TimeSlot, ByVal pDivision As Division)
		ivTimeSlot = pTimeSlot
		ivDivision = pDivision
		' The "g" format shows the short date followed by the short time.
		DateTimeLabel.Text = VB.Format(pTimeSlot.getTime, "g")
		FieldList.DataSource = ivTournament.getFieldCollection
		FieldList.DisplayMember = "Name"
		FieldList.SelectedIndex = 0
	End Sub


	Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
		Dim lvFieldOpening As New FieldOpening
		lvFieldOpening.Field = FieldList.SelectedItem
		lvFieldOpening.setDivision(ivDivision)
		lvFieldOpening.OpenTime = ivTimeSlot.getTime
		' The opening closes one game length after the slot starts, so a 9:00 slot in a division
		' with 90-minute games closes at 10:30.
		lvFieldOpening.CloseTime = ivTimeSlot.getTime.Add(ivDivision.getGameLength)
		lvFieldOpening.SlotDate = ivTimeSlot.getTime
		lvFieldOpening.Round = ivTimeSlot.getRound
		' The slot's field and the dirty flag change only when the opening validates. The dialog
		' closes in either case.
		If UtilityFunctions.validateOpening(lvFieldOpening, ivTournament.getFieldCollection, ivDivision) Then
			ivTournament.setDirty(True)
			ivTimeSlot.setField(CType(FieldList.SelectedItem, Field))
		End If
		Me.Close()
	End Sub


	Private Sub CancelledButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelledButton.Click
		Me.Close()
	End Sub


End Class
