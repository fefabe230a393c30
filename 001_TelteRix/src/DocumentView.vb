''' <summary>
''' The split panes of the main window: every member MainForm uses (Panel1/Panel2, their collapsed
''' flags and minimum sizes, SplitterDistance) is SplitContainer's.
''' </summary>
Friend Class DocumentView
    Inherits SplitContainer
End Class
