' Builds a main menu with File and Edit popups and turns each menu selection into one of twelve
' public events. Each captioned item, and the Popup of both top-level items, is wired to one
' private handler. That handler picks the event by comparing the sender's Text with fixed
' captions. Callers subscribe to these events rather than to individual MenuItem objects, and the
' constructor builds the whole menu.
Imports System.Windows.Forms

Public Class CustomMenu
    Inherits MainMenu
    ''' <summary>
    ''' Each of these events is raised only from Menu_Click, with the selected menu item passed on
    ''' as sender.
    ''' </summary>
    Public Event FileClose_Click As ClickEventHandler
    Public Event FileOpen_Click As ClickEventHandler
    Public Event FileOverSave_Click As ClickEventHandler
    Public Event FileSave_Click As ClickEventHandler
    Public Event FileNew_Click As ClickEventHandler
    Public Event FileQuit_Click As ClickEventHandler
    Public Event Edit_Click As ClickEventHandler
    Public Event EditCut_Click As ClickEventHandler
    Public Event File_Click As ClickEventHandler
    Public Event EditCopy_Click As ClickEventHandler
    Public Event EditDelete_Click As ClickEventHandler
    Public Event EditPaste_Click As ClickEventHandler

    Public Sub New()
        SetInitialMenuItem()
    End Sub

    Private Sub SetInitialMenuItem()
        ' ファイルメニュー定義
        With MyBase.MenuItems.Add("ファイル(&F)", AddressOf Me.Menu_Click)
            Dim mi As MenuItem
            ' Popup is handled as well, so File_Click is raised each time the File menu opens,
            ' since it carries the same caption as the item's Click.
            AddHandler .Popup, AddressOf Menu_Click
            ' 新規作成
            mi = .MenuItems.Add("新規作成(&N)", New EventHandler(AddressOf Menu_Click))
            mi.Shortcut = Shortcut.CtrlN
            ' 開く
            mi = .MenuItems.Add("開く(&O)...", New EventHandler(AddressOf Menu_Click))
            mi.Shortcut = Shortcut.CtrlO
            ' 閉じる
            .MenuItems.Add("閉じる(&C)", New EventHandler(AddressOf Menu_Click))
            ' 上書き保存
            .MenuItems.Add("-")
            mi = .MenuItems.Add("上書き保存(&S)...", New EventHandler(AddressOf Menu_Click))
            mi.Shortcut = Shortcut.CtrlS
            ' 名前を付けて保存
            .MenuItems.Add("名前を付けて保存(&A)...", New EventHandler(AddressOf Menu_Click))
            ' 終了
            .MenuItems.Add("-")
            .MenuItems.Add("終了(&X)", New EventHandler(AddressOf Menu_Click))
        End With

        ' 編集メニュー定義
        With MyBase.MenuItems.Add("編集(&E)", New EventHandler(AddressOf Menu_Click))
            Dim mi As MenuItem
            AddHandler .Popup, AddressOf Menu_Click
            ' 切り取り
            mi = .MenuItems.Add("切り取り(&T)", New EventHandler(AddressOf Menu_Click))
            mi.Shortcut = Shortcut.CtrlX
            ' コピー
            mi = .MenuItems.Add("コピー(&C)", New EventHandler(AddressOf Menu_Click))
            mi.Shortcut = Shortcut.CtrlC
            ' 貼り付け
            mi = .MenuItems.Add("貼り付け(&P)", New EventHandler(AddressOf Menu_Click))
            mi.Shortcut = Shortcut.CtrlV
            ' 削除
            .MenuItems.Add("-")
            ' The "-" separator above gets no handler, so separators never reach Menu_Click or
            ' raise an event.
            .MenuItems.Add("削除(&D)", New EventHandler(AddressOf Menu_Click))
        End With
    End Sub

    ''' <summary>
    ''' The signature matches EventHandler, so Menu_Click can forward sender and e unchanged.
    ''' </summary>
    Public Delegate Sub ClickEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub Menu_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' CType throws if sender is not a MenuItem; every handler wired above is attached to a
        ' MenuItem.
        Dim selectedItem As MenuItem = CType(sender, MenuItem)
        ' Matching uses the exact caption, including the mnemonic and any "..." suffix, so
        ' changing a caption above without changing its Case here stops that event, and unmatched
        ' text falls through without raising anything.
        Select Case selectedItem.Text
            Case "ファイル(&F)"
                RaiseEvent File_Click(sender, e)
            Case "新規作成(&N)"
                RaiseEvent FileNew_Click(sender, e)
            Case "開く(&O)..."
                RaiseEvent FileOpen_Click(sender, e)
            Case "閉じる(&C)"
                RaiseEvent FileClose_Click(sender, e)
            Case "上書き保存(&S)..."
                ' For example, Ctrl+S clicks the "上書き保存(&S)..." item, and its Text selects this
                ' Case.
                RaiseEvent FileOverSave_Click(sender, e)
            Case "名前を付けて保存(&A)..."
                RaiseEvent FileSave_Click(sender, e)
            Case "終了(&X)"
                RaiseEvent FileQuit_Click(sender, e)
            Case "編集(&E)"
                RaiseEvent Edit_Click(sender, e)
            Case "切り取り(&T)"
                RaiseEvent EditCut_Click(sender, e)
            Case "コピー(&C)"
                RaiseEvent EditCopy_Click(sender, e)
            Case "貼り付け(&P)"
                RaiseEvent EditPaste_Click(sender, e)
            Case "削除(&D)"
                RaiseEvent EditDelete_Click(sender, e)
        End Select
    End Sub
End Class
