' Stand-in for the application framework of the csLib library (start-up, splash screen and the
' main form that AppHost inherits): only the members that AppHost calls, doing their work with
' plain Windows Forms.
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports DevExpress.XtraEditors

Namespace csLib.Windows.Framework

    Public Class SplashScreenOptions
        Public Property BackgroundColor As Color
        Public Property ForegroundColor As Color
        Public Property FullScreen As Boolean
        Public Property BackgroundImageLayout As ImageLayout
        Public Property BackgroundImage As Image
        Public Property MessageLocation As Point
        Public Property MessageTextAlignment As ContentAlignment
    End Class

    Public Class AppLoader

        ' Shows the splash when options are given, creates the main form named appName.mainFormName
        ' from the calling assembly, closes the splash once that form is up and runs it until it is
        ' closed. The last three arguments are framework switches that this stand-in does not read.
        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Shared Sub ApplicationLoader(ByVal appName As String, ByVal mainFormName As String, ByVal splashOptions As SplashScreenOptions,
                                            ByVal switch1 As Boolean, ByVal switch2 As String, ByVal switch3 As Boolean)
            Dim mainFormType As Type = Assembly.GetCallingAssembly().GetType(appName & "." & mainFormName, True, True)
            Dim splash As Form = Nothing
            If splashOptions IsNot Nothing Then
                splash = CreateSplash(splashOptions)
                splash.Show()
                Application.DoEvents()
            End If
            Dim mainForm = CType(Activator.CreateInstance(mainFormType), Form)
            If splash IsNot Nothing Then AddHandler mainForm.Shown, Sub() splash.Close()
            Application.Run(mainForm)
            If splash IsNot Nothing Then splash.Dispose()
        End Sub

        Private Shared Function CreateSplash(ByVal options As SplashScreenOptions) As Form
            Dim splash As New Form With {.FormBorderStyle = FormBorderStyle.None, .ShowInTaskbar = False, .TopMost = True,
                                         .StartPosition = FormStartPosition.CenterScreen, .BackColor = options.BackgroundColor,
                                         .BackgroundImage = options.BackgroundImage, .BackgroundImageLayout = options.BackgroundImageLayout}
            If options.FullScreen Then
                splash.StartPosition = FormStartPosition.Manual
                splash.Bounds = SystemInformation.WorkingArea
            End If
            splash.Controls.Add(New Label With {.Text = "Loading...", .BackColor = Color.Transparent, .ForeColor = options.ForegroundColor,
                                                .Location = options.MessageLocation, .TextAlign = options.MessageTextAlignment,
                                                .Size = New Size(splash.ClientSize.Width - options.MessageLocation.X, 20)})
            Return splash
        End Function

    End Class

    Public Class frmMetroAppMain
        Inherits Form

        Protected tileContainer As New TileControl With {.Name = "tileContainer", .Dock = DockStyle.Fill}
        Protected pnlPageGroup As New PanelControl With {.Name = "pnlPageGroup", .Dock = DockStyle.Right}
        Protected pnlPageImage As New PanelControl With {.Name = "pnlPageImage", .Dock = DockStyle.Fill}
        Protected pnlPageGroupHeader As New PanelControl With {.Name = "pnlPageGroupHeader", .Dock = DockStyle.Top}
        Protected lblPageTitle As New LabelControl With {.Name = "lblPageTitle", .Dock = DockStyle.Fill}
        Protected PageGroupButton As New SimpleButton With {.Name = "PageGroupButton"}
        Protected lblMainFormTitle As New LabelControl With {.Name = "lblMainFormTitle", .Dock = DockStyle.Fill}
        Protected btnBack As New SimpleButton With {.Name = "btnBack", .Text = "<", .Dock = DockStyle.Left}
        Protected btnHome As New SimpleButton With {.Name = "btnHome", .Text = "Home", .Dock = DockStyle.Left}
        Protected btnUser As New SimpleButton With {.Name = "btnUser", .Dock = DockStyle.Right}
        Protected btnSettings As New SimpleButton With {.Name = "btnSettings", .Text = "...", .Dock = DockStyle.Right}
        Protected popupContainerSettings As New PopupContainerControl With {.Name = "popupContainerSettings", .Visible = False}
        Protected lblLanguage As New LabelControl With {.Name = "lblLanguage", .Text = "Language"}
        Protected lblSkin As New LabelControl With {.Name = "lblSkin", .Text = "Skin"}
        Protected lblNoteOnToggleToolBar As New LabelControl With {.Name = "lblNoteOnToggleToolBar"}
        Protected popupContainerUser As New PopupContainerControl With {.Name = "popupContainerUser", .Visible = False}
        Protected btnLogout As New SimpleButton With {.Name = "btnLogout", .Text = "Log out"}
        Protected btnChangePassword As New SimpleButton With {.Name = "btnChangePassword", .Text = "Change password"}
        Protected btnUserProfile As New SimpleButton With {.Name = "btnUserProfile", .Text = "Profile"}
        Protected picUser As New PictureBox With {.Name = "picUser"}
        Protected HelpProvider As New System.Windows.Forms.HelpProvider

        Public Sub New()
            ' The header row (back, home, title, user, settings) over the tiles, and the page group
            ' beside them; docking goes from the last control added to the first.
            Dim header As New Panel With {.Name = "pnlHeader", .Dock = DockStyle.Top, .Height = 41}
            header.Controls.AddRange(New Control() {lblMainFormTitle, btnUser, btnSettings, btnHome, btnBack})
            pnlPageGroupHeader.Controls.AddRange(New Control() {lblPageTitle, PageGroupButton})
            pnlPageGroup.Controls.AddRange(New Control() {pnlPageImage, pnlPageGroupHeader})
            popupContainerSettings.Controls.AddRange(New Control() {lblLanguage, lblSkin, lblNoteOnToggleToolBar})
            popupContainerUser.Controls.AddRange(New Control() {picUser, btnUserProfile, btnChangePassword, btnLogout})
            Controls.AddRange(New Control() {popupContainerSettings, popupContainerUser, tileContainer, pnlPageGroup, header})
        End Sub

        ' Selects the user's company, then shows the user's name and a tile per screen left in the
        ' access rights; the form closes when no company can be selected.
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            Dim userId As String = Environment.UserName
            Dim subscriptionId As Guid, companyId, branchId As Integer, companyCode As String = Nothing, branchCode As String = Nothing
            Dim dbInfo As DataSourceInfo = Nothing
            Dim accessRights As New HybridDictionary
            If Not DoSelectCompany(userId, subscriptionId, companyId, branchId, companyCode, branchCode, dbInfo,
                                   New HybridDictionary, accessRights, New HybridDictionary) Then
                Close()
                Return
            End If
            btnUser.Text = userId
            For Each screen As DictionaryEntry In accessRights
                tileContainer.AddTile(CStr(screen.Key), CStr(screen.Value))
            Next
        End Sub

        ' csLib.data stands in for the framework's database, one record a line: "company|id|code",
        ' "branch|id|code" and "screen|type name|caption" for each screen the user may open. The app
        ' settings come from the program's config file.
        Protected Overridable Function DoSelectCompany(ByVal userId As String,
                                                       ByRef subscriptionId As Guid,
                                                       ByRef companyId As Integer,
                                                       ByRef branchId As Integer,
                                                       ByRef companyCode As String,
                                                       ByRef branchCode As String,
                                                       ByRef dbInfo As DataSourceInfo,
                                                       ByVal roles As HybridDictionary,
                                                       ByVal accessRights As HybridDictionary,
                                                       ByVal appSettings As HybridDictionary) As Boolean
            For Each line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "csLib.data"))
                Dim fields As String() = line.Split("|"c)
                Select Case fields(0)
                    Case "company"
                        companyId = CInt(fields(1))
                        companyCode = fields(2)
                    Case "branch"
                        branchId = CInt(fields(1))
                        branchCode = fields(2)
                    Case "screen"
                        accessRights(fields(1)) = fields(2)
                End Select
            Next
            For Each key As String In ConfigurationManager.AppSettings
                appSettings(key) = ConfigurationManager.AppSettings(key)
            Next
            dbInfo = New DataSourceInfo
            Return companyCode IsNot Nothing
        End Function

    End Class

End Namespace
