Module CenterFormOnParent
    Public Sub CenterOnParentForm(ByVal ParentForm As Form, ByVal FormToCenter As Form)

        FormToCenter.Location = New Point(ParentForm.Location.X + ParentForm.Width - ((2.9 * FormToCenter.Width) / 2), ParentForm.Location.Y + ParentForm.Height - ((3.2 * FormToCenter.Height) / 2))
        FormToCenter.StartPosition = FormStartPosition.Manual
        FormToCenter.Show()
        FormToCenter.BringToFront()

    End Sub
End Module
