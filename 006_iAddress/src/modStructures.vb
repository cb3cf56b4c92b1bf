''' <summary>
''' Defines SearchValues, one search condition made of a field name, an operator and a value; it
''' counts as empty when the field name is Nothing or zero-length.
''' </summary>
Module modStructures

    Public Structure SearchValues
        Dim fieldName As String
		Dim searchOperator As String
		Dim fieldValue As String

		Public ReadOnly Property IsEmpty As Boolean
			Get
				If IsNothing(fieldName) Then
					Return True
				Else
					Return fieldName.Length = 0
				End If
			End Get
		End Property

		Public Sub Clear()
			fieldName = ""
			searchOperator = ""
			fieldValue = ""
		End Sub

	End Structure


End Module
