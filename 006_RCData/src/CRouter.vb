Imports System.Xml

''' <summary>
''' A selector of the DSP: each of its outputs (numbered from 1) takes one of its inputs. The device
''' holds the selected input's number in one variable per output, 0 for none.
''' </summary>
Public Class CRouter
    Implements IAttribute
    Private _Parent As IAmp
    ''' <summary>
    ''' Fixed at construction; nothing here checks a selection against this input count.
    ''' </summary>
    Private _Ins As Integer
    Private _Outs As Integer
    ''' <summary>
    ''' Selected input per output, at index output number minus 1; 0 means none.
    ''' </summary>
    Private _OutSelect() As Integer
    ''' <summary>
    ''' Device variable name per output, same indexing; while Nothing, WriteRouter and ReadAllValues
    ''' do nothing.
    ''' </summary>
    Private _OffsetOuts() As String

    Sub New(ByVal Ins As Integer, ByVal Outs As Integer, ByRef ParentAmp As IAmp)
        _Ins = Ins
        _Outs = Outs
        _Parent = ParentAmp
        ' ReDim to Outs - 1 gives Outs slots, all 0 (no input); with Outs 0 the array is empty.
        ReDim _OutSelect(Outs - 1)
    End Sub

    Public ReadOnly Property Ins() As Integer
        Get
            Return _Ins
        End Get
    End Property
    Public ReadOnly Property Outs() As Integer
        Get
            Return _Outs
        End Get
    End Property
    Public Property Parent() As IAmp
        Get
            Return _Parent
        End Get
        Set(ByVal value As IAmp)
            _Parent = value
        End Set
    End Property
    Public Property OffsetOuts() As String()
        Get
            Return _OffsetOuts
        End Get
        Set(ByVal value As String())
            _OffsetOuts = value
        End Set
    End Property

    ''' <summary>
    ''' The input that output OutNum (from 1) takes. Setting it changes only the model; WriteRouter
    ''' sends it.
    ''' </summary>
    Default Public Property OutSelect(ByVal OutNum As Integer) As Integer
        Get
            ' An OutNum outside 1 to Outs throws IndexOutOfRangeException.
            Return _OutSelect(OutNum - 1)
        End Get
        Set(ByVal value As Integer)
            _OutSelect(OutNum - 1) = value
        End Set
    End Property

    Public Sub WriteRouter()
        If _Parent Is Nothing OrElse _OffsetOuts Is Nothing Then Exit Sub
        Dim vals As New List(Of Object())
        ' Only outputs that have both a slot and a name are sent; for example, with 4 outputs and
        ' 3 names, outputs 1 to 3 go out.
        For i As Integer = 0 To Math.Min(_Outs, _OffsetOuts.Length) - 1
            vals.Add(New Object() {_OffsetOuts(i), _OutSelect(i)})
        Next
        ' All outputs go in one bulk call, each row {variable name, selected input}.
        _Parent.setVarBulk(vals.ToArray)
    End Sub

    Public Sub ReadAllValues() Implements IAttribute.ReadAllValues
        If _Parent Is Nothing OrElse _OffsetOuts Is Nothing Then Exit Sub
        Dim vals()() As Object = Nothing
        If _Parent.getVarBulk(vals, _OffsetOuts) Then
            ' Rows are taken in the order the names were asked; when fewer rows come back than
            ' there are outputs, the later outputs keep their values.
            For i As Integer = 0 To Math.Min(_Outs, vals.Length) - 1
                _OutSelect(i) = CInt(vals(i)(1))
            Next
        End If
    End Sub

    Public Sub WriteAllValues()
        WriteRouter()
    End Sub

    Public Sub Read_Stats(ByRef infile As XmlReader)
        Dim outNum As Integer
        Try
            Do Until infile.NodeType = XmlNodeType.EndElement
                ' Only "out1" to "outN" count; "out0", "outx" or a number above Outs is skipped.
                ' For example, "out12" gives 12.
                If infile.Name.StartsWith("out") AndAlso Integer.TryParse(infile.Name.Substring(3), outNum) AndAlso outNum >= 1 AndAlso outNum <= _Outs Then
                    _OutSelect(outNum - 1) = CInt(Utils.ParseDouble(infile.ReadString))
                End If
                infile.Read()
            Loop
        Catch ex As Exception
            MsgBox("Error reading router stats: failed on " & infile.Name)
        End Try
    End Sub

    Public Sub Write_Stats(ByRef outfile As XmlWriter)
        For i As Integer = 0 To _Outs - 1
            ' One element per output, out1 to outN, matching what Read_Stats accepts.
            outfile.WriteElementString("out" & (i + 1).ToString, _OutSelect(i).ToString)
        Next
    End Sub
End Class
