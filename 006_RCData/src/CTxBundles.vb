''' <summary>
''' An amp's transmit bundles: the CobraNet bundles it sends, which DSP output feeds each channel,
''' how many channels each bundle carries and to how many receivers a unicast bundle goes.
''' </summary>
Public Class CTxBundles
    Inherits CBundles

    Private Const TxOID As String = "1.3.6.1.4.1.2680.1.1.7."
    ''' <summary>
    ''' DSP outputs are numbered after the 32 inputs in the channel table.
    ''' </summary>
    Private Const OutputOffset As Integer = 32

    Private _SubCounts(8) As Integer
    Private _MaxUnicast(8) As Integer

    ''' <param name="Transceivers">transmit bundles, numbered from 1</param>
    ''' <param name="IOUnits">DSP outputs that can feed the channels</param>
    Public Sub New(ByRef ParentAmp As IAmp, ByVal Transceivers As Integer, ByVal IOUnits As Integer)
        MyBase.New()
        _BundlePrefix = TxOID & "1.1.2."
        _ChannelPrefix = TxOID & "2.1.2."
        _SubFormatPrefix = TxOID & "2.1.3."
        _OutputOffset = OutputOffset
        For tx As Integer = 0 To 8
            _MaxUnicast(tx) = 1
        Next
        AllocateTables(ParentAmp, Transceivers, IOUnits)
    End Sub

    ''' <summary>
    ''' The channel count of transmit bundle TransceiverNum, as GetAllSubCounts last read it.
    ''' </summary>
    Public ReadOnly Property SubCount(ByVal TransceiverNum As Integer) As Integer
        Get
            Return _SubCounts(TransceiverNum)
        End Get
    End Property

    Public Sub GetAllSubCounts()
        ReadPerBundle(TxOID & "1.1.5.", _SubCounts)
    End Sub

    ''' <summary>
    ''' How many receivers a unicast bundle of this transmitter may go to (1 to 4); bundles from 256
    ''' to 65279 are unicast.
    ''' </summary>
    Public ReadOnly Property MaxUnicast(ByVal TransceiverNum As Integer) As Integer
        Get
            Return _MaxUnicast(TransceiverNum)
        End Get
    End Property

    Public Sub GetAllMaxUnicasts()
        ReadPerBundle(TxOID & "1.1.6.", _MaxUnicast)
    End Sub

    Public Function SetMaxUnicast(ByVal TransceiverNum As Integer, ByVal NewMaxUnicast As Integer) As Boolean
        If Parent.CommController.SetSNMPInt(Parent.IPAddress, TxOID & "1.1.6." & TransceiverNum.ToString, NewMaxUnicast) Or Parent.MACAddress(0).Equals("") Then
            _MaxUnicast(TransceiverNum) = NewMaxUnicast
            Return True
        End If
        Return False
    End Function

    Private Sub ReadPerBundle(ByVal prefix As String, ByVal values() As Integer)
        Dim oids As New List(Of String)
        For tx As Integer = 1 To _Transceivers
            oids.Add(prefix & tx.ToString)
        Next
        Dim vals()() As Object = Nothing
        If Parent.getVarBulkReg(vals, oids.ToArray) Then
            For tx As Integer = 1 To _Transceivers
                values(tx) = CInt(vals(tx - 1)(1))
            Next
        End If
    End Sub

    Public Overrides Sub Write_Stats(ByRef outfile As System.Xml.XmlWriter)
        MyBase.Write_Stats(outfile)
        For tx As Integer = 1 To _Transceivers
            outfile.WriteElementString("unicast" & tx.ToString, _MaxUnicast(tx).ToString)
        Next
    End Sub

    Protected Overrides Function ReadElement(ByRef infile As System.Xml.XmlReader) As Boolean
        Dim tx As Integer
        If infile.Name.StartsWith("unicast") AndAlso Integer.TryParse(infile.Name.Substring(7), tx) AndAlso tx >= 1 AndAlso tx <= _Transceivers Then
            _MaxUnicast(tx) = CInt(infile.ReadString)
            Return True
        End If
        Return False
    End Function
End Class
