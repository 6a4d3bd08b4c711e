' Stand-in for the DevExpress WinForms controls: the editors (buttons, labels, progress bar, spin
' edit) as thin subclasses of the matching WinForms controls, written from the program's callers.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace XtraEditors

    ''' <summary>Where a <see cref="SimpleButton"/> shows its image.</summary>
    Public Enum ImageLocation
        [Default]
        MiddleCenter
    End Enum

    ''' <summary>How a <see cref="LabelControl"/> sizes itself.</summary>
    Public Enum LabelAutoSizeMode
        [Default]
        None
    End Enum

    ''' <summary>The comparison a <see cref="FormatConditionRuleValue"/> makes.</summary>
    Public Enum FormatCondition
        None
        Equal
    End Enum

    ''' <summary>A user control (base of the number pad).</summary>
    Public Class XtraUserControl
        Inherits UserControl
    End Class

    ''' <summary>
    ''' A button whose <see cref="Appearance"/>.Font is its font. Click, MouseUp, Image and
    ''' DialogResult are the Button's own.
    ''' </summary>
    Public Class SimpleButton
        Inherits Button

        Private mAllowFocus As Boolean = True
        Private mImageLocation As ImageLocation

        Public Sub New()
            AddHandler Me.Appearance.Changed, Sub() If Me.Appearance.Font IsNot Nothing Then Me.Font = Me.Appearance.Font
        End Sub

        ''' <summary>The button's font (and stored settings).</summary>
        Public ReadOnly Property Appearance As New AppearanceObject()

        ''' <summary>False keeps the button from taking focus when pressed.</summary>
        Public Property AllowFocus As Boolean
            Get
                Return Me.mAllowFocus
            End Get
            Set(value As Boolean)
                Me.mAllowFocus = value
                Me.SetStyle(ControlStyles.Selectable, value)
            End Set
        End Property

        ''' <summary>Where the image is shown; MiddleCenter centres it.</summary>
        Public Property ImageLocation As ImageLocation
            Get
                Return Me.mImageLocation
            End Get
            Set(value As ImageLocation)
                Me.mImageLocation = value
                If value = ImageLocation.MiddleCenter Then Me.ImageAlign = ContentAlignment.MiddleCenter
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A label whose <see cref="Appearance"/> gives its font, back colour and (centred) alignment.
    ''' </summary>
    Public Class LabelControl
        Inherits Label

        Private mBorderStyle As BorderStyles

        Public Sub New()
            AddHandler Me.Appearance.Changed, AddressOf Me.ApplyAppearance
        End Sub

        Public ReadOnly Property Appearance As New AppearanceObject()

        ''' <summary>Stored only.</summary>
        Public Shadows Property AutoSizeMode As LabelAutoSizeMode

        ''' <summary>NoBorder draws no border.</summary>
        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return Me.mBorderStyle
            End Get
            Set(value As BorderStyles)
                Me.mBorderStyle = value
                If value = BorderStyles.NoBorder Then MyBase.BorderStyle = System.Windows.Forms.BorderStyle.None
            End Set
        End Property

        Private Sub ApplyAppearance(sender As Object, e As EventArgs)
            If Me.Appearance.Font IsNot Nothing Then Me.Font = Me.Appearance.Font
            If Not Me.Appearance.BackColor.IsEmpty Then Me.BackColor = Me.Appearance.BackColor
            Me.TextAlign = If(Me.Appearance.TextOptions.HAlignment = HorzAlignment.Center, ContentAlignment.MiddleCenter, ContentAlignment.MiddleLeft)
        End Sub
    End Class

    ''' <summary>
    ''' A bar filled to <see cref="Position"/> out of Properties.Maximum, with the percentage
    ''' written on it when Properties.ShowTitle is set.
    ''' </summary>
    Public Class ProgressBarControl
        Inherits Control

        Private mPosition As Integer

        Public Sub New()
            Me.Properties = New Repository.RepositoryItemProgressBar(Me)
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        End Sub

        Public ReadOnly Property Properties As Repository.RepositoryItemProgressBar

        ''' <summary>The bar's value, kept between 0 and Properties.Maximum.</summary>
        Public Property Position As Integer
            Get
                Return Me.mPosition
            End Get
            Set(value As Integer)
                Me.mPosition = Math.Max(0, Math.Min(Me.Properties.Maximum, value))
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>The <see cref="Position"/> as an object.</summary>
        Public Property EditValue As Object
            Get
                Return Me.Position
            End Get
            Set(value As Object)
                Me.Position = CInt(value)
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r As Rectangle = Me.ClientRectangle
            e.Graphics.Clear(SystemColors.Window)
            Dim pct As Integer = If(Me.Properties.Maximum > 0, CInt(Me.mPosition * 100L \ Me.Properties.Maximum), 0)
            e.Graphics.FillRectangle(Brushes.SteelBlue, r.X, r.Y, r.Width * pct \ 100, r.Height)
            If Me.Properties.ShowTitle Then
                TextRenderer.DrawText(e.Graphics, pct & "%", Me.Font, r, Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
            ControlPaint.DrawBorder(e.Graphics, r, SystemColors.ControlDark, ButtonBorderStyle.Solid)
        End Sub
    End Class

    ''' <summary>
    ''' A numeric up-down holding a Decimal <see cref="Value"/> between Properties.MinValue and
    ''' Properties.MaxValue.
    ''' </summary>
    Public Class SpinEdit
        Inherits NumericUpDown

        Public Sub New()
            Me.Properties = New Repository.RepositoryItemSpinEdit(Me)
        End Sub

        Public ReadOnly Property Properties As Repository.RepositoryItemSpinEdit

        ''' <summary>The value, kept between MinValue and MaxValue.</summary>
        Public Shadows Property Value As Decimal
            Get
                Return MyBase.Value
            End Get
            Set(value As Decimal)
                MyBase.Value = Math.Max(Me.Minimum, Math.Min(Me.Maximum, value))
            End Set
        End Property

        ''' <summary>The <see cref="Value"/> as an object.</summary>
        Public Property EditValue As Object
            Get
                Return Me.Value
            End Get
            Set(value As Object)
                Me.Value = Convert.ToDecimal(value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A format rule condition: met when the value equals <see cref="Value1"/>, compared as
    ''' numbers when both are numbers (an enum value 1 equals a Short 1).
    ''' </summary>
    Public Class FormatConditionRuleValue
        ''' <summary>The back colour given to a row that meets the condition.</summary>
        Public ReadOnly Property Appearance As New AppearanceObject()
        Public Property Condition As FormatCondition
        Public Property Value1 As Object

        ''' <summary>True when <paramref name="value"/> meets the condition.</summary>
        Public Function IsMet(value As Object) As Boolean
            If Me.Condition <> FormatCondition.Equal OrElse value Is Nothing OrElse Me.Value1 Is Nothing Then Return False
            Try
                Return Convert.ToDecimal(value) = Convert.ToDecimal(Me.Value1)
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                Return Object.Equals(value, Me.Value1)
            End Try
        End Function
    End Class

    ''' <summary>A mask (stored only).</summary>
    Public Class MaskProperties
        Public Property EditMask As String = ""
    End Class

