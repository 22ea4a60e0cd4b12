Public Class Dialog_rules
    ' OK_Button and Cancel_Button close the dialog with their DialogResult.
End Class
