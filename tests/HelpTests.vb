''' <summary>
''' Opens help from the menu and reads, by node keys, the texts of the tree's top-level topics and
''' of the children under Menus, Tools, Options, Tolerance.
''' </summary>
Public Class HelpTests

    <Fact>
    Public Sub ViewHelpOpensTheHelpTree()
        Dim strTolerance() As String = Nothing
        Dim strTopics() As String = Nothing
        Run(Sub()
                Main.msViewHelp.PerformClick()
                Dim frmHelp As gtmHelp = Application.OpenForms.OfType(Of gtmHelp).Single
                Try
                    strTopics = frmHelp.tvHelp.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray
                    strTolerance = frmHelp.tvHelp.Nodes("MenusNode").Nodes("ToolsNode").Nodes("OptionsNode").Nodes("ToleranceNode") _
                                       .Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray
                Finally
                    ' The help form is closed even if a lookup fails, so that it does not stay
                    ' open for later tests.
                    frmHelp.Close()
                End Try
            End Sub)
        Assert.Equal({"Introduction", "Grid View", "Menus", "Notes"}, strTopics)
        Assert.Equal(5, strTolerance.Length)
        Assert.StartsWith("This is how close", strTolerance(0))
    End Sub

End Class