End Namespace

Namespace XtraEditors.Controls

    ''' <summary>Border style of an editor.</summary>
    Public Enum BorderStyles
        [Default]
        NoBorder
    End Enum

    ''' <summary>A button of an editor (stored only).</summary>
    Public Class EditorButton
    End Class

End Namespace

Namespace XtraEditors.Repository

    ''' <summary>Settings of a <see cref="ProgressBarControl"/>.</summary>
    Public Class RepositoryItemProgressBar
        Implements ISupportInitialize

        Private ReadOnly mOwner As ProgressBarControl
        Private mMaximum As Integer = 100

        Friend Sub New(owner As ProgressBarControl)
            Me.mOwner = owner
        End Sub

        ''' <summary>The full value; setting it keeps the owner's Position within it.</summary>
        Public Property Maximum As Integer
            Get
                Return Me.mMaximum
            End Get
            Set(value As Integer)
                Me.mMaximum = Math.Max(0, value)
                Me.mOwner.Position = Me.mOwner.Position
            End Set
        End Property

        ''' <summary>Shows the percentage on the bar.</summary>
        Public Property ShowTitle As Boolean
        Public Property [Step] As Integer = 10

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Settings of a <see cref="SpinEdit"/>.</summary>
    Public Class RepositoryItemSpinEdit
        Implements ISupportInitialize

        Private ReadOnly mOwner As SpinEdit

        Friend Sub New(owner As SpinEdit)
            Me.mOwner = owner
            AddHandler Me.Appearance.Changed, Sub() If Me.Appearance.Font IsNot Nothing Then owner.Font = Me.Appearance.Font
        End Sub

        ''' <summary>The editor's font.</summary>
        Public ReadOnly Property Appearance As New AppearanceObject()
        Public ReadOnly Property Buttons As New List(Of EditorButton)()
        Public ReadOnly Property DisplayFormat As New FormatInfo()
        Public Property IsFloatValue As Boolean = True
        Public ReadOnly Property Mask As New MaskProperties()

        Public Property MaxValue As Decimal
            Get
                Return Me.mOwner.Maximum
            End Get
            Set(value As Decimal)
                Me.mOwner.Maximum = value
            End Set
        End Property

        Public Property MinValue As Decimal
            Get
                Return Me.mOwner.Minimum
            End Get
            Set(value As Decimal)
                Me.mOwner.Minimum = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
