Module Module1
    Friend randObj As Random
    Friend 辺構成数 As Integer     '// 三角形の段数 6 か 8
    Friend Const 辺単位長さ As Single = 34    '// 小三角形の一辺(px)

    Friend Function 辺単位幅() As Single
        Return 辺単位長さ / 2
    End Function

    Friend Function 辺単位高さ() As Single
        Return 辺単位長さ * Math.Sqrt(3) / 2
    End Function

    ''' <summary>
    ''' Fills arr with 0 to UBound(arr) in random order.
    ''' </summary>
    Friend Sub shuffle_arr(ByVal arr() As Integer)
        Dim i, j, t As Integer
        For i = 0 To UBound(arr)
            arr(i) = i
        Next i
        For i = UBound(arr) To 1 Step -1
            j = randObj.Next(0, i + 1)
            t = arr(i) : arr(i) = arr(j) : arr(j) = t
        Next i
    End Sub

    ''' <summary>
    ''' Waits msec milliseconds while the window keeps painting.
    ''' </summary>
    Friend Sub msec_sleep(ByVal msec As Integer)
        Dim t0 As Integer = Environment.TickCount
        Do While Environment.TickCount - t0 < msec
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub
End Module
