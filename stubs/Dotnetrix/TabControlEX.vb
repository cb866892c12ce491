' Stand-in for the third-party Dotnetrix tab control, which no registry serves: a TabControl with
' only the members that frmSummary's designer sets.
Namespace Controls

    Public Enum TabAppearanceEX
        Normal = TabAppearance.Normal
        Buttons = TabAppearance.Buttons
        FlatButtons = TabAppearance.FlatButtons
    End Enum

    Public Class TabControlEX
        Inherits TabControl

        Public Property AutoLoadTabPages As Boolean
        Public Property FlatBorderColor As Color
        Public Property TabColor As Color
        Public Property UseVisualStyles As Boolean
        Public Property SelectedTabFontStyle As FontStyle

        Public Shadows Property Appearance As TabAppearanceEX
            Get
                Return CType(MyBase.Appearance, TabAppearanceEX)
            End Get
            Set(ByVal value As TabAppearanceEX)
                MyBase.Appearance = CType(value, TabAppearance)
            End Set
        End Property

    End Class

End Namespace
