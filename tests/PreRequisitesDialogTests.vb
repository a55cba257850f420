''' <summary>
''' Checks that OK and Cancel each end DisplayXPpreRequisitesDlg with their own result: for each one
''' a new dialog and a 100 ms timer are made, the timer presses the matching button on its first
''' tick while ShowDialog's modal loop runs, and on any later tick it closes the dialog, so a
''' missing result fails the assertion instead of hanging.
''' </summary>
Public Class PreRequisitesDialogTests
    Inherits JobTest

    <Fact>
    Public Sub EachButtonEndsTheDialogWithItsResult()
        For Each expected As DialogResult In {DialogResult.OK, DialogResult.Cancel}
            Using dialog As New DisplayXPpreRequisitesDlg(), timer As New Timer With {.Interval = 100}
                Dim ticks As Integer = 0
                ' The button is pressed on the first tick; a dialog still open on the next is closed, so no test hangs.
                AddHandler timer.Tick, Sub()
                                           ticks += 1
                                           If ticks > 1 Then
                                               dialog.Close()
                                           ElseIf expected = DialogResult.OK Then
                                               dialog.OK_Button.PerformClick()
                                           Else
                                               dialog.Cancel_Button.PerformClick()
                                           End If
                                       End Sub
                timer.Start()
                Assert.Equal(expected, dialog.ShowDialog())
            End Using
        Next
    End Sub

End Class
