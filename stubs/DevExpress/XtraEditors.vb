' Stand-in for the DevExpress editors that the forms use (no registry serves them): plain WinForms
' controls with only the members that the designers and the code call, doing what those members say.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.Utils

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseTextOptions As Boolean
    End Class

    Public Class TextOptions
        Private ReadOnly owner As Control
        Private mHAlignment As HorzAlignment

        Friend Sub New(ByVal owner As Control)
            Me.owner = owner
        End Sub

        ' The alignment goes to the owner's own TextAlign.
        Public Property HAlignment As HorzAlignment
            Get
                Return mHAlignment
            End Get
            Set(ByVal value As HorzAlignment)
                mHAlignment = value
                If TypeOf owner Is TextBox Then
                    CType(owner, TextBox).TextAlign = {HorizontalAlignment.Left, HorizontalAlignment.Left, HorizontalAlignment.Center, HorizontalAlignment.Right}(value)
                ElseIf TypeOf owner Is Label Then
                    CType(owner, Label).TextAlign = {ContentAlignment.MiddleLeft, ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight}(value)
                End If
            End Set
        End Property
    End Class

    ' Font and colours are those of the control that owns the appearance.
    Public Class AppearanceObject
        Private ReadOnly owner As Control

        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As TextOptions

        Friend Sub New(ByVal owner As Control)
            Me.owner = owner
            TextOptions = New TextOptions(owner)
        End Sub

        Public Property Font As Font
            Get
                Return owner.Font
            End Get
            Set(ByVal value As Font)
                owner.Font = value
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return owner.ForeColor
            End Get
            Set(ByVal value As Color)
                owner.ForeColor = value
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return owner.BackColor
            End Get
            Set(ByVal value As Color)
                owner.BackColor = value
            End Set
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
        HotFlat
    End Enum

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Public MustInherit Class RepositoryItem
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Private ReadOnly owner As TextBox

        Public ReadOnly Property Appearance As AppearanceObject

        Friend Sub New(ByVal owner As TextBox)
            Me.owner = owner
            Appearance = New AppearanceObject(owner)
        End Sub

        Public Property PasswordChar As Char
            Get
                Return owner.PasswordChar
            End Get
            Set(ByVal value As Char)
                owner.PasswordChar = value
            End Set
        End Property
    End Class

    Public Class RepositoryItemProgressBar
        Inherits RepositoryItem

        ''' <summary>
        ''' ShowTitle is only stored in this stub and nothing draws text on the bar, unlike
        ''' DevExpress, where true shows the progress text on it.
        ''' </summary>
        Public Property ShowTitle As Boolean
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    Public Enum LabelAutoSizeMode
        [Default]
        None
    End Enum

    Public Class LabelControl
        Inherits Label

        Public ReadOnly Property Appearance As AppearanceObject

        Public Sub New()
            AutoSize = True
            Appearance = New AppearanceObject(Me)
        End Sub

        ' None keeps the size that the designer gives.
        Public Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return If(AutoSize, LabelAutoSizeMode.Default, LabelAutoSizeMode.None)
            End Get
            Set(ByVal value As LabelAutoSizeMode)
                AutoSize = value <> LabelAutoSizeMode.None
            End Set
        End Property

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return If(MyBase.BorderStyle = System.Windows.Forms.BorderStyle.None, BorderStyles.NoBorder, BorderStyles.Simple)
            End Get
            Set(ByVal value As BorderStyles)
                MyBase.BorderStyle = If(value <= BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property
    End Class

    Public Class TextEdit
        Inherits TextBox

        Public ReadOnly Property Properties As Repository.RepositoryItemTextEdit
        Public Property EnterMoveNextControl As Boolean

        Public Sub New()
            Properties = New Repository.RepositoryItemTextEdit(Me)
        End Sub

        ''' <summary>
        ''' EditValue is always the box's text here, so a number or date set into it comes back as a
        ''' String, unlike DevExpress, where EditValue keeps the object that was assigned.
        ''' </summary>
        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(ByVal value As Object)
                Text = Convert.ToString(value)
            End Set
        End Property

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If EnterMoveNextControl AndAlso e.KeyCode = Keys.Enter Then
                Parent.SelectNextControl(Me, True, True, True, True)
                e.Handled = True
            End If
            MyBase.OnKeyDown(e)
        End Sub
    End Class

    Public Class ProgressBarControl
        Inherits ProgressBar

        Public ReadOnly Property Properties As New Repository.RepositoryItemProgressBar

        ' The text is the position, in percent.
        Public Overrides Property Text As String
            Get
                Return Value.ToString()
            End Get
            Set(ByVal value As String)
                Me.Value = CInt(Val(value))
            End Set
        End Property
    End Class

    Public Class GroupControl
        Inherits GroupBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
