' Stand-in for the DevExpress WinForms controls: the tab control and its pages as thin subclasses
' of TabControl and TabPage, written from the program's callers.
Imports System.ComponentModel
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace XtraTab

    ''' <summary>The side the page headers are on.</summary>
    Public Enum TabHeaderLocation
        Top
        Right
    End Enum

    ''' <summary>Appearance of page headers and page areas.</summary>
    Public Class PageAppearance
        ''' <summary>The headers' font.</summary>
        Public ReadOnly Property Header As New AppearanceObject()
        ''' <summary>The page area's back colour.</summary>
        Public ReadOnly Property PageClient As New AppearanceObject()
    End Class

    ''' <summary>
    ''' A tab control showing its pages' captions (XtraTabPage.Text) in the header font of
    ''' AppearancePage.Header, on the side HeaderLocation says.
    ''' </summary>
    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize

        Private mHeaderLocation As TabHeaderLocation
        Private mMultiLine As DefaultBoolean = DefaultBoolean.Default
        Private mTabPageWidth As Integer

        Public Sub New()
            Me.SizeMode = TabSizeMode.Fixed
            AddHandler Me.AppearancePage.Header.Changed, AddressOf Me.ApplyHeaderFont
        End Sub

        ''' <summary>Stored only.</summary>
        Public Shadows ReadOnly Property Appearance As New AppearanceObject()
        Public ReadOnly Property AppearancePage As New PageAppearance()
        ''' <summary>Stored only.</summary>
        Public Property BorderStyle As BorderStyles
        ''' <summary>Stored only.</summary>
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel()

        Public Property HeaderLocation As TabHeaderLocation
            Get
                Return Me.mHeaderLocation
            End Get
            Set(value As TabHeaderLocation)
                Me.mHeaderLocation = value
                Me.Alignment = If(value = TabHeaderLocation.Right, TabAlignment.Right, TabAlignment.Top)
                Me.ApplyHeaderSize()
            End Set
        End Property

        ''' <summary>True lets headers wrap to more rows.</summary>
        Public Shadows Property MultiLine As DefaultBoolean
            Get
                Return Me.mMultiLine
            End Get
            Set(value As DefaultBoolean)
                Me.mMultiLine = value
                MyBase.Multiline = (value = DefaultBoolean.True)
            End Set
        End Property

        ''' <summary>The selected page; a page not yet added is ignored.</summary>
        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(Me.SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                If Me.TabPages.Contains(value) Then Me.SelectedTab = value
            End Set
        End Property

        ''' <summary>The length of each header along the header side.</summary>
        Public Property TabPageWidth As Integer
            Get
                Return Me.mTabPageWidth
            End Get
            Set(value As Integer)
                Me.mTabPageWidth = value
                Me.ApplyHeaderSize()
            End Set
        End Property

        Private Sub ApplyHeaderFont(sender As Object, e As EventArgs)
            If Me.AppearancePage.Header.Font IsNot Nothing Then
                Me.Font = Me.AppearancePage.Header.Font
                Me.ApplyHeaderSize()
            End If
        End Sub

        Private Sub ApplyHeaderSize()
            Dim thickness As Integer = Me.Font.Height + 12
            Dim length As Integer = If(Me.mTabPageWidth > 0, Me.mTabPageWidth, 120)
            Me.ItemSize = If(Me.Alignment = TabAlignment.Right, New Size(thickness, length), New Size(length, thickness))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A tab page; Text is its caption, Appearance.PageClient.BackColor its back colour.</summary>
    Public Class XtraTabPage
        Inherits TabPage

        Public Sub New()
            AddHandler Me.Appearance.PageClient.Changed, Sub() If Not Me.Appearance.PageClient.BackColor.IsEmpty Then Me.BackColor = Me.Appearance.PageClient.BackColor
        End Sub

        Public ReadOnly Property Appearance As New PageAppearance()
    End Class

End Namespace
