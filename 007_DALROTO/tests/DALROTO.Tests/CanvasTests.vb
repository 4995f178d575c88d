Imports Xunit

''' <summary>
''' The routing matrix's connection canvases (CNIOConnectionCanvas) drawing and removing links.
''' </summary>
Public Class CanvasTests

    ''' <summary>
    ''' Pixels of the canvas in the line colour (black), drawn as the canvas paints itself.
    ''' </summary>
    Private Shared Function LinePixels(ByVal Canvas As CNIOConnectionCanvas) As Integer
        Using picture As New Bitmap(Canvas.Width, Canvas.Height)
            Using g As Graphics = Graphics.FromImage(picture)
                g.Clear(Color.White)
                GetType(CNIOConnectionCanvas).GetMethod("OnPaint", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Canvas, {New PaintEventArgs(g, Canvas.ClientRectangle)})
            End Using
            For x As Integer = 0 To picture.Width - 1
                For y As Integer = 0 To picture.Height - 1
                    If picture.GetPixel(x, y).ToArgb() = Color.Black.ToArgb() Then LinePixels += 1
                Next
            Next
        End Using
    End Function

    <Fact>
    Public Sub AReceiverChannelIsLinkedToAnInputAndUnlinked()
        Dim matrix As New SourceConnect
        Dim reported As New List(Of String)
        AddHandler matrix.NewCNIOConnectionRx, Sub(inNum, rxNum, chNum) reported.Add(inNum & "," & rxNum & "," & chNum)
        Using host As New Form With {.ClientSize = matrix.Size}
            host.Controls.Add(matrix)
            host.Show()
            Application.DoEvents()
            ' The canvas lies behind the channels and inputs, so the clicks reach them.
            Assert.Equal(matrix.RxRoutingPanel.Controls.Count - 1, matrix.RxRoutingPanel.Controls.GetChildIndex(matrix.CNInCanvas))

            ClickOn(matrix.CNRx1Ch3)
            ClickOn(matrix.CNIn2)
            Assert.True(matrix.CNInCanvas.HasConnection(matrix.CNRx1Ch3, matrix.CNIn2))
            Assert.True(LinePixels(matrix.CNInCanvas) > 50)

            ClickOn(matrix.CNIn2)
            ClickOn(matrix.CNRx1Ch3)
            Assert.Equal(0, matrix.CNInCanvas.Connections.Count)
            Assert.Equal(0, LinePixels(matrix.CNInCanvas))
            ' A click on the canvas is no channel choice.
            ClickOn(matrix.CNRx2Ch1)
            ClickOn(matrix.CNInCanvas)
        End Using
        Assert.Equal({"2,1,3", "0,1,3"}, reported)
    End Sub
End Class
