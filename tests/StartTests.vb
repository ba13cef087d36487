<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    <Fact>
    Public Sub SplashThenMainWindowUntilItCloses()
        ' splashGone stays -1 unless Main is seen after the splash has gone, which fails the range
        ' check.
        Dim splashShown As Boolean, splashGone As Long = -1, shown As Main = Nothing
        Dim seen As String = Nothing
        Dim clock = Stopwatch.StartNew()
        Using watch As New Timer() With {.Interval = 50}
            AddHandler watch.Tick,
                Sub()
                    Dim forms = Application.OpenForms.Cast(Of Form)()
                    ' A tick records the state only once: first a visible splash must be seen,
                    ' then the first tick without one takes the time and reads Main.
                    If forms.OfType(Of SplashScreen1)().Any(Function(s) s.Visible) Then
                        splashShown = True
                    ElseIf splashShown AndAlso shown Is Nothing Then
                        splashGone = clock.ElapsedMilliseconds
                        ' Single throws unless exactly one Main is open.
                        shown = forms.OfType(Of Main)().Single()
                        seen = String.Join("|", shown.Visible, shown.Text, shown.Icon IsNot Nothing, shown.Label1.Text, shown.LbSaveFormat.SelectedItem)
                        shown.Close()
                    End If
                End Sub
            watch.Start()
            ' Run returns once the main window is closed.
            Call New Image_Converter_Free.My.MyApplication().Run(New String() {})
        End Using
        ' With 50 ms ticks, this checks that the splash disappeared 5 to 15 seconds after start.
        Assert.InRange(splashGone, 5000, 15000)
        ' Expected: visible, title text, an icon set, a two-line label, and Gif selected by
        ' default.
        Assert.Equal("True|Image Converter Free|True|Save To " & Environment.NewLine & "Image Format|Gif", seen)
        Assert.True(shown.IsDisposed)
    End Sub
End Class
