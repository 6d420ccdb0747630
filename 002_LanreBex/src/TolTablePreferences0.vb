''' <summary>
''' The previous saved format of TolTablePreferences, read only to upgrade it. With no XmlRoot its
''' root element is its class name, so its text fails to load as TolTablePreferences and back.
''' </summary>
Public Class TolTablePreferences0
    ''' <summary>
    ''' XmlSerializer matches elements to properties by name, so each property here keeps the name
    ''' and type it was saved under. A renamed property would not cause an error: its old element
    ''' would simply be skipped, and the value would stay at its default.
    ''' </summary>
    Public Property SelectPos As TolTablePreferences.TablePosition
    Public Property AutoAlign As Boolean
    Public Property BottomL As Double
    Public Property LeftB As Double
    Public Property LeftT As Double
    Public Property TopL As Double
    Public Property TopR As Double
    Public Property RightT As Double
    Public Property RightB As Double
    Public Property BottomR As Double
    Public Property ColumnHeaderAtTop As Boolean
    Public Property TabellenForm As TolTablePreferences.TableForm
    Public Property BreiteMass As Double
    Public Property BreiteAbmass As Double
    Public Property BreiteHoechstmass As Double
    Public Property BreiteMindestmass As Double
    Public Property BreiteGrenzmass As Double
    Public Property HAlignMass As TolTablePreferences.SETextHzAlignment
    Public Property HAlignAbmass As TolTablePreferences.SETextHzAlignment
    Public Property HAlignHoechstmass As TolTablePreferences.SETextHzAlignment
    Public Property HAlignMindestmass As TolTablePreferences.SETextHzAlignment
    Public Property HAlignGrenzmass As TolTablePreferences.SETextHzAlignment
    Public Property Filter As TolTablePreferences.DimFilterConstants
    Public Property UseSEValueDisplay As Boolean
    Public Property RundenMass As Int32
    Public Property RundenToleranz As Int32
    Public Property RundenGrenze As Int32
    ''' <summary>
    ''' The test ReadUpgradesPreviousFormat shows a stored LineHeight of 0.008 ending up as
    ''' CellHeight on TolTablePreferences.
    ''' </summary>
    Public Property LineHeight As Double
    Public Property LineWidth As Double
    Public Property LineColor As String
    Public Property SortAscending As Boolean
    Public Property Schriftart As String
    Public Property Schriftgrad As Double
    Public Property Schriftfarbe As String

    ''' <summary>
    ''' Empty text returns a new instance with every property at its type default, because
    ''' XmlSerializer throws on an empty document.
    ''' </summary>
    Friend Shared Function FromXmlString(serialString As String) As TolTablePreferences0

        Dim reader As System.IO.StringReader
        Dim xmlSerial As New System.Xml.Serialization.XmlSerializer(GetType(TolTablePreferences0))

        If serialString = "" Then
            Return New TolTablePreferences0
        End If

        reader = New System.IO.StringReader(serialString)
        ' Assigning to the function name sets the return value without leaving the function, so
        ' Close still runs afterwards.
        FromXmlString = CType(xmlSerial.Deserialize(reader), TolTablePreferences0)
        reader.Close()

    End Function
End Class
