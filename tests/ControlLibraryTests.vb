Imports System.Runtime.InteropServices
Imports ControlLibrary
Imports Xunit

''' <summary>
''' xUnit builds a new instance per test, so each test starts with its own shown form and empty
''' list, and Dispose throws them away.
''' </summary>
Public Class ControlLibraryTests
    Implements IDisposable

    Private ReadOnly Form As New Form With {.Size = New Size(400, 200)}
    Private ReadOnly List As New ComboList With {.AutoScroll = True, .Size = New Size(300, 120)}
    ''' <summary>
    ''' Each event is logged as kind, line index and combo index, so tests can compare both order
    ''' and positions.
    ''' </summary>
    Private ReadOnly Events As New List(Of String)

    Public Sub New()
        Form.Controls.Add(List)
        Form.Show()
        AddHandler List.Combo_Add, Sub(ByRef p As ComboList.ComboPos, e As EventArgs) Events.Add($"add {p.Lin.Index} {p.Ind}")
        AddHandler List.Combo_Removed, Sub(ByRef p As ComboList.ComboPos, e As EventArgs) Events.Add($"removed {p.Lin.Index} {p.Ind}")
        AddHandler List.Combo_IndexChanged, Sub(ByRef p As ComboList.ComboPos, e As EventArgs) Events.Add($"index {p.Lin.Index} {p.Ind}")
        AddHandler List.Combo_TextChanged, Sub(ByRef p As ComboList.ComboPos, e As EventArgs) Events.Add($"text {p.Lin.Index} {p.Ind}")
        ' As the main window does: the last combo of a line stays.
        AddHandler List.Combo_Removing,
            Sub(ByRef p As ComboList.ComboPos, ByRef Cancel As Boolean)
                Events.Add($"removing {p.Lin.Index} {p.Ind}")
                ' Cancelling when only one combo is left keeps every line non-empty; the
                ' context-menu test relies on this.
                If p.Lin.ComboCount = 1 Then Cancel = True
            End Sub
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
    End Sub

    <DllImport("libX11")>
    Private Shared Function XOpenDisplay(name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11")>
    Private Shared Function XSetInputFocus(display As IntPtr, window As IntPtr, revertTo As Integer, time As IntPtr) As Integer
    End Function
    <DllImport("libX11")>
    Private Shared Function XCloseDisplay(display As IntPtr) As Integer
    End Function

    Private Shared Sub ClickMenu(combo As LimitCombo, text As String)
        combo.ContextMenuStrip.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = text).PerformClick()
    End Sub

    <Fact>
    Public Sub LinesStackAtTheIntervalAndCloseTheGap()
        Dim lines = Enumerable.Range(0, 3).Select(Function(i) List.Lines.Add).ToArray
        Dim combos = lines.Select(Function(l) l.AddCombo(-1)).ToArray
        ' The rows fit top = interval + row × (interval + 20): 10, 40, 70 with the starting
        ' interval of 10, and 5, 30, 55 once it is 5.
        Assert.Equal({10, 40, 70}, combos.Select(Function(c) c.Top).ToArray)
        ' Removing a line closes the gap: later lines move up and take the lower index, and the
        ' removed line's combos are disposed and leave the list's controls.
        List.Lines.Remove(1)
        Assert.Same(lines(2), List.Lines(1))
        Assert.Equal(1, lines(2).Index)
        Assert.Equal({10, 40}, {combos(0).Top, combos(2).Top})
        Assert.True(combos(1).IsDisposed)
        Assert.DoesNotContain(combos(1), List.Controls.Cast(Of Control))
        Dim first = List.Lines.Add(0).AddCombo(-1)
        Assert.Equal({10, 40, 70}, {first.Top, combos(0).Top, combos(2).Top})
        List.Lines.IntervalValue = 5
        Assert.Equal({5, 30, 55}, {first.Top, combos(0).Top, combos(2).Top})
        ' A combo added to a scrolled list lines up with its row.
        List.Lines.Add().AddCombo(-1) : List.Lines.Add().AddCombo(-1)
        List.AutoScrollPosition = New Point(0, 20)
        Assert.True(combos(0).Top < 30)
        ' Scrolling by 20 moved the existing combos up, so a new combo must be placed with the
        ' scroll offset applied rather than at its unscrolled row.
        Assert.Equal(combos(0).Top, lines(0).AddCombo(-1).Top)
    End Sub

    <Fact>
    Public Sub AddInsertRemoveKeepPositionsAndRaiseEvents()
        List.Lines.Add()
        Dim line = List.Lines.Add
        Dim a = line.AddCombo(-1), b = line.AddCombo(-1), m = line.InsertCombo(1, -1)
        ' Events report the index at which each combo was placed; m goes in at 1, ahead of b.
        Assert.Equal({"add 1 0", "add 1 1", "add 1 1"}, Events)
        Assert.Equal({a, m, b}, Enumerable.Range(0, line.ComboCount).Select(Function(i) line.Combos(i)))
        Assert.True(a.Left < m.Left AndAlso m.Left < b.Left)
        Events.Clear()
        line.RemoveCombo(0)
        ' RemoveCombo raises only Combo_Removed; Combo_Removing comes from the context-menu path,
        ' as the later test shows.
        Assert.Equal({"removed 1 0"}, Events)
        Assert.Equal({m, b}, {line.Combos(0), line.Combos(1)})
        Assert.Equal(a.Left, m.Left)
        Assert.True(a.IsDisposed)
        Events.Clear()
        b.Items.Add("x")
        b.SelectedIndex = 0
        m.Text = "y"
        ' After the removal m is at 0 and b at 1; events carry the current index, and changing m's
        ' text raises no index event.
        Assert.Contains("index 1 1", Events)
        Assert.Contains("text 1 0", Events)
        Assert.DoesNotContain("index 1 0", Events)
    End Sub

    <Fact>
    Public Sub NewComboCarriesTheLineDefaults()
        Dim line = List.Lines.Add
        Assert.True(line.EnableContextMenu)
        Assert.Equal(ComboBoxStyle.DropDown, line.AddCombo(-1).DropDownStyle)
        line.DefaultComboItems.AddRange({"a", "", "b"})
        line.DefaultDropDownStyle = ComboBoxStyle.DropDownList
        line.DefaultForbiddenString = New List(Of Char) From {"?"c}
        line.DefaultToolTipText = "提示"
        Dim combo = line.AddCombo(-1)
        line.DefaultComboItems.Clear()
        ' Items are copied at creation, so clearing the defaults later leaves the combo's items;
        ' the forbidden list, by contrast, is the same object.
        Assert.Equal({"a", "", "b"}, combo.Items.Cast(Of String))
        Assert.Equal(ComboBoxStyle.DropDownList, combo.DropDownStyle)
        Assert.Same(line.DefaultForbiddenString, combo.ForbiddenString)
        Assert.Equal("提示", combo.ToolTipText)
        Assert.Equal(-1, combo.SelectedIndex)
        Assert.Null(combo.Tag)
    End Sub

    <Fact>
    Public Sub ContextMenuAddsAndRemovesUnlessCancelled()
        Dim line = List.Lines.Add
        Dim a = line.AddCombo(-1), b = line.AddCombo(-1)
        Events.Clear()
        ClickMenu(a, "添加")
        Assert.Equal({"add 0 1"}, Events)
        ' 添加 inserts after the clicked combo, moving b from 1 to 2.
        Assert.Equal({a, b}, {line.Combos(0), line.Combos(2)})
        Events.Clear()
        ClickMenu(a, "删除")
        ClickMenu(b, "删除")
        ' Each menu removal raises Removing then Removed; after a goes, b sits at index 1.
        Assert.Equal({"removing 0 0", "removed 0 0", "removing 0 1", "removed 0 1"}, Events)
        Dim last = line.Combos(0)
        Events.Clear()
        ClickMenu(last, "删除")
        ' Only one combo is left, so the handler cancels and nothing is removed.
        Assert.Equal({"removing 0 0"}, Events)
        Assert.Same(last, line.Combos(0))

        last.ContextMenuStrip.Show(last, Point.Empty)
        Assert.True(last.ContextMenuStrip.Visible)
        last.ContextMenuStrip.Close()
        line.EnableContextMenu = False
        last.ContextMenuStrip.Show(last, Point.Empty)
        ' With EnableContextMenu off, showing the menu is expected to leave it hidden.
        Assert.False(last.ContextMenuStrip.Visible)
    End Sub

    <Fact>
    Public Sub ClearRaisesNothing()
        Dim line = List.Lines.Add
        Dim combos = {line.AddCombo(-1), line.AddCombo(-1)}
        Events.Clear()
        line.Clear()
        Assert.Equal(0, line.ComboCount)
        ' Clear disposes the combos without raising any event, unlike RemoveCombo.
        Assert.Empty(Events)
        Assert.All(combos, Sub(c) Assert.True(c.IsDisposed))
        Assert.Empty(List.Controls)
    End Sub

    <Fact>
    Public Sub ForbiddenCharactersAreRefusedWhenTyped()
        Dim line = List.Lines.Add
        line.DefaultForbiddenString = New List(Of Char) From {"/"c}
        Dim limited = line.AddCombo(-1)
        ' limited already holds its own reference to the list, so replacing the default afterwards
        ' does not touch it.
        line.DefaultForbiddenString = Nothing
        Dim free = line.AddCombo(-1)
        ' The test's Xvfb has no window manager to give the form the X input focus that typed keys
        ' go to.
        Dim display = XOpenDisplay(IntPtr.Zero)
        ' 2 is Xlib's RevertToParent and a zero time its CurrentTime.
        XSetInputFocus(display, Form.Handle, 2, IntPtr.Zero)
        XCloseDisplay(display)
        For Each combo In {limited, free}
            combo.Focus()
            ' SendWait goes through the normal key path, so the filter sees each typed character.
            SendKeys.SendWait("a/b")
        Next
        Assert.Equal("ab", limited.Text)
        Assert.Equal("a/b", free.Text)
        ' Text set in code bypasses the filter.
        limited.Text = "c/d"
        Assert.Equal("c/d", limited.Text)
    End Sub
End Class
