'The seat chart's rules: quadrants of a large house.
Public Class SeatChartTests
    <Fact>
    Public Sub QuadrantBandsFollowTheSeatNumberInTheRowCode()
        ' Each pair gives the first and last seat of one quadrant's band, so 36 and 37 sit on
        ' either side of the edge between quadrants 0 and 1.
        Dim bands() As Integer = {0, 36, 37, 72, 73, 108, 109, 140}
        Dim quads() As Integer = {0, 0, 1, 1, 2, 2, 3, 3}
        For i As Integer = 0 To bands.Length - 1
            ' Format pads the number to three digits, so seat 36 gives the row code "R036".
            ctlImage(i).RC = "R" & Format(bands(i), "000")
            Assert.True(InThisQuad(quads(i), i), "seat " & bands(i))
            Assert.False(InThisQuad((quads(i) + 1) Mod 4, i), "seat " & bands(i))
        Next
    End Sub
End Class
