' Stand-in for the Janus Windows Forms controls (Janus.Windows.UI, .UI.Tab, .UI.Dock), which no
' package registry serves: tabs are a TabControl, and the panel manager docks the panels as the
' designer files lay them out.
Namespace Janus.Windows.UI

    Public Enum InheritableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum VisualStyle
        Standard
        Office2003
        Office2007
        Office2010
    End Enum

End Namespace

Namespace Janus.Windows.UI.Tab

    Public Class UITab
        Inherits TabControl
        Implements ISupportInitialize
        Public Property VisualStyleManager As Common.VisualStyleManager
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>A disabled page can't be selected.</summary>
        Protected Overrides Sub OnSelecting(e As TabControlCancelEventArgs)
            If e.TabPage IsNot Nothing AndAlso Not e.TabPage.Enabled Then e.Cancel = True
            MyBase.OnSelecting(e)
        End Sub
    End Class

    Public Class UITabPage
        Inherits TabPage

        ''' <summary>True when this page is the selected page of its tab control.</summary>
        Public Property Selected As Boolean
            Get
                Dim tabs As TabControl = TryCast(Parent, TabControl)
                Return tabs IsNot Nothing AndAlso tabs.SelectedTab Is Me
            End Get
            Set(value As Boolean)
                Dim tabs As TabControl = TryCast(Parent, TabControl)
                If value AndAlso tabs IsNot Nothing Then tabs.SelectedTab = Me
            End Set
        End Property
    End Class

End Namespace

Namespace Janus.Windows.UI.Dock

    Public Enum PanelDockStyle
        Left
        Right
        Top
        Bottom
        Fill
    End Enum

    Public Enum PanelGroupStyle
        HorizontalTiles
        VerticalTiles
        Tab
        OutlookNavigator
    End Enum

    Public Enum PanelInnerAreaStyle
        [Default]
        UseTheme
        Flat
        TabWithoutBorder
    End Enum

    Public Class UIPanelInnerContainer
        Inherits Panel
    End Class

    Public MustInherit Class UIPanelBase
        Inherits Panel
        Implements ISupportInitialize

        Public Property Id As Guid
        Public Property CaptionVisible As InheritableBoolean
        Public Property AllowResize As InheritableBoolean
        Public Property AutoHideButtonVisible As InheritableBoolean
        Public Property CloseButtonVisible As InheritableBoolean

        <Browsable(True)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property

        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UIPanel
        Inherits UIPanelBase

        Private mInnerContainer As UIPanelInnerContainer
        Public Property InnerAreaStyle As PanelInnerAreaStyle

        ''' <summary>The container of the panel's controls, filling the panel.</summary>
        Public Property InnerContainer As UIPanelInnerContainer
            Get
                Return mInnerContainer
            End Get
            Set(value As UIPanelInnerContainer)
                If mInnerContainer IsNot Nothing Then Controls.Remove(mInnerContainer)
                mInnerContainer = value
                If value IsNot Nothing Then
                    value.Dock = DockStyle.Fill
                    Controls.Add(value)
                End If
            End Set
        End Property
    End Class

    ''' <summary>A group of panels; with the Tab style each panel is one page of a tab control.</summary>
    Public Class UIPanelGroup
        Inherits UIPanelBase

        Private ReadOnly mTabs As New TabControl With {.Dock = DockStyle.Fill}
        Public ReadOnly Property Panels As New List(Of UIPanelBase)
        Public Property GroupStyle As PanelGroupStyle
        Public Property StaticGroup As Boolean
        ''' <summary>
        ''' Applied only in EndInit in this stub, so setting SelectedPanel later does not switch the
        ''' tab, unlike Janus, where it selects the panel.
        ''' </summary>
        Public Property SelectedPanel As UIPanelBase

        Public Overrides Sub EndInit()
            Controls.Clear()
            mTabs.TabPages.Clear()
            If GroupStyle = PanelGroupStyle.Tab Then
                Controls.Add(mTabs)
                For Each p As UIPanelBase In Panels
                    Dim page As New TabPage(p.Text)
                    p.Dock = DockStyle.Fill
                    page.Controls.Add(p)
                    mTabs.TabPages.Add(page)
                    If p Is SelectedPanel Then mTabs.SelectedTab = page
                Next
            Else
                For Each p As UIPanelBase In Panels
                    ' Every style other than Tab and VerticalTiles, OutlookNavigator included,
                    ' stacks the panels docked to the top here, while Janus draws OutlookNavigator
                    ' as a navigator bar.
                    p.Dock = If(GroupStyle = PanelGroupStyle.VerticalTiles, DockStyle.Left, DockStyle.Top)
                    Controls.Add(p)
                Next
            End If
        End Sub
    End Class

    ''' <summary>Docks the top-level panels in ContainerControl as the panel info says.</summary>
    Public Class UIPanelManager
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly mDock As New Dictionary(Of Guid, PanelDockStyle)
        Public Property ContainerControl As Control
        Public Property VisualStyleManager As Common.VisualStyleManager
        Public ReadOnly Property Panels As New List(Of UIPanelBase)

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub BeginPanelInfo()
            mDock.Clear()
        End Sub

        ''' <summary>
        ''' Size and visible are ignored in this stub, so panels keep the size and visibility the
        ''' designer gave them, whereas Janus sizes and hides each panel by this info.
        ''' </summary>
        Public Sub AddDockPanelInfo(id As Guid, dockStyle As PanelDockStyle, size As Size, visible As Boolean)
            mDock(id) = dockStyle
        End Sub

        Public Sub AddDockPanelInfo(id As Guid, groupStyle As PanelGroupStyle, dockStyle As PanelDockStyle, staticGroup As Boolean, size As Size, visible As Boolean)
            mDock(id) = dockStyle
        End Sub

        Public Sub AddDockPanelInfo(id As Guid, parentId As Guid, index As Integer, visible As Boolean)
        End Sub

        ''' <summary>
        ''' Floating panel info is ignored here, so such a panel is never docked by EndPanelInfo and
        ''' stays where the designer put it; Janus shows it in a floating window of its own.
        ''' </summary>
        Public Sub AddFloatingPanelInfo(id As Guid, location As Point, size As Size, visible As Boolean)
        End Sub

        Public Sub AddFloatingPanelInfo(id As Guid, groupStyle As PanelGroupStyle, staticGroup As Boolean, location As Point, size As Size, visible As Boolean)
        End Sub

        Public Sub EndPanelInfo()
            For Each p As UIPanelBase In Panels
                If mDock.ContainsKey(p.Id) Then
                    Select Case mDock(p.Id)
                        Case PanelDockStyle.Left : p.Dock = DockStyle.Left
                        Case PanelDockStyle.Right : p.Dock = DockStyle.Right
                        Case PanelDockStyle.Top : p.Dock = DockStyle.Top
                        Case PanelDockStyle.Bottom : p.Dock = DockStyle.Bottom
                        Case Else : p.Dock = DockStyle.Fill
                    End Select
                End If
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
