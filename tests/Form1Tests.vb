Imports System.Drawing.Imaging
Imports System.Reflection
Imports Windows_7_Branding_changer
Imports Xunit

' Drives Form1 as the program makes it, in a new folder that stands in for the Windows and
' System folders (Mono reports both as "", so their files are names such as "\oobe\x.bmp").
Public Class Form1Tests
    Implements IDisposable

    Private Const Library As String = "\Branding\Basebrd\Basebrd.dll"
    Private Const Backup As String = "\BACKUPSSS\Basebrd.dll"
    Private Const Marker As String = "\IFSOBACKUP.txt"
    Private form As Form1

    Public Sub New()
        ' xUnit builds a new instance for each test, so every test gets its own empty random temp
        ' folder as the current directory, and every relative file name used here and by Form1
        ' lands in it.
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        ' The two sizes tell pictures apart: a 360x54 preview means the stock background was
        ' loaded, while the library starts at 350x50, the size Apply later scales the chosen logo
        ' to.
        Picture(Library, 350, 50, ImageFormat.Bmp)
        Picture("\oobe\background.bmp", 360, 54, ImageFormat.Bmp)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form is still Nothing in a test that never calls Start, such as the one that runs
        ' the whole program.
        form?.Dispose()
        Directory.Delete(Environment.CurrentDirectory, True)
    End Sub

    Private Shared Sub WaitUntil(done As Func(Of Boolean))
        Dim waited = Stopwatch.StartNew()
        ' Polls every 100 ms and gives up after 60 seconds without failing, so callers assert the
        ' condition themselves afterwards.
        While Not done() AndAlso waited.Elapsed.TotalSeconds < 60
            Threading.Thread.Sleep(100)
        End While
    End Sub

    ' Writes a picture, red on the left and blue on the right.
    Private Shared Sub Picture(name As String, width As Integer, height As Integer, format As ImageFormat)
        Using bitmap As New Bitmap(width, height), graphics As Graphics = Graphics.FromImage(bitmap)
            graphics.Clear(Color.Red)
            ' The rectangle runs past the right edge and is clipped, so blue starts at width \ 2;
            ' for 350 that is x = 175.
            graphics.FillRectangle(Brushes.Blue, width \ 2, 0, width, height)
            bitmap.Save(name, format)
        End Using
    End Sub

    ' Starts the form and returns the text of the dialog that start-up showed, if any.
    Private Function Start() As String
        form = New Form1()
        ' Showing the form runs its start-up code, and any dialog opened there is caught by
        ' Answer.
        Return Answer(AddressOf form.Show)
    End Function

    Private Function Find(Of T As Control)(name As String) As T
        ' Searches nested controls too and takes the first match; a missing name throws on the
        ' empty array.
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ' Clicks a link as a user would, so that its Handles wiring runs, and returns the text of the
    ' dialog that opened, if any. A message box is closed; the file dialog gets fileName and
    ' Open, or Cancel where fileName is Nothing.
    Private Function Click(link As String, Optional fileName As String = Nothing) As String
        Dim label = Find(Of LinkLabel)(link)
        ' OnLinkClicked is protected, so reflection calls it to raise LinkClicked exactly as a
        ' real click would. Every control clicked through here, Button3 included, must be a
        ' LinkLabel or the cast fails.
        Return Answer(Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).
                          Invoke(label, {New LinkLabelLinkClickedEventArgs(label.Links(0))}), fileName)
    End Function

    Private Function Answer(action As Action, Optional fileName As String = Nothing) As String
        Dim seen As String = Nothing
        ' This is a forms timer, so Tick only runs while a message loop pumps, which here is the
        ' modal loop of a dialog opened inside action. If no dialog opens, the result stays
        ' Nothing; the timer is disposed once action returns.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    Dim dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) TypeOf f IsNot Form1)
                    If dialog Is Nothing Then Return
                    timer.Stop()
                    ' Message boxes hold their text in this non-public field. Other dialogs fall
                    ' back to their title, which is why a file dialog yields "Open".
                    Dim message = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    seen = If(message Is Nothing, dialog.Text, CStr(message.GetValue(dialog)))
                    If fileName Is Nothing Then
                        dialog.Close()
                    Else
                        ' The editable combo box is the file name box; the Open click then closes
                        ' the dialog as if a file had been chosen.
                        dialog.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                        dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                    End If
                End Sub
            timer.Start()
            action()
        End Using
        Return seen
    End Function

    Private Sub LoadPicture()
        Picture("logo.png", 700, 100, ImageFormat.Png)
        ' A full path keeps the choice independent of the folder the file dialog starts in.
        Assert.Equal("Open", Click("LinkLabel1", Path.GetFullPath("logo.png")))
    End Sub

    <Fact>
    Public Sub TheProgramStartsWithForm1()
        ' The path is quoted in case it has spaces, and the child inherits the temp folder as its
        ' current directory.
        Using program = Process.Start("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Windows7Brandingchanger.exe") & """")
            WaitUntil(Function() File.Exists(Backup))
            ' Nothing closes the program's window, so it is killed once the backup shows that
            ' start-up ran.
            program.Kill()
        End Using
        Assert.True(File.Exists(Backup))
    End Sub

    <Fact>
    Public Sub StartBacksUpTheLibraryAndPreviewsTheStockBackground()
        Assert.Null(Start())
        Assert.Equal(File.ReadAllBytes(Library), File.ReadAllBytes(Backup))
        Assert.Equal(New Size(360, 54), Find(Of PictureBox)("PictureBox1").Image.Size)
        Assert.Equal("No Branding Selected", Find(Of Label)("Label1").Text)
    End Sub

    <Fact>
    Public Sub LaterStartKeepsTheBackupAndPreviewsACustomBackground()
        ' The marker together with an existing backup makes this a later start. The library is
        ' then redrawn so that a backup taken again would no longer match it.
        File.WriteAllText(Marker, "TRUE")
        File.Copy(Library, Backup)
        Picture(Library, 20, 10, ImageFormat.Bmp)
        ' Form1 checks for the picture under the System folder and loads it from under the Windows
        ' folder's System32: here those are two names.
        Picture("\oobe\info\backgrounds\backgroundDefault.jpg", 20, 10, ImageFormat.Jpeg)
        Picture("\System32\oobe\info\backgrounds\backgroundDefault.jpg", 20, 10, ImageFormat.Jpeg)
        Assert.Null(Start())
        Assert.NotEqual(File.ReadAllBytes(Library), File.ReadAllBytes(Backup))
        ' A 20x10 preview proves the custom background was loaded instead of the 360x54 stock one.
        Assert.Equal(New Size(20, 10), Find(Of PictureBox)("PictureBox1").Image.Size)
    End Sub

    <Fact>
    Public Sub LoadPictureShowsTheChosenPngAndCancelChangesNothing()
        Start()
        ' With no file name the dialog is cancelled, and its title is still returned.
        Assert.Equal("Open", Click("LinkLabel1"))
        Assert.Null(Find(Of PictureBox)("PictureBox2").Image)
        Assert.Equal("No Branding Selected", Find(Of Label)("Label1").Text)
        LoadPicture()
        Assert.Equal(New Size(700, 100), Find(Of PictureBox)("PictureBox2").Image.Size)
        Assert.Equal("Current Branding", Find(Of Label)("Label1").Text)
    End Sub

    <Fact>
    Public Sub AboutShowsItsText()
        Start()
        Assert.StartsWith("Windows branding changer lets you change your Logon Brading at ease.", Click("LinkLabel3"))
    End Sub

    <Fact>
    Public Sub ApplyAndRestoreWithNothingToDoChangeNothing()
        Start()
        Dim before = Directory.GetFiles(".")
        Assert.Equal("Please select a Image to be Replaced as a Windows 7 Branding", Click("Button3"))
        Assert.StartsWith("You Havn't Changed Your Branding before", Click("LinkLabel2"))
        ' Neither action may create, remove or rename any file in the folder.
        Assert.Equal(before, Directory.GetFiles("."))
    End Sub

    <Fact>
    Public Sub ApplyPutsThePictureIntoTheLibraryAndRestorePutsTheOriginalBack()
        Start()
        LoadPicture()
        ' Nothing means Apply showed no dialog at all.
        Assert.Null(Click("Button3"))
        ' The script runs on its own and deletes itself as its last step.
        WaitUntil(Function() Not File.Exists("Script.bat"))
        Assert.True(File.Exists(Marker))
        ' The expected branding is the logo scaled to the library's original 350x50.
        Using logo As New Bitmap("logo.png"), resized As New Bitmap(logo, 350, 50), branding As New Bitmap(Library)
            Assert.Equal(32, Image.GetPixelFormatSize(branding.PixelFormat))
            Assert.Equal(resized.Size, branding.Size)
            ' Samples the middle row every 7 pixels, from 0 to 343, crossing the red-blue edge at
            ' x = 175, so both colour and scaling must match exactly.
            For x = 0 To 349 Step 7
                Assert.Equal(resized.GetPixel(x, 25), branding.GetPixel(x, 25))
            Next
        End Using
        For Each gone In {"Script.bat", "Batch.exe", "32bitbitmap.exe", "Script.bru", "TobeRE.png", "TobeRE.bmp", "Basebrd.dll"}
            ' The file name is the failure message, so a failing run shows which leftover
            ' remained.
            Assert.False(File.Exists(gone), gone)
        Next
        Assert.Equal("Successfully Restored", Click("LinkLabel2"))
        ' Restore must copy the backup back byte for byte.
        Assert.Equal(File.ReadAllBytes(Backup), File.ReadAllBytes(Library))
        Assert.Equal("Original", Find(Of Label)("Label1").Text)
        Assert.False(Find(Of PictureBox)("PictureBox2").Visible)
    End Sub
End Class

