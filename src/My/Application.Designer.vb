Namespace My

    Partial Friend Class MyApplication

        ' The first command-line argument may name the form to open; frmCellValueList opens otherwise.
        Protected Overrides Sub OnCreateMainForm()
            If My.Application.CommandLineArgs.Count > 0 AndAlso My.Application.CommandLineArgs(0) = "frmCellValueListWithRowEditTemplate" Then
                Me.MainForm = New Global.PerCellEditors.frmCellValueListWithRowEditTemplate
            Else
                Me.MainForm = New Global.PerCellEditors.frmCellValueList
            End If
        End Sub

    End Class

End Namespace
