' Stand-in for the DevExpress editors that CChatAI uses: no registry here serves that suite, so
' these few members are built on the Windows Forms controls that do the same work. Skins are not
' rebuilt: LookAndFeel only keeps what is set.
Namespace DevExpress.Utils
    Public Enum VertAlignment
        Top
    End Enum

    Public Enum WordWrap
        Wrap
    End Enum

    Public Class AppearanceOptions
        Public UseBackColor, UseFont, UseTextOptions As Boolean
    End Class

    Public Class TextOptions
        Public VAlignment As VertAlignment
        Public WordWrap As WordWrap
    End Class

    Public Class AppearanceObject
        Public BackColor As Color
        Public Font As Font
        Public ReadOnly Options As New AppearanceOptions
        Public ReadOnly TextOptions As New TextOptions
    End Class
End Namespace

Namespace DevExpress.LookAndFeel
    Public Class UserLookAndFeel
        Public SkinName As String
        Public UseDefaultLookAndFeel As Boolean = True
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum ButtonPredefines
        Combo
    End Enum

    ' The combo's own drop-down button draws it; this keeps the kind asked for.
    Public Class EditorButton
        Public ReadOnly Kind As ButtonPredefines

        Public Sub New(Kind As ButtonPredefines)
            Me.Kind = Kind
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    ' The settings of a ComboBoxEdit; EndInit applies the font to the combo.
    Public Class RepositoryItemComboBox
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly Combo As ComboBox
        Public ReadOnly Appearance, AppearanceDisabled, AppearanceDropDown As New Utils.AppearanceObject
        Public ReadOnly LookAndFeel As New LookAndFeel.UserLookAndFeel
        Public ReadOnly Buttons As New List(Of Controls.EditorButton)
        Public AutoHeight As Boolean = True

        Public Sub New(Combo As ComboBox)
            Me.Combo = Combo
        End Sub

        ' The drop-down list of the combo.
        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return Combo.Items
            End Get
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            If Appearance.Options.UseFont Then Combo.Font = Appearance.Font
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    ' A scrolling container whose Appearance.BackColor, when used, is its background.
    Public Class XtraScrollableControl
        Inherits ScrollableControl

        Public AlwaysScrollActiveControlIntoView As Boolean = True
        Public ReadOnly Appearance As New Utils.AppearanceObject
        Public ReadOnly LookAndFeel As New LookAndFeel.UserLookAndFeel

        Public Sub New()
            AutoScroll = True
        End Sub

        Public Overrides Property BackColor As Color
            Get
                If Appearance.Options.UseBackColor Then Return Appearance.BackColor
                Return MyBase.BackColor
            End Get
            Set(value As Color)
                MyBase.BackColor = value
            End Set
        End Property
    End Class

    ' An editable combo box whose Properties hold its settings and drop-down list.
    Public Class ComboBoxEdit
        Inherits ComboBox

        Public ReadOnly Properties As Repository.RepositoryItemComboBox

        Public Sub New()
            Properties = New Repository.RepositoryItemComboBox(Me)
        End Sub
    End Class
End Namespace
