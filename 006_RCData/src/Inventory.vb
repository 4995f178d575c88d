Imports System.Globalization
Imports System.Xml

''' <summary>
''' The models the program knows, read from inventory.xml beside the program: one "unit" element
''' per product, or per group of products that share their data (a loudspeaker model with its
''' amplifier), and one "amp" element per amplifier model. Lists are attributes: names separated
''' by ";", numbers (invariant culture) by spaces, one value per channel (LF, MF, HF).
''' </summary>
Public Module Inventory
    ''' <summary>
    ''' Milliseconds a device may go unheard before it counts as offline.
    ''' </summary>
    Public maxAge As Integer = 15000
    Public Engineering As Boolean
    Public InventoryUnits As New List(Of InventoryUnit)
    Public InventoryAmps As New List(Of InventoryAmp)

    ''' <summary>
    ''' Replaces both lists with the file's contents; a missing or malformed file throws and
    ''' leaves the lists as they were.
    ''' </summary>
    Public Sub ParseBoxInventory(ByVal FileName As String)
        Dim doc As New XmlDocument
        doc.Load(FileName)
        Dim units As New List(Of InventoryUnit)
        Dim amps As New List(Of InventoryAmp)
        For Each node As XmlElement In doc.DocumentElement.GetElementsByTagName("unit")
            Dim unit As New InventoryUnit
            unit.UnitName = Names(node, "names")
            unit.AmpModel = node.GetAttribute("amp")
            unit.SpeakerModel = node.GetAttribute("speaker")
            unit.SpeakerPic = node.GetAttribute("pic")
            unit.ChannelNames = Names(node, "channels")
            unit.SpeakerNames = Names(node, "speakers")
            unit.Resistances = Numbers(node, "resistances")
            unit.TestSineFreqs = Numbers(node, "sinefreqs")
            unit.TestSineGains = Numbers(node, "sinegains")
            unit.TestPBGains = Numbers(node, "pbgains")
            unit.TestIMeterGains = Numbers(node, "imetergains")
            unit.TestGoodVals = Numbers(node, "goodvals")
            unit.OpenMinVdB = Numbers(node, "openminvdb")
            unit.ClosedCoilV = Numbers(node, "closedcoilv")
            unit.ClosedCoilI = Numbers(node, "closedcoili")
            unit.ClosedCoilDeltaI = Numbers(node, "closedcoildeltai")
            units.Add(unit)
        Next
        For Each node As XmlElement In doc.DocumentElement.GetElementsByTagName("amp")
            Dim amp As New InventoryAmp
            amp.AmpName = node.GetAttribute("name")
            amp.AmpPic = node.GetAttribute("pic")
            amp.Kv = Numbers(node, "kv")
            amp.Ki = Numbers(node, "ki")
            amps.Add(amp)
        Next
        InventoryUnits = units
        InventoryAmps = amps
    End Sub

    Private Function Names(ByVal Node As XmlElement, ByVal Attribute As String) As String()
        Return Node.GetAttribute(Attribute).Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Function Numbers(ByVal Node As XmlElement, ByVal Attribute As String) As Double()
        Return Node.GetAttribute(Attribute).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) Double.Parse(s, CultureInfo.InvariantCulture)).ToArray
    End Function
End Module

''' <summary>
''' One product, or products sharing their data: the model names they answer to, the amplifier and
''' loudspeaker, and per channel the loudspeaker name, impedance and the driver-test settings and
''' limits.
''' </summary>
Public Class InventoryUnit
    Public UnitName() As String
    Public AmpModel As String
    Public SpeakerModel As String
    Public SpeakerPic As String
    Public ChannelNames() As String
    Public SpeakerNames() As String
    Public Resistances() As Double
    Public TestSineFreqs() As Double
    Public TestSineGains() As Double
    Public TestPBGains() As Double
    Public TestIMeterGains() As Double
    Public TestGoodVals() As Double
    Public OpenMinVdB() As Double
    Public ClosedCoilV() As Double
    Public ClosedCoilI() As Double
    Public ClosedCoilDeltaI() As Double
End Class

''' <summary>
''' One amplifier model with its voltage and current meter scales per channel.
''' </summary>
Public Class InventoryAmp
    Public AmpName As String
    Public AmpPic As String
    Public Kv() As Double
    Public Ki() As Double
End Class
