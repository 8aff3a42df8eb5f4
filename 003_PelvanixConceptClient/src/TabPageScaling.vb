''' <summary>
''' Mono's TabControl gives its pages its new size as soon as its own size changes, layout suspended or
''' not. A form's autoscale (AutoScaleBaseSize) grows the tab control first, so each page laid out its
''' right-anchored children by the growth, and then the scale reached those children and moved them
''' again, off the page. Holding the pages' layout until the scale ends moves them once.
''' </summary>
Friend Module TabPageScaling
    Friend Sub ScaleHoldingPages(ByVal tabs As TabControl, ByVal scale As Action)
        For Each page As TabPage In tabs.TabPages
            page.SuspendLayout()
        Next
        scale()
        For Each page As TabPage In tabs.TabPages
            page.ResumeLayout()
        Next
    End Sub
End Module
