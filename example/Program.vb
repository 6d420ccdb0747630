''' <summary>
''' Shows the three parts' settings in a PropertyGrid each, as a tool does. When the window is
''' closed, stores the tolerance-table settings on a stand-in sheet and prints the XML held there.
''' </summary>
Module Program
    <STAThread>
    Sub Main()
        Dim tolTable As New LanreBex.TolTablePreferences
        Dim tabs As New TabControl With {.Dock = DockStyle.Fill}
        For Each settings In New Object() {New AdvPropPublish.ToolGlobalPropertiesMain, tolTable, New VALRETIA.SETool.Tool11.ToolGlobalPreferences}
            Dim page As New TabPage(settings.GetType().Name)
            page.Controls.Add(New PropertyGrid With {.Dock = DockStyle.Fill, .SelectedObject = settings})
            tabs.TabPages.Add(page)
        Next
        Dim window As New Form With {.Text = "Tool settings", .Width = 520, .Height = 640}
        window.Controls.Add(tabs)
        Application.Run(window)

        Dim sheet As New SolidEdgeDraft_VALRETIA.Sheet
        LanreBex.TolTablePreferences.SavePasTabAttributes(sheet, tolTable)
        Dim attrs As New LanreBex.VALRETIA.SolidEdge.Model.SEAttributes With {.AttributeListName = "PBUSETools"}
        Console.WriteLine(attrs.GetAttributeByName(sheet, "TolTableAttr"))
    End Sub
End Module
