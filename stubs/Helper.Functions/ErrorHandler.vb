' Stand-in for the maker's unpublished helper library (Helper.Functions._2005): the error display
' that the add-in calls as hfErrorDisplay.ErrorDisplay(ex, title).
Imports System.Windows.Forms

Namespace Helper.Functions._2005.ErrorHandling

    Public Class ErrorHandler

        ''' <summary>Shows the error's message to the user under the given title.</summary>
        Public Sub ErrorDisplay(ByVal ex As Exception, ByVal Title As String)
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

    End Class

End Namespace
