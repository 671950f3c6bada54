<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program's forms the way the program does, in the folder of the sample data that
''' the build copies next to the tests.
''' </summary>
Module Program

    Sub UseSampleData()
        Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        General.DataPath = "." & Path.DirectorySeparatorChar
    End Sub

    Function StartMain() As frmMain
        Dim f As frmMain

        UseSampleData()
        f = New frmMain
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Raises one of a control's events (OnClick, OnValidating...) as a user's action would.
    ''' </summary>
    Sub Raise(ByVal Control As Object, ByVal OnEvent As String, ByVal e As EventArgs)
        Control.GetType.GetMethod(OnEvent, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public, Nothing, New Type() {e.GetType}, Nothing).Invoke(Control, New Object() {e})
    End Sub

    ''' <summary>
    ''' Clicks X pixels into the text of the node of tvw that starts with Text, on its tab.
    ''' </summary>
    Sub ClickNode(ByVal tvw As TreeView, ByVal Text As String, Optional ByVal X As Integer = 2)
        Dim nde As TreeNode = FindNode(tvw.Nodes, Text)

        CType(tvw.Parent.Parent, TabControl).SelectedTab = tvw.Parent
        nde.EnsureVisible()
        Application.DoEvents()
        Cursor.Position = tvw.PointToScreen(New Drawing.Point(nde.Bounds.X + X, nde.Bounds.Y + 2))
        Raise(tvw, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The node whose text starts with Text among Nodes and their children.
    ''' </summary>
    Function FindNode(ByVal Nodes As TreeNodeCollection, ByVal Text As String) As TreeNode
        For Each Node As TreeNode In Nodes
            If Node.Text.StartsWith(Text) Then Return Node
            FindNode = FindNode(Node.Nodes, Text)
            If FindNode IsNot Nothing Then Exit Function
        Next
        Return Nothing
    End Function

    Public LastBox As String = ""

    ''' <summary>
    ''' Runs Action and closes each message box that it opens, keeping the box's caption and text
    ''' in LastBox.
    ''' </summary>
    Sub CloseBoxes(ByVal Action As Action)
        LastBox = ""
        Answering(Sub(Box)
                      If BoxText(Box) Is Nothing Then Exit Sub
                      LastBox = Box.Text & ": " & BoxText(Box)
                      Box.Close()
                  End Sub, Action)
    End Sub

    ''' <summary>
    ''' Does Act while a timer hands Answer each window opened over frmMain (message and input
    ''' boxes, reports), as a user at the screen would answer it.
    ''' </summary>
    Sub Answering(ByVal Answer As Action(Of Form), ByVal Act As Action)
        Dim T As New Timer

        T.Interval = 200
        AddHandler T.Tick, Sub()
                               For Each Frm As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If Not TypeOf Frm Is frmMain Then Answer(Frm)
                               Next
                           End Sub
        T.Start()
        Act()
        T.Dispose()
    End Sub

    ''' <summary>
    ''' The text of a message box (Mono's MessageBoxForm keeps it in msgbox_text), or Nothing for
    ''' another window.
    ''' </summary>
    Function BoxText(ByVal Frm As Form) As String
        Dim Field As Reflection.FieldInfo = Frm.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)

        If Field Is Nothing Then Return Nothing
        Return Field.GetValue(Frm)
    End Function

End Module
