''' <summary>
''' Numeric helpers for frame lists and timing: the largest frame coordinates, the common loop
''' length of frame point lists via recursive gcd and lcm, a speed-to-count mapping based on
''' Common.SPEED_MAX, and grid snapping.
''' </summary>
Friend Module Utilities

    ''' <summary>
    ''' X and Y maxima are taken separately, so the result may match no single frame; starting from
    ''' 0 turns negative or empty input into 0.
    ''' </summary>
    Public Function getMaximunPoint(ByRef frames As List(Of Frame)) As Drawing.Point
        Dim maxPoint As Drawing.Point
        Dim xMax As Integer = 0, yMax As Integer = 0
        For Each frame As Frame In frames
            Dim current As Drawing.Point = frame.Location
            If xMax < current.X Then
                xMax = current.X
            End If
            If yMax < current.Y Then
                yMax = current.Y
            End If
        Next
        maxPoint = New Drawing.Point(xMax, yMax)
        Return maxPoint

    End Function

    ''' <summary>
    ''' LCM of the distinct FramePoints counts, the frame count at which all loops line up again.
    ''' Counts 4 and 6 give 12, and an empty list gives 1. A frame with no points has no loop.
    ''' </summary>
    Public Function getMaximunCount(ByRef frames As List(Of Frame)) As Integer
        Dim maximunCount As Integer = 1
        Dim countList As New List(Of Integer)
        For Each fr As Frame In frames
            ' Every frame needs a FramePoints list, even an empty one, or this line throws.
            Dim count As Integer = fr.FramePoints.Count
            If count > 0 And Not countList.Contains(count) Then
                countList.Add(count)
                maximunCount = flcm(maximunCount, count)
            End If

        Next
        Return maximunCount
    End Function

    ''' <summary>
    ''' Swaps so A is not below B, then recurses on the remainder: (12, 18) becomes (18, 12), 18 Mod
    ''' 12 is 6, then 12 Mod 6 is 0, giving 6; a zero divisor throws.
    ''' </summary>
    Public Function fgcm(A As Long, B As Long)
        If A < B Then
            Dim t As Long = A
            A = B
            B = t
        End If
        Dim c As Long = A Mod B

        If c = 0 Then
            fgcm = B
        Else
            fgcm = fgcm(B, c)
        End If
    End Function

    Public Function flcm(ByVal x As Long, ByVal y As Long) As Long
        Dim gcd As Long = fgcm(x, y)

        ' For 4 and 6 the gcd is 2, so 24 \ 2 gives 12.
        Return (x * y) \ gcd
    End Function

    ''' <summary>
    ''' With SPEED_MAX 8, speed 1 gives 7 squared plus 1 = 50 and speed 8 gives 1, so higher speeds
    ''' give smaller counts.
    ''' </summary>
    Public Function calcMaxSpeedCount(speed As Integer) As Integer
        Return Math.Pow(Common.SPEED_MAX - speed, 2) + 1

    End Function

    Public Function grid(value As Integer, gridValue As Integer) As Integer
        ' Division is floating and CInt rounds half to even: grid(48, 32) gives 1.5 to 2, so 64,
        ' while grid(80, 32) gives 2.5 to 2, so 64; a gridValue of 0 throws.
        Return CInt((value / gridValue)) * gridValue

    End Function
End Module
