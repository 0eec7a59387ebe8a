''' <summary>
''' Checks a CustomMenu's item layout and that each clickable item raises exactly its own event. The
''' constructor uses reflection to attach one recording handler to every ClickEventHandler event,
''' and each handler appends (event name, sender) to the shared raised list. The layout test
''' attaches the menu to a Form and flattens the top items and their children into
''' text-plus-shortcut strings. The click tests clear raised before each PerformClick and then
''' compare it with a single expected entry.
''' </summary>
Public Class CustomMenuTests
    Private ReadOnly menu As New CustomMenu()
    ' Each raised event as (event name, sender), from handlers on all 12 events.
    Private ReadOnly raised As New List(Of Tuple(Of String, Object))

    Public Sub New()
        For Each ev In GetType(CustomMenu).GetEvents()
            ' Only events typed as ClickEventHandler are hooked, so any other event on CustomMenu
            ' goes unrecorded.
            If ev.EventHandlerType Is GetType(CustomMenu.ClickEventHandler) Then
                ' The name is read into a local here, so each handler records the plain string of
                ' the event it was added to.
                Dim name = ev.Name
                ev.AddEventHandler(menu, New CustomMenu.ClickEventHandler(Sub(sender, e) raised.Add(Tuple.Create(name, sender))))
            End If
        Next
    End Sub

    <Fact>
    Public Sub FormShowsBothMenusWithSeparatorsAndShortcuts()
        Dim form As New Form()
        form.Menu = menu
        Dim shown As New List(Of String)
        For Each top As MenuItem In form.Menu.MenuItems
            shown.Add(top.Text)
            For Each item As MenuItem In top.MenuItems
                ' Shortcut.ToString gives enum names such as CtrlN, and None for items without
                ' one, including separators whose Text is "-".
                shown.Add("  " & item.Text & " " & item.Shortcut.ToString())
            Next
        Next
        Assert.Equal({"ファイル(&F)", "  新規作成(&N) CtrlN", "  開く(&O)... CtrlO", "  閉じる(&C) None", "  - None",
                      "  上書き保存(&S)... CtrlS", "  名前を付けて保存(&A)... None", "  - None", "  終了(&X) None",
                      "編集(&E)", "  切り取り(&T) CtrlX", "  コピー(&C) CtrlC", "  貼り付け(&P) CtrlV", "  - None", "  削除(&D) None"}, shown)
    End Sub

    <Fact>
    Public Sub EachFileItemRaisesItsOwnEventOnce()
        AssertEachItemRaisesItsOwnEvent(menu.MenuItems(0), {"File_Click", "FileNew_Click", "FileOpen_Click",
            "FileClose_Click", "FileOverSave_Click", "FileSave_Click", "FileQuit_Click"})
    End Sub

    <Fact>
    Public Sub EachEditItemRaisesItsOwnEventOnce()
        AssertEachItemRaisesItsOwnEvent(menu.MenuItems(1), {"Edit_Click", "EditCut_Click", "EditCopy_Click",
            "EditPaste_Click", "EditDelete_Click"})
    End Sub

    ' Clicks the menu, then each of its items but the separators; names() gives the event each must raise.
    Private Sub AssertEachItemRaisesItsOwnEvent(ByVal top As MenuItem, ByVal names As String())
        ' The top item comes first, then its children without separators, so index i matches
        ' names(i): for File, 8 children minus 2 separators plus the top item makes 7, matching 7
        ' names.
        Dim items = {top}.Concat(top.MenuItems.Cast(Of MenuItem)().Where(Function(item) item.Text <> "-")).ToArray()
        For i = 0 To items.Length - 1
            ' Clearing before every click keeps entries from earlier clicks out of this
            ' comparison.
            raised.Clear()
            items(i).PerformClick()
            ' Comparing with a one-element array fails if the click raised nothing, raised more
            ' than once, named another event, or passed another sender.
            Assert.Equal({Tuple.Create(names(i), CObj(items(i)))}, raised)
        Next
    End Sub
End Class
