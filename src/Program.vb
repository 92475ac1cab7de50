' Program entry point: it reads the command-line switches, optionally builds a full-screen splash
' configuration, and then hands start-up to AppLoader.ApplicationLoader with "appHost" and
' "frmMain". A help switch ends the run early, before anything is loaded.
' CreateFullScreenSplashImage renders the splash background as a bitmap sized to the working area,
' so the message position set in Main lines up with the logo drawn there.
Imports System.Drawing.Drawing2D
Imports csLib
Imports csLib.Windows
Imports csLib.Windows.Framework

Public Class Program

    <STAThread()>
    Public Shared Sub Main(args As String())
        Call WinUtils.SetDPIAware()
        ' Help is shown only when it is the sole argument; "-?" given with other switches falls
        ' into the loop below, where it is ignored.
        If args.Length = 1 Then
            If args(0).EqualsTo("-?") OrElse args(0).EqualsTo("/?") Then
                MessageBox.Show("Usage: " & IO.Path.GetFileName(Application.ExecutablePath) & " [-option]" & _
                                vbCrLf & vbCrLf & _
                                "Options: " & vbTab & "-? Help" & vbCrLf & _
                                vbTab & "-ns Suppress the splash screen." & vbCrLf & _
                                vbTab & "-d Debug." _
                            , "Usage", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
        End If
        Dim splashOptions As SplashScreenOptions = Nothing
        Dim suppressSplash As Boolean = False
        ' Each argument is matched on its own and unknown ones are skipped, so the order of
        ' switches does not matter; "-d" blocks on a message box before loading starts.
        For Each arg As String In args
            If arg.EqualsTo("-ns") OrElse arg.EqualsTo("/ns") Then
                suppressSplash = True
            ElseIf arg.EqualsTo("-d") OrElse arg.EqualsTo("/d") Then
                MessageBox.Show("Attach your debuger to " & IO.Path.GetFileName(Application.ExecutablePath) & " process, click OK to start debug.", "Information")
            End If
        Next
        ' splashOptions stays Nothing when running in the IDE or when "-ns" was given, and it is
        ' passed to the loader that way.
        If Utils.IsRunInIDE() = False AndAlso suppressSplash = False Then
            splashOptions = New SplashScreenOptions
            With splashOptions
                .BackgroundColor = Color.White
                .ForegroundColor = Color.Black
                .FullScreen = True
                .BackgroundImageLayout = ImageLayout.None
                .BackgroundImage = CreateFullScreenSplashImage(My.Resources.logo, .BackgroundColor, .ForegroundColor)
                ' Puts the message 16 px below the logo's bottom edge, which is centred
                ' vertically: with a working height of 1040 and a logo 200 high, (1040-200)/2 +
                ' 200 + 16 = 636.
                .MessageLocation = New Point(0, CInt((SystemInformation.WorkingArea.Height - My.Resources.logo.Height) / 2 + My.Resources.logo.Height + 16))
                .MessageTextAlignment = ContentAlignment.MiddleCenter
            End With
        End If
        AppLoader.ApplicationLoader("appHost", "frmMain", splashOptions, True, "", False)
    End Sub

    ''' <summary>
    ''' The caller owns the returned bitmap, which is as large as SystemInformation.WorkingArea
    ''' rather than the full screen bounds.
    ''' </summary>
    Public Shared Function CreateFullScreenSplashImage(ByVal img As Bitmap, backColor As Color, foreColor As Color) As Bitmap
        Dim FONT_LIGHT As New Font(DevExpress.Utils.AppearanceObject.DefaultFont.OriginalFontName, 10)
        Dim COPYRIGHT As String = My.Application.Info.Copyright
        Dim workingArea As Rectangle = SystemInformation.WorkingArea
        Dim sizeCopyright As Size = TextRenderer.MeasureText(COPYRIGHT, FONT_LIGHT)
        Dim bannerColor As Color = Color.FromArgb(127, 204, 39)
        Dim result As New Bitmap(workingArea.Width, workingArea.Height)
        Using g = Graphics.FromImage(result)
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            g.Clear(backColor)
            ' Integer division centres the image; a logo larger than the area gets negative
            ' offsets and is clipped on both sides.
            g.DrawImage(img, New Rectangle((workingArea.Width - img.Width) \ 2, (workingArea.Height - img.Height) \ 2, img.Width, img.Height))
            Using b As New SolidBrush(bannerColor)
                g.FillRectangle(b, 0, 0, workingArea.Width, 80)
                g.FillRectangle(b, 0, workingArea.Height - 80, workingArea.Width, 80)
            End Using
            If Utils.IsUAT() Then
                ' When Utils.IsUAT is true, the icon is tiled over the same two 80 px bands, on
                ' top of the solid fill.
                Using b As New TextureBrush(SkinInfo.UatIcon.ToBitmap(), WrapMode.Tile)
                    g.FillRectangle(b, 0, 0, workingArea.Width, 80)
                    g.FillRectangle(b, 0, workingArea.Height - 80, workingArea.Width, 80)
                End Using
                Using b As New SolidBrush(bannerColor)
                    ' Repaints a solid patch over the tiled bottom band behind the copyright text so
                    ' it stays readable; it must come after the tile fill and before DrawString.
                    g.FillRectangle(b, (workingArea.Width - sizeCopyright.Width) \ 2 - 10, workingArea.Height - sizeCopyright.Height - 28 - 6, sizeCopyright.Width + 20, sizeCopyright.Height + 6)
                End Using
            End If
            Using b As New SolidBrush(foreColor)
                ' The text's top edge sits sizeCopyright.Height + 28 px above the bottom, so a 16
                ' px line starts at Height-44, inside the bottom band that begins at Height-80.
                Dim ptCopyright As New Point((workingArea.Width - sizeCopyright.Width) \ 2, workingArea.Height - sizeCopyright.Height - 28)
                g.DrawString(COPYRIGHT, FONT_LIGHT, b, ptCopyright)
            End Using
        End Using
        Return result
    End Function


End Class
