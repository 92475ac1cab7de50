Imports System.Configuration
Imports System.IO
Imports System.Reflection

' Windows Forms share one UI thread's state, so every test stays in this one class. Each runs the
' program as a user starts it, through Program.Main, while a timer watches the windows it opens.
Public Class AppHostTests

    ''' <summary>
    ''' Each tile is named by its screen's type name, so the expected names are one of these
    ''' namespace prefixes followed by the form's name.
    ''' </summary>
    Private Const Financial As String = "Branevo.Financial.Plugins.", Warehouse As String = "Branevo.Warehouse.Plugins."
    ' A screen that no setting hides.
    Private Const StockBalance As String = Warehouse & "frmStockBalance"

    ' Runs Program.Main with the arguments. A timer hands each main window that shows to look,
    ' closes every titled window once it shows (message boxes and the main window) and leaves the
    ' untitled splash to the loader; the titles of the windows seen come back in order.
    Private Shared Function Run(ByVal look As Action(Of frmMain), ByVal ParamArray args As String()) As List(Of String)
        ' Forms are kept in the order they first show. They are matched by reference, so two
        ' windows with the same title each count.
        Dim seen As New List(Of Form)
        ' Once 30 seconds have passed, every tick closes every open form, including the splash.
        ' Main then returns, so a test whose windows never close fails instead of hanging.
        Dim clock As Stopwatch = Stopwatch.StartNew()
        ' Tick comes through the thread's message loop, so it fires only while Program.Main is
        ' pumping messages: during the splash's DoEvents, inside Application.Run, or in a modal
        ' loop. The Using block stops and disposes the timer after Main returns.
        Using timer As New Timer With {.Interval = 1}
            AddHandler timer.Tick,
                Sub()
                    ' The list is copied first because closing a form removes it from
                    ' Application.OpenForms while the loop is still walking it.
                    For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        ' A form that exists but has not shown yet is skipped until a later tick.
                        ' By then the main window's OnLoad has added its tiles.
                        If form.Visible AndAlso Not seen.Contains(form) Then
                            seen.Add(form)
                            ' look runs before the form is closed, so it can still read the form's
                            ' controls.
                            If TypeOf form Is frmMain AndAlso look IsNot Nothing Then look(DirectCast(form, frmMain))
                            If form.Text <> "" Then form.Close()
                        End If
                        ' Past the limit, untitled windows are closed as well, which ends
                        ' Application.Run even if the splash never went away.
                        If clock.Elapsed.TotalSeconds > 30 Then form.Close()
                    Next
                End Sub
            timer.Start()
            Program.Main(args)
        End Using
        ' The titles come back in the order the windows showed, for example {"", "Application
        ' Workspace"} when the splash comes before the main window.
        Return seen.Select(Function(form) form.Text).ToList()
    End Function

    ' Makes the pairs (key, value, key, value, ...) the whole appSettings that the program reads.
    ' Mono's RefreshSection rereads nothing, so this changes the configuration that Mono caches.
    Private Shared Sub UseSettings(ByVal ParamArray keysAndValues As String())
        ' The change is made only to the configuration object held in memory, not to the config
        ' file. It therefore lasts into later tests, which is why the tests that change settings
        ' call UseSettings() again before they end.
        Dim system As Object = GetType(ConfigurationManager).GetField("configSystem", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim config = CType(system.GetType().GetProperty("Configuration", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(system), Configuration)
        ' Clearing first means no key from an earlier call survives. With no arguments, every
        ' appSettings key reads as Nothing.
        config.AppSettings.Settings.Clear()
        For i As Integer = 0 To keysAndValues.Length - 1 Step 2
            ' The arguments are read in pairs, so an odd number of them throws at the last key.
            config.AppSettings.Settings.Add(keysAndValues(i), keysAndValues(i + 1))
        Next
    End Sub

    ''' <summary>
    ''' Single throws when no control or more than one control has the name, so calling Find also
    ''' asserts that exactly one such control exists anywhere on the form.
    ''' </summary>
    Private Shared Function Find(ByVal form As Form, ByVal name As String) As Control
        Return form.Controls.Find(name, True).Single()
    End Function

    ' The screens on the main window's tiles, sorted.
    Private Shared Function Tiles() As String()
        Dim names As String() = Nothing
        ' With "-ns" no splash shows. names stays Nothing if the main window never appears, and
        ' the sort puts the Financial names ahead of the Warehouse ones.
        Run(Sub(form) names = Find(form, "tileContainer").Controls.Cast(Of Control)().Select(Function(tile) tile.Name).OrderBy(Function(name) name).ToArray(), "-ns")
        Return names
    End Function

    <Fact>
    Public Sub HelpShowsUsageAloneAndIsIgnoredBesideOtherArguments()
        Assert.Equal({"Usage"}, Run(Nothing, "-?"))
        Assert.Equal({"Usage"}, Run(Nothing, "/?"))
        ' When another argument is given, "-?" no longer stops the main window from opening.
        Assert.Equal({"Application Workspace"}, Run(Nothing, "-?", "-ns"))
    End Sub

    <Fact>
    Public Sub DebugAsksToAttachThenStartsAsUsual()
        ' The titled Information window comes first and the untitled splash comes after it.
        Assert.Equal({"Information", "", "Application Workspace"}, Run(Nothing, "-d"))
    End Sub

    <Fact>
    Public Sub NoSplashOptionInAnyCaseOpensOnlyTheMainWindow()
        Assert.Equal({"Application Workspace"}, Run(Nothing, "-NS"))
        Assert.Equal({"Application Workspace"}, Run(Nothing, "/ns"))
    End Sub

    <Fact>
    Public Sub SplashShowsUntilTheMainWindowIsUp()
        Assert.Equal({"", "Application Workspace"}, Run(Nothing))
    End Sub

    <Fact>
    Public Sub SplashImageHasTheLogoBandsAndCopyrightAndTilesTheBandsInUat()
        Dim area As Rectangle = SystemInformation.WorkingArea
        Dim green As Integer = Color.FromArgb(127, 204, 39).ToArgb()
        ' A plain red logo lets the check at the image's centre pixel show that the logo is drawn
        ' there.
        Using logo As New Bitmap(20, 20)
            Using g As Graphics = Graphics.FromImage(logo)
                g.Clear(Color.Red)
            End Using
            UseSettings("UAT", "false")
            Using plain As Bitmap = Program.CreateFullScreenSplashImage(logo, Color.White, Color.Black)
                Assert.Equal(area.Size, plain.Size)
                Assert.Equal(Color.Red.ToArgb(), plain.GetPixel(area.Width \ 2, area.Height \ 2).ToArgb())
                ' Row 80 is just below the top band, so it shows the background colour. The green
                ' checks at rows 0, 79, height-80 and height-1 on the right edge show bands 80
                ' pixels high at the top and bottom.
                Assert.Equal(Color.White.ToArgb(), plain.GetPixel(0, 80).ToArgb())
                Assert.All({0, 79, area.Height - 80, area.Height - 1}, Sub(y) Assert.Equal(green, plain.GetPixel(area.Width - 1, y).ToArgb()))
                Dim text As Point() = (From x In Enumerable.Range(0, area.Width), y In Enumerable.Range(area.Height - 80, 80)
                                       Where plain.GetPixel(x, y).R < 64 Select New Point(x, y)).ToArray()
                Assert.InRange(text.Average(Function(p) p.X), area.Width / 2 - 20, area.Width / 2 + 20)
                UseSettings("UAT", "true")
                Using uat As Bitmap = Program.CreateFullScreenSplashImage(logo, Color.White, Color.Black)
                    ' In UAT, the middle row of the top band is not green all the way across.
                    Assert.Contains(Enumerable.Range(0, area.Width), Function(x) uat.GetPixel(x, 40).ToArgb() <> green)
                    ' A solid patch, as in the plain image, holds the copyright with a margin on each side.
                    Dim left As Integer = text.Min(Function(p) p.X), right As Integer = text.Max(Function(p) p.X), top As Integer = text.Min(Function(p) p.Y)
                    ' The patch runs from 8 columns left of the text to 8 columns right of it, and
                    ' from 3 rows above the text down to its lowest row. For text spanning x 100
                    ' to 300, that is the 217 columns from 92 to 308.
                    Assert.All((From x In Enumerable.Range(left - 8, right - left + 17), y In Enumerable.Range(top - 3, text.Max(Function(p) p.Y) - top + 4)
                               Select New Point(x, y)), Sub(p) Assert.Equal(plain.GetPixel(p.X, p.Y), uat.GetPixel(p.X, p.Y)))
                End Using
            End Using
        End Using
        UseSettings()
    End Sub

    <Fact>
    Public Sub MainWindowShowsHeaderUserAndTilesAsDesigned()
        UseSettings()
        Dim title As Control = Nothing, user As Control = Nothing, tiles As Control() = Nothing
        Run(Sub(form)
                title = Find(form, "lblMainFormTitle")
                user = Find(form, "btnUser")
                tiles = Find(form, "tileContainer").Controls.Cast(Of Control)().ToArray()
                ' Find throws if any of these buttons is missing, so this line checks that they
                ' exist.
                Array.ForEach({"btnBack", "btnHome", "btnSettings"}, Sub(name) Find(form, name))
            End Sub, "-ns")
        Assert.Equal({"Application Workspace", Environment.UserName}, {title.Text, user.Text})
        Assert.Equal(15.0!, title.Font.Size)
        Assert.Equal(ContentAlignment.MiddleRight, DirectCast(user, Button).TextAlign)
        Assert.Equal({StockBalance}, tiles.Select(Function(tile) tile.Name))
        Assert.Equal(9.75!, tiles(0).Font.Size)
    End Sub

    <Fact>
    Public Sub EachFeatureSettingShowsItsScreensOnlyWhenTrue()
        For Each value As String In {"false", "yes", Nothing}
            If value Is Nothing Then UseSettings() Else UseSettings("EnabledLatePaymentInterestFeature", value, "ShowLoadManifestScreen", value, "ShowOutgoingPackagingRegisterScreen", value)
            ' "false", "yes" and a missing key all leave only the stock balance screen.
            Assert.Equal({StockBalance}, Tiles())
        Next
        ' Each call clears the settings before setting one key, so each assertion tests that
        ' setting alone. This one setting shows two financial screens.
        UseSettings("EnabledLatePaymentInterestFeature", "true")
        Assert.Equal({Financial & "frmArInterestInvoiceMonitoring", Financial & "frmArLatePaymentInvoiceMonitoring", StockBalance}, Tiles())
        ' "True" with a capital letter counts as true here.
        UseSettings("ShowLoadManifestScreen", "True")
        Assert.Equal({Warehouse & "frmLoadManifest", StockBalance}, Tiles())
        UseSettings("ShowOutgoingPackagingRegisterScreen", "true")
        Assert.Equal({Warehouse & "frmOutgoingPackagingRegister", StockBalance}, Tiles())
        UseSettings()
    End Sub

    <Fact>
    Public Sub MainWindowDoesNotStayOpenWhenNoCompanyCanBeSelected()
        Dim data As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "csLib.data")
        Dim records As String() = File.ReadAllLines(data)
        Try
            ' Without a company record, DoSelectCompany leaves companyCode as Nothing and returns
            ' False, so OnLoad closes the main window.
            File.WriteAllLines(data, records.Where(Function(line) Not line.StartsWith("company|")))
            Assert.DoesNotContain("Application Workspace", Run(Nothing, "-ns"))
        Finally
            ' The file is restored even when the assertion fails, so later tests still read a
            ' company record.
            File.WriteAllLines(data, records)
        End Try
    End Sub

End Class
