''' <summary>
''' Holds a read-only string with an ID from a counter shared by all instances, so the first record
''' gets 1, the next 2.
''' </summary>
Public Class Record

	Public Sub New(ByVal data As String)
		autoIncId += 1
		idVal = autoIncId
		dataVal = data
	End Sub

	Private idVal As Integer
	Public ReadOnly Property ID() As Integer
		Get
			Return idVal
		End Get
	End Property

	Private dataVal As String = Nothing
	Public ReadOnly Property Data() As String
		Get
			Return dataVal
		End Get
	End Property

	Private Shared autoIncId As Integer = 0

End Class
