' Stand-in for Crownwood.DotNetMagic.Controls.TabControl (commercial, not to be had here): only the
' selected page shows, filling the control, and selecting a page raises SelectionChanged. No tab
' strip is drawn: the wizard hides it (HideAlways) and moves between pages with its own buttons.
Namespace Controls
    Public Enum HideTabsModes
        HideAlways
    End Enum

    Public Class TabControl
        Inherits Control

        Private m_SelectedTab As TabPage

        Public Event SelectionChanged(ByVal sender As TabControl, ByVal oldPage As TabPage, ByVal newPage As TabPage)

        Public ReadOnly Property TabPages As New TabPageCollection(Me)
        Public Property OfficeDockSides As Boolean
        Public Property PositionTop As Boolean
        Public Property ShowDropSelect As Boolean
        Public Property TextTips As Boolean

        Public Property HideTabsMode As HideTabsModes

        Public Property SelectedTab As TabPage
            Get
                Return m_SelectedTab
            End Get
            Set(ByVal value As TabPage)
                Dim oldPage As TabPage = m_SelectedTab
                m_SelectedTab = value
                For Each page As TabPage In TabPages
                    page.Selected = page Is value
                    page.Visible = page.Selected
                Next
                PerformLayout()
                RaiseEvent SelectionChanged(Me, oldPage, value)
            End Set
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return TabPages.IndexOf(m_SelectedTab)
            End Get
            Set(ByVal value As Integer)
                If value >= 0 AndAlso value < TabPages.Count Then SelectedTab = TabPages(value)
            End Set
        End Property

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            For Each page As TabPage In TabPages
                page.Bounds = ClientRectangle
            Next
        End Sub
    End Class

    Public Class TabPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of TabPage)

        Private ReadOnly m_Owner As TabControl

        Friend Sub New(ByVal owner As TabControl)
            m_Owner = owner
        End Sub

        Public Sub AddRange(ByVal pages() As TabPage)
            For Each page As TabPage In pages
                Add(page)
            Next
        End Sub

        ''' <summary>The page whose Title is the given text, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal title As String) As TabPage
            Get
                For Each page As TabPage In Me
                    If page.Title = title Then Return page
                Next
                Return Nothing
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal page As TabPage)
            MyBase.InsertItem(index, page)
            page.Visible = page Is m_Owner.SelectedTab
            m_Owner.Controls.Add(page)
            If m_Owner.SelectedTab Is Nothing Then m_Owner.SelectedTab = page
        End Sub
    End Class
End Namespace
