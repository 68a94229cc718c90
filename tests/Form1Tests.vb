Imports System.Drawing.Imaging
Imports System.IO

Public Class Form1Tests
    ''' <summary>
    ''' Collects the caption of every dialog the timer answers, in the order answered, so a test can
    ''' check which dialogs opened and in what sequence.
    ''' </summary>
    Private ReadOnly Titles As New System.Collections.Generic.List(Of String)
    ''' <summary>
    ''' A new directory with a GUID name is created for each test-class instance, so files written
    ''' by one test never collide with another's.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName

    ' Modal dialogs get no keyboard focus here, so a timer answers each one that Form1 opens
    ' by clicking its AcceptButton, or its CancelButton when cancel is set.
    Private Sub Answer(form As Form1, click As Button, Optional fileType As Integer = 0, Optional cancel As Boolean = False)
        ' The tick runs on the UI thread inside the modal dialog's message loop, so while the
        ' click is blocked the handler can still find the open dialog.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       ' Only forms other than the one under test that have an
                                       ' AcceptButton count as dialogs, and Exit For answers just
                                       ' one per tick, so a second dialog is answered on a later
                                       ' tick.
                                       If f IsNot form AndAlso f.AcceptButton IsNot Nothing Then
                                           Titles.Add(f.Text)
                                           ' A fileType of 0 leaves FilterIndex as it was; values
                                           ' 1 to 3 pick the save format before the dialog is
                                           ' accepted.
                                           If fileType > 0 Then form.SaveFileDialog1.FilterIndex = fileType
                                           ' CancelButton and AcceptButton are typed as
                                           ' IButtonControl, so the cast to Button is what makes
                                           ' PerformClick available here.
                                           CType(If(cancel, f.CancelButton, f.AcceptButton), Button).PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            ' This returns only after the click handler and any dialogs it opens have finished,
            ' and Finally stops the timer even when the handler throws.
            click.PerformClick()
        Finally
            timer.Dispose()
        End Try
    End Sub

    Private Function NewForm() As Form1
        Dim form As New Form1
        ' The form is shown so that its layout code runs before tests check the button positions.
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub LoadTilesTheChosenPicture()
        Dim target = Path.Combine(Folder, "in.bmp")
        Using bmp As New Bitmap(5, 3)
            bmp.SetPixel(4, 2, Color.FromArgb(255, 10, 200, 30))
            bmp.Save(target, ImageFormat.Bmp)
        End Using
        Using form = NewForm()
            form.OpenFileDialog1.FileName = target
            Answer(form, form.Button1)
            ' Loading a picture goes through two dialogs, and the order of these captions pins
            ' that sequence.
            Assert.Equal({"開啟圖檔", "開啟檔案"}, Titles)
            Assert.Equal(ImageLayout.Tile, form.BackgroundImageLayout)
            Assert.Equal(New Size(5, 3), form.BackgroundImage.Size)
            Assert.Equal(Color.FromArgb(255, 10, 200, 30), CType(form.BackgroundImage, Bitmap).GetPixel(4, 2))
            ' The loaded file is not held open, so the background can be saved over it (with no
            ' overwrite prompt, as the timer answers one dialog at a time).
            form.SaveFileDialog1.FileName = target
            form.SaveFileDialog1.OverwritePrompt = False
            Answer(form, form.Button2, 2)
            Using saved As New Bitmap(target)
                Assert.Equal(Color.FromArgb(255, 10, 200, 30), saved.GetPixel(4, 2))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheChosenFileType()
        Using form = NewForm()
            form.BackgroundImage = New Bitmap(7, 4)
            Dim formats = {ImageFormat.Jpeg, ImageFormat.Bmp, ImageFormat.Gif}
            For fileType = 1 To 3
                ' For example, fileType 2 writes "out.bmp" and expects ImageFormat.Bmp.
                Dim target = Path.Combine(Folder, "out." & {"jpg", "bmp", "gif"}(fileType - 1))
                form.SaveFileDialog1.FileName = target
                Answer(form, form.Button2, fileType)
                Using saved = Image.FromFile(target)
                    ' Comparing the decoded RawFormat shows the bytes really are in that format,
                    ' not just named with that extension.
                    Assert.Equal(formats(fileType - 1).Guid, saved.RawFormat.Guid)
                    Assert.Equal(New Size(7, 4), saved.Size)
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesNothingWithNoBackgroundOrWhenCancelled()
        Using form = NewForm()
            Dim target = Path.Combine(Folder, "none.jpg")
            form.SaveFileDialog1.FileName = target
            ' The first click, made with no background, still records a save dialog, and the
            ' second is cancelled, so neither one may create the file.
            Answer(form, form.Button2)
            form.BackgroundImage = New Bitmap(7, 4)
            Answer(form, form.Button2, cancel:=True)
            Assert.Equal({"儲存圖檔", "儲存圖檔"}, Titles)
            Assert.False(File.Exists(target))
        End Using
    End Sub

    Private Shared Sub AssertAtBottomCorners(form As Form1)
        ' For example, a form 650 high with a button 30 high gives Top = 650 - 66 = 584; CInt
        ' rounds any fraction to the nearest even integer.
        Assert.Equal(CInt(form.Height - form.Button1.Height * 2.2), form.Button1.Top)
        Assert.Equal(CInt(form.Button1.Width * 0.1), form.Button1.Left)
        Assert.Equal(CInt(form.Height - form.Button2.Height * 2.2), form.Button2.Top)
        Assert.Equal(CInt(form.Width - form.Button2.Width * 1.2), form.Button2.Left)
    End Sub

    <Fact>
    Public Sub ButtonsFollowTheBottomCornersOnResize()
        Using form = NewForm()
            form.Size = New Size(800, 650)
            AssertAtBottomCorners(form)
        End Using
    End Sub

    <Fact>
    Public Sub ButtonsStandInsideTheWindowWhenFirstShown()
        Using form = NewForm()
            AssertAtBottomCorners(form)
            ' Contains on Bounds holds only if the whole button lies inside the client area.
            Assert.True(form.ClientRectangle.Contains(form.Button1.Bounds))
            Assert.True(form.ClientRectangle.Contains(form.Button2.Bounds))
        End Using
    End Sub
End Class
