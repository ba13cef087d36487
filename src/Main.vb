Imports System.Drawing.Imaging

Public Class Main
    Dim BMPFullPath As String
    Dim savepath As String
    Dim SaveImgFormat As String
    ''' <summary>
    ''' Writes to savepath plus "." plus the format name, ignoring the opened file's extension; any
    ''' load or save exception yields False instead of propagating.
    ''' </summary>
    Public Function ConvertBMP(ByVal BMPFullPath As String, ByVal imgFormat As ImageFormat) As Boolean
        Try
            Dim bmp As New Bitmap(BMPFullPath)
            Dim imgExtension As String = savepath
            ' For the standard formats ToString gives the name, e.g. savepath "C:\out\pic" with
            ' Png becomes "C:\out\pic.Png".
            imgExtension = imgExtension & "." & imgFormat.ToString()
            bmp.Save(imgExtension, imgFormat)
            Return True
        Catch
            Return False
        End Try
    End Function
    Private Sub BtnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOpen.Click
        Dim opf As New OpenFileDialog()
        Dim bmp As Bitmap
        opf.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        opf.Title = "Choose Image"
        opf.Filter = "All Files (*.*)|*.*|Bitmap (*.bmp)| *.bmp|Jpeg (*.jpg)| *.jpg|Gif (*.Gif)| *.Gif|Png (*.Png)| *.Png|MemoryBmp (*.MemoryBmp)| *.MemoryBmp|Tiff (*.Tiff)| *.Tiff|Wmf (*.Wmf)| *.Wmf|Emf (*.Emf)| *.Emf|Exif (*.Exif)| *.Exif"
        If opf.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            BMPFullPath = opf.FileName
            If BMPFullPath <> "" Then
                bmp = System.Drawing.Bitmap.FromFile(BMPFullPath)
                ' Only wider images switch to stretching; the mode is not reset here, so it stays
                ' set for later images.
                If bmp.Width > Me.Pbimage.Width Then Me.Pbimage.SizeMode = PictureBoxSizeMode.StretchImage
                Me.Pbimage.Image = bmp
            End If
        End If
    End Sub
    Private Sub BtnSave_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        ' An unset path is Nothing, which VB compares equal to "", so Save does nothing before an
        ' image is opened.
        If BMPFullPath <> "" Then
            Dim sav As New SaveFileDialog()
            sav.InitialDirectory = BMPFullPath
            sav.Filter = "All Files (*.*)|*.*|Bitmap (*.bmp)| *.bmp|Jpeg (*.jpg)| *.jpg|Gif (*.Gif)| *.Gif|Png (*.Png)| *.Png|MemoryBmp (*.MemoryBmp)| *.MemoryBmp|Tiff (*.Tiff)| *.Tiff|Wmf (*.Wmf)| *.Wmf|Emf (*.Emf)| *.Emf|Exif (*.Exif)| *.Exif"
            If sav.ShowDialog() = DialogResult.Cancel Then Exit Sub
            If sav.FileName = "" Then
                MessageBox.Show("No file was selected.")
                Exit Sub
            End If
            savepath = sav.FileName
            ' Must build the same name ConvertBMP writes, or the overwrite check tests a different
            ' file.
            Dim f As New System.IO.FileInfo(savepath & "." & New ImageFormatConverter().ConvertFromString(SaveImgFormat).ToString())
            If f.Exists Then
                MessageBox.Show("This file already exists.")
                Exit Sub
            End If
            selectsave()
        End If
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Label1.Text = "Save To " + System.Environment.NewLine + "Image Format"
        ' Setting the index raises SelectedIndexChanged, so SaveImgFormat starts as the first list
        ' item.
        Me.LbSaveFormat.SelectedIndex = 0
    End Sub
    Private Sub LbSaveFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LbSaveFormat.SelectedIndexChanged
        SaveImgFormat = Me.LbSaveFormat.SelectedItem
    End Sub
    Private Sub selectsave()
        ' Cases must match the list item text exactly; an unmatched value saves nothing and shows
        ' no message.
        Select Case SaveImgFormat
            Case ("Emf")
                ConvertBMP(BMPFullPath, ImageFormat.Emf)
                MsgBox("Image Saved")
            Case ("Exif")
                ConvertBMP(BMPFullPath, ImageFormat.Exif)
                MsgBox("Image Saved")
            Case ("Gif")
                ConvertBMP(BMPFullPath, ImageFormat.Gif)
                MsgBox("Image Saved")
            Case ("Jpeg")
                ConvertBMP(BMPFullPath, ImageFormat.Jpeg)
                MsgBox("Image Saved")
            Case ("MemoryBmp")
                ConvertBMP(BMPFullPath, ImageFormat.MemoryBmp)
                MsgBox("Image Saved")
            Case ("Png")
                ConvertBMP(BMPFullPath, ImageFormat.Png)
                MsgBox("Image Saved")
            Case ("Tiff")
                ConvertBMP(BMPFullPath, ImageFormat.Tiff)
                MsgBox("Image Saved")
            Case ("Wmf")
                ConvertBMP(BMPFullPath, ImageFormat.Wmf)
                MsgBox("Image Saved")
            Case ("Bmp")
                ConvertBMP(BMPFullPath, ImageFormat.Bmp)
                MsgBox("Image Saved")
        End Select
    End Sub
End Class
