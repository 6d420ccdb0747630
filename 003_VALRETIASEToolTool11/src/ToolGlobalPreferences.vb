' Holds the tool's global settings as one object that a property grid edits through the
' ComponentModel attributes and that XmlSerializer saves and loads under the root element
' SymbColectionProperties1. Each setting is a private field whose initializer gives its default,
' wrapped by a property. Each list setting appears twice: the grid edits it as a List property
' hidden from XML, and XML reads and writes it through a matching array property.
' UpgradeFromPreviousVersion copies an older ToolGlobalPreferences0 object into a new instance,
' including six sheet start positions that go into StartPos entries, and then sets
' FilePrefsVersion to 1.
Imports System.ComponentModel
Imports System.Xml.Serialization

''' <summary>
''' DefaultProperty picks the entry the property grid selects first. The fixed XmlRoot name means
''' renaming the class does not change the root element that saved files must carry.
''' </summary>
<DefaultProperty("DataSourceForGeneralData")>
<XmlRoot("SymbColectionProperties1")>
<DisplayName("Preferences")>
<Category("VALRETIAToolGlobalPreferences")>
Public Class ToolGlobalPreferences

#Region "enumerations"

	''' <summary>
	''' No explicit numbers here, so Interactive is 0 and Model is 1. XmlSerializer writes the
	''' member name, so renaming a member breaks reading saved files.
	''' </summary>
	Public Enum GeneralDataSource
		Interactive
		Model
	End Enum
	''' <summary>
	''' ToString looks up these explicit numbers in
	''' SolidEdgeConstants_VALRETIA.PaperSizeConstants to get a name, so each number must equal
	''' the matching constant there. The member names here play no part in that lookup.
	''' </summary>
	Public Enum PaperSize
		''' <summary>
		''' In this listing each Tall value is even and its Wide partner is the next number, for
		''' example IsoA4Tall 28 and IsoA4Wide 29.
		''' </summary>
		IsoA5Wide = 27
		IsoA4Wide = 29
		IsoA3Wide = 31
		IsoA2Wide = 33
		IsoA1Wide = 35
		IsoA0Wide = 37
		IsoA5Tall = 26
		IsoA4Tall = 28
		IsoA3Tall = 30
		IsoA2Tall = 32
		IsoA1Tall = 34
		IsoA0Tall = 36
		IsoB4Wide = 41
		IsoB5Wide = 39
		IsoC5Wide = 43
		IsoDLWide = 45
		IsoQuatroWide = 47
		IsoB4Tall = 40
		IsoB5Tall = 38
		IsoC5Tall = 42
		IsoDLTall = 44
		IsoQuatroTall = 46
	End Enum

#End Region

	''' <summary>
	''' XmlSerializer needs this public parameterless constructor. Every default comes from a field
	''' initializer, and those run before this empty body.
	''' </summary>
	Sub New()

	End Sub

	''' <summary>
	''' Called when upgrading from previous version to remember old values.
	''' </summary>
	Friend Sub UpgradeFromPreviousVersion(ByVal oldCon As ToolGlobalPreferences0)
		' Settings this method does not assign keep their current values in this object.
		' FilePrefsVersion is set to 1 only after every copy succeeds, so an exception partway
		' through leaves it at 0.
		With oldCon
			'* General
			DataSourceForGeneralData = CType(.DataSourceForGeneralData, ToolGlobalPreferences.GeneralDataSource)
			DataSourceStopAtModelError = .DataSourceStopAtModelError
			AllowAssemblyDrawings = .AllowAssemblyDrawings
			'* Lists
			ListProductionMethod = .ListProductionMethod
			ListSurfaceRoughness = .ListSurfaceRoughness
			'* Filters
			ListSurfaceRoughnessExcludes = .ListSurfaceRoughnessExcludes
			ListProductionMethodExcludes = .ListProductionMethodExcludes
			ListPlaceholderDefinitions = .ListPlaceholderDefinitions
			'* Default source
			PropertyNameForDefaultSymbol = .PropertyNameForDefaultSymbol
			PropertyNameForPlaceholders = .PropertyNameForPlaceholders
			'* Format
			GroupName = oldCon.GroupName
			DoCommas = oldCon.DoCommas
			Gap1 = oldCon.Gap1
			Gap2 = oldCon.Gap2
			Font = oldCon.Font
			TextSize = oldCon.TextSize
			'* Positions
			Dim specificInstance As ToolGlobalPreferences.PaperSizeStartPoint
			' StartPos must already hold entries for these sizes, which the field initializer
			' provides. When the lookup returns Nothing, that size's old X and Y are dropped
			' without an error.
			specificInstance = StartPos.LookupByPaperSize(ToolGlobalPreferences.PaperSize.IsoA4Wide)
			If specificInstance IsNot Nothing Then
				specificInstance.StartX = oldCon.PosX_A4_L
				specificInstance.StartY = oldCon.PosY_A4_L
			End If
			specificInstance = StartPos.LookupByPaperSize(ToolGlobalPreferences.PaperSize.IsoA4Tall)
			If specificInstance IsNot Nothing Then
				specificInstance.StartX = oldCon.PosX_A4_P
				specificInstance.StartY = oldCon.PosY_A4_P
			End If
			' The older A3 to A0 settings have only one X/Y pair each, so they go to the Wide
			' entry. The Tall entries for those sizes keep their current values.
			specificInstance = StartPos.LookupByPaperSize(ToolGlobalPreferences.PaperSize.IsoA3Wide)
			If specificInstance IsNot Nothing Then
				specificInstance.StartX = oldCon.PosX_A3
				specificInstance.StartY = oldCon.PosY_A3
			End If
			specificInstance = StartPos.LookupByPaperSize(ToolGlobalPreferences.PaperSize.IsoA2Wide)
			If specificInstance IsNot Nothing Then
				specificInstance.StartX = oldCon.PosX_A2
				specificInstance.StartY = oldCon.PosY_A2
			End If
			specificInstance = StartPos.LookupByPaperSize(ToolGlobalPreferences.PaperSize.IsoA1Wide)
			If specificInstance IsNot Nothing Then
				specificInstance.StartX = oldCon.PosX_A1
				specificInstance.StartY = oldCon.PosY_A1
			End If
			specificInstance = StartPos.LookupByPaperSize(ToolGlobalPreferences.PaperSize.IsoA0Wide)
			If specificInstance IsNot Nothing Then
				specificInstance.StartX = oldCon.PosX_A0
				specificInstance.StartY = oldCon.PosY_A0
			End If
			'Assign version:
			FilePrefsVersion = 1
		End With
	End Sub

