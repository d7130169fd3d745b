' Lets the user pick a picture, stretches it to a 480×800 image, and saves that image and its top
' and bottom 52-pixel strips as JPEG files whose names are then written to registry values for the
' home background, taskbar and softkey bar. A second button can blank those values before calling
' ResetUnit, which passes a fixed control code to the kernel. The enabled state of the buttons
' makes Button2 usable only after a successful apply or while the checkbox is ticked.
Imports System.Drawing
Imports Microsoft.WindowsMobile.Forms
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Public Class Form1

    ''' <summary>
    ''' Declared as a Sub, so any value returned by the native call is discarded, and callers get
    ''' back only lpBytesReturned.
    ''' </summary>
    <DllImport("coredll.dll")> _
    Public Shared Sub KernelIoControl(ByVal dwIoControlCode As Int32, ByVal lpInBuf As Int32(), ByVal nInBufSize As Int32, ByVal lpOutBuf As Byte(), ByVal nOutBufSize As Int32, ByRef lpBytesReturned As Int32)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim UpImage As Bitmap
        Dim DownImage As Bitmap
        Dim BackImage As Bitmap
        Dim GraphicUp As Graphics
        Dim GraphicDown As Graphics
        Dim Graphic As Graphics
        Dim image As Bitmap
        Dim d As SelectPictureDialog
        Dim OnError As Boolean


        Try


            d = New SelectPictureDialog
            UpImage = New Bitmap(480, 52)
            DownImage = New Bitmap(480, 52)
            ' Built at the target size so that the strips below can be cut at fixed coordinates.
            BackImage = New Bitmap(480, 800, Imaging.PixelFormat.Format24bppRgb)
            OnError = False

            d.Filter = "Pictures(*.BMP;*.JPG;*.PNG)|*.BMP;*.JPG;*.PNG"

            d.ShowDialog()
            image = New Bitmap(d.FileName)

            Graphic = Graphics.FromImage(BackImage)
            ' Stretches the whole source to 480×800 without keeping its aspect ratio, so a 640×480
            ' photo is scaled by 0.75 across and by about 1.67 down.
            Graphic.DrawImage(image, New Rectangle(0, 0, 480, 800), New Rectangle(0, 0, image.Width, image.Height), GraphicsUnit.Pixel)
            Graphic.Dispose()
            BackImage.Save("back.jpg", Imaging.ImageFormat.Jpeg)

            GraphicUp = Graphics.FromImage(UpImage)
            GraphicDown = Graphics.FromImage(DownImage)
            GraphicUp.DrawImage(BackImage, 0, 0, New Rectangle(0, 0, 480, 52), GraphicsUnit.Pixel)
            ' The bottom strip starts at row 748 because 800 − 52 = 748, so it covers the last 52
            ' rows.
            GraphicDown.DrawImage(BackImage, 0, 0, New Rectangle(0, 748, 480, 52), GraphicsUnit.Pixel)
            GraphicUp.Dispose()
            GraphicDown.Dispose()

            UpImage.Save("up.jpg", Imaging.ImageFormat.Jpeg)
            DownImage.Save("down.jpg", Imaging.ImageFormat.Jpeg)

            BackImage.Dispose()
            UpImage.Dispose()
            DownImage.Dispose()

            ' Only bare file names are stored, matching the relative paths used by the saves
            ' above.
            Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Today\Softkeybar", "SoftkeyBarThemeImage", "down.jpg")
            Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Today\Taskbar", "TaskBarThemeImage", "up.jpg")
            Registry.SetValue("HKEY_CURRENT_USER\Software\HTC\Manila", "HomeBackgroundPath", "back.jpg")
        Catch ex As Exception
            ' Any failure, a cancelled choice, a picture too big or a failed save, shows the message,
            ' and OnError decides the button states below.
            OnError = True
            MsgBox("Error! You may not choose any picture or the picture is too big! Try again!")
        Finally
            If image IsNot Nothing Then image.Dispose()
            If d IsNot Nothing Then d.Dispose()
        End Try


        ' Success disables Button1 and enables Button2, so the second step follows an apply, while
        ' failure leaves the user free to pick again.
        If OnError Then
            Button1.Enabled = True
            Button2.Enabled = False
        Else
            Button1.Enabled = False
            Button2.Enabled = True
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        If CheckBox1.Checked Then
            ' A single space, not an empty string, is written to each value, and only when the
            ' checkbox is ticked.
            Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Today\Softkeybar", "SoftkeyBarThemeImage", " ")
            Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Today\Taskbar", "TaskBarThemeImage", " ")
            Registry.SetValue("HKEY_CURRENT_USER\Software\HTC\Manila", "HomeBackgroundPath", " ")
        End If

        ResetUnit()

    End Sub

    'Reset
    Private Sub ResetUnit()
        Dim res As Integer = 0
        ' No input or output buffers are passed and both sizes are zero, and res receives the byte
        ' count but is never read.
        KernelIoControl(&H101003C, Nothing, 0, Nothing, 0, res)
    End Sub


    Private Sub CheckBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        ' Ticking the box enables Button2 without applying a picture, so the blank-and-call path
        ' can run alone, and unticking restores the state set at load.
        If CheckBox1.Checked Then
            Button1.Enabled = False
            Button2.Enabled = True
        End If

        If CheckBox1.Checked = False Then
            Button1.Enabled = True
            Button2.Enabled = False
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Application.Exit()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Clears the cached background path on every start and keeps Button2 disabled until a
        ' picture is applied or the checkbox is ticked.
        Registry.SetValue("HKEY_CURRENT_USER\Software\HTC\Manila", "CachedBackgroundPath", "")
        Button2.Enabled = False

    End Sub
End Class
