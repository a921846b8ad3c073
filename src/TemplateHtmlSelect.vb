''' <summary>
''' Works around Mono: its HtmlSelect.OnDataBinding clears Items even when the select has no data
''' source, where the .NET Framework keeps the options parsed from the markup. The selects inside
''' the grids' templates are data-bound with their row, so this puts their parsed options back.
''' </summary>
Public Class TemplateHtmlSelect
    Inherits HtmlSelect

    Protected Overrides Sub OnDataBinding(e As EventArgs)
        Dim parsed As ListItem() = Items.Cast(Of ListItem)().ToArray()
        MyBase.OnDataBinding(e)
        If DataSource Is Nothing AndAlso Items.Count = 0 Then Items.AddRange(parsed)
    End Sub

End Class
