' Stand-in for the DevExpress WinForms controls: the shared appearance, format and look-and-feel
' settings the designers set, written from the program's callers.

Namespace Utils

    ''' <summary>Horizontal text alignment.</summary>
    Public Enum HorzAlignment
        [Default]
        Center
    End Enum

    ''' <summary>Vertical text alignment.</summary>
    Public Enum VertAlignment
        [Default]
        Center
    End Enum

    ''' <summary>A Boolean setting that can also be left at its default.</summary>
    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    ''' <summary>How a display format string is applied.</summary>
    Public Enum FormatType
        None
        Numeric
    End Enum

    ''' <summary>
    ''' A display format: <see cref="FormatString"/> is passed to the value's IFormattable.ToString.
    ''' </summary>
    Public Class FormatInfo
        Public Property FormatString As String = ""
        Public Property FormatType As FormatType

        ''' <summary>
        ''' Returns the value as text, formatted with <see cref="FormatString"/> when it has one
        ''' and the value can be formatted ("f0" and "g" show 4001230045.0 as "4001230045").
        ''' </summary>
        Public Function GetDisplayText(value As Object) As String
            If value Is Nothing Then Return ""
            Dim f As IFormattable = TryCast(value, IFormattable)
            If f IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.FormatString) Then Return f.ToString(Me.FormatString, Nothing)
            Return value.ToString()
        End Function
    End Class

    ''' <summary>Which settings of an <see cref="AppearanceObject"/> are in use (stored only).</summary>
    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseTextOptions As Boolean
    End Class

    ''' <summary>Text alignment of an <see cref="AppearanceObject"/>.</summary>
    Public Class TextOptions
        Private ReadOnly mOwner As AppearanceObject
        Private mHAlignment As HorzAlignment
        Private mVAlignment As VertAlignment

        Friend Sub New(owner As AppearanceObject)
            Me.mOwner = owner
        End Sub

        Public Property HAlignment As HorzAlignment
            Get
                Return Me.mHAlignment
            End Get
            Set(value As HorzAlignment)
                Me.mHAlignment = value
                Me.mOwner.OnChanged()
            End Set
        End Property

        Public Property VAlignment As VertAlignment
            Get
                Return Me.mVAlignment
            End Get
            Set(value As VertAlignment)
                Me.mVAlignment = value
                Me.mOwner.OnChanged()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Font, back colour and text alignment of a control or part of one. The control that owns
    ''' it applies the settings when <see cref="Changed"/> is raised.
    ''' </summary>
    Public Class AppearanceObject
        Private mFont As Font
        Private mBackColor As Color

        ''' <summary>Raised when the font, back colour or alignment is set.</summary>
        Public Event Changed As EventHandler

        Public Sub New()
            Me.TextOptions = New TextOptions(Me)
        End Sub

        Public ReadOnly Property Options As New AppearanceOptions()
        Public ReadOnly Property TextOptions As TextOptions

        Public Property Font As Font
            Get
                Return Me.mFont
            End Get
            Set(value As Font)
                Me.mFont = value
                Me.OnChanged()
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return Me.mBackColor
            End Get
            Set(value As Color)
                Me.mBackColor = value
                Me.OnChanged()
            End Set
        End Property

        Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace

Namespace Data

    ''' <summary>Sort direction of a grid column.</summary>
    Public Enum ColumnSortOrder
        None
        Ascending
    End Enum

End Namespace

Namespace LookAndFeel

    ''' <summary>Paint style of a control.</summary>
    Public Enum LookAndFeelStyle
        Flat
        Style3D
    End Enum

    ''' <summary>A control's look and feel (stored only).</summary>
    Public Class UserLookAndFeel
        Public Property Style As LookAndFeelStyle
        Public Property UseDefaultLookAndFeel As Boolean = True
    End Class

End Namespace
