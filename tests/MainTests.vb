''' <summary>
''' Drives a real Main window through its buttons and checks the loaded image, the files written and
''' the messages shown. xUnit builds a new instance for each test, so each test gets its own shown
''' form and its own empty temporary directory, and Dispose removes both. Picture writes blank PNG
''' inputs into that directory. Click presses a button while an Answers object fills in the file
''' dialogs and collects message box texts, then returns that object so the test can assert on it.
''' </summary>
Public Class MainTests
    Implements IDisposable

    ''' <summary>
    ''' A random name gives each test instance a new empty directory, which Dispose deletes
    ''' recursively.
    ''' </summary>
    Private ReadOnly dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    Private ReadOnly form As New Main()

    Public Sub New()
        form.Show()
    End Sub

    ''' <summary>
    ''' Only the width varies and the height is always 40, and calls that keep the default name
    ''' overwrite the same in.png.
    ''' </summary>
    Private Function Picture(width As Integer, Optional name As String = "in.png") As String
        Dim path = IO.Path.Combine(dir, name)
        Using bmp As New Bitmap(width, 40)
            bmp.Save(path, ImageFormat.Png)
        End Using
        Return path
    End Function

    Private Function Click(button As Button, ParamArray names() As String) As Answers
        Dim replies As New Answers(names)
        ' PerformClick returns only after the handler ends, so every modal dialog it opened has
        ' already been answered by the timer's ticks.
        button.PerformClick()
        ' Disposing stops the timer so it cannot answer windows opened later, while Messages and
        ' Dialogs can still be read.
        replies.Dispose()
        Return replies
    End Function

    <Fact>
    Public Sub OpenLoadsTheImageAndStretchesOnlyAWiderOne()
        Click(form.BtnOpen, Picture(300, "narrow.png"))
        Assert.Equal(300, form.Pbimage.Image.Width)
        Assert.Equal(PictureBoxSizeMode.Normal, form.Pbimage.SizeMode)
        ' A 300-wide image keeps Normal, while a 600-wide one switches the box to StretchImage.
        Click(form.BtnOpen, Picture(600))
        Dim wide = form.Pbimage.Image
        Assert.Equal(600, wide.Width)
        Assert.Equal(PictureBoxSizeMode.StretchImage, form.Pbimage.SizeMode)
        Dim note = IO.Path.Combine(dir, "note.txt")
        IO.File.WriteAllText(note, "not an image")
        Assert.Equal({"The image could not be opened."}, Click(form.BtnOpen, note).Messages)
        Assert.Equal(1, Click(form.BtnOpen, Answers.Cancel).Dialogs)
        ' Assert.Same shows that neither the failed load nor the cancelled dialog replaced the
        ' wide image object.
        Assert.Same(wide, form.Pbimage.Image)
    End Sub

    <Fact>
    Public Sub SaveWritesThePickedFormatAndSaysWhenItCannot()
        Dim source = Picture(50)
        Click(form.BtnOpen, source)
        form.LbSaveFormat.SelectedItem = "Png"
        Dim replies = Click(form.BtnSave, IO.Path.Combine(dir, "out"))
        Assert.Equal({"Image Saved"}, replies.Messages)
        ' The extension comes from the chosen list item, so "out" with Png becomes out.Png.
        Using saved As New Bitmap(IO.Path.Combine(dir, "out.Png"))
            Assert.Equal(ImageFormat.Png, saved.RawFormat)
        End Using
        IO.File.Delete(source)
        ' With the opened file deleted, saving is expected to fail and leave no again.Png.
        Assert.Equal({"The image could not be saved."}, Click(form.BtnSave, IO.Path.Combine(dir, "again")).Messages)
        Assert.False(IO.File.Exists(IO.Path.Combine(dir, "again.Png")))
    End Sub

    <Fact>
    Public Sub SaveDoesNothingBeforeOpenOrOnCancel()
        Assert.Equal(0, Click(form.BtnSave).Dialogs)
        Click(form.BtnOpen, Picture(50))
        Dim replies = Click(form.BtnSave, Answers.Cancel)
        Assert.Equal(1, replies.Dialogs)
        Assert.Empty(replies.Messages)
        ' Only the input picture remains, so the cancelled save wrote nothing.
        Assert.Single(IO.Directory.GetFiles(dir))
    End Sub

    <Fact>
    Public Sub SaveRefusesAnExistingTargetAndLeavesIt()
        Click(form.BtnOpen, Picture(50))
        ' ImageFormat.MemoryBmp names its file "MemoryBMP", unlike the list item "MemoryBmp".
        Dim target = IO.Path.Combine(dir, "out.MemoryBMP")
        IO.File.WriteAllText(target, "kept")
        form.LbSaveFormat.SelectedItem = "MemoryBmp"
        Assert.Equal({"This file already exists."}, Click(form.BtnSave, IO.Path.Combine(dir, "out")).Messages)
        Assert.Equal("kept", IO.File.ReadAllText(target))
    End Sub

    <Fact>
    Public Sub ConvertBMPSaysWhetherItWrote()
        Dim source = Picture(50)
        Click(form.BtnOpen, source)
        Click(form.BtnSave, IO.Path.Combine(dir, "out"))
        ' The earlier save to "out" decides the target, so Bmp produces out.Bmp, and a missing
        ' source gives False.
        Assert.True(form.ConvertBMP(source, ImageFormat.Bmp))
        Assert.True(IO.File.Exists(IO.Path.Combine(dir, "out.Bmp")))
        Assert.False(form.ConvertBMP(IO.Path.Combine(dir, "missing.png"), ImageFormat.Bmp))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        IO.Directory.Delete(dir, True)
    End Sub
End Class
