Public Class Dialog_Password
    ' OK_Button and Cancel_Button close the dialog with their DialogResult.
End Class
