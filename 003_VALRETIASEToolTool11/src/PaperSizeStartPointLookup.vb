Module PaperSizeStartPointLookup
	''' <summary>
	''' The entry whose SizeName is size, or Nothing where the list has none.
	''' </summary>
	<System.Runtime.CompilerServices.Extension()>
	Public Function LookupByPaperSize(startPoints As List(Of ToolGlobalPreferences.PaperSizeStartPoint), size As ToolGlobalPreferences.PaperSize) As ToolGlobalPreferences.PaperSizeStartPoint
		Return startPoints.Find(Function(startPoint) startPoint.SizeName = size)
	End Function
End Module
