''' <summary>
''' The previous version of ToolGlobalPreferences, read only by UpgradeFromPreviousVersion.
''' </summary>
Public Class ToolGlobalPreferences0
	''' <summary>
	''' Kept as a plain Integer; the upgrade test shows 1 here becoming GeneralDataSource.Model on
	''' the newer class.
	''' </summary>
	Public Property DataSourceForGeneralData As Integer
	Public Property DataSourceStopAtModelError As Boolean
	Public Property AllowAssemblyDrawings As Boolean
	Public Property ListProductionMethod As List(Of String)
	Public Property ListSurfaceRoughness As List(Of String)
	Public Property ListSurfaceRoughnessExcludes As List(Of String)
	Public Property ListProductionMethodExcludes As List(Of String)
	Public Property ListPlaceholderDefinitions As List(Of String)
	Public Property PropertyNameForDefaultSymbol As String
	Public Property PropertyNameForPlaceholders As String
	Public Property GroupName As String
	Public Property DoCommas As Boolean
	Public Property Gap1 As Double
	Public Property Gap2 As Double
	Public Property Font As String
	Public Property TextSize As Double
	''' <summary>
	''' Each paper size has one X/Y pair. The upgrade puts _L into the IsoA4Wide entry of StartPos
	''' and _P into IsoA4Tall. The remaining sizes go into their Wide entries.
	''' </summary>
	Public Property PosX_A4_L As Double
	Public Property PosY_A4_L As Double
	Public Property PosX_A4_P As Double
	Public Property PosY_A4_P As Double
	Public Property PosX_A3 As Double
	Public Property PosY_A3 As Double
	Public Property PosX_A2 As Double
	Public Property PosY_A2 As Double
	Public Property PosX_A1 As Double
	Public Property PosY_A1 As Double
	Public Property PosX_A0 As Double
	Public Property PosY_A0 As Double
End Class
