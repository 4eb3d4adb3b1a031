''' <summary>
''' Builds the outlines of six fixed pieces from a table. 固定駒作成 calls gene_path for each table row,
''' and then sets the piece count. gene_path turns a row's two start offsets into a start point. It
''' then steps along the row's direction codes by triangle-edge offsets, and stores the points as a
''' GraphicsPath on the matching piece. Direction codes 1–6 follow the numbering of 方向, with Y
''' growing downward.
''' </summary>
Enum 方向
    non = 0
    Right = 1
    DRight = 2
    DLeft = 3
    Left = 4
    ULeft = 5
    URight = 6
End Enum
Module 固定駒テスト
    Dim path_num As Integer = 6

    ''' <summary>
    ''' Each row holds two start offsets, then direction codes, ending in 0; without the 0 the scan
    ''' would run past the row.
    ''' </summary>
    Dim 元駒定義()() As Integer = {New Integer() {0, 0, 2, 3, 3, 3, 5, 6, 6, 6, 0}, _
                                New Integer() {1, 1, 2, 3, 2, 2, 4, 5, 5, 6, 6, 0}, _
                                 New Integer() {0, 3, 2, 3, 3, 4, 6, 6, 6, 0}, _
                                 New Integer() {1, 3, 2, 2, 4, 3, 4, 6, 6, 6, 0}, _
                                 New Integer() {2, 2, 2, 2, 2, 2, 4, 5, 5, 5, 6, 0}, _
                                 New Integer() {2, 5, 1, 1, 2, 4, 4, 4, 6, 0}}

    Sub 固定駒作成()
        Dim i As Integer

        For i = 0 To path_num - 1
            gene_path(i)
        Next
        Game.駒mgr.駒数 = path_num

    End Sub
    Private Sub gene_path(ByVal i As Integer)
        Dim j As Integer
        Dim TriW As Single
        Dim TriH As Single
        Dim DX As Single
        Dim DY As Single
        Dim strtx As Single
        Dim strty As Single
        Dim gp

        j = 0
        '三角形の高さと幅
        TriW = 辺単位幅()
        TriH = 辺単位高さ()


        ' Row 1's offsets (1,1) give x = 260 - TriW + 辺単位長さ and y = 190 + TriH.
        strtx = 260 - 元駒定義(i)(1) * TriW + 元駒定義(i)(0) * 辺単位長さ
        strty = 190 + 元駒定義(i)(1) * TriH
        ' Counts the steps: row 0 has eight codes, so j = 8 and pt holds nine points.
        Do Until 元駒定義(i)(j + 2) <= 0
            j = j + 1
        Loop

        Dim pt(j) As PointF
        pt(0).X = strtx
        pt(0).Y = strty
        For k As Integer = 1 To j
            Select Case 元駒定義(i)(k + 1)
                Case 1
                    DX = 辺単位長さ : DY = 0
                Case 2
                    DX = TriW : DY = TriH
                Case 3
                    DX = -TriW : DY = TriH
                Case 4
                    DX = -辺単位長さ : DY = 0
                Case 5
                    DX = -TriW : DY = -TriH
                Case 6
                    DX = TriW : DY = -TriH
            End Select
            strtx = strtx + DX
            strty = strty + DY
            pt(k).X = strtx
            pt(k).Y = strty
        Next
        gp = New System.Drawing.Drawing2D.GraphicsPath
        ' The last point is not joined back to the first.
        gp.AddLines(pt)
        Game.駒mgr.駒(i).path = gp
    End Sub
End Module
