' The host program's part: a Form whose Menu is a CustomMenu, showing each event's name.
Module Example
    ''' <summary>
    ''' No caption or size is set, so the window is a bare form whose label fills the area below the
    ''' menu bar.
    ''' </summary>
    Sub Main()
        Dim form As New Form()
        Dim label As New Label()
        Dim menu As New CustomMenu.CustomMenu()
        label.Dock = DockStyle.Fill
        form.Controls.Add(label)
        form.Menu = menu
        ' Each handler overwrites the label, so it only ever shows the name of the most recently
        ' raised event.
        AddHandler menu.File_Click, Sub() label.Text = "File_Click"
        AddHandler menu.FileNew_Click, Sub() label.Text = "FileNew_Click"
        AddHandler menu.FileOpen_Click, Sub() label.Text = "FileOpen_Click"
        AddHandler menu.FileClose_Click, Sub() label.Text = "FileClose_Click"
        AddHandler menu.FileOverSave_Click, Sub() label.Text = "FileOverSave_Click"
        AddHandler menu.FileSave_Click, Sub() label.Text = "FileSave_Click"
        ' FileQuit closes the form instead of naming itself; closing the form given to
        ' Application.Run ends that call, and with it Main.
        AddHandler menu.FileQuit_Click, Sub() form.Close()
        AddHandler menu.Edit_Click, Sub() label.Text = "Edit_Click"
        AddHandler menu.EditCut_Click, Sub() label.Text = "EditCut_Click"
        AddHandler menu.EditCopy_Click, Sub() label.Text = "EditCopy_Click"
        AddHandler menu.EditPaste_Click, Sub() label.Text = "EditPaste_Click"
        AddHandler menu.EditDelete_Click, Sub() label.Text = "EditDelete_Click"
        Application.Run(form)
    End Sub
End Module
