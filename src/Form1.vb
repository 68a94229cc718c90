Public Class Form1
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        '設定對話方塊的初始目錄
        OpenFileDialog1.InitialDirectory = "C:\"
        '設定對話方塊的檔案類型
        OpenFileDialog1.Filter = "JPeg Image|*.jpg|Bitmap Image|*.bmp|Gif Image|*.gif"
        '設定對話方塊的標題
        OpenFileDialog1.Title = "開啟圖檔"
        '設定篩選視窗中所顯示項目的順序
        OpenFileDialog1.FilterIndex = 1
        '將背景圖片以鋪滿的方式貼在表單的背景
        Me.BackgroundImageLayout = ImageLayout.Tile
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            '顯示視窗中所選取檔案的路徑及名稱
            MsgBox(OpenFileDialog1.FileName, , "開啟檔案")
            '讀取檔案
            Dim str As System.IO.Stream = OpenFileDialog1.OpenFile()
            '輸出檔案
            If Not (str Is Nothing) Then
                ' A Bitmap made from a stream needs it for as long as the image is used, so the
                ' background is a copy; the stream, that Bitmap and the previous background are
                ' released, and the file can be saved over.
                Using img As New System.Drawing.Bitmap(str), old As Image = Me.BackgroundImage
                    Me.BackgroundImage = New System.Drawing.Bitmap(img)
                End Using
                str.Close()
            End If
        End If
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize, MyBase.Load
        '背景變大時，按鈕仍在視窗下方的左右兩角
        Button1.Top = Me.Height - Button1.Height * 2.2
        ' For a width of 125, 12.5 rounds to 12 when assigned, which matches the designer's left
        ' of 12.
        Button1.Left = Button1.Width * 0.1
        Button2.Top = Me.Height - Button2.Height * 2.2
        Button2.Left = Me.Width - Button2.Width * 1.2
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '設定需要儲存的檔案類型
        SaveFileDialog1.Filter = "JPeg Image|*.jpg|Bitmap Image|*.bmp|Gif Image|*.gif"
        SaveFileDialog1.Title = "儲存圖檔"
        SaveFileDialog1.FilterIndex = 1
        If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        '輸出檔案
        If SaveFileDialog1.FileName <> "" AndAlso Me.BackgroundImage IsNot Nothing Then
            '顯示儲存檔案的路徑
            MsgBox(SaveFileDialog1.FileName, , "儲存檔案")
            Dim str As System.IO.Stream = SaveFileDialog1.OpenFile()
            ' FilterIndex is 1-based and follows the order of the Filter pairs, so reordering
            ' Filter means reordering these cases.
            Select Case SaveFileDialog1.FilterIndex
                Case 1
                    Me.BackgroundImage.Save(str, System.Drawing.Imaging.ImageFormat.Jpeg)
                Case 2
                    Me.BackgroundImage.Save(str, System.Drawing.Imaging.ImageFormat.Bmp)
                Case 3
                    Me.BackgroundImage.Save(str, System.Drawing.Imaging.ImageFormat.Gif)
            End Select
            ' Closing flushes the saved image to disk.
            str.Close()
        End If
    End Sub
End Class