#Region "class properties"
	''' <summary>
	''' Neither this class nor its callers can set this field, so ToolPrefsVersion always reports 1
	''' here. A read-only property is not written by XmlSerializer, and Browsable(False) hides it
	''' from the grid.
	''' </summary>
	Private _ToolPrefsVersion As Integer = 1
	''' <summary>
	''' A value of 0 means the preferences have not been converted from the previous version.
	''' </summary>
	Private _FilePrefsVersion As Integer = 0
#End Region

#Region "properties general"

	<Browsable(False)> Public ReadOnly Property ToolPrefsVersion() As Integer
		Get
			Return _ToolPrefsVersion
		End Get
	End Property

	''' <summary>
	''' used by the user to determine if the translation is ok (version > 0 and note 0.0 !!)
	''' when it goes well it is set to 1 after the translation.
	''' </summary>
	<Category("Class")> _
	<DefaultValue(0)> _
	<DisplayName("FilePrefsVersion")> _
	<Description("Version of these preferences = 1, do NOT change")>
	Public Property FilePrefsVersion() As Integer
		Get
			' Because of DefaultValue(0), XmlSerializer leaves this element out while the value is
			' 0. Loading such a file then keeps the initializer's 0.
			Return _FilePrefsVersion
		End Get
		Set(ByVal value As Integer)
			_FilePrefsVersion = value
		End Set
	End Property

