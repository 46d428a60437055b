' Stand-in for CStatus_Form of the host ERP's form library sys_InheritsForm (not available here):
' the form modes the screens keep in a variable and compare.
Namespace sys_InheritsForm
    Public Class CStatus_Form
        ''' <summary>Every mode name the screens use; the screens only compare them, so each has its own value.</summary>
        Public Enum Status_Form
            [Nothing] = 0
            aaAdd = 1
            aaModify = 2
            aaView = 3
            aaSave = 4
            AddNew_Mode = 5
            Edit_Mode = 6
            ReadOnly_Mode = 7
            Saved_Mode = 8
            NewMode = 9
            EditMode = 10
            ViewMode = 11
            SaveMode = 12
            Edit = 13
            [ReadOnly] = 14
            Save = 15
        End Enum
    End Class
End Namespace
