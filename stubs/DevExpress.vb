' Stand-in for the DevExpress control suite, which is commercial and not to be had here: only the
' members that AppHost and the csLib stand-in use. Each control applies its appearance to the plain
' Windows Forms control under it.
Imports System.ComponentModel
Imports DevExpress.Utils

Namespace DevExpress.Utils

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Enum VertAlignment
        [Default]
        Top
        Center
        Bottom
    End Enum

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
        Public Property VAlignment As VertAlignment
    End Class

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseBorderColor As Boolean
        Public Property UseTextOptions As Boolean
    End Class

    Public Class AppearanceObject
        Public Shared ReadOnly Property DefaultFont As New Font("Tahoma", 8.25!)
        Public Property Font As Font
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property BorderColor As Color
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions

        ' Puts the font and back colour that are set on the control, and returns its text alignment
        ' with the set text options in place of the control's own.
        Public Function ApplyTo(ByVal control As Control, ByVal textAlign As ContentAlignment) As ContentAlignment
            If Font IsNot Nothing Then control.Font = Font
            If Not BackColor.IsEmpty Then control.BackColor = BackColor
            ' ContentAlignment holds 3 bits a row, each row 4 bits above the last.
            Dim row As Integer = If(textAlign >= ContentAlignment.BottomLeft, 2, If(textAlign >= ContentAlignment.MiddleLeft, 1, 0))
            Dim column As Integer = CInt(Math.Log(textAlign >> (4 * row), 2))
            If TextOptions.HAlignment <> HorzAlignment.Default Then column = TextOptions.HAlignment - 1
            If TextOptions.VAlignment <> VertAlignment.Default Then row = TextOptions.VAlignment - 1
            Return CType((1 << column) << (4 * row), ContentAlignment)
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    Public Class LabelControl
        Inherits Label

        Public ReadOnly Property Appearance As New AppearanceObject

        Protected Overrides Sub OnCreateControl()
            TextAlign = Appearance.ApplyTo(Me, TextAlign)
            MyBase.OnCreateControl()
        End Sub
    End Class

    Public Class SimpleButton
        Inherits Button

        Public ReadOnly Property Appearance As New AppearanceObject

        ' A transparent border colour draws the button flat with no border.
        Protected Overrides Sub OnCreateControl()
            TextAlign = Appearance.ApplyTo(Me, TextAlign)
            If Not Appearance.BorderColor.IsEmpty Then
                FlatStyle = FlatStyle.Flat
                If Appearance.BorderColor.A = 0 Then FlatAppearance.BorderSize = 0 Else FlatAppearance.BorderColor = Appearance.BorderColor
            End If
            MyBase.OnCreateControl()
        End Sub
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class PopupContainerControl
        Inherits PanelControl
    End Class

    Public Class TileItemAppearances
        Public ReadOnly Property Normal As New AppearanceObject
    End Class

    ' Lays its tiles out in rows, each with the normal item appearance.
    Public Class TileControl
        Inherits FlowLayoutPanel

        Public ReadOnly Property AppearanceItem As New TileItemAppearances

        Public Sub AddTile(ByVal name As String, ByVal caption As String)
            Dim tile As New Button With {.Name = name, .Text = caption, .Size = New Size(160, 80), .FlatStyle = FlatStyle.Flat,
                                         .BackColor = Color.FromArgb(0, 114, 198), .ForeColor = Color.White}
            tile.TextAlign = AppearanceItem.Normal.ApplyTo(tile, ContentAlignment.BottomLeft)
            Controls.Add(tile)
        End Sub
    End Class

End Namespace
