' Lets the user pick an image and swaps the Windows logon branding library for one built from it,
' keeping a backup for restoring. On load the form makes sure a backup folder exists, copies the
' current Basebrd.dll into it until a marker file exists, and shows the logon background behind
' the preview. Applying the change puts a batch script, helper programs taken from resources, the
' marker, a scaled PNG and a working copy of the DLL into the current directory, then starts the
' script. Restoring copies the backup back, but only once the marker exists.
Imports System.IO

Public Class Form1

    ''' <summary>
    ''' Windows directory. Every branding, backup and marker path is built by appending a suffix
    ''' that starts with a backslash.
    ''' </summary>
    Dim installpath As String = Environment.GetFolderPath(Environment.SpecialFolder.Windows)
    
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)


    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Label1.Text = "No Branding Selected"
            ' Making PictureBox1 the parent places the preview relative to it, so the branding
            ' image is drawn over the logon background.
            PictureBox2.Parent = PictureBox1
            PictureBox1.SizeMode = PictureBoxSizeMode.CenterImage
            If Directory.Exists(installpath & "\BACKUPSSS") = False Then
                Directory.CreateDirectory(installpath & "\BACKUPSSS")
            Else

            End If
            ' The marker is written only when branding is applied. Until then the backup is taken
            ' again on each start; after that it stays as the copy made before the first change.
            If System.IO.File.Exists(installpath & "\IFSOBACKUP.txt") = False Then
                System.IO.File.Copy(installpath & "\Branding\Basebrd\Basebrd.dll", installpath & "\BACKUPSSS\Basebrd.dll", True)
            Else

            End If
            ' Uses the custom background under oobe\info\backgrounds when it exists, and falls
            ' back to oobe\background.bmp otherwise.
            If System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\oobe\info\backgrounds\backgroundDefault.jpg") = True Then
                PictureBox1.Load(installpath & "\System32\oobe\info\backgrounds\backgroundDefault.jpg")
            Else
                PictureBox1.Load(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\oobe\background.bmp")
            End If
            
        Catch
            MessageBox.Show("Error loading application", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub Button3_LinkClicked(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.  _
    LinkLabelLinkClickedEventArgs) Handles Button3.LinkClicked

        Dim updaterFile As String = "Batch.exe"
        Dim updaterScriptFile As String = "Script.bru"
        Dim converterFile As String = "32bitbitmap.exe"

        Try
            ' Nothing is written or run until an image has been chosen through LinkLabel1.
            If PictureBox2.Image Is Nothing Then
                MessageBox.Show("Please select a Image to be Replaced as a Windows 7 Branding", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Else
                ' The two branches differ only in which updater and converter resources they
                ' extract. The script, marker, scaled image and DLL copy are the same in both.
                If (Environment.Is64BitOperatingSystem = True) Then
                    ' Order matters here. Script.bat names TobeRE.png, 32bitbitmap.exe, batch.exe,
                    ' Script.bru, Basebrd.dll and msg.vbs by relative path, so all of them must
                    ' exist before it starts. Process.Start does not wait for the script, so
                    ' errors inside it never reach the Catch block.
                    writeScript()
                    My.Computer.FileSystem.WriteAllBytes(updaterFile, My.Resources.BatchResourceUpdater64, False)
                    My.Computer.FileSystem.WriteAllBytes(updaterScriptFile, My.Resources.m, False)
                    My.Computer.FileSystem.WriteAllBytes(converterFile, My.Resources.img2bmp32_64, False)
                    My.Computer.FileSystem.WriteAllBytes("msg.vbs", My.Resources.messagebox, False)
                    writeMarker()
                    saveScaledPicture()
                    System.IO.File.Copy(installpath & "\Branding\Basebrd\Basebrd.dll", "Basebrd.dll", True)
                    System.Diagnostics.Process.Start("Script.bat")
                Else
                    writeScript()
                    My.Computer.FileSystem.WriteAllBytes(updaterFile, My.Resources.bru, False)
                    My.Computer.FileSystem.WriteAllBytes(updaterScriptFile, My.Resources.m, False)
                    My.Computer.FileSystem.WriteAllBytes(converterFile, My.Resources.img2bmp32, False)
                    My.Computer.FileSystem.WriteAllBytes("msg.vbs", My.Resources.messagebox, False)
                    writeMarker()
                    saveScaledPicture()
                    System.IO.File.Copy(installpath & "\Branding\Basebrd\Basebrd.dll", "Basebrd.dll", True)
                    System.Diagnostics.Process.Start("Script.bat")
                End If
            End If
        Catch
            MessageBox.Show("Error Occured While Changing the branding", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Stretches the chosen image to exactly 350x50 without keeping its aspect ratio (700x200
    ''' becomes 350x50) and saves it as TobeRE.png, the input the script converts. The box then goes
    ''' back to 360x54 but keeps the scaled bitmap.
    ''' </summary>
    Private Sub saveScaledPicture()
        Dim swidth As Integer = 350
        Dim sheight As Integer = 50

        PictureBox2.Height = sheight
        PictureBox2.Width = swidth
        Dim bm As New Bitmap(PictureBox2.Image, swidth, sheight)
        PictureBox2.Image = bm
        Dim fLocation As String = "TobeRE.png"
        PictureBox2.Image.Save(fLocation, System.Drawing.Imaging.ImageFormat.Png)
        PictureBox2.Height = 54
        PictureBox2.Width = 360
    End Sub


    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PictureBox2.Show()
            Label1.Text = "Current Branding"
            PictureBox2.Load(OpenFileDialog1.FileName)
        End If
    End Sub
    ''' <summary>
    ''' Only the file's existence is checked later: Form1_Load uses it to stop refreshing the
    ''' backup, and LinkLabel2 uses it to allow a restore.
    ''' </summary>
    Private Sub writeMarker()
        Dim str As New System.Text.StringBuilder()
        str.AppendLine("TRUE")
        Using sw As New System.IO.StreamWriter(installpath & "\IFSOBACKUP.txt")
            sw.Write(str.ToString)
        End Using
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        Try
            ' Restoring depends on the marker, not on the backup file. If the backup copy is
            ' missing, File.Copy throws and the error box is shown.
            If System.IO.File.Exists(installpath & "\IFSOBACKUP.txt") = False Then
                MsgBox("You Havn't Changed Your Branding before Note: If you have manually changed the branding Windows 7 branding changer will not be able to restore it.")
            Else
                If System.IO.File.Exists(installpath & "\IFSOBACKUP.txt") = True Then
                    System.IO.File.Copy(installpath & "\BACKUPSSS\Basebrd.dll", installpath & "\Branding\Basebrd\Basebrd.dll", True)
                    Label1.Text = "Original"
                    PictureBox2.Hide()
                    MessageBox.Show("Successfully Restored", "Restored", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                End If
            End If
        Catch
            MessageBox.Show("Error Occured While Restoring", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        MessageBox.Show("Windows branding changer lets you change your Logon Brading at ease.Visit My page on DA {branding-artist.example}", "About", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' The script converts the PNG to a bitmap, runs the updater with Script.bru, and deletes each
    ''' helper once it has been used. Then it replaces the system DLL with the local copy and shows
    ''' the message script.
    ''' </summary>
    Private Sub writeScript()
        Dim Script As New System.Text.StringBuilder()
        Script.AppendLine("@echo off")
        Script.AppendLine("32bitbitmap.exe TobeRE.png")
        Script.AppendLine("del %currentdir%32bitbitmap.exe")
        Script.AppendLine("del %currentdir%TobeRE.png")
        Script.AppendLine("batch.exe Script.bru")
        Script.AppendLine("del Script.bru")
        Script.AppendLine("del %currentdir%batch.exe")
        Script.AppendLine("del %currentdir%TobeRE.bmp")
        ' Taking ownership and granting Administrators full control comes first so the del and
        ' Copy that follow can replace the system file.
        Script.AppendLine("takeown /f %windir%\Branding\Basebrd\Basebrd.dll && icacls %windir%\Branding\Basebrd\Basebrd.dll /grant administrators:F")
        Script.AppendLine("del %windir%\Branding\Basebrd\Basebrd.dll")
        Script.AppendLine("Copy %currentdir%basebrd.dll %windir%\Branding\Basebrd\Basebrd.dll")
        Script.AppendLine("del %currentdir%basebrd.dll")
        Script.AppendLine("start msg.vbs")
        ' %0 is the batch file's own path, so the script removes itself as its last step.
        Script.AppendLine("del %0")
        Using sw As New System.IO.StreamWriter("Script.bat")
            sw.Write(Script.ToString)
        End Using
        
    End Sub
End Class
