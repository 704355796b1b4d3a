' Stand-in for Crownwood.DotNetMagic.Controls.TabControl (commercial, not to be had here): only the
' selected page shows, filling the control, and selecting a page raises SelectionChanged. A tab
' strip of page titles is drawn at the top unless HideTabsMode is HideAlways.
Namespace Controls
    Public Enum HideTabsModes
        ShowAlways
        HideAlways
    End Enum

    Public Class TabControl
        Inherits Control

        Private Const StripHeight As Integer = 22
        Private m_SelectedTab As TabPage
        Private m_HideTabsMode As HideTabsModes = HideTabsModes.ShowAlways

        Public Event SelectionChanged(ByVal sender As TabControl, ByVal oldPage As TabPage, ByVal newPage As TabPage)

        Public ReadOnly Property TabPages As New TabPageCollection(Me)
        Public Property OfficeDockSides As Boolean
        Public Property PositionTop As Boolean
        Public Property ShowDropSelect As Boolean
        Public Property TextTips As Boolean

        Public Property HideTabsMode As HideTabsModes
            Get
                Return m_HideTabsMode
            End Get
            Set(ByVal value As HideTabsModes)
                m_HideTabsMode = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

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
                Invalidate()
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

        Private ReadOnly Property StripShown As Boolean
            Get
                Return m_HideTabsMode <> HideTabsModes.HideAlways
            End Get
        End Property

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim top As Integer = If(StripShown, StripHeight, 0)
            For Each page As TabPage In TabPages
                page.Bounds = New Rectangle(0, top, Width, Math.Max(0, Height - top))
            Next
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not StripShown Then Return
            Dim x As Integer = 0
            For Each page As TabPage In TabPages
                Dim w As Integer = TextRenderer.MeasureText(page.Title, Font).Width + 12
                Dim r As New Rectangle(x, 0, w, StripHeight - 1)
                If page Is m_SelectedTab Then e.Graphics.FillRectangle(SystemBrushes.ControlLightLight, r)
                e.Graphics.DrawRectangle(SystemPens.ControlDark, r)
                TextRenderer.DrawText(e.Graphics, page.Title, Font, r, ForeColor)
                x += w
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If Not StripShown OrElse e.Y >= StripHeight Then Return
            Dim x As Integer = 0
            For Each page As TabPage In TabPages
                x += TextRenderer.MeasureText(page.Title, Font).Width + 12
                If e.X < x Then
                    SelectedTab = page
                    Return
                End If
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