#End Region

#Region "properties: general data for symbol collection"

	''' <summary>
	''' With the default Interactive, general data comes from the form, not from model properties.
	''' </summary>
	Private _DataSourceForGeneralData As GeneralDataSource = GeneralDataSource.Interactive
	''' <summary>
	''' Use the 3D model or interactive form to get general data for the surface finish name
	''' </summary>
	<Category("Main")> _
	<DisplayName("DataSourceForGeneralData")> _
	<Description("Source for default and placeholder symbols")> _
	<DefaultValue(0)> _
	Public Property DataSourceForGeneralData() As GeneralDataSource
		Get
			Return _DataSourceForGeneralData
		End Get
		Set(ByVal value As GeneralDataSource)
			_DataSourceForGeneralData = value
		End Set
	End Property

	''' <summary>
	''' With no DefaultValue attribute, XmlSerializer always writes this setting, including its
	''' default True.
	''' </summary>
	Private _DataSourceStopAtModelError As Boolean = True
	<Category("Main")> _
	<DisplayName("DataSourceStopAtModelError")> _
	<Description("Stop if no information can be found in 3D Model")> _
	Public Property DataSourceStopAtModelError() As Boolean
		Get
			Return _DataSourceStopAtModelError
		End Get
		Set(ByVal value As Boolean)
			_DataSourceStopAtModelError = value
		End Set
	End Property
	''' <summary>
	''' Allow drawings of assemblies
	''' </summary>
	Private _AllowAssemblyDrawings As Boolean = True
	<Category("Main")> _
	<DisplayName("AllowAssemblyDrawings")> _
	<Description("Allow drawings of assemblies")> _
	Public Property AllowAssemblyDrawings() As Boolean
		Get
			Return _AllowAssemblyDrawings
		End Get
		Set(ByVal value As Boolean)
			_AllowAssemblyDrawings = value
		End Set
	End Property

	''' <summary>
	''' Property name in the 3D model for the default surface finish
	''' </summary>
	Private _PropertyNameForDefaultSymbol As String = "Surfaces"
	''' <summary>
	''' A file property name read from the model; the description ties it to the Model data source.
	''' </summary>
	<Category("Main")> _
	<DisplayName("PropertyNameForDefaultSymbol")> _
	<Description("Name of 3D file property that defines the default symbol (source=model")> _
	Public Property PropertyNameForDefaultSymbol() As String
		Get
			Return _PropertyNameForDefaultSymbol
		End Get
		Set(ByVal value As String)
			_PropertyNameForDefaultSymbol = value
		End Set
	End Property

	''' <summary>
	''' Property name in the 3D model for the generic placeholder 
	''' </summary>
	Private _PropertyNameForPlaceholders As String = "GeneralSymbol"
	<Category("Main")> _
	<DisplayName("PropertyNameForPlaceholders")> _
	<Description("Name of 3D file property that defines the placeholder symbol (source=model)")> _
	Public Property PropertyNameForPlaceholders() As String
		Get
			Return _PropertyNameForPlaceholders
		End Get
		Set(ByVal value As String)
			_PropertyNameForPlaceholders = value
		End Set
	End Property

	''' <summary>
	''' The first default shows the dual-language form from the description: "geschliffen/ground"
	''' holds lang1 "geschliffen" and lang2 "ground".
	''' </summary>
	Private _ListProductionMethod As List(Of String) = New List(Of String) From {"geschliffen/ground", "hohnen", "poliert"}
	''' <summary>
	''' The Editor attribute names the type as a string, so the grid loads that editor when the list
	''' is edited. XmlIgnore keeps this List out of XML so only the array property below is
	''' serialized.
	''' </summary>
	<Category("ValueLists")> _
	<DisplayName("ListProductionMethod")> _
	<Description("List of Production method values, can be dual language (lang1/lang2)")> _
	<Editor("System.Windows.Forms.Design.StringCollectionEditor,System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
	<XmlIgnore()> _
	Public Property ListProductionMethod() As List(Of String)
		Get
			Return _ListProductionMethod
		End Get
		Set(ByVal value As List(Of String))
			_ListProductionMethod = value
		End Set
	End Property

	''' <summary>
	''' XmlSerializer fills a List property by adding to the one the getter returns, which here
	''' already holds the defaults. An array is read whole and handed to the setter instead, so
	''' each list is saved and read through an array property like this one.
	''' </summary>
	<Browsable(False)> _
	<XmlArray("ListProductionMethod")> _
	Public Property ListProductionMethodXml() As String()
		Get
			' ToArray returns a copy, so changing the array does not change the list. If the field
			' is Nothing, the ?. operator returns Nothing.
			Return _ListProductionMethod?.ToArray()
		End Get
		Set(ByVal value As String())
			' Building a new List replaces the defaults instead of appending to them. The list
			' owns its own copy of the loaded values.
			_ListProductionMethod = New List(Of String)(value)
		End Set
	End Property

	''' <summary>
	''' The defaults use a decimal comma, for example "Ra 0,8". They are kept as text, not parsed as
	''' numbers.
	''' </summary>
	Private _ListSurfaceRoughness As List(Of String) = New List(Of String) From {"Ra 0,8", "Ra 1,6", "Ra 3,2", "Ra 6,3", "Ra 12,5"}
	<Category("ValueLists")> _
	<DisplayName("ListSurfaceRoughness")> _
	<Description("List of Surface roughness values (Ra, Rz, Nx ...)")> _
	<Editor("System.Windows.Forms.Design.StringCollectionEditor,System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
	<XmlIgnore()> _
	Public Property ListSurfaceRoughness() As List(Of String)
		Get
			Return _ListSurfaceRoughness
		End Get
		Set(ByVal value As List(Of String))
			_ListSurfaceRoughness = value
		End Set
	End Property

	<Browsable(False)> _
	<XmlArray("ListSurfaceRoughness")> _
	Public Property ListSurfaceRoughnessXml() As String()
		Get
			Return _ListSurfaceRoughness?.ToArray()
		End Get
		Set(ByVal value As String())
			_ListSurfaceRoughness = New List(Of String)(value)
		End Set
	End Property

	Private _ListPlaceholderDefinitions As List(Of String) = New List(Of String) From {"Rz10", "(x)Ra6.3"}
	<Category("ValueLists")> _
	<DisplayName("ListPlaceholderDefinitions")> _
	<Description("List of Values for placeholder symbols, use for placeholders x,y,z... (list)")> _
	<Editor("System.Windows.Forms.Design.StringCollectionEditor,System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
	<XmlIgnore()> _
	Public Property ListPlaceholderDefinitions() As List(Of String)
		Get
			Return _ListPlaceholderDefinitions
		End Get
		Set(ByVal value As List(Of String))
			_ListPlaceholderDefinitions = value
		End Set
	End Property

	<Browsable(False)> _
	<XmlArray("ListPlaceholderDefinitions")> _
	Public Property ListPlaceholderDefinitionsXml() As String()
		Get
			Return _ListPlaceholderDefinitions?.ToArray()
		End Get
		Set(ByVal value As String())
			_ListPlaceholderDefinitions = New List(Of String)(value)
		End Set
	End Property

	''' <summary>
	''' According to the description, entries can be regular expressions. The third default matches
	''' the whole text "manufacturing allowance" or "manufactoring allowance", with any run of
	''' whitespace between the words.
	''' </summary>
	Private _ListSurfaceRoughnessExcludes As List(Of String) = New List(Of String) From {"Bearbeitungszugabe", "WN238", "^manufact[uo]ring\s+allowance$"}
	<Category("Filter")> _
	<DisplayName("ListSurfaceRoughnessExcludes")> _
	<Description("Exclude list of symbols with this roughness, Regular Expressions can be used")> _
	<Editor("System.Windows.Forms.Design.StringCollectionEditor,System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
	<XmlIgnore()> _
	Public Property ListSurfaceRoughnessExcludes() As List(Of String)
		Get
			Return _ListSurfaceRoughnessExcludes
		End Get
		Set(ByVal value As List(Of String))
			_ListSurfaceRoughnessExcludes = value
		End Set
	End Property

	<Browsable(False)> _
	<XmlArray("ListSurfaceRoughnessExcludes")> _
	Public Property ListSurfaceRoughnessExcludesXml() As String()
		Get
			Return _ListSurfaceRoughnessExcludes?.ToArray()
		End Get
		Set(ByVal value As String())
			_ListSurfaceRoughnessExcludes = New List(Of String)(value)
		End Set
	End Property

	''' <summary>
	''' The single default entry is the plain text "Lackiert", used as an exclude pattern for
	''' production methods.
	''' </summary>
	Private _ListProductionMethodExcludes As List(Of String) = New List(Of String) From {"Lackiert"}
	<Category("Filter")> _
	<DisplayName("ListProductionMethodExcludes")> _
	<Description("Exclude symbols with this production method, Regular Expressions can be used")> _
	<Editor("System.Windows.Forms.Design.StringCollectionEditor,System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
	<XmlIgnore()> _
	Public Property ListProductionMethodExcludes() As List(Of String)
		Get
			Return _ListProductionMethodExcludes
		End Get
		Set(ByVal value As List(Of String))
			_ListProductionMethodExcludes = value
		End Set
	End Property

	<Browsable(False)> _
	<XmlArray("ListProductionMethodExcludes")> _
	Public Property ListProductionMethodExcludesXml() As String()
		Get
			Return _ListProductionMethodExcludes?.ToArray()
		End Get
		Set(ByVal value As String())
			_ListProductionMethodExcludes = New List(Of String)(value)
		End Set
	End Property

#End Region

#Region "properties: format of the symbol collection"

	''' <summary>
	''' The default group name is written with "ae" in place of an umlaut.
	''' </summary>
	Private _GroupName As String = "Oberflaechensymbole"
	<Category("Format")> _
	<Description("Name of group for symbol collection")> _
	<DisplayName("GroupName")> _
	Public Property GroupName() As String
		Get
			Return _GroupName
		End Get
		Set(ByVal value As String)
			_GroupName = value
		End Set
	End Property

	Private _DoCommas As Boolean = False
	''' <summary>
	''' The space in the DisplayName affects only the grid label. XmlSerializer names the element
	''' after the property, DoCommas.
	''' </summary>
	<Category("Format")> _
	<DisplayName("Do Commas")> _
	<Description("Show commas")> _
	Public Property DoCommas() As Boolean
		Get
			Return _DoCommas
		End Get
		Set(ByVal value As Boolean)
			_DoCommas = value
		End Set
	End Property

	''' <summary>
	''' 0.001 m equals 1 mm.
	''' </summary>
	Private _Gap1 As Double = 0.001
	<Category("Format")> _
	<DisplayName("Gap 1")> _
	<Description("Gap between 1st symbol and parenthesis (m)")> _
	Public Property Gap1() As Double
		Get
			Return _Gap1
		End Get
		Set(ByVal value As Double)
			_Gap1 = value
		End Set
	End Property

	''' <summary>
	''' 0.0005 m equals 0.5 mm, half the default Gap1.
	''' </summary>
	Private _Gap2 As Double = 0.0005
	<Category("Format")> _
	<Description("Gap between elements inside parentheses (m)")> _
	<DisplayName("Gap 2")> _
	Public Property Gap2() As Double
		Get
			Return _Gap2
		End Get
		Set(ByVal value As Double)
			_Gap2 = value
		End Set
	End Property

	''' <summary>
	''' The font is stored only as a name. This class does not check that the font exists.
	''' </summary>
	Private _Font As String = "Arial"
	<Category("Format")> _
	<DisplayName("Font")> _
	<Description("Font to use in symbols")> _
	Public Property Font() As String
		Get
			Return _Font
		End Get
		Set(ByVal value As String)
			_Font = value
		End Set
	End Property

	''' <summary>
	''' 0.0025 m gives a text height of 2.5 mm.
	''' </summary>
	Private _TextSize As Double = 0.0025
	<Category("Format")> _
	<DisplayName("TextSize")> _
	<Description("Text height in symbols (m)")> _
	Public Property TextSize() As Double
		Get
			Return _TextSize
		End Get
		Set(ByVal value As Double)
			_TextSize = value
		End Set
	End Property

#End Region

#Region "properties: start points"

	''' <summary>
	''' XmlSerializer writes each entry with its auto-properties as child elements, and SizeName as
	''' the PaperSize member name. Renaming those members therefore breaks reading saved positions,
	''' although ToString does not depend on them.
	''' </summary>
	Public Class PaperSizeStartPoint
		Public Property SizeName As PaperSize
		Public Property StartX As Double
		Public Property StartY As Double
		Public Overrides Function ToString() As String
			' This builds the text shown for an entry. String.Format uses the current culture, so
			' IsoA4Wide at 0.087/0.1 shows x=0,087 under a German culture.
			Return String.Format("{0}: x={1}, y={2}", [Enum].GetName(GetType(SolidEdgeConstants_VALRETIA.PaperSizeConstants), SizeName), StartX, StartY)
		End Function
	End Class
	''' <summary>
	''' The defaults cover only A0 to A4 Wide and A4 Tall, with X growing with the sheet (0.087 m
	''' for A4 up to 0.979 m for A0) and Y fixed at 0.1 m. The other PaperSize values have no entry
	''' unless one is added.
	''' </summary>
	Private _StartPos As List(Of PaperSizeStartPoint) = New List(Of PaperSizeStartPoint) From {
	New PaperSizeStartPoint With {.SizeName = ToolGlobalPreferences.PaperSize.IsoA0Wide, .StartX = 0.979, .StartY = 0.1},
	New PaperSizeStartPoint With {.SizeName = ToolGlobalPreferences.PaperSize.IsoA1Wide, .StartX = 0.631, .StartY = 0.1},
	New PaperSizeStartPoint With {.SizeName = ToolGlobalPreferences.PaperSize.IsoA2Wide, .StartX = 0.384, .StartY = 0.1},
	New PaperSizeStartPoint With {.SizeName = ToolGlobalPreferences.PaperSize.IsoA3Wide, .StartX = 0.21, .StartY = 0.1},
	New PaperSizeStartPoint With {.SizeName = ToolGlobalPreferences.PaperSize.IsoA4Wide, .StartX = 0.087, .StartY = 0.1},
	New PaperSizeStartPoint With {.SizeName = ToolGlobalPreferences.PaperSize.IsoA4Tall, .StartX = 0, .StartY = 0.1}
  }
	''' <summary>
	''' DisplayName changes only the grid label. The XML element name comes from the XmlArray
	''' attribute of StartPosXml, so changing that name breaks reading saved files.
	''' </summary>
	<Category("Position")> _
	<Description("List of start position per paper size of the sheet (Unit is m)")> _
	<DisplayName("Positions")> _
	<XmlIgnore()> _
	Public Property StartPos() As List(Of PaperSizeStartPoint)
		Get
			Return _StartPos
		End Get
		Set(ByVal value As List(Of PaperSizeStartPoint))
			_StartPos = value
		End Set
	End Property

	<Browsable(False)> _
	<XmlArray("StartPos")> _
	Public Property StartPosXml() As PaperSizeStartPoint()
		Get
			' This getter returns a fresh array, like the string list wrappers. Editing it does
			' not change StartPos.
			Return _StartPos?.ToArray()
		End Get
		Set(ByVal value As PaperSizeStartPoint())
			' The loaded array replaces the six defaults outright instead of being added to them.
			_StartPos = New List(Of PaperSizeStartPoint)(value)
		End Set
	End Property

#End Region

End Class
