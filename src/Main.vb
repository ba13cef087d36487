' Lets the user open an image, preview it and save a copy in a format picked from a list. Opening
' stores the path in BMPFullPath and swaps the preview. Saving stores the chosen target name in
' savepath and refuses if that name with the format appended already exists. Then selectsave maps
' the list text held in SaveImgFormat to an ImageFormat, and ConvertBMP reloads the source file
' and writes the copy. These three fields are the shared state, so an image must be opened and a
' format selected before a save does anything.
Imports System.Drawing.Imaging

Public Class Main
    Dim BMPFullPath As String
    Dim savepath As String
    Dim SaveImgFormat As String
    ''' <summary>
    ''' The target name is the savepath field plus a dot plus the format's name, for example
    ''' "C:\pics\out" with ImageFormat.Png gives "C:\pics\out.Png". Any exception while loading or
    ''' saving becomes False instead of propagating.
    ''' </summary>
    Public Function ConvertBMP(ByVal BMPFullPath As String, ByVal imgFormat As ImageFormat) As Boolean
        Try
            ' Using disposes the decoded bitmap after the save, so the source file is not held
            ' open between saves.
            Using bmp As New Bitmap(BMPFullPath)
                bmp.Save(savepath & "." & imgFormat.ToString(), imgFormat)
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function
    Private Sub BtnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOpen.Click
        Using opf As New OpenFileDialog()
            Dim bmp As Bitmap
            opf.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            opf.Title = "Choose Image"
            opf.Filter = "All Files (*.*)|*.*|Bitmap (*.bmp)| *.bmp|Jpeg (*.jpg)| *.jpg|Gif (*.Gif)| *.Gif|Png (*.Png)| *.Png|MemoryBmp (*.MemoryBmp)| *.MemoryBmp|Tiff (*.Tiff)| *.Tiff|Wmf (*.Wmf)| *.Wmf|Emf (*.Emf)| *.Emf|Exif (*.Exif)| *.Exif"
            If opf.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                BMPFullPath = opf.FileName
                ' An empty name leaves the current preview and BMPFullPath's meaning unchanged
                ' apart from the assignment above.
                If BMPFullPath <> "" Then
                    Try
                        bmp = System.Drawing.Bitmap.FromFile(BMPFullPath)
                    Catch
                        MessageBox.Show("The image could not be opened.")
                        Exit Sub
                    End Try
                    ' Only wider images are stretched; the others are shown at their own size.
                    Me.Pbimage.SizeMode = If(bmp.Width > Me.Pbimage.Width, PictureBoxSizeMode.StretchImage, PictureBoxSizeMode.Normal)
                    ' The old image is disposed only after the new one is assigned, so the box
                    ' never paints a disposed image and the old file is released.
                    Dim shown As Image = Me.Pbimage.Image
                    Me.Pbimage.Image = bmp
                    If shown IsNot Nothing Then shown.Dispose()
                End If
            End If
        End Using
    End Sub
    Private Sub BtnSave_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        ' In VB a Nothing string compares equal to "", so saving is blocked until an image has
        ' been opened.
        If BMPFullPath <> "" Then
            Using sav As New SaveFileDialog()
                sav.InitialDirectory = BMPFullPath
                sav.Filter = "All Files (*.*)|*.*|Bitmap (*.bmp)| *.bmp|Jpeg (*.jpg)| *.jpg|Gif (*.Gif)| *.Gif|Png (*.Png)| *.Png|MemoryBmp (*.MemoryBmp)| *.MemoryBmp|Tiff (*.Tiff)| *.Tiff|Wmf (*.Wmf)| *.Wmf|Emf (*.Emf)| *.Emf|Exif (*.Exif)| *.Exif"
                If sav.ShowDialog() = DialogResult.Cancel Then Exit Sub
                If sav.FileName = "" Then
                    MessageBox.Show("No file was selected.")
                    Exit Sub
                End If
                savepath = sav.FileName
                ' Builds the same name ConvertBMP will write: the converter turns "Jpeg" into
                ' ImageFormat.Jpeg, whose text is "Jpeg", so the check looks for savepath &
                ' ".Jpeg".
                Dim f As New System.IO.FileInfo(savepath & "." & New ImageFormatConverter().ConvertFromString(SaveImgFormat).ToString())
                If f.Exists Then
                    MessageBox.Show("This file already exists.")
                    Exit Sub
                End If
                selectsave()
            End Using
        End If
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Label1.Text = "Save To " + System.Environment.NewLine + "Image Format"
        ' Setting the index raises SelectedIndexChanged, so SaveImgFormat holds the first entry
        ' before any save.
        Me.LbSaveFormat.SelectedIndex = 0
    End Sub
    Private Sub LbSaveFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LbSaveFormat.SelectedIndexChanged
        SaveImgFormat = Me.LbSaveFormat.SelectedItem
    End Sub
    Private Sub selectsave()
        ' A text that matches no Case saves nothing and shows no message.
        Select Case SaveImgFormat
            Case ("Emf")
                MsgBox(If(ConvertBMP(BMPFullPath, ImageFormat.Emf), "Image Saved", "The image could not be saved."))
            Case ("Exif")
                MsgBox(If(ConvertBMP(BMPFullPath, ImageFormat.Exif), "Image Saved", "The image could not be saved."))
            Case ("Gif")
                MsgBox(If(ConvertBMP(BMPFullPath, ImageFormat.Gif), "Image Saved", "The image could not be saved."))
            Case ("Jpeg")
                MsgBox(If(ConvertBMP(BMPFullPath, ImageFormat.Jpeg), "Image Saved", "The image could not be saved."))
            Case ("MemoryBmp")
                MsgBox(If(ConvertBMP(BMPFullPath, ImageFormat.MemoryBmp), "Image Saved", "The image could not be saved."))
            Case ("Png")
                MsgBox(If(ConvertBMP(BMPFullPath, ImageFormat.Png), "Image Saved", "The image could not be saved."))
            Case ("Tiff")
                MsgBox(If(ConvertBMP(BMPFullPath, ImageFormat.Tiff), "Image Saved", "The image could not be saved."))
            Case ("Wmf")
                MsgBox(If(ConvertBMP(BMPFullPath, ImageFormat.Wmf), "Image Saved", "The image could not be saved."))
            Case ("Bmp")
                MsgBox(If(ConvertBMP(BMPFullPath, ImageFormat.Bmp), "Image Saved", "The image could not be saved."))
        End Select
    End Sub
End Class
