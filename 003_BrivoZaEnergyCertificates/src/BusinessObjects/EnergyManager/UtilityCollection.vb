Namespace BusinessObjects.EnergyManager
	Public Class UtilityCollection
		Inherits List(Of Utility)

	#Region " Public Methods "

		''' <summary>
		''' Linear search by name, ignoring case. With duplicate names the first in list order wins;
		''' it returns Nothing when nothing matches or the list is empty.
		''' </summary>
		Public Function FindByName(name As String) As Utility
			For Each utility As Utility In Me
				If String.Compare(name, utility.Name, True) = 0 Then
					Return utility
				End If
			Next

			Return Nothing
		End Function

	#End Region

	End Class
End Namespace
