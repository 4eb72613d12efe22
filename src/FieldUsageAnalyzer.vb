''' <summary>
''' Counts how often each field is used, so a slot can be chosen on the least used field.
''' </summary>
Public Class FieldUsageAnalyzer
    Private ivFieldUsage As Hashtable

    Public Sub New()
        ' Every field starts at zero uses, keyed by its ID.
        ivFieldUsage = New Hashtable(ivTournament.getFieldCollection.Count)

        For Each lvField As Field In ivTournament.getFieldCollection
            ivFieldUsage.Add(lvField.ID, 0)
        Next
    End Sub

    Public Sub useField(ByVal pField As Field)
        Dim i As Short = pField.ID
        ivFieldUsage(i) += 1
    End Sub

    ''' <summary>
    ''' Returns the fields plus the to-be-determined field at index Count, ordered by ascending use
    ''' through an exchange sort over indices 0 to Count. Example: uses A=3 and B=1 give B, then A.
    ''' </summary>
    Private Function getFieldsSortedByLeastUsed() As Field()
        Dim lvCurField As Short
        Dim lvNextField As Short
        Dim lvFieldArray(ivTournament.getFieldCollection.Count + 1) As Field

        For lvCurField = 0 To ivTournament.getFieldCollection.Count - 1
            lvFieldArray(lvCurField) = ivTournament.getFieldCollection.item(lvCurField)
        Next

        lvFieldArray(lvCurField) = ivTournament.getFieldCollection.ToBeDetermined

        For lvCurField = 0 To ivTournament.getFieldCollection.Count - 1
            Dim lvTempField As Field
            For lvNextField = lvCurField + 1 To ivTournament.getFieldCollection.Count
                If ivFieldUsage.Item(lvFieldArray(lvCurField).ID) > ivFieldUsage.Item(lvFieldArray(lvNextField).ID) Then
                    lvTempField = lvFieldArray(lvNextField)
                    lvFieldArray(lvNextField) = lvFieldArray(lvCurField)
                    lvFieldArray(lvCurField) = lvTempField
                End If
            Next
        Next

        Return lvFieldArray
    End Function

    ''' <summary>
    ''' Walks the fields from least to most used and returns the first slot in the collection that
    ''' is on the current field. A more used field is tried only when no slot is on a less used one.
    ''' Returns Nothing when no slot matches any field. The collection is indexed from 1.
    ''' </summary>
    Public Function getLeastUsedFieldSlot(ByVal pTimeSlots As Collection) As TimeSlot
        Dim lvNextField As Short
        Dim lvCurField As Short

        Dim lvFields() As Field
        lvFields = getFieldsSortedByLeastUsed()

        Dim lvLeastUsedFieldTS As TimeSlot

        lvLeastUsedFieldTS = Nothing
        lvNextField = 0
        While lvNextField <= ivTournament.getFieldCollection.Count And lvLeastUsedFieldTS Is Nothing
            lvCurField = 1
            While lvCurField <= pTimeSlots.Count And lvLeastUsedFieldTS Is Nothing
                Dim lvTS As TimeSlot = pTimeSlots(lvCurField)

                If lvTS.getField.ID = lvFields(lvNextField).ID Then
                    lvLeastUsedFieldTS = lvTS
                End If
                lvCurField = lvCurField + 1
            End While
            lvNextField = lvNextField + 1
        End While

        Return lvLeastUsedFieldTS
    End Function
End Class
