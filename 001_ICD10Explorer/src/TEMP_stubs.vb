' TEMPORARY, dropped at merge: empty stand-ins for the subs that issues 3 and 4 provide, so that
' this branch builds.
Partial Public Class frmMain

    ' TEMPORARY, dropped at merge (issue 3 ends a search in progress here).
    Private Sub ClearSearch()
    End Sub

    ' TEMPORARY, dropped at merge (issue 4 loads the index tabs for CurrYear here).
    Private Sub LoadIndexes()
    End Sub

End Class
