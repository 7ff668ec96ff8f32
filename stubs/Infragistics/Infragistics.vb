' Stand-in for the Infragistics UltraWinTabControl (a commercial control that can't be had here),
' built on Windows Forms: a header per tab and the selected tab's page shown beneath it. Selecting
' a tab, from code or by a click on its header, raises ActiveTabChanging (Cancel keeps the current
' tab) and then SelectedTabChanged; a disabled tab can't be selected. Appearance values are kept
' and draw nothing. Only the members the program calls are here.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default] = 0
        [True] = 1
        [False] = 2
    End Enum

    Public Class FontData
        Public Bold As DefaultableBoolean = DefaultableBoolean.Default
    End Class

    Public Class Appearance
        Public BackColor As Color
        Public BorderColor As Color
        Public BorderColor3DBase As Color
        Private ReadOnly oFontData As New FontData

        Public ReadOnly Property FontData() As FontData
            Get
                Return oFontData
            End Get
        End Property
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinTabControl

    Public Class UltraTabPageControl
        Inherits Panel
    End Class

    Public Class UltraTabSharedControlsPage
        Inherits UltraTabPageControl
    End Class

    Public Class UltraTab
        Public ActiveAppearance As Infragistics.Win.Appearance
        Public Key As String = ""
        Public TabPage As UltraTabPageControl
        Friend Owner As UltraTabControl
        Friend ReadOnly Header As New Button With {.FlatStyle = FlatStyle.Flat, .AutoSize = True, .TabStop = False}
        Private bEnabled As Boolean = True

        Public Sub New()
            AddHandler Header.Click, Sub() Selected = True
        End Sub

        Public Property Text() As String
            Get
                Return Header.Text
            End Get
            Set(ByVal value As String)
                Header.Text = value
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return bEnabled
            End Get
            Set(ByVal value As Boolean)
                bEnabled = value
                Header.Enabled = value
            End Set
        End Property

        Public Property Selected() As Boolean
            Get
                Return Owner IsNot Nothing AndAlso Owner.SelectedTab Is Me
            End Get
            Set(ByVal value As Boolean)
                If value AndAlso Owner IsNot Nothing Then Owner.SelectTab(Me)
            End Set
        End Property

        Public ReadOnly Property Index() As Integer
            Get
                Return Owner.Tabs.IndexOf(Me)
            End Get
        End Property
    End Class

    Public Class UltraTabsCollection
        Private ReadOnly oOwner As UltraTabControl
        Private ReadOnly oTabs As New List(Of UltraTab)

        Friend Sub New(ByVal oControl As UltraTabControl)
            oOwner = oControl
        End Sub

        Default Public ReadOnly Property Item(ByVal key As String) As UltraTab
            Get
                For Each oTab As UltraTab In oTabs
                    If String.Compare(oTab.Key, key, StringComparison.OrdinalIgnoreCase) = 0 Then Return oTab
                Next
                Throw New KeyNotFoundException("Key not found: " & key)
            End Get
        End Property

        Friend Function IndexOf(ByVal oTab As UltraTab) As Integer
            Return oTabs.IndexOf(oTab)
        End Function

        Public Sub AddRange(ByVal tabs() As UltraTab)
            For Each oTab As UltraTab In tabs
                oTab.Owner = oOwner
                oTabs.Add(oTab)
                oOwner.AddHeader(oTab)
            Next
            If oOwner.SelectedTab Is Nothing AndAlso oTabs.Count > 0 Then oOwner.ShowTab(oTabs(0))
        End Sub
    End Class

    Public Class ActiveTabChangingEventArgs
        Inherits CancelEventArgs

        Public ReadOnly Tab As UltraTab

        Public Sub New(ByVal oTab As UltraTab)
            Tab = oTab
        End Sub
    End Class

    Public Class SelectedTabChangedEventArgs
        Inherits EventArgs

        Public ReadOnly Tab As UltraTab
        Public ReadOnly PreviousSelectedTab As UltraTab

        Public Sub New(ByVal oTab As UltraTab, ByVal oPrevious As UltraTab)
            Tab = oTab
            PreviousSelectedTab = oPrevious
        End Sub
    End Class

    Public Class UltraTabControl
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>
        ''' The header strip is fixed at this height whatever the font, text or TabPadding, whereas
        ''' the real control sizes its tab headers from them.
        ''' </summary>
        Private Const iHeaderHeight As Integer = 24

        Public ActiveTabAppearance As Infragistics.Win.Appearance
        Public TabHeaderAreaAppearance As Infragistics.Win.Appearance
        Public SharedControlsPage As UltraTabSharedControlsPage
        ''' <summary>
        ''' TabPadding and SupportThemes are kept but never read, so they change nothing in layout
        ''' or drawing, unlike the real control.
        ''' </summary>
        Public TabPadding As Size
        Public SupportThemes As Boolean = True
        Private ReadOnly oTabs As UltraTabsCollection
        Private ReadOnly pnlHeaders As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = iHeaderHeight, .WrapContents = False}
        Private oSelected As UltraTab

        Public Event ActiveTabChanging(ByVal sender As Object, ByVal e As ActiveTabChangingEventArgs)
        Public Event SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs)

        Public Sub New()
            oTabs = New UltraTabsCollection(Me)
            Controls.Add(pnlHeaders)
        End Sub

        Public ReadOnly Property Tabs() As UltraTabsCollection
            Get
                Return oTabs
            End Get
        End Property

        Friend ReadOnly Property SelectedTab() As UltraTab
            Get
                Return oSelected
            End Get
        End Property

        Friend Sub AddHeader(ByVal oTab As UltraTab)
            pnlHeaders.Controls.Add(oTab.Header)
        End Sub

        Friend Sub SelectTab(ByVal oTab As UltraTab)
            If oTab Is oSelected OrElse Not oTab.Enabled Then Exit Sub
            Dim eChanging As New ActiveTabChangingEventArgs(oTab)
            RaiseEvent ActiveTabChanging(Me, eChanging)
            If eChanging.Cancel Then Exit Sub
            Dim oPrevious As UltraTab = oSelected
            ShowTab(oTab)
            RaiseEvent SelectedTabChanged(Me, New SelectedTabChangedEventArgs(oTab, oPrevious))
        End Sub

        Friend Sub ShowTab(ByVal oTab As UltraTab)
            oSelected = oTab
            For Each oHeader As Control In pnlHeaders.Controls
                oHeader.Font = New Font(Font, If(oHeader Is oTab.Header, FontStyle.Bold, FontStyle.Regular))
            Next
            For Each oPage As Control In Controls
                If TypeOf oPage Is UltraTabPageControl Then oPage.Visible = oPage Is oTab.TabPage
            Next
            LayoutPage()
        End Sub

        Private Sub LayoutPage()
            If oSelected Is Nothing OrElse oSelected.TabPage Is Nothing Then Exit Sub
            oSelected.TabPage.Bounds = New Rectangle(2, iHeaderHeight, Math.Max(0, Width - 4), Math.Max(0, Height - iHeaderHeight - 2))
            oSelected.TabPage.BringToFront()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            LayoutPage()
        End Sub

        ''' <summary>
        ''' BeginInit and EndInit do nothing, so tabs added during designer initialization are laid
        ''' out and the first one shown at once.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
